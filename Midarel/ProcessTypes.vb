''' <summary>
''' アップロード定義の処理の種類（UploadWindow が 0, 5, 6, 7 で探す）。
''' </summary>
Public Enum ProcessTypes
    Upload = 0
    UploadDetail = 5
    AdditionalFile = 6
    UploadBACnet = 7
End Enum

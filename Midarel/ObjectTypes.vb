''' <summary>
''' アップロード定義の対象の種類。
''' </summary>
Public Enum ObjectTypes
    File = 0
    Folder = 1
End Enum

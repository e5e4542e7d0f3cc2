''' <summary>
''' 詳細設定メニューのモード（UploadWindow は 1 を詳細として読む）。
''' </summary>
Public Enum SettingModeType
    Normal = 0
    Detail = 1
    Advanced = 2
End Enum

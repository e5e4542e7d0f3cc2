''' <summary>
''' 詳細設定メニューのモード。詳細（Detail、設定画面の別の部分では Advanced）は 1
''' （UploadWindow は 1 を詳細として読む）。
''' </summary>
Public Enum SettingModeType
    Normal = 0
    Detail = 1
    Advanced = 1
End Enum

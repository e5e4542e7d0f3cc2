''' <summary>
''' タッチコントローラの 128 グループ設定の方式。
''' </summary>
Public Enum GroupSettingType
    Normal = 0
    Group128 = 1
End Enum

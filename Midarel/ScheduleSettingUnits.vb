''' <summary>
''' スケジュールの設定単位。
''' </summary>
Public Enum ScheduleSettingUnits
    Minute1 = 0
    Minute5 = 1
    Minute10 = 2
End Enum

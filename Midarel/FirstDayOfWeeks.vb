''' <summary>
''' 週の始まりの曜日。
''' </summary>
Public Enum FirstDayOfWeeks
    Sunday = 0
    Monday = 1
End Enum

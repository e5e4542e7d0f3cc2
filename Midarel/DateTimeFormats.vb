''' <summary>
''' 日時の表示形式。
''' </summary>
Public Enum DateTimeFormats
    YearMonthDay = 0
    MonthDayYear = 1
    DayMonthYear = 2
End Enum

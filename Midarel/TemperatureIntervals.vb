''' <summary>
''' 温度間隔（One = 1 度）。
''' </summary>
Public Enum TemperatureIntervals
    One = 1
    Half = 2
End Enum

''' <summary>
''' 温度単位。
''' </summary>
Public Enum TemperatureUnits
    Celsius = 0
    Fahrenheit = 1
End Enum

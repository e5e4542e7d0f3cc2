''' <summary>
''' BACnet の室内機数の数え方。
''' </summary>
Public Enum IndoorCountTypes
    MAX = 0
    AirConditionerGroup = 1
    ControlObjectCount = 2
End Enum

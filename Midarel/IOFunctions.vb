''' <summary>
''' チャンネル（接点）の機能。
''' </summary>
Public Enum IOFunctions
    None = 0
    ''' <summary>
    ''' NotUsed shares 0 with None, so the two names are interchangeable in comparisons and a stored
    ''' 0 matches either one.
    ''' </summary>
    NotUsed = 0
    Pulse = 1
    Demand = 2
    FireAlarm = 3
    DC = 4
    Line = 5
    Address = 6
    TestRun = 7
    SystemOperation = 8
    Schedule = 9
    IndoorUnit = 10
    CombinedExternalDevice = 11
    FaultSignalOutput = 12
    System_Alarm_Output = 13
    DoorLock = 14
    PowerOutage = 15
    Security = 16
    PrivatePowerGeneration = 17
    General = 18
End Enum

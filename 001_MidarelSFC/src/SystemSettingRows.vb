''' <summary>
''' shtSystem の行（値が行の番号）。設定画面は Case A To B で範囲を使うので、宣言の順も意味を持つ。
''' 行の名前で書き込む行（ReflectionUtils.SetPropertyValue）は、同じ名前のプロパティを
''' SystemSetting または BACnetSetting が持つ。
''' </summary>
Public Enum SystemSettingRows
    ''' <summary>
    ''' Each value is the row number on shtSystem. Rows 0 through 41 run without gaps, so a Case A
    ''' To B range between any two of them covers every row in between.
    ''' </summary>
    BuildingName = 0
    ControllerNo = 1
    ServerIntegration = 2
    IntegrationGateway = 3
    BuiltInIO = 4
    IOKit = 5
    IndoorUnit = 6
    DailyReport = 7
    MonthlyReport = 8
    LockCentralizedControl = 9
    DateTimeFormat = 10
    FirstDayOfWeek = 11
    OperationCentralizedControl = 12
    ScheduleSettingUnit = 13
    SimpleSettingMode = 14
    TouchController128GroupSetting = 15
    EnergyMonitoringSetting = 16
    PulseConstants = 17
    GroupDivision = 18
    ReportByBill = 19
    FilterSignView = 20
    ScreenSettingMode = 21
    DisplayButtonCountForArea = 22
    DisplayButtonCountForTenant = 23
    DisplayButtonCountForFloor = 24
    DisplayButtonCountForGroup = 25
    PartsChange = 26
    ''' <summary>
    ''' The eight Group128Name rows run from 27 to 34 without gaps, so a range from Group128Name01
    ''' to Group128Name08 takes exactly these eight.
    ''' </summary>
    Group128Name01 = 27
    Group128Name02 = 28
    Group128Name03 = 29
    Group128Name04 = 30
    Group128Name05 = 31
    Group128Name06 = 32
    Group128Name07 = 33
    Group128Name08 = 34
    Language = 35
    CodeFileLanguage = 36
    TemperatureIntervals = 37
    TemperatureUnit = 38
    TemperatureGraphDisplayMinimum = 39
    TemperatureGraphDisplayMaximum = 40
    SignalLogic = 41
    ' 制御（優先度は PriorityOfFunctionLock ～ PriorityOfEmergencyInstruction の範囲）
    LoadControlMax = 42
    ''' <summary>
    ''' Moving a member into or out of 43 to 45 changes which rows a PriorityOfFunctionLock To
    ''' PriorityOfEmergencyInstruction range treats as priorities.
    ''' </summary>
    PriorityOfFunctionLock = 43
    PriorityOfEvent = 44
    PriorityOfEmergencyInstruction = 45
    WhetherAirPurifierAndIsCopy = 46
    WhetherRescueControl = 47
    TaskForForcePileOff = 48
    TaskForForcePileOn = 49
    CollaborateSmartManager = 50
    CollaborateTouchController = 51
    CollaborateRemoteMonitoring = 52
    CollaborationMethod = 53
    AllowControlSettingByCentralizedControl = 54
    WhetherTCPower = 55
    AllowForcePileOffControl = 56
    ToEnergySavingControlForThe = 57
    AlarmEmission = 58
    AllowedChangeMode = 59
    ConstraintMonitoringStartDateTime = 60
    InterfaceSettingOfDemandControl = 61
    ClockBreakWithNoTouchAutomaticallyInReleasingTimer = 62
    ' 詳細設定（63, 64 は SystemSheets.CheckInputRange が範囲を確かめる）
    ExpansionObjectType = 63
    IntervalAroundTheTime = 64
    LoadControlAccumulationPeriod = 65
    ' BACnet のシリアル通信（BACnetSetting に書き込む）
    Baudrate = 66
    DataLength = 67
    StopBit = 68
    Parity = 69
    ''' <summary>
    ''' No member has the value 71, 73 or 74, so a range that spans 70 to 75 also matches those
    ''' unnamed rows.
    ''' </summary>
    AllowedDualSetPointSchedule = 70
    ModeTypeOfDetailedSettingMenu = 72
    ''' <summary>
    ''' The ten Contact rows follow ID and run from 76 to 85 without gaps.
    ''' </summary>
    ID = 75
    Contact01 = 76
    Contact02 = 77
    Contact03 = 78
    Contact04 = 79
    Contact05 = 80
    Contact06 = 81
    Contact07 = 82
    Contact08 = 83
    Contact09 = 84
    Contact10 = 85
End Enum

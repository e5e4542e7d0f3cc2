''' <summary>
''' MidarelSFC のメッセージ ID（値が Messages.xml の Id）。設定画面の各部分が別の名前で呼ぶ
''' （MessageCode、MessageConstants、MessageContants、MessageContents、XmlMessageID、
''' CoreMessageCodes は MidarelSFC のプロジェクトの Import でこの列挙体になる）。
''' 番号の付いた名前（I00003、SFC00201...）は番号がそのまま ID。
''' </summary>
Public Enum MessageCodes

#Region "MainWindow（MessageCode）"
    ''' <summary>
    ''' Each numbered name equals its digits, whatever its prefix letter: I00003 is 3 and E00116 is
    ''' 116.
    ''' </summary>
    I00003 = 3
    I00012 = 12
    I00013 = 13
    I00024 = 24
    I00104 = 104
    I00105 = 105
    E00112 = 112
    I00113 = 113
    E00116 = 116
#End Region

#Region "SystemConfigurationWindow.ZoneDemandAndControlSheets（MessageConstants）"
    ''' <summary>
    ''' These two lie between the MainWindow numbers and 3001, so they cannot collide with the named
    ''' codes below.
    ''' </summary>
    SFC00201 = 201
    SFC00286 = 286
#End Region

#Region "設定のチェック"
    ''' <summary>
    ''' The named codes run in consecutive blocks starting at 3001, 3031, 3101, 3201 and 3301, one
    ''' block per region. A new code takes the next number after the last one in its region.
    ''' </summary>
    ExclusionString = 3001
    ExclusionStringContact = 3002
    UnCollectFormat = 3003
    PulseContantRange = 3004
    ExceededUnit = 3005
    ExceededUnit2 = 3006
    OutdoorServerNotSelected = 3007
    InterfaceNotSelected = 3008
    LinerNotSelected = 3009
    OutdoorCapacityCodeNotFound = 3010
    OutdoorDuplicationKey = 3011
    IndoorUnitExceeded = 3012
    IndoorUnitIncomplete = 3013
    IndoorExceededUnitToServer = 3014
    IndoorServerNotSelected = 3015
    IndoorTcsnetInterfaceNotSelected = 3016
    ModelNotSelected = 3017
    IndoorNotInputName = 3018
    IndoorNotInputReferenceName = 3019
    PairWaitingRegisterOutdoor = 3020
    NotPairing = 3021
    IndoorCapacityCodeNotFound = 3022
    AddressMultiIndoorError = 3023
    PairAndIsolate = 3024
    FamalyOver = 3025
    MaxGroup = 3026
#End Region

#Region "システムの設定"
    ''' <summary>
    ''' 3027 to 3030 are left unused between the setting checks and this block.
    ''' </summary>
    Server = 3031
    ServerGroup = 3032
    ChangePriority = 3033
    CantConvertInDate = 3034
    IsSetDefaultDay = 3035
#End Region

#Region "室内機・室外機の操作（MessageContants）"
    IndoorUnitFamily = 3101
    MaxIndoorCount = 3102
    IndoorCountOverflow = 3103
    OperationAfterFirstItemIncrement = 3104
    DeleteIndoor = 3105
    ExistsChildIndoor = 3106
    ClearSerialNo = 3107
    Over16UnitMessage = 3108
    UnitDeleteConfirm = 3109
#End Region

#Region "見出し（MessageContents、CoreMessageCodes）"
    ''' <summary>
    ''' Giving two names one value would make both show the same message, and converting that value
    ''' back to a name would yield only one of them.
    ''' </summary>
    DemandDisplayPriority = 3201
    MidarelNoColumnHeader = 3202
    CentralController = 3203
    EnergyMeterInfoTitle = 3204
    UseMelansRegister = 3205
    ServerType = 3206
    ControllerNumber = 3207
    LcnNumber = 3208
    DemandSig = 3209
    OwnerDeviceName = 3210
    EquipmentSigOutTitle = 3211
    Filed = 3212
    AirConditionerCaption1 = 3213
    Web = 3214
    ProtocolInterface = 3215
#End Region

#Region "ゾーン名称・接点機器（XmlMessageID）"
    ''' <summary>
    ''' Each value here must match an Id in Messages.xml. A code with no matching Id has no text to
    ''' show.
    ''' </summary>
    LengthOverFlow = 3301
    DeleteOk = 3302
    Renumbering = 3303
    SetMonthlyTenant = 3304
    DeleteOkDigitalIOEquipment = 3305
#End Region

End Enum

Imports PSC.Framework.Attribute

''' <summary>
''' shtServerSetting の列。
''' </summary>
Public Enum ServerSettingColumns
    Name = 0
    IpAddress = 1
    SubnetMask = 2
    DefaultGateway = 3
    TcsnetCount = 4
    DigitalIOCount = 5
    ''' <summary>パルス（Modbus）インターフェースの数（ServerSetting.PulseCount）</summary>
    ModbusCount = 6
End Enum

''' <summary>
''' shtIOKitSetting の列。
''' </summary>
Public Enum IOKitSettingColumns
    NumOfUsedChannels = 0
End Enum

''' <summary>
''' shtInterfaceSettingDio の列。
''' </summary>
Public Enum DigitalIOSettingColumns
    IOFunction = 0
    LogicInput = 1
    GeneralInput = 2
End Enum

''' <summary>
''' shtIndoor の 14 ～ 18 列。名前が IndoorSetting のプロパティ名（行の名前で書き込む）。
''' </summary>
Public Enum IndoorSettingColumns
    DemandChannel = 14
    PowerOutageChannel = 15
    SecurityChannel = 16
    PrivatePowerGenerationChannel = 17
    GeneralChannel = 18
End Enum

''' <summary>
''' ControlLinkSheet の列。IP アドレスの列の Value はその値を持つプロパティ名。
''' </summary>
Public Enum ControlLinkSettingColumns
    <Value("IPAddress")> IPアドレス = 0
    室内機入力NO1 = 1
    室内機入力NO2 = 2
End Enum

''' <summary>
''' ControlPartnerSheet の列。
''' </summary>
Public Enum ControlPartnerSettingColumns
    IPアドレス = 0
End Enum

''' <summary>
''' ControlForeignDeviceSheet の列。
''' </summary>
Public Enum ControlForeignDeviceSettingColumns
    システムNo = 0
    IPアドレス = 1
End Enum

''' <summary>
''' 複写で増分する名前の列（室内機は shtIndoor のユニット名、室外機は shtOutdoor のユニット名）。
''' </summary>
Public Enum Const_SettingFile
    ModelID = 8
    UnitSerialNo = 5
End Enum

''' <summary>
''' 複写で増分する名前の最大文字数。
''' </summary>
Public Enum Const_CharacterMaxCount
    ModelID = 20
    UnitSerialNo = 20
End Enum

''' <summary>
''' The controller systems. Both programs store the value as an Integer (combo box values,
''' model tables), and -1 means no system chosen.
''' 0 to 2 are the Picoss controllers that take the language with ZServer, 3 always takes it,
''' 30 is Utility and 34/35 the I2 controllers (MidarelSFC's UploadWindow tests these numbers).
''' The other names below are the names MidarelSFC's setting sheets use for their system families;
''' a system offered by File > New keeps its number (the language resources list it).
''' </summary>
Public Enum SystemTypes
    UNDEFINED = -1
    None = -1
    Picoss_GX = 0
    Picoss_FX = 1
    Picoss_SSL = 2
    Sentry = 3
    Smoppy = 4
    WebGX = 5
    OV = 6
    Amaranth = 7
    GtbKan = 8
    BACnet = 9
    Picoss_GXR = 10
    Chiller = 11
    ChillerJP = 12
    Compliant = 13
    Utility = 30
    Picoss_I2 = 34
    Picoss_I2S = 35

    ACP_Heat = 100
    AdvancedGeneric
    AdvancedIntelligent
    AE_200
    ATW
    BM_Set
    BSC
    CBBSC
    CBNT
    CeilingSuspendedCassette
    centralcontroller
    centralcontrollerlite
    CityMulti
    CITYMULTI_INTNET
    CM = 117
    Cmh
    Cmi
    Cms
    Cmx
    CompliantAdvanced
    CompliantBasic
    CompliantCM
    CompliantEX
    CompliantLarge
    CompliantLargeEX
    CompliantMulti
    CompliantTouch
    Compound
    Connect_SetTypeControl
    ControlPanel
    CoolHeatControl
    DC
    DuctConcealed
    EcoPower
    EcoPowerLarge
    EcoPowerStandardModel
    EP_Set
    ErvController
    Esc
    ExBACnet
    ExGenericMulti
    ExGenericMultiLonNV
    ExGenericSingle
    ExGenericSingleLonNV
    ExTouchScreen
    FloorStandingCommercial
    FloorStandingPac
    FMC
    FourLineControlType
    GATEWAY_TCS_H
    GPAC
    Hitachi_Set
    HOTEL
    HrcFresh
    HrcVam
    Hyoujiki
    I
    Intelligent
    INTELLIGENT_AE_200
    INTELLIGENT_TCS_H
    LargeFloorStandingPac
    LOSSNAY
    LOSSNAY_Centralized_Control_Set
    LOSSNAY_System
    MiniDc
    MLinkGateway
    Mr2
    MultiRemote = 175
    NASRemote = 176
    NT
    OC_Set
    Outdoor_PURY
    PAC
    PAC_P
    PAC_RP
    PC
    SC
    SeeMas = 193
    Setup
    Simple
    SixLineControlType
    Smart = 197
    Standard
    STANDARD_AE_200
    STANDARD_TCS_H
    Tc
    Tch
    Tcs
    TouchScreen
    Tsc
    TSC0 = 210
    TSC1 = 211
    TSC128 = 212
    Tsx
    VideoProcessing
    VrfController
    WallMountedCommercial
    Water_Source_VRF
    WBC = 218
    zonecontroller
    zonecontrollerlite
    ' Other names of the systems above: the setting window's files name one system differently
    ' from file to file; each such name takes the value of the system it stands for.
    CBSC = BACnet                   ' SCW.24: "Only CBSC (BACnet)"
    PQ_CT = BACnet                  ' CheckBACnet before DEF output, as BACnet before the tree display
    Rush = Chiller                  ' CheckWebBased, as Chiller before DEF output
    WebBased = Chiller              ' ChangeChannelItemWebBased: the web-based system of CheckWebBased
    TAE_200 = Chiller               ' adds/removes the zones whose tools only Chiller shows
    PAC_Multi = MultiRemote         ' CheckMultiRemote
    ChillerRemote = NASRemote       ' CheckChillerRemote repeats the remote system checks
    ChillerCentralRemote = NASRemote ' CheckChillerRemote
    ' The touch screen controllers (CheckTouchScreen, ChangeChannelItemTouchScreen, touch screen CT):
    ' each file lists the three in the same order as the template menus.
    TouchScreen_A = TSC0
    TouchScreen_B = TSC1
    TouchScreen_C = TSC128
    SAC_D = TSC0
    SAC = TSC1                      ' the SAC layout keeps the demand outdoor tab for a touch screen CT (TSC1)
    SAC_II = TSC128
    Mini = TSC0
    Handy = TSC1
    WirelessDIO = TSC128
    ' CheckCompliant
    CompliantMinami = Compliant
    CompliantHokuriku = Compliant
    CompliantChuGoku = Compliant
    PAC_RB = Compliant
    PAC_R = Compliant
End Enum

''' <summary>
''' The controller systems. Both programs store the value as an Integer (combo box values,
''' model tables), and -1 means no system chosen.
''' 0 to 2 are the Picoss controllers that take the language with ZServer, 3 always takes it,
''' 30 is Utility and 34/35 the I2 controllers (MidarelSFC's UploadWindow tests these numbers).
''' The other names below are the names MidarelSFC's setting sheets use for their system families.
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
    CBSC
    CeilingSuspendedCassette
    centralcontroller
    centralcontrollerlite
    ChillerCentralRemote
    ChillerRemote
    CityMulti
    CITYMULTI_INTNET
    CM
    Cmh
    Cmi
    Cms
    Cmx
    CompliantAdvanced
    CompliantBasic
    CompliantChuGoku
    CompliantCM
    CompliantEX
    CompliantHokuriku
    CompliantLarge
    CompliantLargeEX
    CompliantMinami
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
    Handy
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
    Mini
    MiniDc
    MLinkGateway
    Mr2
    MultiRemote
    NASRemote
    NT
    OC_Set
    Outdoor_PURY
    PAC
    PAC_Multi
    PAC_P
    PAC_R
    PAC_RB
    PAC_RP
    PC
    PQ_CT
    Rush
    SAC
    SAC_D
    SAC_II
    SC
    SeeMas
    Setup
    Simple
    SixLineControlType
    Smart
    Standard
    STANDARD_AE_200
    STANDARD_TCS_H
    TAE_200
    Tc
    Tch
    Tcs
    TouchScreen
    TouchScreen_A
    TouchScreen_B
    TouchScreen_C
    Tsc
    TSC0
    TSC1
    TSC128
    Tsx
    VideoProcessing
    VrfController
    WallMountedCommercial
    Water_Source_VRF
    WBC
    WebBased
    WirelessDIO
    zonecontroller
    zonecontrollerlite
End Enum

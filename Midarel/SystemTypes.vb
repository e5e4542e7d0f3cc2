''' <summary>
''' The controller systems. Both programs store the value as an Integer (combo box values,
''' model tables), and -1 means no system chosen.
''' 0 to 2 are the Picoss controllers that take the language with ZServer, 3 always takes it,
''' 30 is Utility and 34/35 the I2 controllers (MidarelSFC's UploadWindow tests these numbers).
''' The other names below are the names MidarelSFC's setting sheets use for their system families;
''' each system has a fixed number, as File > New lists it (Resources/<lang>/SystemSelectDialog.xml).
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

    AdvancedGeneric = 101
    AdvancedIntelligent = 102
    AE_200 = 103
    ATW = 104
    BM_Set = 105
    BSC = 106
    CBBSC = 107
    CBNT = 108
    CeilingSuspendedCassette = 110
    centralcontroller = 111
    centralcontrollerlite = 112
    CityMulti = 115
    CITYMULTI_INTNET = 116
    CM = 117
    Cmh = 118
    Cmi = 119
    Cms = 120
    Cmx = 121
    CompliantAdvanced = 122
    CompliantBasic = 123
    CompliantChuGoku = 124
    CompliantEX = 126
    CompliantHokuriku = 127
    CompliantLarge = 128
    CompliantLargeEX = 129
    CompliantMinami = 130
    CompliantMulti = 131
    CompliantTouch = 132
    Compound = 133
    Connect_SetTypeControl = 134
    ControlPanel = 135
    CoolHeatControl = 136
    DC = 137
    DuctConcealed = 138
    EcoPower = 139
    EcoPowerLarge = 140
    EcoPowerStandardModel = 141
    ErvController = 143
    Esc = 144
    ExGenericMulti = 146
    ExGenericMultiLonNV = 147
    ExGenericSingle = 148
    ExGenericSingleLonNV = 149
    ExTouchScreen = 150
    FloorStandingCommercial = 151
    FloorStandingPac = 152
    FMC = 153
    GATEWAY_TCS_H = 155
    GPAC = 156
    Hitachi_Set = 158
    HOTEL = 159
    HrcFresh = 160
    HrcVam = 161
    Hyoujiki = 162
    I = 163
    INTELLIGENT_AE_200 = 165
    INTELLIGENT_TCS_H = 166
    LargeFloorStandingPac = 167
    LOSSNAY = 168
    LOSSNAY_Centralized_Control_Set = 169
    LOSSNAY_System = 170
    MiniDc = 172
    MLinkGateway = 173
    Mr2 = 174
    MultiRemote = 175
    NASRemote = 176
    NT = 177
    OC_Set = 178
    Outdoor_PURY = 179
    PAC = 180
    PC = 186
    SC = 192
    SeeMas = 193
    Setup = 194
    Simple = 195
    Smart = 197
    Standard = 198
    STANDARD_AE_200 = 199
    STANDARD_TCS_H = 200
    Tc = 202
    Tch = 203
    Tcs = 204
    TouchScreen = 205
    Tsc = 209
    TSC0 = 210
    TSC1 = 211
    TSC128 = 212
    Tsx = 213
    VideoProcessing = 214
    VrfController = 215
    WallMountedCommercial = 216
    Water_Source_VRF = 217
    WBC = 218
    zonecontroller = 221
    zonecontrollerlite = 222

    ' Other names of the systems above: the setting window's files name one system differently
    ' from file to file; each such name takes the value of the system it stands for.
    CBSC = BACnet                   ' SystemConfigurationWindow.SheetHeaders: "Only CBSC (BACnet)"
    PQ_CT = BACnet                  ' CheckBACnet before DEF output, as BACnet before the tree display
    EP_Set = BACnet                 ' adds indoor units against BACnetSetting's count type and both limits, as BACnet does
    Rush = Chiller                  ' CheckWebBased, as Chiller before DEF output
    WebBased = Chiller              ' ChangeChannelItemWebBased: the web-based system of CheckWebBased
    TAE_200 = Chiller               ' adds/removes the zones whose tools only Chiller shows
    ExBACnet = Chiller              ' web server or gateways by server integration, as TAE_200's server list
    PAC_Multi = MultiRemote         ' CheckMultiRemote
    ChillerRemote = NASRemote       ' CheckChillerRemote repeats MultiRemote's checks: the other remote system
    ChillerCentralRemote = NASRemote ' CheckChillerRemote
    ' The touch screen controllers (CheckTouchScreen, ChangeChannelItemTouchScreen, touch screen CT):
    ' each file names the three in the same order, as the template menus list TSC0, TSC1, TSC128.
    TouchScreen_A = TSC0
    TouchScreen_B = TSC1
    TouchScreen_C = TSC128
    SAC_D = TSC0
    SAC = TSC1                      ' the SAC layout keeps the demand outdoor tab for a touch screen CT (TSC1)
    SAC_II = TSC128
    Mini = TSC0
    Handy = TSC1
    WirelessDIO = TSC128
    Intelligent = TSC0
    FourLineControlType = TSC1
    SixLineControlType = TSC128
    ' CheckCompliant, in the order the tree display and DEF output list them.
    PAC_RB = Compliant
    PAC_R = CompliantMinami
    PAC_P = CompliantHokuriku
    PAC_RP = CompliantChuGoku
    ' Two names of one system.
    ACP_Heat = CoolHeatControl      ' resets the control mode of a changed unit for cool/heat mixed, as CoolHeatControl does
    CompliantCM = TouchScreen       ' stores the server integration row whose change touchscreen checks (gateways x 256 units)
End Enum

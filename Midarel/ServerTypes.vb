''' <summary>
''' The server (controller unit) types of a system. 0 is the default. The name is sent to the
''' controller as a parameter key (MidarelIT's Initialize), so names are part of the protocol.
''' 6, 9, 11, 12 are the Utility clients and 10 the Picoss ZServer (MidarelSFC's UploadWindow
''' tests these numbers).
''' </summary>
Public Enum ServerTypes
    UNDEFINED = -1
    None = 0
    WebClient = 6
    HistorianClient = 9
    ZServer = 10
    ReportClient = 11
    TrendClient = 12
    BACnetMCS = 15
    BACnetMSS = 16

    allhouse = 100
    BACnet
    Bac5100If
    BacLocal
    CM
    ColdHeat1000
    ColdHeatG
    EC151A
    EC62
    EC78
    EC92
    LANTALIA_LINK_FOR_FMC
    LANTALIA_LINK_FOR_FMC_FOREIGN_CONTROLLER
    LANTALIA_LINK_FOR_FMC_SHOW_RELAY
    Local
    MainControlPanel
    MType1000
    MTypeG
    MultiCopySecret
    ProductGap
    R2
    SetupMenu
    simple
    [Single]
    Touch080
    Touch150
    TypeCT
    VideoProcessing_Scaling
    VideoProcessing_ScalingDSP
    WebIF
End Enum

''' <summary>
''' IO キットの使用チャンネル数（値がチャンネル数）。
''' </summary>
Public Enum IOKitChannelCountTypes
    None = 0
    Channel4 = 4
    Channel8 = 8
    Channel16 = 16
End Enum

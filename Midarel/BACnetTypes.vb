''' <summary>
''' BACnet の接続方式。
''' </summary>
Public Enum BACnetTypes
    BAC1 = 1
    BAC2 = 2
End Enum

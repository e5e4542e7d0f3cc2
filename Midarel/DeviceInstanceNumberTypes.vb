''' <summary>
''' BACnet のパリティの行の値。OneToEleven のときだけストップビットを設定できる。
''' </summary>
Public Enum DeviceInstanceNumberTypes
    OneToEleven = 0
    Other = 1
End Enum

Namespace Entity

    ''' <summary>
    ''' BACnet の設定（室内機数の数え方と、シリアル通信の条件）。
    ''' </summary>
    <Serializable()>
    Public Class BACnetSetting

        ''' <summary>
        ''' The count type defaults to MAX.
        ''' </summary>
        Public Property IndoorCountType As IndoorCountTypes = IndoorCountTypes.MAX

        ''' <summary>
        ''' Serial defaults are 9600 baud, 8 data bits and 1 stop bit.
        ''' </summary>
        Public Property Baudrate As Integer = 9600

        Public Property DataLength As Integer = 8

        Public Property StopBit As Integer = 1

        ''' <summary>
        ''' Parity is stored as an Integer holding a DeviceInstanceNumberTypes value. It defaults to
        ''' OneToEleven, which is 0.
        ''' </summary>
        Public Property Parity As Integer = DeviceInstanceNumberTypes.OneToEleven

    End Class

End Namespace

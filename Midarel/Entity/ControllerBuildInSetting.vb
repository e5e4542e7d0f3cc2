Namespace Entity

    ''' <summary>
    ''' コントローラ内蔵の IO（接点とパルス）の設定。
    ''' </summary>
    <Serializable()>
    Public Class ControllerBuildInSetting

        ''' <summary>内蔵 IO インターフェースの数</summary>
        Public Const IOInterfaceCount As Integer = 2
        ''' <summary>内蔵パルスインターフェースの数（タッチスクリーンの確認はコントローラのパルス数ぶん読む）</summary>
        Public Const PulseInterfaceCount As Integer = ServerSetting.MaxPulseInterface

        ''' <summary>
        ''' Two interfaces of ChannelCount (8) channels each, addressed 1 and 2 by
        ''' ServerSetting.CreateInterfaces; each instance gets its own arrays.
        ''' </summary>
        Public Property IOInterface As RelayInterface() = ServerSetting.CreateInterfaces(IOInterfaceCount, ServerSetting.ChannelCount)

        ''' <summary>
        ''' ServerSetting.MaxPulseInterface (4) interfaces, each with 8 channels, addressed 1 to 4.
        ''' </summary>
        Public Property PulseInterface As RelayInterface() = ServerSetting.CreateInterfaces(PulseInterfaceCount, ServerSetting.ChannelCount)

        ''' <summary>
        ''' Keeps the interfaces exactly as the initializers built them; those initializers also run
        ''' before the body of the typed constructor below.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' システム種別の既定の内蔵 IO。ワイヤレス DIO 以外は全チャンネル未使用で始まる。
        ''' ワイヤレス DIO は最初のインターフェースの接点を全て発停入力に使う。
        ''' </summary>
        Public Sub New(ByVal systemType As SystemTypes)
            ' Only index 0 (address 1) changes: its eight channels become IndoorUnit inputs, while
            ' interface 2 and all pulse interfaces keep their defaults.
            If systemType = SystemTypes.WirelessDIO Then
                For Each ch As Channel In Me.IOInterface(0).Channels
                    ch.IOFunction = IOFunctions.IndoorUnit
                Next
            End If
        End Sub

    End Class

End Namespace

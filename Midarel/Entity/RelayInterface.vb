Namespace Entity

    ''' <summary>
    ''' 接点のインターフェース（TCS-NET、DIO、パルス、内蔵 IO）。
    ''' </summary>
    <Serializable()>
    Public Class RelayInterface
        Inherits DigitalIOCollection

        ''' <summary>インターフェースのアドレス（0 は未設定）</summary>
        Public Property InterfaceNo As Integer

        ''' <summary>
        ''' Leaves Channels empty and InterfaceNo at 0.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Builds channelCount new channels; the caller sets InterfaceNo afterwards, as
        ''' ServerSetting.CreateInterfaces does.
        ''' </summary>
        Public Sub New(ByVal channelCount As Integer)
            MyBase.New(channelCount)
        End Sub

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' IO キットのインターフェース。使うチャンネル数を選べる。
    ''' </summary>
    <Serializable()>
    Public Class IOKitInterface
        Inherits RelayInterface

        ''' <summary>使用チャンネル数</summary>
        Public Property ChannelCountType As IOKitChannelCountTypes = IOKitChannelCountTypes.Channel8

        ''' <summary>
        ''' Leaves the inherited Channels empty, while ChannelCountType still defaults to Channel8.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Builds channelCount channels through RelayInterface; ChannelCountType is not derived
        ''' from channelCount and stays Channel8.
        ''' </summary>
        Public Sub New(ByVal channelCount As Integer)
            MyBase.New(channelCount)
        End Sub

    End Class

End Namespace

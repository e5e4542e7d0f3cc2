Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 接点（チャンネル）の集まり。RelayInterface の元になる。
    ''' </summary>
    <Serializable()>
    Public Class DigitalIOCollection

        ''' <summary>チャンネル（インターフェースの接点の数だけ）</summary>
        Public Property Channels As Channel() = New Channel() {}

        ''' <summary>
        ''' Leaves Channels as an empty array, so GetChannelList on a new instance returns an empty
        ''' result.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' 指定の数のチャンネルを持つ集まりを作る。
        ''' </summary>
        Public Sub New(ByVal channelCount As Integer)
            ' Every slot gets its own Channel, so no entry starts as Nothing.
            Me.Channels = CreateChannels(channelCount)
        End Sub

        ''' <summary>
        ''' 指定の機能のチャンネルを並び順に返す（無ければ長さ 0）。
        ''' </summary>
        Public Function GetChannelList(ByVal ioFunction As IOFunctions) As Channel()
            Dim list As New List(Of Channel)
            For Each ch As Channel In Me.Channels
                ' Nothing entries are skipped rather than throwing; matches keep their array
                ' order.
                If ch IsNot Nothing AndAlso ch.IOFunction = ioFunction Then
                    list.Add(ch)
                End If
            Next
            Return list.ToArray()
        End Function

        Friend Shared Function CreateChannels(ByVal channelCount As Integer) As Channel()
            ' An upper bound of channelCount - 1 gives exactly channelCount slots; a count of 0
            ' gives bound -1, an empty array.
            Dim channels(channelCount - 1) As Channel
            For i As Integer = 0 To channelCount - 1
                channels(i) = New Channel()
            Next
            Return channels
        End Function

    End Class

End Namespace

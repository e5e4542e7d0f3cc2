Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports PSC.Framework.Util

Namespace Connects

    ''' <summary>
    ''' 機器のアドレス検索。
    ''' Sends the search datagram ("search") to the group of app setting SearchAddress, port
    ''' SearchPort, and waits for the first device to answer. A device answers with its addresses,
    ''' one per line, the primary one first.
    ''' </summary>
    Public Class MulticastSearcher

        Private Const Request As String = "search"
        ''' <summary>
        ''' 応答待ち時間 (ms)
        ''' </summary>
        Private Const ReceiveTimeout As Integer = 3000

        ''' <summary>
        ''' The first device that answers, or Nothing when none answers in time.
        ''' </summary>
        Public Function Execute() As DeviceAddress
            Dim group As IPAddress = IPAddress.Parse(AppUtils.GetAppSetting("SearchAddress"))
            Dim port As Integer = Integer.Parse(AppUtils.GetAppSetting("SearchPort"))

            Using client As New UdpClient(group.AddressFamily)
                client.Client.ReceiveTimeout = ReceiveTimeout
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(Request)
                client.Send(bytes, bytes.Length, New IPEndPoint(group, port))

                Dim sender As New IPEndPoint(IPAddress.Any, 0)
                Dim reply As Byte()
                Try
                    reply = client.Receive(sender)
                Catch ex As SocketException When ex.SocketErrorCode = SocketError.TimedOut
                    Return Nothing
                End Try

                Dim addresses As New List(Of IPAddress)
                For Each line As String In Encoding.UTF8.GetString(reply).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim address As IPAddress = Nothing
                    If IPAddress.TryParse(line.Trim(), address) Then addresses.Add(address)
                Next
                ' 応答にアドレスが無ければ送信元のアドレス
                If addresses.Count = 0 Then addresses.Add(sender.Address)
                Return New DeviceAddress(addresses)
            End Using
        End Function

    End Class

End Namespace

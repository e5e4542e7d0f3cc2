' Stand-in for the controller device: answers the address search (MidarelSFC's
' MulticastSearcher). A "search" datagram on 127.0.0.1 gets the device's address back: the
' address its service listens on, one per line.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class SearchResponder

    Private _client As UdpClient
    Private _thread As Thread

    Public Sub New(ByVal port As Integer)
        Me.Port = port
    End Sub

    Public ReadOnly Property Port As Integer

    Public Sub Start()
        _client = New UdpClient(New IPEndPoint(IPAddress.Loopback, Port))
        _thread = New Thread(AddressOf Listen)
        _thread.IsBackground = True
        _thread.Start()
    End Sub

    Public Sub Close()
        _client.Close()
        _thread.Join()
    End Sub

    Private Sub Listen()
        Do
            Dim sender As New IPEndPoint(IPAddress.Any, 0)
            Dim request As Byte()
            Try
                request = _client.Receive(sender)
            Catch ex As Exception
                ' Close() ends the wait.
                Exit Do
            End Try
            If Encoding.UTF8.GetString(request).Trim() <> "search" Then Continue Do
            Dim local As IPEndPoint = CType(_client.Client.LocalEndPoint, IPEndPoint)
            Dim reply As Byte() = Encoding.UTF8.GetBytes(local.Address.ToString())
            Console.WriteLine("search from {0}", sender)
            _client.Send(reply, reply.Length, sender)
        Loop
    End Sub

End Class

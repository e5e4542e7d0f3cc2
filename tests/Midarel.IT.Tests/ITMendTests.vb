Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Midarel.IT

''' <summary>
''' MidarelIT's main window as Startup opens it: the address a model change sets, and a download
''' whose reply is cut short.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class ITMendTests

    ''' <summary>A model without a default address empties the box: PING goes off, and on again with the next model's address.</summary>
    <Test>
    Public Sub ModelChange_TheAddressItSetsDecidesPing()
        Dim messages As New List(Of String)
        WithWindow(messages,
            Sub(window)
                Dim model As ComboBox = Find(Of ComboBox)(window, "TargetSystemModelComboBox")
                model.SelectedIndex = model.FindStringExact("GX terminal")
                Assert.That(Find(Of Button)(window, "PingButton").Enabled, [Is].False)
                model.SelectedIndex = model.FindStringExact("GX server")
                Assert.That(Find(Of Control)(window, "IpAddressNetworkBox").Text, [Is].EqualTo("127.0.0.1"))
                Assert.That(Find(Of Button)(window, "PingButton").Enabled, [Is].True)
            End Sub)
    End Sub

    ''' <summary>
    ''' Tool > Search object log download from a controller whose connection drops half way
    ''' through the file (the reply ends before its Content-Length): the operation fails (406).
    ''' </summary>
    <Test>
    Public Sub Download_ReplyCutShort_Fails()
        Dim folder As String = NewFolder("itcut")
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(ConfigurationManager.AppSettings("ControllerPort")))
        listener.Start()
        Dim server As New Thread(Sub() Serve(listener))
        server.IsBackground = True
        server.Start()
        Try
            Dim messages As New List(Of String)
            WithWindow(messages,
                Sub(window)
                    Find(Of CheckBox)(window, "BackupFolderCheckBox").Checked = True
                    Find(Of TextBox)(window, "BackupFolderTextBox").Text = folder
                    messages.AddRange(CloseMessages(Sub() Click(window, "ToolSearchObjectLogDownloadToolStripMenuItem"), DialogResult.OK))
                    Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(406)}))
                End Sub)
        Finally
            listener.Stop()
            server.Join()
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Answers each request on its own connection: a download announces 1000 bytes, sends 10 and
    ''' closes; anything else answers "OK".
    ''' </summary>
    Private Shared Sub Serve(ByVal listener As TcpListener)
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Dim head As New StringBuilder()
                Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
                    Dim b As Integer = stream.ReadByte()
                    If b < 0 Then Exit Do
                    head.Append(ChrW(b))
                Loop
                Dim length As Integer = 0
                For Each line As String In head.ToString().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                    If line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = Integer.Parse(line.Substring(15).Trim())
                Next
                Dim body(length - 1) As Byte
                Dim read As Integer = 0
                Do While read < length
                    read += stream.Read(body, read, length - read)
                Loop
                Dim cut As Boolean = head.ToString().StartsWith("POST /download")
                Dim content As Byte() = Encoding.ASCII.GetBytes(If(cut, "0123456789", "OK"))
                Dim reply As Byte() = Encoding.ASCII.GetBytes(String.Format("HTTP/1.1 200 OK{0}Content-Length: {1}{0}Connection: close{0}{0}", vbCrLf, If(cut, 1000, content.Length)))
                stream.Write(reply, 0, reply.Length)
                stream.Write(content, 0, content.Length)
            End Using
        Loop
    End Sub

End Class

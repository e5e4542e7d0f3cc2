Imports System.ComponentModel
Imports System.Configuration
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports Midarel.IT

''' <summary>MidarelIT の MainWindow: 起動時の選択、システム・機種による有効/無効、実行とツール、シークレットモード。</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class ITMainWindowTests

    Private _window As MainWindow

    <SetUp>
    Public Sub SetUp()
        _window = OpenWindow(New List(Of String))
    End Sub

    <TearDown>
    Public Sub TearDown()
        _window.Dispose()
    End Sub

    Private Sub SelectSystem(ByVal system As SystemTypes, Optional ByVal modelName As String = Nothing)
        Find(Of ComboBox)(_window, "TargetSystemComboBox").SelectedValue = CInt(system)
        If modelName IsNot Nothing Then
            Find(Of ComboBox)(_window, "TargetSystemModelComboBox").SelectedIndex = Find(Of ComboBox)(_window, "TargetSystemModelComboBox").FindStringExact(modelName)
        End If
        Application.DoEvents()
    End Sub

    Private Function CallPrivate(ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return GetType(MainWindow).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_window, args)
    End Function

    <Test>
    Public Sub Utility_LocksAddressExceptTrendClient_AndOffersDownloadOnly()
        SelectSystem(SystemTypes.Utility)
        Assert.That(Find(Of ComboBox)(_window, "TargetSystemModelComboBox").Text, [Is].EqualTo("Trend client"))
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Enabled, [Is].True)
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].False)
        Assert.That(Find(Of Control)(_window, "InitializeGroupBox").Enabled, [Is].False)
        Assert.That(Item(_window, "ToolDownloadToolStripMenuItem").Enabled, [Is].True)
        Assert.That(Item(_window, "ToolRestoreToolStripMenuItem").Enabled, [Is].False)
        Assert.That(Item(_window, "ToolUpgradeToolStripMenuItem").Enabled, [Is].True)

        SelectSystem(SystemTypes.Utility, "Web client")
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub DeleteMode_NeedsSomethingTicked()
        DirectCast(Find(Of Control)(_window, "DeleteRadioButton"), RadioButton).Checked = True
        Assert.That(Find(Of Control)(_window, "DeleteGroupBox").Enabled, [Is].True)
        For Each box As CheckBox In Find(Of Control)(_window, "DeleteFlowLayoutPanel").Controls.OfType(Of CheckBox)()
            box.Checked = False
        Next
        DirectCast(Find(Of Control)(_window, "TrendCheckBox"), CheckBox).Checked = False
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].False)
        DirectCast(Find(Of Control)(_window, "AlarmCheckBox"), CheckBox).Checked = True
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].True)
    End Sub

    <Test>
    Public Sub Ping_ReportsFourRepliesAndStatistics()
        Dim e As New DoWorkEventArgs("127.0.0.1")
        CallPrivate("PingBackgroundWorker_DoWork", Member(Of BackgroundWorker)(_window, "PingBackgroundWorker"), e)
        Dim text As String = e.Result.ToString()
        Assert.That(text, Does.StartWith("Pinging 127.0.0.1:"))
        Assert.That(text.Split(New String() {"Reply from 127.0.0.1"}, StringSplitOptions.None).Length - 1, [Is].EqualTo(4))
        Assert.That(text, Does.Contain("Sent = 4, Received = 4, Lost = 0 (0% loss)"))
    End Sub

    ''' <summary>Execute (setting, GX server) through the progress dialog: the setting, layout and trend groups go.</summary>
    <Test>
    Public Sub Execute_Setting_DeletesTheSettingGroupsThroughTheProgressDialog()
        WithController(
            Sub(data)
                PutFile(data, "groups/Setting/system.dat", "s")
                PutFile(data, "groups/Layout/floor.png", "l")
                PutFile(data, "groups/Trend1/day.trd", "t")
                PutFile(data, "groups/Alarm/alarm.log", "a")
                Dim messages As New List(Of String)
                AnsweringMessages(messages, Sub() Click(_window, "ExecuteToolStripButton"), AddressOf ConfirmWarning)
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(206), _window.MessageManager.GetMessage(405)}))
                Assert.That({DeviceFile(data, "groups/Setting/system.dat"), DeviceFile(data, "groups/Layout/floor.png"), DeviceFile(data, "groups/Trend1/day.trd")}, [Is].All.Null)
                Assert.That(DeviceFile(data, "groups/Alarm/alarm.log"), [Is].EqualTo("a"))
            End Sub)
    End Sub

    <Test>
    Public Sub SearchObjectLogDownload_WritesTheLogsIntoTheFolderGiven()
        WithController(
            Sub(data)
                PutFile(data, "searchlog/object.log", "o")
                Dim folder As String = Path.Combine(data, "local")
                Directory.CreateDirectory(folder)
                Find(Of CheckBox)(_window, "BackupFolderCheckBox").Checked = True
                Find(Of TextBox)(_window, "BackupFolderTextBox").Text = folder
                Dim messages As List(Of String) = CloseMessages(Sub() Click(_window, "ToolSearchObjectLogDownloadToolStripMenuItem"), DialogResult.OK)
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(405)}))
                Using archive As ZipArchive = ZipFile.OpenRead(Path.Combine(folder, "searchlog.zip"))
                    Assert.That(archive.GetEntry("object.log"), [Is].Not.Null)
                End Using
            End Sub)
    End Sub

    <Test>
    Public Sub DeleteControllerBackup_DeletesOnlyTheBackup()
        WithController(
            Sub(data)
                PutFile(data, "groups/DeleteControllerBackup/backup.zip", "b")
                PutFile(data, "groups/Setting/system.dat", "s")
                Dim messages As New List(Of String)
                AnsweringMessages(messages, Sub() Click(_window, "ToolDeleteControllerBackupToolStripMenuItem"), AddressOf ConfirmWarning)
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(405)}))
                Assert.That(DeviceFile(data, "groups/DeleteControllerBackup/backup.zip"), [Is].Null)
                Assert.That(DeviceFile(data, "groups/Setting/system.dat"), [Is].EqualTo("s"))
            End Sub)
    End Sub

    <Test>
    Public Sub HelpAbout_PasswordTurnsOnSecretMode()
        Dim messages As New List(Of String)
        AnsweringMessages(messages, Sub() Click(_window, "HelpAboutToolStripMenuItem"), PasswordSteps("PASSWORD_PLACEHOLDER"))
        Assert.That(messages, [Is].Empty)
        Assert.That(_window.IsSecretMode, [Is].True)
        Assert.That(Item(_window, "ToolLanguageToolStripMenuItem").Available, [Is].True)
        Dim debug As DebugWindow = Application.OpenForms.OfType(Of DebugWindow)().Single()
        debug.Dispose()
    End Sub

    ''' <summary>Start state, its menu items in the language's resource; a model without a default address turns PING, Execute and backup off; an incomplete address too.</summary>
    <Test>
    Public Sub ModelChange_TheAddressItSetsDecidesPing()
        Assert.That(Find(Of ComboBox)(_window, "TargetSystemComboBox").Items.Count, [Is].EqualTo(16))
        Assert.That(Find(Of ComboBox)(_window, "TargetSystemComboBox").SelectedValue, [Is].EqualTo(CInt(SystemTypes.Picoss_GX)))
        Assert.That(Find(Of ComboBox)(_window, "TargetSystemModelComboBox").Text, [Is].EqualTo("GX server"))
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Text, [Is].EqualTo("127.0.0.1"))
        Assert.That(Find(Of Control)(_window, "PingButton").Enabled, [Is].True)
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].True)
        Assert.That(Item(_window, "ToolDeleteControllerBackupToolStripMenuItem").Text, [Is].EqualTo("Delete Controller Backup"))
        SelectSystem(SystemTypes.Picoss_GX, "GX terminal")
        Assert.That(Find(Of Button)(_window, "PingButton").Enabled, [Is].False)
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Text, [Is].EqualTo("..."))
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].False)
        Assert.That(Item(_window, "ToolFullBackupToolStripMenuItem").Enabled, [Is].False)
        Assert.That(DirectCast(Find(Of Control)(_window, "IconCheckBox"), CheckBox).Enabled, [Is].False)
        Assert.That(Find(Of Control)(_window, "TrendGroupBox").Enabled, [Is].False)
        SelectSystem(SystemTypes.Picoss_GX, "GX server")
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Text, [Is].EqualTo("127.0.0.1"))
        Assert.That(Find(Of Button)(_window, "PingButton").Enabled, [Is].True)
        Find(Of Control)(_window, "IpAddressNetworkBox").Text = "127.0.0"
        CallPrivate("IpAddressNetworkBox_Validated", Find(Of Control)(_window, "IpAddressNetworkBox"), EventArgs.Empty)
        Assert.That(Find(Of Control)(_window, "PingButton").Enabled, [Is].False)
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].False)
    End Sub

    ''' <summary>Search object log download whose reply ends before its Content-Length fails (406).</summary>
    <Test>
    Public Sub Download_ReplyCutShort_Fails()
        Dim folder As String = NewFolder("itcut")
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(ConfigurationManager.AppSettings("ControllerPort")))
        listener.Start()
        Dim server As New Thread(Sub() Serve(listener))
        server.IsBackground = True
        server.Start()
        Try
            Find(Of CheckBox)(_window, "BackupFolderCheckBox").Checked = True
            Find(Of TextBox)(_window, "BackupFolderTextBox").Text = folder
            Dim messages As List(Of String) = CloseMessages(Sub() Click(_window, "ToolSearchObjectLogDownloadToolStripMenuItem"), DialogResult.OK)
            Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(406)}))
        Finally
            listener.Stop()
            server.Join()
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>A download announces 1000 bytes, sends 10 and closes; anything else answers "OK".</summary>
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

Imports System.Configuration
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Midarel.IT

''' <summary>MidarelIT の MainWindow: 起動時の選択、システム・機種による有効/無効、実行とツール、シークレットモード。</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class ITMainWindowTests

    ''' <summary>
    ''' The window under test. SetUp opens a new one before each test and TearDown disposes it, so
    ''' state such as the chosen system, secret mode or a ticked folder option does not carry over
    ''' from one test to the next.
    ''' </summary>
    Private _window As MainWindow

    <SetUp>
    Public Sub SetUp()
        ' OpenWindow answers OK to any message box shown while the window starts and collects its
        ' text. The list passed here is never read again, so start-up messages are not checked by
        ' any test.
        _window = OpenWindow(New List(Of String))
    End Sub

    <TearDown>
    Public Sub TearDown()
        _window.Dispose()
    End Sub

    ''' <summary>
    ''' The system combo is set by SelectedValue with the enum's integer, so the combo's values must
    ''' be those integers. The model is chosen by its exact display text. If FindStringExact finds
    ''' no match it returns -1, and setting SelectedIndex to -1 clears the model selection instead
    ''' of failing.
    ''' </summary>
    Private Sub SelectSystem(ByVal system As SystemTypes, Optional ByVal modelName As String = Nothing)
        Find(Of ComboBox)(_window, "TargetSystemComboBox").SelectedValue = CInt(system)
        If modelName IsNot Nothing Then
            Find(Of ComboBox)(_window, "TargetSystemModelComboBox").SelectedIndex = Find(Of ComboBox)(_window, "TargetSystemModelComboBox").FindStringExact(modelName)
        End If
        ' Lets the window's selection-changed handlers run before the caller asserts on which
        ' controls are enabled.
        Application.DoEvents()
    End Sub

    ''' <summary>Ticks the folder option with a new folder under data; returns the folder.</summary>
    Private Function UseFolder(ByVal data As String) As String
        ' The folder is created inside the controller's data folder, so the Directory.Delete in
        ' WithController removes it along with everything else.
        Dim folder As String = Path.Combine(data, "local")
        Directory.CreateDirectory(folder)
        ' The download tools write their zip file into this folder, and the tests open it from
        ' there.
        Find(Of CheckBox)(_window, "BackupFolderCheckBox").Checked = True
        Find(Of TextBox)(_window, "BackupFolderTextBox").Text = folder
        Return folder
    End Function

    ''' <summary>A new folder under data holding versionup.zip with version.txt of the versions given.</summary>
    Private Function UpgradeFolder(ByVal data As String, ByVal versions As String) As String
        ' ZipArchiveMode.Create fails if versionup.zip already exists, so each data folder can be
        ' given an upgrade package only once.
        Dim folder As String = Path.Combine(data, "local")
        Directory.CreateDirectory(folder)
        Using archive As ZipArchive = ZipFile.Open(Path.Combine(folder, "versionup.zip"), ZipArchiveMode.Create)
            ' Writes version.txt with key=value lines joined by vbLf, such as "ROM=1.1", which is
            ' the same form the tests put in the controller's versions.txt.
            Using writer As New StreamWriter(archive.CreateEntry("version.txt").Open())
                writer.Write(versions)
            End Using
        End Using
        Return folder
    End Function

    <Test>
    Public Sub Utility_LocksAddressExceptTrendClient_AndOffersDownloadOnly()
        ' Utility selects "Trend client" as its default model. With that model the address stays
        ' editable, Execute and the initialize group are off, Download and Upgrade are on, and
        ' Restore is off.
        SelectSystem(SystemTypes.Utility)
        Assert.That(Find(Of ComboBox)(_window, "TargetSystemModelComboBox").Text, [Is].EqualTo("Trend client"))
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Enabled, [Is].True)
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].False)
        Assert.That(Find(Of Control)(_window, "InitializeGroupBox").Enabled, [Is].False)
        Assert.That(Item(_window, "ToolDownloadToolStripMenuItem").Enabled, [Is].True)
        Assert.That(Item(_window, "ToolRestoreToolStripMenuItem").Enabled, [Is].False)
        Assert.That(Item(_window, "ToolUpgradeToolStripMenuItem").Enabled, [Is].True)

        ' Changing only the model, to "Web client", is enough to lock the address box.
        SelectSystem(SystemTypes.Utility, "Web client")
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Enabled, [Is].False)
    End Sub

    ''' <summary>Execute in Delete mode: nothing ticked keeps Execute off; the ticked groups go, the others stay.</summary>
    <Test>
    Public Sub DeleteMode_Execute_DeletesTheTickedGroups()
        ' WithController passes the data folder of the controller server it started. Files put
        ' under that folder are what the controller holds, and DeviceFile reads back what is left
        ' after the operation.
        WithController(
            Sub(data)
                PutFile(data, "groups/Alarm/alarm.log", "a")
                PutFile(data, "groups/Report/day.rpt", "r")
                DirectCast(Find(Of Control)(_window, "DeleteRadioButton"), RadioButton).Checked = True
                ' Delete mode enables the delete group. Clearing every box in its panel and the
                ' trend box then proves that Execute needs at least one group ticked.
                Assert.That(Find(Of Control)(_window, "DeleteGroupBox").Enabled, [Is].True)
                For Each box As CheckBox In Find(Of Control)(_window, "DeleteFlowLayoutPanel").Controls.OfType(Of CheckBox)()
                    box.Checked = False
                Next
                DirectCast(Find(Of Control)(_window, "TrendCheckBox"), CheckBox).Checked = False
                Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].False)
                DirectCast(Find(Of Control)(_window, "AlarmCheckBox"), CheckBox).Checked = True
                Dim messages As New List(Of String)
                ' ConfirmWarning ticks the warning dialog's check box and presses OK. Message 405
                ' as the only message box marks a finished operation.
                AnsweringMessages(messages, Sub() Click(_window, "ExecuteToolStripButton"), AddressOf ConfirmWarning)
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(405)}))
                ' Only the ticked Alarm group is removed; the Report file keeps its content.
                Assert.That(DeviceFile(data, "groups/Alarm/alarm.log"), [Is].Null)
                Assert.That(DeviceFile(data, "groups/Report/day.rpt"), [Is].EqualTo("r"))
            End Sub)
    End Sub

    <Test>
    Public Sub Ping_ShowsFourRepliesAndStatistics()
        Dim address As Control = Find(Of Control)(_window, "IpAddressNetworkBox")
        ' Insert in the address box starts no ping; Enter does.
        PressKey(address, Keys.Insert)
        ' The window stays enabled, which shows that Insert started no ping.
        Assert.That(_window.Enabled, [Is].True)
        Dim messages As List(Of String) = CloseMessages(
            Sub()
                PressKey(address, Keys.Enter)
                ' The window is disabled while the ping runs. The loop pumps messages every 50 ms
                ' until the window is enabled again, and it has no time limit.
                Do Until _window.Enabled
                    Application.DoEvents()
                    Thread.Sleep(50)
                Loop
            End Sub)
        ' Single fails unless exactly one message box was shown, and that box holds the whole ping
        ' result.
        Dim text As String = messages.Single()
        Assert.That(text, Does.StartWith("Pinging 127.0.0.1:"))
        ' Splitting on the reply text gives one more piece than there are replies. For example,
        ' four replies give five pieces, and five minus one is 4.
        Assert.That(text.Split(New String() {"Reply from 127.0.0.1"}, StringSplitOptions.None).Length - 1, [Is].EqualTo(4))
        Assert.That(text, Does.Contain("Sent = 4, Received = 4, Lost = 0 (0% loss)"))
    End Sub

    ''' <summary>Tool > Initialize system (GX server): its groups go and the controller takes the program's language.</summary>
    <Test>
    Public Sub InitializeSystem_DeletesTheGroupsAndSendsTheLanguage()
        ' The default system here is the GX server. Initialize deletes the Groups group, keeps
        ' Script, and writes language.txt holding "en", the language the menus are shown in.
        WithController(
            Sub(data)
                PutFile(data, "groups/Groups/g.dat", "g")
                PutFile(data, "groups/Script/main.scr", "s")
                Dim messages As New List(Of String)
                AnsweringMessages(messages, Sub() Click(_window, "ToolInitializeSystemToolStripMenuItem"), AddressOf ConfirmWarning)
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(405)}))
                Assert.That(DeviceFile(data, "groups/Groups/g.dat"), [Is].Null)
                Assert.That(DeviceFile(data, "groups/Script/main.scr"), [Is].EqualTo("s"))
                Assert.That(DeviceFile(data, "language.txt"), [Is].EqualTo("en"))
            End Sub)
    End Sub

    ''' <summary>Tool > Full backup (no folder) writes backup.zip into the all-users backup folder; Tool > Restore, browsing from that default folder, puts the data back.</summary>
    <Test>
    Public Sub FullBackup_ThenRestore_PutsTheDataBack()
        ' The backup folder lies outside the controller data folder, so the Finally block deletes
        ' it on its own.
        Dim folder As String = Path.Combine(PSC.Framework.Util.AppUtils.GetAllUsersAppDataPath(), "backup")
        WithController(
            Sub(data)
                Try
                    PutFile(data, "versions.txt", "ROM=1.0")
                    PutFile(data, "groups/Script/main.scr", "one")
                    Dim messages As New List(Of String)
                    ' With no folder option ticked, the full backup goes to backup.zip in the
                    ' all-users folder. Its backup.txt entry is checked here.
                    AnsweringMessages(messages, Sub() Click(_window, "ToolFullBackupToolStripMenuItem"), AddressOf ConfirmWarning)
                    Using archive As ZipArchive = ZipFile.OpenRead(Path.Combine(folder, "backup.zip"))
                        Assert.That(archive.GetEntry("backup.txt"), [Is].Not.Null)
                    End Using

                    ' The file is changed after the backup, so only a real restore can bring "one"
                    ' back.
                    PutFile(data, "groups/Script/main.scr", "two")
                    ' The handlers answer the restore dialog (Browse, then OK), the folder browser
                    ' (accepted as it opens, which keeps the default backup folder) and the
                    ' warning.
                    AnsweringMessages(messages, Sub() Click(_window, "ToolRestoreToolStripMenuItem"),
                        Sub(dialog)
                            Find(Of Button)(dialog, "BrowseButton").PerformClick()
                            Find(Of Button)(dialog, "OkActionButton").PerformClick()
                        End Sub,
                        Sub(browser) DirectCast(browser.AcceptButton, Button).PerformClick(),
                        AddressOf ConfirmWarning)
                    ' The messages list is shared by both operations, so it holds one 405 from the
                    ' backup and one from the restore.
                    Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(405), _window.MessageManager.GetMessage(405)}))
                    Assert.That(DeviceFile(data, "groups/Script/main.scr"), [Is].EqualTo("one"))
                Finally
                    ' Runs in Finally so that the backup folder is removed even when an assertion
                    ' fails.
                    If Directory.Exists(folder) Then Directory.Delete(folder, True)
                End Try
            End Sub)
    End Sub

    ''' <summary>Tool > Upgrade with a newer ROM: the controller's versions change and the message names them.</summary>
    <Test>
    Public Sub Upgrade_NewerRom_ChangesTheVersions()
        WithController(
            Sub(data)
                ' The controller reports ROM 1.0 and the package offers ROM 1.1. The single
                ' message joins 405 and 705 (old and new versions) with a line break.
                PutFile(data, "versions.txt", "ROM=1.0")
                Dim folder As String = UpgradeFolder(data, "ROM=1.1")
                Dim messages As New List(Of String)
                AnsweringMessages(messages, Sub() Click(_window, "ToolUpgradeToolStripMenuItem"), Sub(dialog) OkWithFolder(dialog, folder), AddressOf ConfirmWarning)
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(405) & vbNewLine & _window.MessageManager.GetMessage(705, "1.0", "1.1")}))
                ' Trim drops any surrounding whitespace, such as a line end the controller adds
                ' when it writes the file.
                Assert.That(DeviceFile(data, "versions.txt").Trim(), [Is].EqualTo("ROM=1.1"))
            End Sub)
    End Sub

    ''' <summary>Tool > Upgrade with a version the controller has: No to the question (704) leaves it as it was, with no error shown.</summary>
    <Test>
    Public Sub Upgrade_SameVersionAnsweredNo_ChangesNothing()
        WithController(
            Sub(data)
                ' The package's ROM is newer but its WEB version equals the controller's 2.0. That
                ' match raises question 704.
                PutFile(data, "versions.txt", "ROM=1.0" & vbLf & "WEB=2.0")
                Dim folder As String = UpgradeFolder(data, "ROM=1.1" & vbLf & "WEB=2.0")
                Dim messages As New List(Of String)
                ' Every message box is answered No, including 704. The two handlers answer the
                ' folder dialog and then the warning.
                Answering(messages, Sub() Click(_window, "ToolUpgradeToolStripMenuItem"), DialogResult.No, {Sub(dialog) OkWithFolder(dialog, folder), AddressOf ConfirmWarning})
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(704)}))
                ' The exact comparison, vbLf included, shows that the file was not touched.
                Assert.That(DeviceFile(data, "versions.txt"), [Is].EqualTo("ROM=1.0" & vbLf & "WEB=2.0"))
            End Sub)
    End Sub

    ''' <summary>Tool > Download (Utility, trend client) writes the controller's download files into the folder given.</summary>
    <Test>
    Public Sub Download_WritesTheFilesIntoTheFolderGiven()
        WithController(
            Sub(data)
                PutFile(data, "download/trend.csv", "d")
                ' Utility's default model, Trend client, is the one that enables Download.
                SelectSystem(SystemTypes.Utility)
                Dim folder As String = UseFolder(data)
                Dim messages As List(Of String) = CloseMessages(Sub() Click(_window, "ToolDownloadToolStripMenuItem"), DialogResult.OK)
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(405)}))
                ' The entry is named trend.csv without its download/ prefix, so only the file
                ' names go into download.zip.
                Using archive As ZipArchive = ZipFile.OpenRead(Path.Combine(folder, "download.zip"))
                    Assert.That(archive.GetEntry("trend.csv"), [Is].Not.Null)
                End Using
            End Sub)
    End Sub

    ''' <summary>With no controller at the address, an operation fails (406).</summary>
    <Test>
    Public Sub NoControllerAtTheAddress_Fails()
        ' No controller server is started here, so the operation at the default address fails and
        ' shows 406.
        Dim messages As New List(Of String)
        AnsweringMessages(messages, Sub() Click(_window, "ToolDeleteControllerBackupToolStripMenuItem"), AddressOf ConfirmWarning)
        Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(406)}))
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
                ' Execute with the start-up choices shows 206 and then 405. It removes the
                ' Setting, Layout and Trend1 groups and leaves Alarm.
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(206), _window.MessageManager.GetMessage(405)}))
                Assert.That({DeviceFile(data, "groups/Setting/system.dat"), DeviceFile(data, "groups/Layout/floor.png"), DeviceFile(data, "groups/Trend1/day.trd")}, [Is].All.Null)
                Assert.That(DeviceFile(data, "groups/Alarm/alarm.log"), [Is].EqualTo("a"))
            End Sub)
    End Sub

    <Test>
    Public Sub SearchObjectLogDownload_WritesTheLogsIntoTheFolderGiven()
        WithController(
            Sub(data)
                ' The controller's searchlog folder comes back as searchlog.zip in the ticked
                ' folder, with object.log as an entry.
                PutFile(data, "searchlog/object.log", "o")
                Dim folder As String = UseFolder(data)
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
                ' A backup inside the groups tree and a setting group are both present; only the
                ' backup is removed.
                PutFile(data, "groups/DeleteControllerBackup/backup.zip", "b")
                PutFile(data, "groups/Setting/system.dat", "s")
                Dim messages As New List(Of String)
                AnsweringMessages(messages, Sub() Click(_window, "ToolDeleteControllerBackupToolStripMenuItem"), AddressOf ConfirmWarning)
                Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(405)}))
                Assert.That(DeviceFile(data, "groups/DeleteControllerBackup/backup.zip"), [Is].Null)
                Assert.That(DeviceFile(data, "groups/Setting/system.dat"), [Is].EqualTo("s"))
            End Sub)
    End Sub

    ''' <summary>Help > About's password turns on secret mode; Tool > Language's choice is written at File > Exit for the next start.</summary>
    <Test>
    Public Sub HelpAbout_PasswordOpensLanguage_WhoseChoiceIsWrittenAtClose()
        ' File > Exit writes the Culture setting into the test run's own config file, so its text
        ' is saved here and written back in Finally.
        Dim configFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim saved As String = IO.File.ReadAllText(configFile)
        Try
            Dim messages As New List(Of String)
            ' The password steps answer About's password prompt. No message box appears, secret
            ' mode is on, and the Language item becomes available.
            AnsweringMessages(messages, Sub() Click(_window, "HelpAboutToolStripMenuItem"), PasswordSteps("PASSWORD_PLACEHOLDER"))
            Assert.That(messages, [Is].Empty)
            Assert.That(_window.IsSecretMode, [Is].True)
            Assert.That(Item(_window, "ToolLanguageToolStripMenuItem").Available, [Is].True)
            ' Secret mode opens one DebugWindow. Single checks that there is exactly one, and it
            ' is disposed so it stays open for no later test.
            Application.OpenForms.OfType(Of DebugWindow)().Single().Dispose()
            ' Choosing English, the language already in use, shows nothing. Choosing Japanese
            ' shows message 105.
            AnsweringMessages(messages, Sub() Click(_window, "ToolLanguageEnglishToolStripMenuItem"))
            Assert.That(messages, [Is].Empty)
            AnsweringMessages(messages, Sub() Click(_window, "ToolLanguageJapaneseToolStripMenuItem"))
            Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(105)}))
            ' File > Exit asks (101): Cancel keeps the window; OK closes it and writes the language.
            Assert.That(CloseMessages(Sub() Click(_window, "FileExitToolStripMenuItem"), DialogResult.Cancel), [Is].EqualTo({_window.MessageManager.GetMessage(101)}))
            Assert.That(_window.Visible, [Is].True)
            ' Answering 101 with OK closes and disposes the window. TearDown's Dispose then runs
            ' on a form that is already disposed.
            Assert.That(CloseMessages(Sub() Click(_window, "FileExitToolStripMenuItem"), DialogResult.OK), [Is].EqualTo({_window.MessageManager.GetMessage(101)}))
            Assert.That(_window.IsDisposed, [Is].True)
            ' The file is read through a mapped configuration because
            ' ConfigurationManager.AppSettings keeps the values it loaded at start and would not
            ' show what was just written.
            Dim map As New ExeConfigurationFileMap With {.ExeConfigFilename = configFile}
            Assert.That(ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None).AppSettings.Settings("Culture").Value, [Is].EqualTo("ja"))
        Finally
            ' Puts back the config text saved at the start, so the Culture setting does not change
            ' later tests or runs.
            IO.File.WriteAllText(configFile, saved)
        End Try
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
        ' The GX terminal model has no default address, so the box shows "..." with four empty
        ' parts. Ping, Execute, Full backup, the icon box and the trend group all turn off.
        SelectSystem(SystemTypes.Picoss_GX, "GX terminal")
        Assert.That(Find(Of Button)(_window, "PingButton").Enabled, [Is].False)
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Text, [Is].EqualTo("..."))
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].False)
        Assert.That(Item(_window, "ToolFullBackupToolStripMenuItem").Enabled, [Is].False)
        Assert.That(DirectCast(Find(Of Control)(_window, "IconCheckBox"), CheckBox).Enabled, [Is].False)
        Assert.That(Find(Of Control)(_window, "TrendGroupBox").Enabled, [Is].False)
        ' Choosing GX server again puts its default address back and turns Ping on.
        SelectSystem(SystemTypes.Picoss_GX, "GX server")
        Assert.That(Find(Of Control)(_window, "IpAddressNetworkBox").Text, [Is].EqualTo("127.0.0.1"))
        Assert.That(Find(Of Button)(_window, "PingButton").Enabled, [Is].True)
        ' "127.0.0" has only three parts, so the address is incomplete and Ping and Execute turn
        ' off.
        Find(Of Control)(_window, "IpAddressNetworkBox").Text = "127.0.0"
        Assert.That(Find(Of Control)(_window, "PingButton").Enabled, [Is].False)
        Assert.That(Item(_window, "ExecuteToolStripButton").Enabled, [Is].False)
    End Sub

    ''' <summary>Search object log download whose reply ends before its Content-Length fails (406).</summary>
    <Test>
    Public Sub Download_ReplyCutShort_Fails()
        Dim folder As String = NewFolder("itcut")
        ' Listens on the same ControllerPort setting the program connects to, so this server plays
        ' the controller. It must not run at the same time as WithController.
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(ConfigurationManager.AppSettings("ControllerPort")))
        listener.Start()
        Dim server As New Thread(Sub() Serve(listener))
        ' As a background thread, the server cannot keep the test process alive.
        server.IsBackground = True
        server.Start()
        Try
            Find(Of CheckBox)(_window, "BackupFolderCheckBox").Checked = True
            Find(Of TextBox)(_window, "BackupFolderTextBox").Text = folder
            Dim messages As List(Of String) = CloseMessages(Sub() Click(_window, "ToolSearchObjectLogDownloadToolStripMenuItem"), DialogResult.OK)
            Assert.That(messages, [Is].EqualTo({_window.MessageManager.GetMessage(406)}))
        Finally
            ' Stop comes before Join because Serve waits in AcceptTcpClient, and only Stop makes
            ' that call throw so the loop can end.
            listener.Stop()
            server.Join()
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>A download announces 1000 bytes, sends 10 and closes; anything else answers "OK".</summary>
    Private Shared Sub Serve(ByVal listener As TcpListener)
        ' Each pass serves one connection and closes it.
        Do
            Dim client As TcpClient
            Try
                ' Throws once the listener is stopped; that ends the loop.
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Dim head As New StringBuilder()
                ' Reads the request head one byte at a time until the blank line. Each byte
                ' becomes one char, so only an ASCII head is read correctly. The read stops early
                ' if the stream ends.
                Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
                    Dim b As Integer = stream.ReadByte()
                    If b < 0 Then Exit Do
                    head.Append(ChrW(b))
                Loop
                ' Stays 0 when the request has no Content-Length, which means no body is read.
                Dim length As Integer = 0
                For Each line As String In head.ToString().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                    ' "Content-Length:" is 15 characters, so Substring(15) keeps the number. For
                    ' example, "Content-Length: 42" gives 42.
                    If line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = Integer.Parse(line.Substring(15).Trim())
                Next
                ' The upper bound length - 1 gives length bytes, and -1 gives an empty array when
                ' the length is 0.
                Dim body(length - 1) As Byte
                Dim read As Integer = 0
                Do While read < length
                    ' Reads the whole request body before replying.
                    read += stream.Read(body, read, length - read)
                Loop
                ' Only POST /download requests get the short reply; every other request gets "OK".
                Dim cut As Boolean = head.ToString().StartsWith("POST /download")
                Dim content As Byte() = Encoding.ASCII.GetBytes(If(cut, "0123456789", "OK"))
                ' For a download the reply announces 1000 bytes but sends 10, and the Using block
                ' then closes the connection. The client therefore meets the end of the stream 990
                ' bytes early. Other replies announce their true length.
                Dim reply As Byte() = Encoding.ASCII.GetBytes(String.Format("HTTP/1.1 200 OK{0}Content-Length: {1}{0}Connection: close{0}{0}", vbCrLf, If(cut, 1000, content.Length)))
                stream.Write(reply, 0, reply.Length)
                stream.Write(content, 0, content.Length)
            End Using
        Loop
    End Sub

End Class

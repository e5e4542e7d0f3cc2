' Main form of a maintenance tool: the user picks a target system and model, enters an IP address
' and chooses an operation, and the form turns those choices into a ServerEntity for an
' OperationController while a ProgressDialog shows progress. Initialize loads the model list and
' defaults, then ChangeModelName binds the model combo, whose handler sets _targetServer and
' enables or disables menu items and check boxes. Each action calls Check, asks for confirmation,
' fills a ServerEntity with an Operation and TruncateGroup flags, and passes it to
' Execute(server), which adds shared settings and starts the operation. _targetSystem and
' _targetServer are the shared state behind every enable rule and flag choice.
Option Explicit On
Option Infer Off

Imports System.Text
Imports System.Net.NetworkInformation

Imports PSC.Framework.Globalization
Imports PSC.Framework.Net
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.Net.Sockets
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Collections
Imports PSC.Framework.Attribute

Imports Midarel
Imports Midarel.Net
Imports Midarel.Entity
Imports Midarel.Controller
Imports Midarel.Collections
Imports Midarel.IT.Entity

Public Class MainWindow

    ''' <summary>
    ''' True until Initialize finishes, so the system combo handler ignores the selection changes
    ''' Initialize makes itself; Initialize then calls ChangeModelName once on its own.
    ''' </summary>
    Private _isInitialize As Boolean = True
    ''' <summary>
    ''' Created only when secret mode is switched on; Execute hooks its ActionExecution handler only
    ''' in secret mode.
    ''' </summary>
    Private _debug As DebugWindow
    ''' <summary>
    ''' Starts at -1, outside any system chosen by the user, until a default entry in Initialize or
    ''' the system combo handler assigns it.
    ''' </summary>
    Private _targetSystem As SystemTypes = -1
    ''' <summary>
    ''' Taken from the selected model's defaults in the model combo handler; with _targetSystem it
    ''' decides which menu items are enabled and which flags an operation gets.
    ''' </summary>
    Private _targetServer As ServerTypes = 0
    ''' <summary>
    ''' Read once in Initialize; ChangeModelName asks it for the models of the current system.
    ''' </summary>
    Private _systemModelList As SystemModelNameEntity
    ''' <summary>
    ''' Built in Initialize with the current culture name; the language menu asks it to check a new
    ''' culture, and FormClosed asks it to save the configuration.
    ''' </summary>
    Private _appConfigManager As SFC.Manager.AppConfigManager

#Region "メニュー"
    ''' <summary>
    ''' Routes the menu command through the toolbar button so both share one code path.
    ''' </summary>
    Private Sub FileExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileExitToolStripMenuItem.Click
        ExitToolStripButton.PerformClick()
    End Sub

    ''' <summary>
    ''' Runs the same confirmation and execution path as the Execute toolbar button.
    ''' </summary>
    Private Sub OperationExecuteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OperationExecuteToolStripMenuItem.Click
        ExecuteToolStripButton.PerformClick()
    End Sub

    ''' <summary>
    ''' Full backup needs no flag choices: after the backup folder check and one warning, only the
    ''' address and the Backup operation are set before Execute adds the shared settings.
    ''' </summary>
    Private Sub ToolFullBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolFullBackupToolStripMenuItem.Click
        Try
            Check()
            Using dlg As New WarningDialog()
                If dlg.ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If
            End Using

            ' The address is passed to the constructor and also assigned to Address, as in every
            ' handler here.
            Dim server As New Midarel.Entity.ServerEntity(IpAddressNetworkBox.Text)
            server.Address = IpAddressNetworkBox.Text
            server.Operation = OperationTypes.Backup
            Execute(server)

        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an Initialize request whose TruncateGroup depends on the system. For example,
    ''' Picoss_GX with ZServer gets Groups Or Alarm, and Trend1 Or Trend2 are added when the model's
    ''' defaults say trend files should be deleted.
    ''' </summary>
    Private Sub ToolInitializeSystemToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolInitializeSystemToolStripMenuItem.Click
        Try
            Check()
            Dim isR3Register As Boolean = False
            Using dlg As New WarningDialog
                ' The delete check box appears only for Utility targets whose server is a web,
                ' historian, trend or report client; for every other target IsDelete is read back
                ' without being offered.
                dlg.UseDeleteCheckBox = (_targetSystem = SystemTypes.Utility _
                                         And (_targetServer = ServerTypes.WebClient _
                                              Or _targetServer = ServerTypes.HistorianClient _
                                              Or _targetServer = ServerTypes.TrendClient _
                                              Or _targetServer = ServerTypes.ReportClient))

                If dlg.ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If
                isR3Register = dlg.IsDelete
            End Using
            ' Read after the dialog closes, so a cancelled dialog never looks up model defaults;
            ' it needs a selected model.
            Dim model As SystemModelDefault = GetSystemDefaultOfSelectedModel()

            Dim server As New Midarel.Entity.ServerEntity(IpAddressNetworkBox.Text)
            server.Address = IpAddressNetworkBox.Text
            server.Operation = OperationTypes.Initialize

            Select Case _targetSystem
                Case SystemTypes.Picoss_GX, SystemTypes.Picoss_FX, SystemTypes.Picoss_SSL
                    server.TruncateGroup = TruncateGroup.Groups
                    If _targetServer = ServerTypes.ZServer Then
                        server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Alarm
                    End If
                Case SystemTypes.Picoss_GXR
                    ' Picoss_GXR always gets both Alarm and Groups, whatever the server type.
                    server.TruncateGroup = (server.TruncateGroup Or TruncateGroup.Alarm) Or TruncateGroup.Groups
                Case SystemTypes.Utility
                    ' For Utility, the dialog choice replaces the flags (Server or Script) and
                    ' also passes the delete mode name, such as "R3Delete", as a parameter keyed
                    ' by the server type name.
                    If isR3Register Then
                        server.TruncateGroup = TruncateGroup.Server
                        server.SetParameter(_targetServer.ToString(), CType(DeleteMode.R3Delete, DeleteMode).ToString)
                    Else
                        server.TruncateGroup = TruncateGroup.Script
                        server.SetParameter(_targetServer.ToString(), CType(DeleteMode.NormalDelete, DeleteMode).ToString)
                    End If
                    ' Only the trend client sends the model's default IP address as the server
                    ' Name.
                    If _targetServer = ServerTypes.TrendClient Then
                        server.Name = model.DefaultIpAddress
                    End If
                Case Else
                    ' Any other system clears the web, alarm, scheduler, report, history, script,
                    ' layout and position data.
                    server.TruncateGroup = TruncateGroup.Web Or TruncateGroup.Alarm Or TruncateGroup.Scheduler Or TruncateGroup.Report Or TruncateGroup.History Or TruncateGroup.Script Or TruncateGroup.Layout Or TruncateGroup.Position
            End Select

            ' These model-driven flags are ORed on after the Select, so they add to whatever the
            ' system case chose and never remove from it.
            If model.ShouldDeleteLayoutFile Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Layout
            End If
            If model.ShouldDeleteTrendFile Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Trend1 Or TruncateGroup.Trend2
            End If

            Execute(server)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Restore asks for two confirmations: first the restore dialog, which gives the trend choice
    ''' and the source directory, then a general warning. Cancelling either one stops the handler
    ''' before any request is built.
    ''' </summary>
    Private Sub ToolRestoreToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolRestoreToolStripMenuItem.Click
        Try
            Check()
            Dim restoreTrend As Boolean = False
            Dim restoreDirectory As String = String.Empty
            Using dlg As New RestoreConfirmDialog
                dlg.IsSecretMode = Me.IsSecretMode
                ' The dialog receives the system type straight from the combo, not from
                ' _targetSystem.
                dlg.SystemType = CType(TargetSystemComboBox.SelectedValue, SystemTypes)
                If dlg.ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If
                restoreTrend = dlg.RestoreTrend
                restoreDirectory = dlg.RestoreDirectory
            End Using

            Using dlg2 As New WarningDialog()
                If dlg2.ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If
            End Using

            Dim server As New Midarel.Entity.ServerEntity(IpAddressNetworkBox.Text)
            server.Address = IpAddressNetworkBox.Text
            server.Operation = OperationTypes.Restore
            ' Restore always includes Script; trend data is added only when the dialog asked for
            ' it.
            server.TruncateGroup = TruncateGroup.Script
            If restoreTrend Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Trend1 Or TruncateGroup.Trend2
            End If
            server.RestoreDirectory = restoreDirectory
            Execute(server)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Upgrade takes its source directory from the confirm dialog and passes it through
    ''' RestoreDirectory, the same field that restore uses.
    ''' </summary>
    Private Sub ToolUpgradeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolUpgradeToolStripMenuItem.Click
        Try
            Check()
            Dim directory As String = String.Empty
            Using dlg As New UpgradeConfirmDialog
                dlg.IsSecretMode = Me.IsSecretMode
                If dlg.ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If
                directory = dlg.UpgradeDirectory
            End Using
            Using dlg As New WarningDialog()
                ' Selects a different warning text for the upgrade confirmation than the other
                ' handlers show.
                dlg.MessageNo = 104
                If dlg.ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If
            End Using

            Dim server As New Midarel.Entity.ServerEntity(IpAddressNetworkBox.Text)
            server.Address = IpAddressNetworkBox.Text
            server.Operation = OperationTypes.Upgrade
            server.TruncateGroup = TruncateGroup.Utility
            server.RestoreDirectory = directory
            Execute(server)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Download runs without a confirmation dialog and with no truncate flags.
    ''' </summary>
    Private Sub ToolDownloadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolDownloadToolStripMenuItem.Click
        Try
            Check()
            Dim server As New Midarel.Entity.ServerEntity(IpAddressNetworkBox.Text)
            server.Address = IpAddressNetworkBox.Text
            server.Operation = OperationTypes.Download
            ' The flags are set to zero here, so the request has no truncate groups.
            server.TruncateGroup = CType(0, TruncateGroup)
            Execute(server)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a Truncate request limited to the controller backup group; the menu item is enabled
    ''' only when the model's defaults allow it.
    ''' </summary>
    Private Sub ToolDeleteControllerBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolDeleteControllerBackupToolStripMenuItem.Click
        Try
            Check()

            Using dlg As New WarningDialog()
                If dlg.ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If
            End Using

            Dim server As New Midarel.Entity.ServerEntity(IpAddressNetworkBox.Text)
            server.Address = IpAddressNetworkBox.Text
            server.Operation = OperationTypes.Truncate
            server.TruncateGroup = TruncateGroup.DeleteControllerBackup
            Execute(server)

        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same zero-flag form as Download; Execute later picks the download routine for this
    ''' operation too.
    ''' </summary>
    Private Sub ToolToolSearchObjectLogDownloadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolSearchObjectLogDownloadToolStripMenuItem.Click
        Try
            Check()

            Dim server As New Midarel.Entity.ServerEntity(IpAddressNetworkBox.Text)
            server.Address = IpAddressNetworkBox.Text
            server.Operation = OperationTypes.SearchObjectLogDownload
            server.TruncateGroup = CType(0, TruncateGroup)
            Execute(server)
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Attached in Initialize to each language item instead of by Handles. It checks only the
    ''' clicked item, as a radio group would, and passes its Tag to the config manager; a False
    ''' result shows message M105.
    ''' </summary>
    Private Sub LanguageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            For Each item As ToolStripMenuItem In ToolLanguageToolStripMenuItem.DropDownItems
                item.Checked = item.Equals(sender)
            Next
            If Not _appConfigManager.CheckCultureName((DirectCast(sender, ToolStripMenuItem)).Tag) Then
                MessageManager.[Show](MessageID.M105, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Outside secret mode the splash window can be switched to a roll-change mode guarded by a
    ''' password dialog; an OK result turns secret mode on and reveals the debug window and language
    ''' menu.
    ''' </summary>
    Private Sub HelpAboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpAboutToolStripMenuItem.Click
        Try
            Using dlg As New SplashWindow()
                If Not Me.IsSecretMode Then
                    dlg.CanRollChange = True
                    dlg.SetClickableRange()
                    dlg.RollDialog = New PasswordDialog
                End If
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    Me.IsSecretMode = True
                    ChangeSecretModeVisible()
                End If
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#End Region

#Region "メインウィンドウ"
    ''' <summary>
    ''' Brings the window to the front once it is first displayed.
    ''' </summary>
    Private Sub MainWindow_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            Me.BringToForeground()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Closing goes ahead only when the user confirms message M101; any other answer sets Cancel
    ''' and keeps the form open.
    ''' </summary>
    Private Sub MainWindow_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If MessageManager.Show(MessageID.M101, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                e.Cancel = True
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Runs only after closing was confirmed, so the configuration is saved once, on the way out.
    ''' </summary>
    Private Sub MainWindow_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            _appConfigManager.ChangeAppConfig()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Adds one more confirmation (M206) when trend deletion is active, because trend data is ORed
    ''' into both setting and delete requests.
    ''' </summary>
    Private Sub ExecuteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteToolStripButton.Click
        Try
            Check()
            If TrendCheckBox.Enabled AndAlso TrendCheckBox.Checked Then
                If MessageManager.Show(MessageID.M206, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                    Exit Sub
                End If
            End If

            Using dlg As New WarningDialog()
                If dlg.ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If
            End Using

            Execute()

        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
    Private Sub ExitToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripButton.Click
        Try
            Me.Close()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' SelectedValue may not be an integer while the combo is being bound, so the handler stops
    ''' unless it parses. During Initialize it also stops, so _targetSystem keeps the value
    ''' Initialize set.
    ''' </summary>
    Private Sub TargetSystemComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TargetSystemComboBox.SelectedIndexChanged
        Try
            Dim value As String = Convert.ToString(TargetSystemComboBox.SelectedValue)
            Dim intValue As Integer = 0
            If Integer.TryParse(value, intValue) = False Then
                Exit Sub
            End If

            If _isInitialize Then Exit Sub

            _targetSystem = CType(TargetSystemComboBox.SelectedValue, SystemTypes)

            ' Rebinding the model list runs the model handler, which recomputes _targetServer and
            ' every enable state for the new system.
            ChangeModelName()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Recomputes every capability switch from the selected system, server type and model defaults.
    ''' The type check skips the calls made while the list is bound or empty, when SelectedValue is
    ''' not a model.
    ''' </summary>
    Private Sub TargetSystemModelComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TargetSystemModelComboBox.SelectedIndexChanged
        Try
            If TypeOf TargetSystemModelComboBox.SelectedValue Is CorrespondenceModel = False Then
                Exit Sub
            End If

            Dim model As SystemModelDefault = GetSystemDefaultOfSelectedModel()
            _targetServer = model.ServerType

            ' Full backup is available for WebGX only in secret mode, for Picoss_GX only on
            ' ZServer, and always for Picoss_GXR.
            ToolFullBackupToolStripMenuItem.Enabled = (_targetSystem = SystemTypes.WebGX AndAlso Me.IsSecretMode) _
                                                      OrElse (_targetSystem = SystemTypes.Picoss_GX AndAlso _targetServer = ServerTypes.ZServer) _
                                                      OrElse _targetSystem = SystemTypes.Picoss_GXR


            InitializeGroupBox.Enabled = (_targetSystem = SystemTypes.Picoss_GX AndAlso _targetServer = ServerTypes.ZServer) _
                                         Or _targetSystem = SystemTypes.Picoss_GXR _
                                         Or _targetSystem = SystemTypes.Smoppy _
                                         Or _targetSystem = SystemTypes.Sentry _
                                         Or _targetSystem = SystemTypes.WebGX

            TrendGroupBox.Enabled = model.TrendFileEnabled

            ' Choosing a model always overwrites the address with that model's default, even if
            ' the user typed one.
            IpAddressNetworkBox.Text = model.DefaultIpAddress

            Select Case _targetSystem
                Case SystemTypes.Utility
                    ' For Utility the address can be edited only for the trend client or in secret
                    ' mode; the I2 systems allow it only in secret mode.
                    IpAddressNetworkBox.Enabled = (_targetServer = ServerTypes.TrendClient OrElse Me.IsSecretMode)
                Case SystemTypes.Picoss_I2, SystemTypes.Picoss_I2S
                    IpAddressNetworkBox.Enabled = Me.IsSecretMode
                Case Else
                    IpAddressNetworkBox.Enabled = True
            End Select

            ToolUpgradeToolStripMenuItem.Enabled = (_targetSystem = SystemTypes.Picoss_GX AndAlso _targetServer = ServerTypes.ZServer) _
                                                   Or _targetSystem = SystemTypes.Picoss_GXR _
                                                   Or _targetSystem = SystemTypes.Sentry _
                                                   Or _targetSystem = SystemTypes.WebGX _
                                                   Or _targetSystem = SystemTypes.Utility _
                                                   Or _targetSystem = SystemTypes.Picoss_I2 _
                                                   Or _targetSystem = SystemTypes.Picoss_I2S

            ' Restore is offered for every system except Utility and the two I2 systems, which are
            ' exactly the ones that get Download instead.
            ToolRestoreToolStripMenuItem.Enabled = _targetSystem <> SystemTypes.Utility _
                                                   AndAlso _targetSystem <> SystemTypes.Picoss_I2 _
                                                   AndAlso _targetSystem <> SystemTypes.Picoss_I2S

            ToolDownloadToolStripMenuItem.Enabled = _targetSystem = SystemTypes.Utility OrElse _targetSystem = SystemTypes.Picoss_I2 OrElse _targetSystem = SystemTypes.Picoss_I2S

            ToolDeleteControllerBackupToolStripMenuItem.Enabled = model.DeleteControllerBackupFileEnabled

            IconCheckBox.Enabled = (_targetSystem = SystemTypes.Picoss_GX AndAlso _targetServer = ServerTypes.ZServer)

            LayoutCheckBox.Enabled = model.LayoutFileEnabled
            PositionCheckBox.Enabled = model.PositionFileEnabled

            ToolSearchObjectLogDownloadToolStripMenuItem.Enabled = model.SearchObjectLogDownloadEnabled

            ' Called last, after the check boxes' Enabled states have changed, so the execute
            ' enabling sees the new states.
            DeleteCheckBox_CheckedChanged(sender, e)

        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Re-validates on each field edit, so the Ping and Execute states follow the address as it is
    ''' typed.
    ''' </summary>
    Private Sub IpAddressNetworkBox_FieldChanged(ByVal sender As Object, ByVal e As NetworkBoxFieldChangedEventArgs) Handles IpAddressNetworkBox.FieldChanged
        IpAddressNetworkBox_Validated(sender, e)
    End Sub
    Private Sub IpAddressNetworkBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles IpAddressNetworkBox.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If PingButton.Enabled Then
                    PingButton.PerformClick()
                End If
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parsing the text as an IP address decides whether Ping is enabled. Because
    ''' ChangeControlEnable reads PingButton.Enabled, an address that does not parse also disables
    ''' Execute.
    ''' </summary>
    Private Sub IpAddressNetworkBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles IpAddressNetworkBox.Validated
        Try
            PingButton.Enabled = System.Net.IPAddress.TryParse(IpAddressNetworkBox.Text, Nothing)
            ProcessingRadioButton_CheckedChanged(sender, e)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    Private Sub PingButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PingButton.Click
        Try
            ' The whole form stays disabled until RunWorkerCompleted re-enables it, so a second
            ' ping cannot start while one is running.
            Me.Enabled = False
            PingBackgroundWorker.RunWorkerAsync(IpAddressNetworkBox.Text)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both operation radio buttons; the delete options are editable only in delete mode.
    ''' </summary>
    Private Sub ProcessingRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteRadioButton.CheckedChanged, SettingRadioButton.CheckedChanged
        Try
            DeleteGroupBox.Enabled = DeleteRadioButton.Checked

            ChangeControlEnable()
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Every delete-option check box feeds the same rule for enabling Execute.
    ''' </summary>
    Private Sub DeleteCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ReportCheckBox.CheckedChanged, AlarmCheckBox.CheckedChanged, ScheduleCheckBox.CheckedChanged, TrendCheckBox.CheckedChanged, IconCheckBox.CheckedChanged, LayoutCheckBox.CheckedChanged, PositionCheckBox.CheckedChanged
        Try
            ChangeControlEnable()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the browser at the folder already typed; a cancelled browse leaves the text
    ''' unchanged.
    ''' </summary>
    Private Sub BackupBrowseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackupBrowseButton.Click
        Try
            Using dlg As New FolderBrowserDialog
                dlg.SelectedPath = BackupFolderTextBox.Text
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    BackupFolderTextBox.Text = dlg.SelectedPath
                End If
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The folder text is ignored while the box is unchecked: Check only tests it when checked, and
    ''' Execute(server) sends an empty directory otherwise.
    ''' </summary>
    Private Sub BackupFolderCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BackupFolderCheckBox.CheckedChanged
        Try
            Dim isChecked As Boolean = BackupFolderCheckBox.Checked
            BackupFolderTextBox.Enabled = isChecked
            BackupBrowseButton.Enabled = isChecked
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Runs on the worker thread and only builds text; the UI thread shows it in
    ''' RunWorkerCompleted. It sends four echo requests one after another and pauses 500 ms after
    ''' each success, so failed replies add no extra delay.
    ''' </summary>
    Private Sub PingBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles PingBackgroundWorker.DoWork
        Dim address As String = e.Argument.ToString()
        Dim info As New StringBuilder()
        info.AppendLine(String.Format(MessageManager.GetMessage(MessageID.M201), address))
        Dim socketPing As New PSC.Framework.Net.Sockets.Ping()
        Dim LoopCounter As Integer = 4
        Dim okCount As Integer = 0
        For i As Integer = 1 To LoopCounter
            Dim result As PingReply
            Using pinger As New System.Net.NetworkInformation.Ping
                result = pinger.Send(address)
            End Using
            If result.Status = IPStatus.Success Then
                info.AppendLine(String.Format(MessageManager.GetMessage(MessageID.M202), result.Address, result.RoundtripTime, result.Options.Ttl))
                okCount += 1
                System.Threading.Thread.Sleep(500)
            Else
                ' Status values outside IPStatus are reported as Unknown; the name is then split
                ' at capitals, so "TimedOut" becomes "Timed Out.".
                Dim status As String = If([Enum].IsDefined(GetType(IPStatus), result.Status), result.Status.ToString, IPStatus.Unknown.ToString())
                If Not String.IsNullOrEmpty(status) Then
                    Dim length As Integer = status.Length - 1
                    For j As Integer = 1 To length
                        If [Char].IsUpper(status.Chars(j)) Then
                            ' After the insert, the capital moves one place right. Adding 1 to j,
                            ' plus the loop's own step, moves past it so the same letter is not
                            ' split again. In "TimedOut", 'O' at 5 gets a space and the scan
                            ' resumes at 7.
                            status = status.Insert(j, " ")
                            j += 1
                            length += 1
                        End If
                    Next
                    status += "."
                    info.AppendLine(status)
                End If
            End If
        Next

        info.AppendLine(String.Format(MessageManager.GetMessage(MessageID.M203), address))
        ' The last argument is the lost fraction as a Double: with 3 of 4 replies, (4 - 3) / 4 =
        ' 0.25.
        info.AppendLine(String.Format(MessageManager.GetMessage(MessageID.M204), LoopCounter, okCount, LoopCounter - okCount, CType(LoopCounter - okCount, Double) / LoopCounter))

        ' The StringBuilder itself is the result; the completion handler calls ToString on it.
        e.Result = info
    End Sub

    Private Sub PingBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles PingBackgroundWorker.ProgressChanged

    End Sub

    ''' <summary>
    ''' Errors from DoWork arrive in e.Error, not as exceptions. The Finally block re-enables the
    ''' form in every case, including a failure while showing the result.
    ''' </summary>
    Private Sub PingBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PingBackgroundWorker.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                ShowException(e.Error)
            ElseIf e.Cancelled = False Then
                MessageBox.Show(Me, e.Result.ToString(), "ping")
            End If
        Catch ex As Exception
            ShowException(ex)
        Finally
            Me.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' Order matters. The model list must be loaded before ChangeModelName binds it, the defaults
    ''' must set _targetSystem before that call, and _isInitialize is cleared last so the selection
    ''' changes made here do not run the system combo handler.
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Mono's ToolStripPanel sizes itself to its first row only (the menu); the panel is kept
        ' as high as the toolbar row below it, so that the Execute/Exit buttons show.
        ToolStripContainer1.TopToolStripPanel.MinimumSize = New Size(0, ToolStrip1.Bottom)
        Dim reader As New SFC.Manager.CorrespondenceModelManager()
        _systemModelList = reader.Read()

        ' Setting mode and all delete options checked are the starting state; the backup folder
        ' starts off with its controls disabled.
        SettingRadioButton.Checked = True

        For Each ctl As CheckBox In DeleteFlowLayoutPanel.Controls.OfType(Of CheckBox)
            ctl.Checked = True
        Next
        TrendCheckBox.Checked = True

        BackupFolderCheckBox.Checked = False
        BackupFolderTextBox.Enabled = False
        BackupBrowseButton.Enabled = False

        Dim bmsManager As New Midarel.Manager.BmsManager()
        Dim list As BmsCollection = bmsManager.Read()

        For Each item As BmsEntity In list.Items
            If item.Options IsNot Nothing Then
                Dim boolString As KeyValueEntity = item.Options.GetKeyValueEntity("Default")
                If boolString IsNot Nothing AndAlso boolString.Value IsNot Nothing Then
                    Dim value As String = boolString.Value
                    Dim result As Boolean = False
                    ' A Default value that parses as True selects that entry. A later matching
                    ' entry overrides an earlier one.
                    If Boolean.TryParse(value, result) AndAlso result Then
                        TargetSystemComboBox.SelectedValue = Convert.ToInt32(item.SystemType)
                        _targetSystem = item.SystemType
                        IpAddressNetworkBox.Text = item.DefaultIpAddress
                    End If
                End If
            End If

        Next

        ' The language items are checked and given their handler after the culture is known, so
        ' the item whose Tag matches the current culture starts checked.
        _appConfigManager = New SFC.Manager.AppConfigManager(Me.CultureEntity.Name)
        For Each item As ToolStripMenuItem In ToolLanguageToolStripMenuItem.DropDownItems
            If item.Tag.Equals(Me.CultureEntity.Name) Then
                item.Checked = True
            End If
            AddHandler item.Click, AddressOf LanguageToolStripMenuItem_Click
        Next

        ChangeModelName()

        _isInitialize = False
    End Sub

    ''' <summary>
    ''' Execute is enabled only when the address parses and there is something to do: Setting mode,
    ''' or a delete option that counts. Schedule, Alarm and Report count whenever checked, while
    ''' Icon, Layout, Position and Trend count only while enabled.
    ''' </summary>
    Private Sub ChangeControlEnable()
        Dim isParameterCheck As Boolean = False
        If PingButton.Enabled Then
            If SettingRadioButton.Checked OrElse ScheduleCheckBox.Checked OrElse AlarmCheckBox.Checked OrElse ReportCheckBox.Checked OrElse (IconCheckBox.Checked AndAlso IconCheckBox.Enabled) OrElse (LayoutCheckBox.Checked AndAlso LayoutCheckBox.Enabled) OrElse (PositionCheckBox.Checked AndAlso PositionCheckBox.Enabled) OrElse (TrendCheckBox.Checked AndAlso TrendCheckBox.Enabled) Then
                isParameterCheck = True
            End If
        End If

        Dim isSaveCheck As Boolean = isParameterCheck
        ' Some systems never enable Execute: Picoss_FX and Picoss_SSL, Picoss_GX on any server but
        ' ZServer, Utility, and both I2 systems. For them only the Tool menu operations apply.
        Select Case _targetSystem
            Case SystemTypes.Picoss_GX, SystemTypes.Picoss_FX, SystemTypes.Picoss_SSL
                If Not (_targetSystem = SystemTypes.Picoss_GX AndAlso _targetServer = ServerTypes.ZServer) Then
                    isSaveCheck = False
                End If
            Case SystemTypes.Utility, SystemTypes.Picoss_I2, SystemTypes.Picoss_I2S
                isSaveCheck = False
        End Select
        OperationExecuteToolStripMenuItem.Enabled = isSaveCheck
        ExecuteToolStripButton.Enabled = isSaveCheck
    End Sub

    ''' <summary>
    ''' Called first by every operation handler. Its ApplicationException is reported through
    ''' ShowApplicationException where a handler catches that type, and through ShowException
    ''' otherwise.
    ''' </summary>
    Private Sub Check()
        If (BackupFolderCheckBox.Checked AndAlso String.IsNullOrEmpty(BackupFolderTextBox.Text)) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageID.M102))
        End If
    End Sub


    ''' <summary>
    ''' Builds the request for the Execute button from the radio choice. Setting mode uses the
    ''' Setting group plus the model-driven layout and trend flags. Delete mode ORs one group onto
    ''' the existing value for each checked option.
    ''' </summary>
    Private Sub Execute()
        Dim server As New Midarel.Entity.ServerEntity(IpAddressNetworkBox.Text)
        server.Address = IpAddressNetworkBox.Text
        If SettingRadioButton.Checked Then
            ' 初期設定
            server.Operation = OperationTypes.Setting
            server.TruncateGroup = TruncateGroup.Setting
            Dim model As SystemModelDefault = GetSystemDefaultOfSelectedModel()
            If model.ShouldDeleteLayoutFile Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Layout
            End If
            If model.ShouldDeleteTrendFile Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Trend1 Or TruncateGroup.Trend2
            End If
        ElseIf DeleteRadioButton.Checked Then
            ' データ削除
            server.Operation = OperationTypes.Truncate
            If ScheduleCheckBox.Checked Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Scheduler
            End If
            If AlarmCheckBox.Checked Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Alarm
            End If
            If ReportCheckBox.Checked Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Report
            End If
            If IconCheckBox.Enabled AndAlso IconCheckBox.Checked Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Icon
            End If
            If LayoutCheckBox.Enabled AndAlso LayoutCheckBox.Checked Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Layout
            End If
            If PositionCheckBox.Enabled AndAlso PositionCheckBox.Checked Then
                server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Position
            End If
        End If

        ' Trend flags are added after either branch, so trend deletion also applies to Setting
        ' requests when its check box is enabled and checked.
        If TrendCheckBox.Enabled AndAlso TrendCheckBox.Checked Then
            server.TruncateGroup = server.TruncateGroup Or TruncateGroup.Trend1 Or TruncateGroup.Trend2
        End If

        Execute(server)
    End Sub

    ''' <summary>
    ''' Shared final step for every operation: it copies the backup folder, target system, server
    ''' type, language, message texts and model defaults into the request. It then starts the
    ''' matching routine on a new controller and shows the progress dialog modally.
    ''' </summary>
    Private Sub Execute(ByVal server As Midarel.Entity.ServerEntity)
        If BackupFolderCheckBox.Checked Then
            server.BackupDirectory = BackupFolderTextBox.Text
        Else
            server.BackupDirectory = String.Empty
        End If

        server.SystemType = _targetSystem
        server.ServerType = _targetServer


        ' A language is sent only to ZServer on Picoss_FX, Picoss_GX or Picoss_SSL, and to Sentry;
        ' other targets leave it unset.
        Select Case _targetSystem
            Case SystemTypes.Picoss_FX, SystemTypes.Picoss_GX, SystemTypes.Picoss_SSL
                If _targetServer = ServerTypes.ZServer Then
                    server.Language = Me.CultureEntity.Name
                End If
            Case SystemTypes.Sentry
                server.Language = Me.CultureEntity.Name
            Case Else
                'Nothing
        End Select

        ' Passes localized texts to the controller, keyed by each MessageID's value attribute; IDs
        ' without one are skipped. Dictionary.Add throws on a duplicate key, so those attribute
        ' values must be unique.
        Dim messages As New Dictionary(Of String, String)
        For Each id As MessageID In System.Enum.GetValues(GetType(MessageID))
            Dim key As Object = ValueAttribute.GetValueAttribute(id)
            If key IsNot Nothing Then
                ' M401 is the only parameterized text: it receives a title built from M3 with the
                ' system and model names currently shown.
                If id = MessageID.M401 Then
                    Dim title As String = MessageManager.GetMessage(MessageID.M3, TargetSystemComboBox.Text, TargetSystemModelComboBox.Text)
                    messages.Add(DirectCast(key, String), MessageManager.GetMessage(id, title))
                Else
                    messages.Add(DirectCast(key, String), MessageManager.GetMessage(id))
                End If
            End If
        Next

        server.SetParameter("SystemDefault", GetSystemDefaultOfSelectedModel())

        Using dlg As New ProgressDialog()
            dlg.Server = server

            ' The controller's events go straight to the dialog, and the form is passed as
            ' SynchronizingObject. The debug window gets ActionExecution events only in secret
            ' mode.
            Dim operation As New Midarel.IT.Controller.OperationController()
            operation.Messages = messages
            operation.SynchronizingObject = Me
            AddHandler operation.ProcessStateChanged, AddressOf dlg.ProcessStateChanged
            AddHandler operation.ProgressChanged, AddressOf dlg.ProgressChanged
            AddHandler operation.ActionExecuting, AddressOf dlg.ActionExecuting
            AddHandler operation.StatusChanged, AddressOf dlg.StatusChanged
            If Me.IsSecretMode Then
                AddHandler operation.ActionExecution, AddressOf _debug.ActionExecution
            End If

            Dim callBack As Action(Of Midarel.Entity.ServerEntity) = Nothing

            ' Download and SearchObjectLogDownload both use BeginDownload; the routine can tell
            ' them apart only through server.Operation.
            Select Case server.Operation
                Case OperationTypes.Initialize
                    callBack = New Action(Of ServerEntity)(AddressOf operation.BeginInitialize)
                Case OperationTypes.Setting
                    callBack = New Action(Of ServerEntity)(AddressOf operation.BeginSetting)
                Case OperationTypes.Truncate
                    callBack = New Action(Of ServerEntity)(AddressOf operation.BeginTruncate)
                Case OperationTypes.Upgrade
                    callBack = New Action(Of ServerEntity)(AddressOf operation.BeginUpdate)
                Case OperationTypes.Backup
                    callBack = New Action(Of ServerEntity)(AddressOf operation.BeginBackup)
                Case OperationTypes.Restore
                    callBack = New Action(Of ServerEntity)(AddressOf operation.BeginRestore)
                Case OperationTypes.Download
                    callBack = New Action(Of ServerEntity)(AddressOf operation.BeginDownload)
                Case OperationTypes.SearchObjectLogDownload
                    callBack = New Action(Of ServerEntity)(AddressOf operation.BeginDownload)
            End Select

            ' The Begin call comes before ShowDialog, so the operation is already started when the
            ' modal progress dialog opens, and its events update the dialog while it is shown.
            callBack.Invoke(server)

            dlg.ShowDialog(Me)
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Binds the models of the current system. The combo is enabled only when there is more than
    ''' one model, and only then is the collection's default model chosen; with a single model the
    ''' first item stays selected.
    ''' </summary>
    Private Sub ChangeModelName()
        Dim collection As CorrespondenceModelCollection = _systemModelList.GetCorrespondenceModelCollection(_targetSystem)


        TargetSystemModelComboBox.DataSource = collection.ToList()
        TargetSystemModelComboBox.DisplayMember = "ModelName"
        TargetSystemModelComboBox.Enabled = collection.Count > 1

        If TargetSystemModelComboBox.Enabled Then

            SetModelName(collection.GetDefaultModel())
        End If

    End Sub

    ''' <summary>
    ''' Matches on No rather than on object identity, since the default model may be a different
    ''' instance from the one in the bound list. If no entry matches, the selection is left as it
    ''' is.
    ''' </summary>
    Private Sub SetModelName(ByVal setModel As CorrespondenceModel)
        If setModel Is Nothing Then
            Exit Sub
        End If

        Dim list As List(Of CorrespondenceModel) = DirectCast(TargetSystemModelComboBox.DataSource, List(Of CorrespondenceModel))
        For index As Integer = 0 To list.Count - 1
            If list(index).No = setModel.No Then
                TargetSystemModelComboBox.SelectedIndex = index
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Secret mode only adds things: the debug window and the language menu. Nothing here hides
    ''' them again.
    ''' </summary>
    Private Sub ChangeSecretModeVisible()
        If Me.IsSecretMode Then
            _debug = New DebugWindow()
            _debug.Show()
            ToolLanguageToolStripMenuItem.Visible = True
            ToolMenuSeparator1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' With DisplayMember set and no ValueMember, SelectedValue is the bound CorrespondenceModel
    ''' itself. A model must be selected, or the member access throws and the calling handler
    ''' reports the error. Defaults are looked up again on each call, not cached.
    ''' </summary>
    Private Function GetSystemDefaultOfSelectedModel() As SystemModelDefault
        Dim model As CorrespondenceModel = CType(TargetSystemModelComboBox.SelectedValue, CorrespondenceModel)
        Dim defaultManager As New SFC.Manager.SystemModelDefaultManager()
        Dim result As SystemModelDefault = defaultManager.GetSystemModelDefault(model.SystemType, model.No, True)
        Return result

    End Function

End Class

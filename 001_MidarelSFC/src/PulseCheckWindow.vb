' Runs a repeating pulse check against one server, chosen by system type, model and IP address,
' and logs each result to a file and a sheet. Picking a system and model fills in the default
' address, and a parseable address enables Ping and Start. Ping sends four echo requests on a
' background worker and shows a summary. Start picks or reuses an output file, opens a
' PulseCheckFileManager, sets IsRunning and calls Execute, which starts an OperationController
' download behind a modal progress dialog. The controller's StatusChanged event re-arms
' GetDataTimer, whose Tick calls Execute again, until Stop writes the result and closes the file.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Text

Imports Midarel
Imports Midarel.Common
Imports Midarel.Controller
Imports Midarel.Entity
Imports Midarel.SFC.Controller
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager
Imports Midarel.SFC.Utility
Imports PSC.Framework.Attribute
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.Net.Sockets
Public Class PulseCheckWindow
    Inherits BaseWindow

#Region " Fields "
    ''' <summary>
    ''' Bounds and default for the check interval, in minutes; OneMinuteToMs turns minutes into
    ''' timer milliseconds, so the default 20 gives 1,200,000 ms.
    ''' </summary>
    Private Const MaxTimeSpan = 60
    Private Const MinTimeSpan = 5
    Private Const DefaultTimeSpan = 20
    Private Const OneMinuteToMs = 60000

    ''' <summary>
    ''' Filled by the system and model combo handlers and used to look up the SystemModelDefault
    ''' when a run starts.
    ''' </summary>
    Private _systemType As SystemTypes = SystemTypes.UNDEFINED
    Private _serverType As ServerTypes = ServerTypes.UNDEFINED
    Private _systemModelNo As Integer = 0

    ''' <summary>
    ''' Stays empty until the first Start; once it is set, the next Start asks whether to continue
    ''' with the same file.
    ''' </summary>
    Private _outputPath As String = String.Empty
    Private _workDirectory As String = String.Empty
    ''' <summary>
    ''' Set only when a new output file is chosen, so a continued run keeps its original elapsed
    ''' time in the status bar.
    ''' </summary>
    Private _startTime As DateTime
    Private _isRunning As Boolean = False

    ''' <summary>
    ''' Left-focus handling clamps this to 5..60, and StatusChanged multiplies it by OneMinuteToMs
    ''' for the next timer interval.
    ''' </summary>
    Private _timeSpanMinute As Integer = DefaultTimeSpan
    Private _debug As DebugWindow
    Private _fileManager As PulseCheckFileManager
    ''' <summary>
    ''' Replaced with a new list for each new output file, and shared with the sheet writer, the
    ''' file manager and the controller through server.State.
    ''' </summary>
    Private _pulseCheckList As List(Of PulseCheckEntity)

#End Region


#Region " Properties "
    ''' <summary>
    ''' running プロパティを取得/セットします.
    ''' </summary>
    ''' <value></value>
    ''' <returns>running</returns>
    ''' <remarks>running</remarks>
    Private Property IsRunning() As Boolean
        Get
            Return _isRunning
        End Get
        Set(ByVal value As Boolean)
            ' Setting the flag also flips every control below, so settings, start, exit and the
            ' interval box are locked during a run while stop is unlocked.
            _isRunning = value

            ' 処理中は、UIを非活性にする
            SettingPanel.Enabled = Not _isRunning

            StartToolStripButton.Enabled = Not _isRunning
            StopToolStripButton.Enabled = _isRunning

            OperationStartToolStripMenuItem.Enabled = Not _isRunning
            OperationStopToolStripMenuItem.Enabled = _isRunning

            ' Exit is disabled during a run, which matches FormClosing cancelling any close while
            ' IsRunning is True.
            FileExitToolStripMenuItem.Enabled = Not _isRunning

            TimeSpanToolStripComboBox.Enabled = Not _isRunning
        End Set
    End Property

    ''' <summary>
    ''' Pulseに表示するデバッグウィンドウを設定します.
    ''' </summary>
    <Browsable(False)>
    Public Property IsSecretMode As Boolean = False

    ''' <summary>
    ''' 最低確認時間(値)
    ''' </summary>
    ''' <value>最低確認時間(値)</value>
    ''' <returns>最低確認時間(値)</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetMinTimeSpan() As Integer
        Get
            ' Exposes the lower bound so the Leave handler clamps against the same value as the
            ' constant.
            Return MinTimeSpan
        End Get
    End Property
#End Region

#Region " Constructor "
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region


#Region " Methods "
#Region " UI event handlers "
    Private Sub PulseCheckWindow_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' _fileManager is still Nothing if no run was ever started, hence the check before Close.
        Try
            'Dispose debug window.
            If _debug IsNot Nothing AndAlso Not _debug.IsDisposed Then _debug.Dispose()

            'Close file.
            If _fileManager IsNot Nothing Then _fileManager.Close()

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub PulseCheckWindow_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A running check blocks closing, so the user must Stop first, which writes the result
            ' and closes the file.
            If Me.IsRunning Then
                '動作中の場合はクローズを無効化する
                e.Cancel = True
            Else
                ' Window position is saved only when the form is not minimized.
                Me.SavePosition = Not (Me.WindowState = FormWindowState.Minimized)
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub FileCloseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FileExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub OperationStartToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OperationStartToolStripMenuItem.Click
        ' The menu items and tool buttons share StartButton_Click and StopButton_Click, which have
        ' no Handles clause of their own.
        StartButton_Click(sender, e)
    End Sub

    Private Sub OperationStopToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OperationStopToolStripMenuItem.Click
        StopButton_Click(sender, e)
    End Sub

    Private Sub StartToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StartToolStripButton.Click
        StartButton_Click(sender, e)
    End Sub

    Private Sub StopToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StopToolStripButton.Click
        StopButton_Click(sender, e)
    End Sub


    ''' <summary>
    ''' ToolStripTimeSpanのテキストが変更されたイベント.
    ''' </summary>
    ''' <param name="sender">非使用</param>
    ''' <param name="e">非使用</param>
    Private Sub TimeSpanToolStripComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TimeSpanToolStripComboBox.SelectedIndexChanged
        Try
            Dim minute As Integer = 0
            ' TryParse leaves minute at 0 when the text does not parse, and the value is stored
            ' unclamped; the Leave handler applies the range.
            Integer.TryParse(TimeSpanToolStripComboBox.Text, minute)

            _timeSpanMinute = minute

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolStripTimeSpanのキー入力イベント.
    ''' </summary>
    ''' <param name="sender">非使用</param>
    ''' <param name="e">非使用</param>
    Private Sub TimeSpanToolStripComboBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TimeSpanToolStripComboBox.KeyPress
        Try
            '数字と、バックスペースキーとピリオドのみ入力可
            Select Case e.KeyChar
                ' A period passes this filter, but text such as "2.5" fails Integer.TryParse, so
                ' TextUpdate and Leave put back the last stored minutes.
                Case "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c, "0"c, ControlChars.Back, "."c
                Case Else
                    e.Handled = True
            End Select

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 上記TimeSpanからフォーカスが離れたイベント.
    ''' </summary>
    ''' <param name="sender">非使用</param>
    ''' <param name="e">非使用</param>
    Private Sub TimeSpanToolStripComboBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TimeSpanToolStripComboBox.Leave
        Try
            Dim minute As Integer = 0
            ' Unparseable text is replaced by the last accepted value and nothing is stored.
            If Not Integer.TryParse(TimeSpanToolStripComboBox.Text, minute) Then
                TimeSpanToolStripComboBox.Text = _timeSpanMinute.ToString() '数字で無ければ以前の値に戻す
                Return
            End If

            'Max, Minを超えている場合は制限内に収める
            Select Case (minute < MinTimeSpan OrElse MaxTimeSpan < minute)
                Case True
                    If MaxTimeSpan < minute Then minute = MaxTimeSpan
                    If minute < GetMinTimeSpan Then minute = GetMinTimeSpan

                    TimeSpanToolStripComboBox.Text = minute.ToString()
            End Select

            _timeSpanMinute = minute
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 上記TimeSpanのテキストが変更されたイベント
    ''' </summary>
    ''' <param name="sender">非使用</param>
    ''' <param name="e">非使用</param>
    Private Sub TimeSpanToolStripComboBox_TextUpdate(ByVal sender As Object, ByVal e As EventArgs) Handles TimeSpanToolStripComboBox.TextUpdate
        Try
            ' Empty text is tolerated while editing so the user can clear the box and retype; any
            ' other text that fails to parse is reset to the stored minutes.
            If Not String.IsNullOrEmpty(TimeSpanToolStripComboBox.Text) Then
                Dim targetText As String = TimeSpanToolStripComboBox.Text
                Dim timeSpan As Integer
                If Not Integer.TryParse(targetText, timeSpan) Then
                    TimeSpanToolStripComboBox.Text = _timeSpanMinute.ToString()
                End If
            End If

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub IpAddressNetworkBox_FieldChanged(sender As Object, e As NetworkBoxFieldChangedEventArgs) Handles IpAddressNetworkBox.FieldChanged
        ' Each field edit reruns validation, so Ping and Start enablement follows the address as
        ' it is typed.
        IpAddressNetworkBox_Validated(sender, e)
    End Sub

    ''' <summary>
    ''' キー変更イベント
    ''' </summary>
    ''' <param name="sender">非使用</param>
    ''' <param name="e">非使用</param>
    Private Sub IpAddressNetworkBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles IpAddressNetworkBox.KeyDown
        'Enterキーが押下された場合
        If e.KeyCode = Keys.Enter AndAlso Me.PingButton.Enabled Then
            ' Enter triggers a ping only when the address already parsed, because
            ' PingButton.Enabled tracks that.
            Me.PingButton.PerformClick()
        End If
    End Sub

    Private Sub IpAddressNetworkBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles IpAddressNetworkBox.Validated
        Try
            ' TryParse is used only as a test of the address; Finally makes Start enablement
            ' follow PingButton even if this throws.
            Me.PingButton.Enabled = IPAddress.TryParse(Me.IpAddressNetworkBox.Text, Nothing)
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            ChangeStartEnabled()
        End Try
    End Sub

    Private Sub PingButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PingButton.Click
        Try
            ' The whole form stays disabled until RunWorkerCompleted re-enables it in Finally, so
            ' a second RunWorkerAsync cannot be started on the busy worker.
            Me.Enabled = False

            PingBackgroundWorker.RunWorkerAsync(Me.IpAddressNetworkBox.Text)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub PingBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles PingBackgroundWorker.DoWork
        ' Runs on the worker thread and only builds a text report; the report is shown on the UI
        ' thread in RunWorkerCompleted.
        Dim targetAddress As String = e.Argument.ToString()
        Dim resultPing As New StringBuilder()
        resultPing.AppendLine(String.Format(Me.MessageManager.GetMessage(1401), targetAddress)) 'ping開始


        Dim pingService = New PSC.Framework.Net.Sockets.Ping
        Const TryPingCount As Integer = 4
        Dim sucessCount = 0
        ' Four echo requests, each through a new Ping that is disposed after Send; there is a 500
        ' ms pause only after a success, so failures follow each other at once.
        For i As Integer = 1 To TryPingCount
            Dim reply As System.Net.NetworkInformation.PingReply
            Using ping = New System.Net.NetworkInformation.Ping
                reply = ping.Send(targetAddress)
            End Using
            If reply.Status = IPStatus.Success Then
                resultPing.AppendLine(String.Format(Me.MessageManager.GetMessage(1402), reply.Address, reply.RoundtripTime, reply.Options.Ttl))  'ping成功
                sucessCount += 1
                System.Threading.Thread.Sleep(500) '0.5秒
            Else
                ' A status value that is not defined in IPStatus is reported as Unknown.
                Dim replyMessage As String = If([Enum].IsDefined(GetType(IPStatus), reply.Status), reply.Status.ToString(), IPStatus.Unknown.ToString())
                If Not String.IsNullOrEmpty(replyMessage) Then
                    ' Inserts a space before each capital after the first character, for example
                    ' "TimedOut" becomes "Timed Out." after the period is appended.
                    Dim lastIndex As Integer = replyMessage.Length - 1
                    For i2 As Integer = 1 To lastIndex
                        If [Char].IsUpper(replyMessage.Chars(i2)) Then
                            replyMessage = replyMessage.Insert(i2, " ")
                            ' Skipping ahead passes over the capital that the insert just shifted
                            ' right, so it is not matched again.
                            i2 += 1
                            lastIndex += 1
                        End If
                    Next
                    replyMessage = replyMessage + "."
                    resultPing.AppendLine(replyMessage)
                End If
            End If
        Next

        resultPing.AppendLine(String.Format(MessageManager.GetMessage(1403), targetAddress)) 'ping完了
        ' The last argument is the loss ratio as a Double, for example 3 successes out of 4 gives
        ' 1 lost and 0.25.
        resultPing.AppendLine(String.Format(MessageManager.GetMessage(1404), New Object() {TryPingCount, sucessCount, TryPingCount - sucessCount, (TryPingCount - sucessCount) / TryPingCount})) 'pingの統計

        ' The StringBuilder is returned as the result and turned into text when it is shown.
        e.Result = resultPing
    End Sub

    Private Sub PingBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles PingBackgroundWorker.ProgressChanged

    End Sub

    Private Sub PingBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles PingBackgroundWorker.RunWorkerCompleted
        Try
            ' An exception from DoWork is shown instead of the report; Finally re-enables the form
            ' in every case.
            If e.Error IsNot Nothing Then
                Me.ShowException(e.Error)
            ElseIf (Not e.Cancelled) Then
                MessageBox.Show(Me, e.Result.ToString(), "ping")
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Execute stops this timer and StatusChanged restarts it, so each interval counts from the end
    ''' of the previous check.
    ''' </summary>
    Private Sub GetDataTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles GetDataTimer.Tick
        Try
            Execute()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fires once a minute, matching the minute resolution of the elapsed-time label.
    ''' </summary>
    Private Sub StatusBarTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles StatusBarTimer.Tick
        Try
            UpdateStatusBarLabel()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub StartButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Moving focus to the sheet makes a focused editor, such as the interval box, raise
            ' Leave and commit its clamped value before the run starts.
            Me.PulseDataSheet.Focus()

            Dim exist As Boolean = False
            If (Not String.IsNullOrEmpty(_outputPath)) Then
                ' Asked only when an earlier output path exists: Yes reuses that path, list and
                ' start time, No falls through to choose a new file, and Cancel aborts the start.
                Select Case Me.MessageManager.Show(1907, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case Windows.Forms.DialogResult.No
                    Case Windows.Forms.DialogResult.Yes
                        exist = True
                    Case Windows.Forms.DialogResult.Cancel
                        Return
                End Select
            End If

            If Not exist Then
                'Get output file path.
                Using dialog As New SaveFileDialog
                    dialog.Filter = Me.MessageManager.GetMessage(19)

                    ' Cancelling the dialog aborts the start and leaves the previous path and list
                    ' untouched.
                    If Not dialog.ShowDialog(Me) = DialogResult.OK Then Return

                    _outputPath = dialog.FileName
                End Using

                'Initialize list and time.
                _pulseCheckList = New List(Of PulseCheckEntity)
                ' A new file gets an empty list and a fresh start time, and the sheet is rewritten
                ' with that empty list.
                _startTime = DateTime.Now

                'Write header.
                Dim pulseSheetManager As New SFC.Sheets.PulseDataSheets(Me.PulseDataSheet, _pulseCheckList)
                pulseSheetManager.SetValue()
            End If

            'Get targetInformation.
            Dim systemDefault As SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(_systemType, _systemModelNo, True)

            '  Loads file.        
            _fileManager = New PulseCheckFileManager(_outputPath, exist, _startTime)
            _fileManager.Load(systemDefault.GetTemplateFullPath())

            'Starts refreshing processes and label.
            IsRunning = True
            StatusBarTimer.Start()

            Execute()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub StopButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            'Stops refreshing processes and label.
            GetDataTimer.Stop()
            StatusBarTimer.Stop()
            Me.IsRunning = False
            UpdateStatusBarLabel()

            'Write pulse check result.
            _fileManager.WritePulseResult(_pulseCheckList)
            _fileManager.Close()

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub TargetSystemComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Reloads the model list for the new system type, and the gateway box is usable for
            ' every system type except I.
            _systemType = DirectCast(Me.TargetSystemComboBox.SelectedValue, SystemTypes)
            ChangeModelName()

            GatewayNetworkBox.Enabled = (Not _systemType = SystemTypes.I)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub TargetSystemModelComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Returns while no CorrespondenceModel is selected, such as while the list is empty.
            If Not TypeOf (Me.TargetSystemModelComboBox.SelectedValue) Is CorrespondenceModel Then Return

            Dim selectModel = CType((Me.TargetSystemModelComboBox.SelectedValue), CorrespondenceModel)

            _systemModelNo = selectModel.No
            _serverType = selectModel.TargetServerType

            ' The model's default address overwrites whatever address was typed each time the
            ' model changes.
            Dim deafultModel As SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(_systemType, _systemModelNo, True)
            Me.IpAddressNetworkBox.Text = deafultModel.DefaultIpAddress
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub StatusChanged(ByVal sender As Object, ByVal e As StatusChangedEventArgs)
        Try


            Select Case e.EventType
                ' On a pulse, the sheet and history file are refreshed from the shared list and
                ' the timer is re-armed, for example 20 minutes gives 1,200,000 ms.
                Case CommandEventTypes.Pulse
                    Dim pulseSheetManager As New SFC.Sheets.PulseDataSheets(Me.PulseDataSheet, _pulseCheckList)
                    pulseSheetManager.SetValue()

                    _fileManager.WritePulseHistory(_pulseCheckList)
                    GetDataTimer.Interval = OneMinuteToMs * _timeSpanMinute
                    GetDataTimer.Start()
                ' An error is traced and reported but the timer is still re-armed, so polling
                ' continues after a failed check.
                Case CommandEventTypes.Error
                    Trace.Write(e.Exception)
                    Me.ShowMessage(1904, MessageBoxIcon.Error) '命令処理中にエラーが発生しました.

                    GetDataTimer.Interval = OneMinuteToMs * _timeSpanMinute
                    GetDataTimer.Start()
                Case CommandEventTypes.RightUserJudgement
            End Select

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Initializes components and setting parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        ' Timers are stopped and the start controls disabled until an address validates and
        ' ChangeStartEnabled turns them on.
        MyBase.Initialize()

        Me.PulseDataSheet.SheetSetting = Me.SheetSetting

        GetDataTimer.Stop()
        StatusBarTimer.Stop()

        TimeSpanToolStripComboBox.Text = DefaultTimeSpan.ToString()
        StatusBarTimer.Interval = OneMinuteToMs

        Me.PingButton.Enabled = False

        StartToolStripButton.Enabled = False
        StopToolStripButton.Enabled = False

        OperationStartToolStripMenuItem.Enabled = False
        OperationStopToolStripMenuItem.Enabled = False

        ' Both handlers are first called by hand and only attached afterwards. Setting the model
        ' DataSource inside ChangeModelName therefore does not re-enter the model handler, and
        ' that handler is run explicitly on the next line instead.
        TargetSystemComboBox_SelectedIndexChanged(Nothing, Nothing)

        TargetSystemModelComboBox_SelectedIndexChanged(Nothing, Nothing)
        AddHandler Me.TargetSystemComboBox.SelectedIndexChanged, AddressOf TargetSystemComboBox_SelectedIndexChanged
        AddHandler Me.TargetSystemModelComboBox.SelectedIndexChanged, AddressOf TargetSystemModelComboBox_SelectedIndexChanged

        'Show debug.
        If IsSecretMode Then
            ' The debug window is created here only when IsSecretMode was set before Initialize;
            ' Execute recreates it if it was closed.
            _debug = New DebugWindow
            _debug.Show()
        End If
    End Sub

    Private Sub Execute()

        'Gets selected model
        Dim targetModel = CType(TargetSystemModelComboBox.SelectedValue, CorrespondenceModel)
        UpdateStatusBarLabel()
        ' The timer is stopped so it cannot fire while the modal dialog is open; StatusChanged
        ' restarts it.
        GetDataTimer.Stop()

        'Creates monitoring list.
        Dim monitoringList = New Dictionary(Of String, String)

        ' Each MessageID member that carries a ValueAttribute becomes a dictionary key, and
        ' members without one are skipped. Two members with the same value would make
        ' Dictionary.Add throw ArgumentException.
        For Each eachMessage As MessageID In [Enum].GetValues(GetType(MessageID))
            Dim pulseItem = ValueAttribute.GetValueAttribute(eachMessage)
            If (pulseItem Is Nothing) Then Continue For

            ' Only the communicating message gets the system and model name inserted, built
            ' through message 18.
            If (eachMessage = MessageID.MonitoringCommunicating) Then
                Dim systemName As String = SettingUtility.GetSystemName(_systemType, Me.MessageManager)
                Dim addModelName As String = Me.MessageManager.GetMessage(18, {systemName, TargetSystemModelComboBox.Text})
                monitoringList.Add(pulseItem, Me.MessageManager.GetMessage(eachMessage, addModelName))
            Else
                monitoringList.Add(pulseItem, Me.MessageManager.GetMessage(eachMessage))
            End If
        Next


        'Create server information.
        Dim server As ServerEntity = New Midarel.Entity.ServerEntity() With {.Address = Me.IpAddressNetworkBox.Text, .SystemType = targetModel.SystemType, .ServerType = targetModel.TargetServerType}
        Dim monitoringDefaultValue = New SystemModelDefaultManager().GetSystemModelDefault(targetModel.SystemType, targetModel.No, True)
        server.SetParameter("SystemDefault", monitoringDefaultValue)
        ' The controller receives, in this order, whether the list already has entries, the list
        ' itself, and the output file's directory.
        server.State = {_pulseCheckList.Count > 0, _pulseCheckList, IO.Path.GetDirectoryName(_outputPath)}

        '  Displays progress dialog.
        Using dialog = New DownloadProgressDialog
            'Creates controller, sets and subscribes events.
            Dim controller = New OperationController()
            controller.Messages = monitoringList
            controller.SynchronizingObject = Me
            ' The dialog follows the process and progress events while the form handles
            ' StatusChanged, which drives the next cycle.
            AddHandler controller.ProcessStateChanged, AddressOf dialog.ProcessStateChanged
            AddHandler controller.ProgressChanged, AddressOf dialog.ProgressChanged
            AddHandler controller.StatusChanged, AddressOf StatusChanged
            If Me.IsSecretMode Then
                If _debug Is Nothing OrElse _debug.IsDisposed Then
                    _debug = New DebugWindow
                    _debug.Show()
                End If
                AddHandler controller.ActionExecution, AddressOf _debug.ActionExecution
            End If

            'Create work dir
            _workDirectory = IO.Path.Combine(IO.Path.Combine(IO.Path.GetTempPath, Application.CompanyName), IO.Path.Combine(Application.ProductName, server.Address))
            If (Not Directory.Exists(_workDirectory)) Then Directory.CreateDirectory(_workDirectory)

            'Executes pulse check.
            controller.BeginPulseDownload(_workDirectory, server)

            'Show
            dialog.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Changes a text of module name combo box.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeModelName()
        ' The list stays bound even when it has a single entry, so SelectedValue still yields that
        ' model while the box is disabled.
        Dim correspondenceModels = Parameter.SystemModelNameEntity.GetCorrespondenceModelCollection(_systemType)

        TargetSystemModelComboBox.DataSource = correspondenceModels.ToList()
        TargetSystemModelComboBox.DisplayMember = "ModelName"

        ' A default model is chosen only when there is more than one model to choose from.
        TargetSystemModelComboBox.Enabled = (correspondenceModels.Count > 1)
        If (TargetSystemModelComboBox.Enabled) Then
            SetModelName(correspondenceModels.GetDefaultModel())
        End If
    End Sub

    ''' <summary>
    ''' Sets the module of setting model.
    ''' </summary>
    ''' <param name="setModel"></param>
    ''' <remarks></remarks>
    Private Sub SetModelName(ByVal setModel As CorrespondenceModel)
        If (setModel Is Nothing) Then Return

        ' Matches on No rather than object identity; if no entry matches, the current selection is
        ' kept.
        Dim nameList = CType(TargetSystemModelComboBox.DataSource, List(Of CorrespondenceModel))
        For i = 0 To nameList.Count - 1
            If (nameList.Item(i).No = setModel.No) Then
                TargetSystemModelComboBox.SelectedIndex = i
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' スタートボタンの活性状態を変更します.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeStartEnabled()
        ' Start needs a selected system and an address that parsed, with PingButton.Enabled
        ' standing in for the address check.
        Dim isEnabled = Me.TargetSystemComboBox.SelectedIndex <> -1 AndAlso Me.PingButton.Enabled

        Me.StartToolStripButton.Enabled = isEnabled
        Me.OperationStartToolStripMenuItem.Enabled = isEnabled
    End Sub

    ''' <summary>
    ''' Updates a text of a status bar time span label.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateStatusBarLabel()
        ' While idle the label and its tooltips are cleared.
        If Not IsRunning Then
            Me.StatusBarLabel.Text = String.Empty
            Me.StatusBarToolTip.RemoveAll()
            Return
        End If

        Dim timeSpan As TimeSpan = DateTime.Now.Subtract(_startTime)
        Dim format = DateTimeFormatInfo.InvariantInfo

        ' Days are folded into hours, so 1 day, 2 hours and 5 minutes shows as "26:05" using the
        ' invariant time separator.
        Dim span = String.Format("{0:00}{2}{1:00}", timeSpan.Days * 24 + timeSpan.Hours, timeSpan.Minutes, format.TimeSeparator)
        Me.StatusBarLabel.Text = Me.MessageManager.GetMessage(1908, _startTime.ToString("HH:mm", CultureInfo.InvariantCulture), span, _outputPath)
        ' The same text, which includes the output path, is set as the tooltip on both the label
        ' and the status bar.
        Me.StatusBarToolTip.SetToolTip(Me.StatusBarLabel, Me.StatusBarLabel.Text)
        Me.StatusBarToolTip.SetToolTip(Me.BasicStatusBar1, Me.StatusBarLabel.Text)
    End Sub
#End Region
End Class

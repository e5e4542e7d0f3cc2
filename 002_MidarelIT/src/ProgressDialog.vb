' Shows a running server process as a progress bar, an animated status message, a transfer label
' and a remaining-time estimate, and closes itself with a result message when the process ends.
' The caller subscribes ProgressChanged, StatusChanged, ProcessStateChanged and ActionExecuting to
' the process. Initialize starts the dot-animation timer. Status events feed byte totals into a
' lazily created RemainingWatch, whose Updated event refreshes the time label. The flags shared by
' these handlers decide whether the timer may restart after each tick, and whether the next action
' is cancelled or a failure is reported.
Imports System.Windows.Forms
Imports Midarel.Entity
Imports Midarel.IT.Manager
Imports Midarel.IT.Measurement
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.UI.Forms.Control

Partial Public Class ProgressDialog
    Inherits BaseWindow

#Region " Constructors And Destructors "

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナに必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#End Region

#Region " Windows Event Procedures "

#Region " Form "

    ''' <summary>
    ''' Detaches the watch's Updated handler and clears its SynchronizingObject, so the watch no
    ''' longer calls back into or refers to the closed form. Nothing is needed if no size report
    ''' ever created the watch.
    ''' </summary>
    Private Sub ProgressDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If _remainingWatch Is Nothing Then Return

            RemoveHandler _remainingWatch.Updated, AddressOf RemainingWatch_Updated
            _remainingWatch.SynchronizingObject = Nothing

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " Progress UI "

    Private Sub CancelActionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelActionButton.Click
        Try

            ' Only records the request; ActionExecuting sets Cancel from this flag on the next
            ' action. Disabling the button stops repeated clicks until the process enables it
            ' again.
            _canceling = True
            CancelActionButton.Enabled = False

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " Progress Timer "

    ''' <summary>
    ''' Animates a trailing run of zero to three dots on the message. Stopping the timer first keeps
    ''' ticks from piling up while an exception box is open, and Finally restarts it only while
    ''' _restartable holds. Example for "Copying": the first tick gives "Copying." with index 1.
    ''' Then come "Copying.." and "Copying...". The next tick strips three dots, index becomes 4,
    ''' wraps to 0, and the text is plain "Copying" again.
    ''' </summary>
    Private Sub ProgressTimer_Tick(sender As Object, e As System.EventArgs) Handles ProgressTimer.Tick
        Static index As Integer = 0
        ' Holds the text this handler last wrote, so a message replaced by ProgressChanged is not
        ' trimmed as if it carried dots.
        Static shown As String = Nothing

        Try
            Me.ProgressTimer.Stop()
            If String.IsNullOrEmpty(MessageLabel.Text) Then Return

            Dim tmp As String = MessageLabel.Text
            ' Strips the dots added on the previous tick before adding the next count. Index is
            ' Static, so the count carries over between ticks and restarts for a new message.
            If tmp <> shown Then index = 0
            ' Substring(Length - 0) is empty, so nothing is stripped when index is 0. A message
            ' whose own text ends in dots can lose them on the first tick if index is not reset.
            If tmp.Substring(tmp.Length - index).Contains(".") Then
                tmp = tmp.Substring(0, tmp.Length - index)
            End If
            index += 1

            If 3 < index Then index = 0
            MessageLabel.Text = (tmp + (New String("."c, index)))
            shown = MessageLabel.Text
        Catch ex As Exception
            ShowException(ex)
        Finally
            If _restartable Then
                Me.ProgressTimer.Start()
            End If
        End Try
    End Sub

#End Region

#Region " Remaining Watch "

    ''' <summary>
    ''' Raised by the watch once it has been started in StatusChanged. A negative estimate blanks
    ''' the label instead of showing a time.
    ''' </summary>
    Private Sub RemainingWatch_Updated(sender As Object, e As EventArgs)
        Try
            Dim milliseconds As Long = _remainingWatch.EstimatedMilliseconds

            If milliseconds < 0 Then
                RemainingLabel.Text = String.Empty
                Return
            End If

            ' The division is done in Double and Convert.ToInt64 rounds it to the nearest whole
            ' minute, with halves going to even, before the split into hours and minutes. Example:
            ' 3,690,000 ms is 61.5 minutes, which rounds to 62 and shows 1 hour 2 minutes.
            Dim hour As Long = Convert.ToInt64(milliseconds / 60000) \ 60
            Dim minutes As Long = Convert.ToInt64(milliseconds / 60000) Mod 60
            If hour < 0 Then hour = 0
            If minutes < 0 Then minutes = 0

            RemainingLabel.Text = String.Format(MessageManager.GetMessage(411), hour, minutes)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " Process State "

    ''' <summary>
    ''' Only Restoring, Canceled, Failed and Completed are handled; other states are ignored.
    ''' Canceled just sets a flag, so a Failed state that follows a cancel closes the window
    ''' silently instead of showing an error.
    ''' </summary>
    Public Sub ProcessStateChanged(sender As Object, e As ProcessStateChangedEventArgs)
        Dim hint As Integer
        Dim servers As List(Of String)

        Try
            Select Case e.State
                Case ProcessState.Restoring
                    Me.TransferLabel.Text = MessageManager.GetMessage(410, e.Message)
                Case ProcessState.Canceled
                    Me._canceled = True
                Case ProcessState.Failed
                    If Me._canceled Then
                        Me.Close()
                        Return
                    End If
                    ' Message 406 is the default. It is replaced only when the failure is a
                    ' ScriptException whose action identifier matches one of the listed cases.
                    hint = 406
                    If TypeOf e.Exception Is ScriptException Then
                        Dim item As ActionEntity = CType(e.Exception, ScriptException).Action
                        If item IsNot Nothing AndAlso item.Identifier IsNot Nothing Then
                            Select Case item.Identifier
                                Case "confirm_restore_version",
                                     "confirm_restore_version_exe"
                                    hint = 407
                                Case "confirm_rom_version",
                                     "confirm_upgrade_version"
                                    hint = 408
                                Case "check_upgrade_version"
                                    hint = 703
                            End Select
                        End If
                    End If

                    ' Clearing _restartable before stopping keeps a tick that is already running
                    ' from restarting the timer in its Finally block. The watch is stopped so no
                    ' further estimates arrive while the message box is open.
                    Me._restartable = False
                    Me.ProgressTimer.Stop()
                    If Me._remainingWatch IsNot Nothing Then Me._remainingWatch.Stop()

                    MessageManager.Show(hint, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                Case ProcessState.Completed
                    Me._restartable = False
                    Me.ProgressTimer.Stop()
                    If Me._remainingWatch IsNot Nothing Then Me._remainingWatch.Stop()
                    ' Forces the label to zero hours and zero minutes, whatever the watch last
                    ' estimated.
                    Me.RemainingLabel.Text = String.Format(MessageManager.GetMessage(411), 0, 0)

                    ' The first line of the summary is always message 405. Version lines are
                    ' appended below it only for operation 3, and only when the server's
                    ' "Upgrades" parameter is present.
                    servers = New List(Of String)(New String() {(MessageManager.GetMessage(405))})
                    If Me.Server.Operation = 3 Then
                        Dim upgrades As Dictionary(Of String, String()) = CType(Me.Server.GetParameter("Upgrades"), Dictionary(Of String, String()))
                        If upgrades IsNot Nothing Then
                            Dim keys As New UpgradeManager
                            ' Adds one line per key found in the upgrade table, using elements 0
                            ' and 1 of its array, trimmed. Keys the table lacks are skipped, so
                            ' the summary lists only what was actually upgraded.
                            Dim add_item As Action(Of String) = Sub(key As String)
                                                                    If upgrades.ContainsKey(key) Then
                                                                        servers.Add(String.Format(MessageManager.GetMessage(707), key, upgrades(key)(0).Trim(), upgrades(key)(1).Trim()))
                                                                    End If
                                                                End Sub

                            Select Case Me.Server.SystemType
                                Case SystemTypes.Amaranth
                                    add_item(keys.GetAmtcServiceKey)
                                    add_item(keys.GetAmtcUiKey)
                                    add_item(keys.GetAmtcWebBaseKey)
                                    add_item(keys.GetAmtcEnergyMonitorKey)

                                Case SystemTypes.GtbKan
                                    add_item(keys.GetAmtcServiceKey)
                                    add_item(keys.GetAmtcUiKey)

                                Case SystemTypes.BACnet
                                    If Me.Server.ServerType = ServerTypes.BACnetMCS Then
                                        add_item(keys.GetBACnetAacKey)
                                        add_item(keys.GetBACnetLibKey)
                                        add_item(keys.GetBACnetConfigBuilder)
                                        add_item(keys.GetBACnetMACS)
                                        add_item(keys.GetBACnetSystemManager)
                                    ElseIf Me.Server.ServerType = ServerTypes.BACnetMSS Then
                                        add_item(keys.GetBACnetAacKey)
                                        add_item(keys.GetBACnetLibKey)
                                        add_item(keys.GetBACnetMACS)
                                        add_item(keys.GetBACnetSystemManager)
                                    Else
                                        add_item(keys.GetBACnetAacKey)
                                        add_item(keys.GetBACnetLibKey)
                                        add_item(keys.GetMmsGwKey)
                                    End If

                                Case SystemTypes.Chiller, SystemTypes.ChillerJP
                                    add_item(keys.GetChillerSIRM)
                                    add_item(keys.GetChillerMACS)
                                    add_item(keys.GetChillerSystemManager)

                                ' Every other system type reports only the ROM and web keys. Each
                                ' uses its own message, and the values are not trimmed.
                                Case Else
                                    If upgrades.ContainsKey(keys.GetRomKey) Then
                                        servers.Add(String.Format(MessageManager.GetMessage(705), upgrades(keys.GetRomKey)(0), upgrades(keys.GetRomKey)(1)))
                                    End If
                                    If upgrades.ContainsKey(keys.GetWebKey) Then
                                        servers.Add(String.Format(MessageManager.GetMessage(706), upgrades(keys.GetWebKey)(0), upgrades(keys.GetWebKey)(1)))
                                    End If
                            End Select
                        End If
                    End If

                    ' The lines are joined with line breaks into one information box titled with
                    ' the window text. The dialog closes after the user acknowledges it.
                    MessageBox.Show(Me, String.Join(vbNewLine, servers.ToArray), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " Progress Change "

    ''' <summary>
    ''' Sets the bar directly from e.Percentage. A non-empty message replaces the label text, and an
    ''' empty one leaves the current message and its animation alone.
    ''' </summary>
    Public Sub ProgressChanged(sender As Object, e As ProgressChangedEventArgs)
        Try
            ProcessProgressBar.Value = e.Percentage

            If Not String.IsNullOrEmpty(e.Message) Then
                Me.ProgressTimer.Stop()

                MessageLabel.Text = e.Message

                ' Recenters the label horizontally after its text changes, keeping its vertical
                ' position.
                Me.MessageLabel.Location = New Point(Convert.ToInt32(Me.Width / 2.0 - Me.MessageLabel.Width / 2.0), Me.MessageLabel.Location.Y)

                ' Restarting after the stop begins a full interval, so the new message is shown
                ' without dots for a whole tick before the animation resumes.
                Me.ProgressTimer.Start()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " State Change "

    ''' <summary>
    ''' The device must be a ServerEntity, otherwise the cast throws and the exception is shown.
    ''' Code 18 enables the cancel button and 19 disables it. Code 20 adds a server's "size" to the
    ''' watch's total. Code 21 adds its "traffic" to the progress so far.
    ''' </summary>
    Public Sub StatusChanged(sender As Object, e As StatusChangedEventArgs)
        Dim current_server As ServerEntity
        Dim current_size As Decimal

        Try
            current_server = CType(e.Device, ServerEntity)

            Select Case e.EventType
                Case 18
                    Me.CancelActionButton.Enabled = True

                Case 19
                    Me.CancelActionButton.Enabled = False

                Case 20
                    If Me._remainingWatch Is Nothing Then

                        ' The watch is created on the first size report and reused for later
                        ' servers, so WholeValue accumulates across all of them.
                        Me._remainingWatch = New RemainingWatch(10000.0)
                        Me._remainingWatch.SynchronizingObject = Me
                        AddHandler Me._remainingWatch.Updated, AddressOf RemainingWatch_Updated
                        Me._remainingWatch.Start()

                    End If

                    current_size = Convert.ToDecimal(current_server.GetParameter("size"))

                    Me._remainingWatch.WholeValue += current_size
                Case 21
                    ' Traffic reported before any size report is dropped, because there is no
                    ' watch to add it to yet.
                    If Me._remainingWatch IsNot Nothing Then
                        Dim current_traffic As Decimal = Convert.ToDecimal(current_server.GetParameter("traffic"))

                        Me._remainingWatch.Value += current_traffic
                    End If
            End Select

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " Action Execute "

    ''' <summary>
    ''' Runs before each script action. For check_upgrade_version the user is asked first, and
    ''' answering No cancels that action. The timer is paused around the prompt so the message does
    ''' not change behind it.
    ''' </summary>
    Public Sub ActionExecuting(sender As Object, e As Midarel.Net.Scripts.ActionCancelEventArgs)
        Try
            If e IsNot Nothing AndAlso e.Action IsNot Nothing AndAlso e.Action.Identifier.Equals("check_upgrade_version", StringComparison.OrdinalIgnoreCase) Then
                Me._restartable = False
                Me.ProgressTimer.Stop()
                e.Cancel = (MessageManager.Show(704, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No)
                Me._restartable = True
                Me.ProgressTimer.Start()
            Else
                ' Every other action is cancelled once the cancel button has been pressed, so
                ' cancellation takes effect at the next action boundary.
                e.Cancel = Me._canceling
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#End Region

#Region " Properties "

    ''' <summary>
    ''' Read only in the Completed branch, for its operation, system type, server type and
    ''' "Upgrades" parameter. It must be assigned before the process completes.
    ''' </summary>
    Public Property Server As ServerEntity

#End Region

#Region " Methods "

#Region " Initialize "

    ''' <summary>
    ''' Uses the owner's title when there is one, clears the three labels and starts the dot
    ''' animation with restarts allowed.
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        If Me.Owner IsNot Nothing Then Me.Text = Me.Owner.Text

        Me.MessageLabel.Text = String.Empty
        Me.TransferLabel.Text = String.Empty
        Me.RemainingLabel.Text = String.Empty

        Me._restartable = True
        Me.ProgressTimer.Start()
    End Sub

#End Region

#End Region

#Region " Fields "

    ''' <summary>
    ''' When false, ProgressTimer_Tick does not restart the timer. It is cleared on failure and
    ''' completion, and briefly during the upgrade prompt.
    ''' </summary>
    Private _restartable As Boolean
    ''' <summary>
    ''' Set by the cancel button; makes ActionExecuting cancel each following action.
    ''' </summary>
    Private _canceling As Boolean
    ''' <summary>
    ''' Set when the process reports Canceled; makes a later Failed close the window without an
    ''' error message.
    ''' </summary>
    Private _canceled As Boolean
    ''' <summary>
    ''' Created on the first size report and shared by StatusChanged, the Updated handler and
    ''' FormClosed.
    ''' </summary>
    Private _remainingWatch As RemainingWatch

#End Region

End Class

' Shows a progress dialog while a process runs, animates trailing dots on its message label, and
' closes itself when told the process has faulted or completed. Initialize sets the processing
' flag and starts a half-second timer. Each tick appends zero to three dots and restarts the timer
' only while the flag is set. ProcessStateChanged and ProgressChanged have event-handler
' signatures and drive the labels and the bar. On Fault or Complete they clear the flag, stop the
' timer, optionally show a message box, set DialogResult and close. While the flag is set, user
' close attempts are cancelled.
Imports System.Windows.Forms

Imports Midarel.Common
Imports PSC.Framework.UI.Forms.Control

Public Class ProcessProgressDialog
    Inherits BaseWindow

    ''' <summary>
    ''' While True, user closing is cancelled and each timer tick restarts the timer.
    ''' </summary>
    Private _processing As Boolean = False
    ''' <summary>
    ''' Last label text written by the timer, used to detect a message replaced by other code.
    ''' </summary>
    Private _animatedText As String = Nothing

    Public WriteOnly Property Message() As String
        Set(ByVal value As String)
            Me.MessageLabel.Text = value
        End Set
    End Property

    Public Property Processing() As Boolean
        Get
            Return _processing
        End Get
        Set(ByVal value As Boolean)
            _processing = value
        End Set
    End Property

    Public WriteOnly Property MaxPercentage() As Integer
        Set(ByVal value As Integer)
            Me.ProcessProgressBar.Maximum = value
        End Set
    End Property

    Private Sub ProgressDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Form.Close() also reports UserClosing, so code-driven closes are blocked too unless
            ' _processing was cleared first.
            If e.CloseReason = Windows.Forms.CloseReason.UserClosing Then
                If _processing Then
                    e.Cancel = True
                End If
            End If
        Finally
        End Try
    End Sub

    Private Sub ProgressTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        ' Static, so it survives between ticks; it holds how many dots the timer has currently
        ' appended, 0 to 3.
        Static intDotCount As Integer = 0

        Try
            ' Stopped while the tick runs; the Finally block restarts it only if processing
            ' continues.
            Me.ProgressTimer.Stop()

            If String.IsNullOrEmpty(Me.MessageLabel.Text) Then
                Exit Sub
            End If

            Dim strTemp As String = Me.MessageLabel.Text
            ' A message set since the last tick carries no dots of ours.
            If strTemp <> _animatedText Then
                intDotCount = 0
            End If
            ' Strips the dots appended last time. With "Saving.." and a count of 2, the tail ".."
            ' is removed to give "Saving". The count then becomes 3, giving "Saving...". At a
            ' count of 0 the tail is empty and nothing is stripped.
            If strTemp.Substring(strTemp.Length - intDotCount).Contains(".") Then
                strTemp = strTemp.Substring(0, strTemp.Length - intDotCount)
            End If

            intDotCount += 1
            ' After three dots the count wraps to 0, so the bare text shows for one tick.
            If intDotCount > 3 Then
                intDotCount = 0
            End If

            Me.MessageLabel.Text = strTemp & New String("."c, intDotCount)
            _animatedText = Me.MessageLabel.Text
            Me.Update()
        Catch ex As Exception
            ShowException(ex)
        Finally
            If _processing Then
                Me.ProgressTimer.Start()
            End If
        End Try
    End Sub

    Public Sub ProcessStateChanged(ByVal sender As Object, ByVal e As ProcessStateChangedEventArgs)
        Try
            Select Case (e.State)
                Case ProcessState.Processing
                    Me.MessageLabel.Text = e.Message
                Case ProcessState.Fault
                    Dim msgIcon As MessageBoxIcon = Windows.Forms.MessageBoxIcon.Exclamation
                    If e.Exception IsNot Nothing Then
                        Trace.Write(e.Exception)
                        msgIcon = Windows.Forms.MessageBoxIcon.Error
                    End If

                    ' Cleared before Close so the FormClosing handler does not cancel this close.
                    Me._processing = False
                    Me.ProgressTimer.Stop()

                    If Not String.IsNullOrEmpty(e.Message) Then
                        MessageBox.Show(e.Message, Me.Text, Windows.Forms.MessageBoxButtons.OK, msgIcon)
                    End If

                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                    Me.Close()
                Case ProcessState.Complete
                    Me._processing = False
                    Me.ProgressTimer.Stop()

                    If Not String.IsNullOrEmpty(e.Message) Then
                        MessageBox.Show(e.Message, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    End If

                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
            End Select

            Me.Update()
        Catch ex As Exception
            ShowException(ex)
        Finally
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' A Percentage outside the bar's range makes the Value setter throw, and the Catch reports it
    ''' through ShowException. An empty message leaves ProcessLabel unchanged.
    ''' </summary>
    Public Sub ProgressChanged(ByVal sender As Object, ByVal e As VALRIVIA.Framework.UI.Forms.Control.ProgressChangedEventArgs)
        Try
            Me.ProcessProgressBar.Value = e.Percentage
            If Not String.IsNullOrEmpty(e.Message) Then
                Me.ProcessLabel.Text = e.Message
            End If
            Me.Update()
        Catch ex As Exception
            ShowException(ex)
        Finally
            'Do nothing
        End Try
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        Me.BasicStatusBar1.Visible = False

        Me.ProgressTimer.Interval = 500
        ' Set before the timer starts so the first tick's Finally keeps it running.
        _processing = True
        Me.ProgressTimer.Start()
    End Sub
End Class

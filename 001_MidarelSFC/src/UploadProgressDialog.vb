' Displays an upload's progress through two public handlers, one for state changes and one for
' percentage and message updates, and closes itself with a result message on completion or
' failure. A timer animates trailing dots on the current message. The _restartable flag is set in
' Initialize and cleared when the process ends, and it decides whether each tick re-arms the
' timer.
Imports PSC.Framework.Common
Imports PSC.Framework.UI.Forms.Control

Public Class UploadProgressDialog
    ''' <summary>
    ''' タイマ終了フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private _restartable As Boolean

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public Sub ProcessStateChanged(ByVal sender As Object, ByVal e As ProcessStateChangedEventArgs)
        Try
            Select Case e.State
                Case ProcessState.Started
                    TransferLabel.Text = MessageManager.GetMessage(1508, e.Message)
                Case ProcessState.Failed
                    ' Defaults to the generic failure message. A script exception whose action
                    ' identifier is confirm_rom_version switches to 1507, and any other exception
                    ' is written to the trace.
                    Dim messageId As Integer = 1506
                    If Not e.Exception Is Nothing Then
                        Dim se As PSC.Framework.Net.Scripts.ScriptException = TryCast(e.Exception, PSC.Framework.Net.Scripts.ScriptException)
                        If Not se Is Nothing Then
                            Dim action As PSC.Framework.Net.Scripts.ActionEntity = se.Action
                            If Not action Is Nothing AndAlso Not action.Identifier Is Nothing AndAlso action.Identifier.Equals("confirm_rom_version") Then
                                messageId = 1507
                            End If
                        Else
                            Midarel.Common.Trace.Write(e.Exception)
                        End If
                    End If
                    ' Cleared so that the tick handler's Finally block no longer restarts the
                    ' timer once the process has ended.
                    _restartable = False

                    ProgressTimer.Stop()
                    MessageManager.Show(messageId, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Close()
                Case ProcessState.Completed
                    _restartable = False

                    ProgressTimer.Stop()
                    MessageManager.Show(1505, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Close()
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Public Sub ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        Try
            ProcessProgressBar.Value = e.Percentage
            If Not String.IsNullOrEmpty(e.Message) Then
                ProgressTimer.Stop()
                MessageLabel.Text = e.Message
                '表示位置を移動
                MessageLabel.Location = New Point(Convert.ToInt32(Me.Width / 2 - MessageLabel.Width / 2), MessageLabel.Location.Y)
                ProgressTimer.Start()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Messageにドットを追加する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ProgressTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        ' Static locals keep the dot count and the last text this handler wrote between ticks.
        Static i As Integer = 0
        Static shown As String = Nothing

        Try
            ProgressTimer.Stop()
            Dim labelText As String
            If String.IsNullOrEmpty(MessageLabel.Text) Then
                Exit Sub
            Else
                labelText = MessageLabel.Text
            End If

            ' A message set since the last tick carries no dots of ours.
            If labelText <> shown Then i = 0
            'すでにドットが追加されている時は一旦削除
            If labelText.Substring(labelText.Length - i).Contains(".") Then
                ' Strips the i dots added on the previous tick; with i = 2, "Sending.." becomes
                ' "Sending" before a new dot is added.
                labelText = labelText.Substring(0, labelText.Length - i)
            End If
            'ドットを１つ追加する
            i += 1
            'ドットが３つになったら、リセット
            If i > 3 Then
                ' After three dots the cycle restarts with none: Sending, Sending., Sending..,
                ' Sending..., then Sending again.
                i = 0
            End If
            MessageLabel.Text = labelText + New String("."c, i)
            shown = MessageLabel.Text
        Catch ex As Exception
            ShowException(ex)
        Finally
            ' Re-arms the timer only while the process is still running, even after an exception
            ' above.
            If _restartable Then
                ProgressTimer.Start()
            End If
        End Try
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' Hides the status bar and shrinks the form by its height so that no empty strip remains.
        BasicStatusBar1.Visible = False
        Me.Height -= BasicStatusBar1.Height

        CancelActionButton.Enabled = False

        MessageLabel.Text = String.Empty
        TransferLabel.Text = String.Empty
        RemainingLabel.Text = String.Empty

        _restartable = True
        ProgressTimer.Start()
    End Sub

End Class

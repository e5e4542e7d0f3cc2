' Progress window driven by a download process through two public handlers: ProgressChanged
' updates the bar and a centred message, and ProcessStateChanged shows transfer text and closes
' the window on error or success. Initialize prepares the layout and starts a timer whose ticks
' animate trailing dots on the message, sharing intPointCount with ProgressChanged.
Imports PSC.Framework.UI.Forms.Control

Public Class DownloadProgressDialog
    Inherits BaseWindow

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' The timer is stopped for the duration of each tick and restarted in Finally only while
    ''' _restartable is True.
    ''' </summary>
    Private Sub ProgressTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        Try
            ProgressTimer.Stop()
            If String.IsNullOrEmpty(MessageLabel.Text) = False Then
                Dim strMessageText As String = MessageLabel.Text
                ' intPointCount is the number of dots added last tick; with 0, Substring(Length)
                ' is empty and nothing is stripped.
                If strMessageText.Substring(strMessageText.Length - intPointCount).Contains(".") Then
                    strMessageText = strMessageText.Substring(0, strMessageText.Length - intPointCount)
                End If

                intPointCount = intPointCount + 1
                ' Dots cycle 0→1→2→3→0, e.g. "Loading" becomes "Loading." then "Loading.." then
                ' "Loading..." and back to "Loading".
                If intPointCount > 3 Then intPointCount = 0
                MessageLabel.Text = strMessageText + New String("."c, intPointCount)
            End If
        Catch ex As Exception
            ShowException(ex)
        Finally
            'progressing...を表示する為に追加メモ
            If _restartable Then
                ProgressTimer.Start()
            End If
        End Try
    End Sub

    Public Sub ProcessStateChanged(ByVal sender As Object, ByVal e As ProcessStateChangedEventArgs)
        Try
            Select Case e.State
                Case ProcessState.Downloading
                    ' Text comes from MessageManager id 1905, formatted with the event's message.
                    TransferLabel.Text = MessageManager.GetMessage(1905, e.Message)

                Case ProcessState.Error
                    If Not e.Exception Is Nothing Then
                        Midarel.Common.Trace.Write(e.Exception)
                    End If
                    Me.Close()

                Case ProcessState.Success
                    Me.Close()

            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Public Sub ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        Try
            ProcessProgressBar.Value = e.Percentage
            If String.IsNullOrEmpty(e.Message) = False Then
                ProgressTimer.Stop()
                ' Resetting the count ensures the next tick strips nothing from the fresh message.
                intPointCount = 0
                MessageLabel.Text = e.Message
                ' Centres the label horizontally, e.g. width 400 and label 100 gives X = 150.
                MessageLabel.Location = New Point(Convert.ToInt32(Me.Width / 2 - MessageLabel.Width / 2), MessageLabel.Location.Y)
                ProgressTimer.Start()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        BasicStatusBar1.Visible = False
        ' Shrinks the window by the hidden status bar's height so no empty gap remains.
        Me.Height = Me.Height - Me.BasicStatusBar1.Height

        CancelActionButton.Visible = False

        MessageLabel.Text = String.Empty
        TransferLabel.Text = String.Empty
        RemainingLabel.Text = String.Empty
        _restartable = True
        ProgressTimer.Start()
    End Sub

    Private _restartable As Boolean
    Private intPointCount As Integer = 0
End Class

' Searches for a device address by multicast on a background worker and puts the found primary
' address into the IP address box. Clicking the search button disables the whole form and starts
' the worker. The worker's completion handler shows any error and fills the box only when the
' result is not empty. Its Finally block re-enables the form whatever the outcome. Initialize
' hides the status bar after the base initialization.
Imports Midarel.SFC.Connects
Public Class AddressSearchDialog

#Region "Private Sub DeviceSearchButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeviceSearchButton.Click"
    Private Sub DeviceSearchButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeviceSearchButton.Click
        ' Disabling the form before RunWorkerAsync stops a second click while the worker is busy,
        ' since starting a busy BackgroundWorker throws InvalidOperationException; only the
        ' completion handler turns the form back on.
        Try
            '多重起動防止コード---------------------------------------------
            Me.Enabled = False
            '----------------------------------------------------------------
            Me.DeviceSearchBackgroundWorker.RunWorkerAsync()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region

#Region "Private Sub DeviceSearchBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles DeviceSearchBackgroundWorker.DoWork"
    Private Sub DeviceSearchBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles DeviceSearchBackgroundWorker.DoWork
        ' Runs on a worker thread, so it sets only e.Result and leaves the controls to the
        ' completion handler, which runs back on the UI thread.
        Dim address As DeviceAddress = New MulticastSearcher().Execute()

        ' The result is always a string, either the primary address text or an empty string when
        ' the searcher returned Nothing, so the completion handler can test it with
        ' String.IsNullOrEmpty.
        e.Result = If(address IsNot Nothing, address.PrimaryAddress.ToString(), String.Empty)
    End Sub
#End Region

#Region "Private Sub DeviceSearchBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles DeviceSearchBackgroundWorker.ProgressChanged"
    Private Sub DeviceSearchBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles DeviceSearchBackgroundWorker.ProgressChanged

    End Sub
#End Region

#Region "Private Sub DeviceSearchBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles DeviceSearchBackgroundWorker.RunWorkerCompleted"
    Private Sub DeviceSearchBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles DeviceSearchBackgroundWorker.RunWorkerCompleted
        Try

            'エラー
            If e.Error IsNot Nothing Then
                Me.ShowException(e.Error)
            Else
                'キャンセルでない
                If Not e.Cancelled Then
                    ' An empty result means no device was found, and in that case any address
                    ' already in the box is kept unchanged.
                    If Not String.IsNullOrEmpty(e.Result.ToString) Then
                        Me.IpAddressNetworkBox.Text = e.Result.ToString
                    End If
                End If
            End If

        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            ' Runs after an error, a cancellation or success alike, undoing the disable done by
            ' the search button.
            Me.Enabled = True
        End Try
    End Sub
#End Region

#Region "Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click"
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Try
            Me.Close()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region

#Region "Protected Overloads Overrides Sub Initialize()"
    ''' -----------------------------------------------------------------------------
    ''' <summary>初期化処理を行ないます. </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overloads Overrides Sub Initialize()
        MyBase.Initialize()

        '状態表示バーを非表示にする -------------------------------------------------
        Me.BasicStatusBar1.Visible = False
    End Sub
#End Region

End Class

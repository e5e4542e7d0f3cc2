' Lists the drives that are removable, ready and formatted FAT32 so the user can choose one, and
' exposes the chosen drive's root path. Initialize fills the list and enables the OK button only
' when at least one drive qualified. SelectDrivePath reads the path stored in the first selected
' item's Tag, or returns an empty string when nothing is selected.
Imports System.IO
Public Class DriveSelectDialog

#Region "DialogTitle"
    Public WriteOnly Property DialogTitle() As String
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property
#End Region

#Region "選択されたアイテムを返す(ReadOnly Property SelectDrivePath() As String)"
    Public ReadOnly Property SelectDrivePath() As String
        Get
            If Me.DriveListView.SelectedItems.Count > 0 Then
                ' Tag holds the bare root path, while Text also carries the volume label, so the
                ' path is read from Tag.
                Return Convert.ToString(Me.DriveListView.SelectedItems(0).Tag)
            Else
                Return String.Empty
            End If
        End Get
    End Property
#End Region

#Region "Protected Overrides Sub Initialize()"
    ''' -----------------------------------------------------------------------------
    ''' <summary>初期化処理を行ないます. </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        '状態表示バーを非表示にする -------------------------------------------------
        Me.BasicStatusBar1.Visible = False

        'USBドライブを接続中検索
        Me.UpdateDriveList()

        'ドライブが1つ以上ある場合のみ実行可能
        Me.OkActionButton.Enabled = (Me.DriveListView.Items.Count > 0)

    End Sub
#End Region

#Region "Private Sub UpdateDriveList()"
    Private Sub UpdateDriveList()
        ' The Finally pairs EndUpdate with BeginUpdate, so the list redraws again even if reading
        ' the drives throws.
        Try
            'ファイルをリストから消去するときに画面を更新しない
            Me.DriveListView.BeginUpdate()
            'ファイルリストを空にする 
            Me.DriveListView.Clear()

            Dim driveList As DriveInfo() = DriveInfo.GetDrives()
            ' AndAlso makes the checks short-circuit, so DriveFormat is read only for ready
            ' removable drives; reading it on a drive that is not ready would throw.
            For Each info As DriveInfo In driveList
                ' ドライブ名を追加してメンバーへ追加
                If info.DriveType = DriveType.Removable AndAlso
                   info.IsReady = True AndAlso
                   info.DriveFormat.Equals("FAT32", StringComparison.OrdinalIgnoreCase) Then
                    Dim listItem As New ListViewItem()
                    listItem.Text = String.Format("{0} ({1})", info.RootDirectory.FullName, info.VolumeLabel)
                    listItem.Tag = info.RootDirectory.FullName
                    ' Only the first qualifying drive is preselected. For example, with E:\ and
                    ' F:\ the count is 0 when E:\ is added, so only E:\ starts selected.
                    listItem.Selected = (Me.DriveListView.Items.Count < 1)
                    Me.DriveListView.Items.Add(listItem)
                End If
            Next
        Finally
            'ファイルのリスト更新再開
            Me.DriveListView.EndUpdate()
        End Try
    End Sub
#End Region

End Class

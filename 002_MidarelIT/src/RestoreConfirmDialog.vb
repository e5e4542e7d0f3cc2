' Lets the user pick a backup folder to restore from and checks it before the dialog closes with
' OK. Initialize presets the common app-data backup folder and starts with OK and the trend option
' turned off. Browsing validates the chosen folder with CheckFolder before it is accepted, and it
' also re-evaluates the trend option. OK validates the current text again. The caller then reads
' RestoreDirectory and RestoreTrend. Validation failures are raised as ApplicationException and
' shown by the base window instead of closing the dialog.
Imports System.IO
Imports System.Windows.Forms
Imports Midarel.Common.Util
Imports Midarel.Entity
Imports Midarel.File


Public Class RestoreConfirmDialog
    Inherits BaseWindow
    Private _systemType As SystemTypes
    Private _zipFileName As String = "backup.zip"
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public WriteOnly Property SystemType() As Midarel.SystemTypes
        Set(ByVal value As SystemTypes)
            Me._systemType = value
        End Set
    End Property

    Public ReadOnly Property RestoreTrend() As Boolean
        Get
            Return Me.TrendCheckBox.Checked
        End Get
    End Property

    Public ReadOnly Property RestoreDirectory() As String
        Get
            Return Me.FolderTextBox.Text
        End Get
    End Property


    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Try
            Using fbd As New FolderBrowserDialog
                ' Opens the browser at whatever folder the text box currently holds.
                fbd.SelectedPath = Me.FolderTextBox.Text
                If fbd.ShowDialog(Me) = DialogResult.OK Then
                    Dim selectedPath As String = fbd.SelectedPath
                    ' Runs before any control changes, so a rejected folder leaves the text box
                    ' and the OK button as they were.
                    Me.CheckFolder(selectedPath)
                    If Me.IsSecretMode AndAlso Me._systemType = SystemTypes.OV Then
                        Me.TrendCheckBox.Enabled = Me.HasTrendFile(selectedPath)
                        ' Clears a tick left from an earlier folder when the new folder's trend
                        ' files do not match.
                        If Not Me.TrendCheckBox.Enabled Then Me.TrendCheckBox.Checked = False
                    End If
                    Me.FolderTextBox.Text = fbd.SelectedPath
                    Me.OkActionButton.Enabled = True
                End If
            End Using
        Catch ex As ApplicationException
            Me.ShowApplicationException(ex)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub OkActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkActionButton.Click
        Try
            ' Checks again because the text box may have been edited after browsing; a throw here
            ' keeps the dialog open.
            Me.Check()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As ApplicationException
            Me.ShowApplicationException(ex)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        Me.TrendCheckBox.Checked = False
        Me.TrendCheckBox.Enabled = False
        Me.OkActionButton.Enabled = False

        ' The default is the "backup" folder under the all-users app-data path; it is used only if
        ' that folder already exists.
        Dim folder As String = String.Format("{0}\backup", AppUtils.GetAllUsersAppDataPath)
        If Directory.Exists(folder) Then
            Me.FolderTextBox.Text = folder
            '先頭から表示
            Me.FolderTextBox.SelectionStart = 0
        Else
            Me.FolderTextBox.Text = String.Empty
        End If
    End Sub

    Private Sub Check()
        ' Surrounding whitespace is trimmed before validation.
        Dim folder As String = Me.FolderTextBox.Text.Trim
        Me.CheckFolder(folder)
    End Sub

    ''' <summary>
    ''' Checks in order that the path is non-empty (message 601), then that the folder exists, that
    ''' it holds backup.zip, and that the archive contains a backup.txt entry. Each of the last
    ''' three fails with message 602.
    ''' </summary>
    Private Sub CheckFolder(ByVal folderPath As String)
        If String.IsNullOrEmpty(folderPath) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(601))
        ElseIf Not Directory.Exists(folderPath) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(602))
        End If
        Dim zipFilePath As String = Path.Combine(folderPath, Me._zipFileName)
        If Not System.IO.File.Exists(zipFilePath) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(602))
        End If

        ' The archive is opened only to probe for the entry and is closed again by the Using
        ' block.
        Using zipStream As New ZipStream(zipFilePath)
            If Not zipStream.Exists("backup.txt") Then
                Throw New ApplicationException(Me.MessageManager.GetMessage(602))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns True only if trend.txt exists and every file it lists exists at the expected size.
    ''' For example, an entry "trend/a.log" with Size 1024 under folder C:\b must be
    ''' C:\b\trend\a.log and exactly 1024 bytes long. An empty list yields True.
    ''' </summary>
    Private Function HasTrendFile(ByVal folderPath As String) As Boolean
        Dim trendFilePath As String = Path.Combine(folderPath, "trend.txt")
        If Not System.IO.File.Exists(trendFilePath) Then
            Return False
        End If
        Dim logs As New LogCollection
        Using logStream As New LogStream(trendFilePath, SystemTypes.OV)
            logStream.Read(logs)
        End Using

        For Each log As LogEntity In logs
            ' Listed names use "/" and are converted to the platform separator before being joined
            ' to the folder.
            Dim fullPath As String = Path.Combine(folderPath, log.FileName.Replace("/", Path.DirectorySeparatorChar))
            If Not System.IO.File.Exists(fullPath) Then
                Return False
            End If
            Dim fileInfo As New FileInfo(fullPath)
            If fileInfo.Length <> log.Size Then
                Return False
            End If
        Next
        Return True
    End Function

End Class

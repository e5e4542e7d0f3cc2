' Asks the user for an upgrade folder and accepts it only if it holds versionup.zip with a
' version.txt entry inside. Browsing checks the chosen folder before showing it and enabling OK.
' OK checks the trimmed text again before closing with DialogResult.OK, after which
' UpgradeDirectory hands back the text. Each failed check throws an ApplicationException carrying
' message 701 or 702, which both handlers show through ShowApplicationException.
Imports System.IO
Imports Midarel.File

Public Class UpgradeConfirmDialog

  Private ReadOnly _zipFileName As String = "versionup.zip"

  Public ReadOnly Property UpgradeDirectory() As String
    Get
      Return FolderTextBox.Text
    End Get
  End Property

  Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
    Try
      Using dialog As New FolderBrowserDialog
        dialog.SelectedPath = Me.FolderTextBox.Text
        If DialogResult.OK = dialog.ShowDialog(Me) Then

          Dim path As String = dialog.SelectedPath
          ' CheckFolder throws before the text box and button are touched, so a rejected folder
          ' leaves the previous choice and the OK state as they were.
          CheckFolder(path)

          FolderTextBox.Text = dialog.SelectedPath
          OkActionButton.Enabled = True

        End If
      End Using
    Catch ex As ApplicationException
      ShowApplicationException(ex)
    Catch ex As Exception
      ShowException(ex)
    End Try
  End Sub

  Private Sub OkActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkActionButton.Click
    Try
      Check()

      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()

    Catch ex As ApplicationException
      ShowApplicationException(ex)
    Catch ex As Exception
      ShowException(ex)
    End Try
  End Sub

  Protected Overloads Overrides Sub Initialize()
    MyBase.Initialize()

    FolderTextBox.Text = String.Empty
    ' OK stays disabled until a browsed folder passes the checks.
    OkActionButton.Enabled = False

  End Sub

  Private Sub Check()

    Dim path As String = FolderTextBox.Text.Trim
    CheckFolder(path)

  End Sub

  Private Sub CheckFolder(ByVal path As String)

    If String.IsNullOrEmpty(path) Then
      Throw New ApplicationException(MessageManager.GetMessage(701))
    End If

    If Not Directory.Exists(path) Then
      Throw New ApplicationException(MessageManager.GetMessage(702))
    End If

    Dim zipFilePath As String = System.IO.Path.Combine(path, _zipFileName)
    If Not System.IO.File.Exists(zipFilePath) Then
      Throw New ApplicationException(MessageManager.GetMessage(702))
    End If

    Using x As New ZipStream(zipFilePath)
      If Not x.Exists("version.txt") Then
        Throw New ApplicationException(MessageManager.GetMessage(702))
      End If
    End Using
  End Sub


End Class

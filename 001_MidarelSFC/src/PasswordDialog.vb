' Asks for a password and accepts it only when the typed text equals a fixed string, reporting a
' mismatch through a numbered message.
Imports PSC.Framework.Common
Imports PSC.Framework.UI.Forms.Control

Public Class PasswordDialog

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub OkActionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkActionButton.Click
        Try
            Check()

            DialogResult = DialogResult.OK
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            ' Runs even after a failed check, so a wrong entry closes the dialog without
            ' DialogResult being set to OK.
            Close()
        End Try
    End Sub

    Private Sub Check()
        If String.IsNullOrEmpty(PasswordTextBox.Text) OrElse Not String.Equals(PasswordTextBox.Text, "PASSWORD_PLACEHOLDER") Then
            Throw New ApplicationException(MessageManager.GetMessage(1601))
        End If
    End Sub
End Class

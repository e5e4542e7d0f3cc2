''' <summary>
''' Shows a message from MessageManager that the user must acknowledge: OK is enabled only while
''' MessageCheckBox is checked, and the state of the optional delete check box is read back through
''' IsDelete.
''' </summary>
Public Class WarningDialog

  Private _messageNo As Integer = MessageID.M103
  Private _isIndentDelete As Boolean = False

  Public WriteOnly Property MessageNo() As Integer
    Set(ByVal value As Integer)
      _messageNo = value
    End Set
  End Property

  Public WriteOnly Property UseDeleteCheckBox() As Boolean
    Set(ByVal value As Boolean)
      DeleteCheckBox.Visible = value
    End Set
  End Property

  Public ReadOnly Property IsDelete() As Boolean
    Get
      Return _isIndentDelete
    End Get
  End Property

  Private Sub MessageCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MessageCheckBox.CheckedChanged
    WarningOkButton.Enabled = MessageCheckBox.Checked
  End Sub

  Private Sub DeleteCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteCheckBox.CheckedChanged
    _isIndentDelete = DeleteCheckBox.Checked
  End Sub

  Protected Overloads Overrides Sub Initialize()
    MyBase.Initialize()
    ' The text is fetched once here, so MessageNo must be set before Initialize runs; otherwise
    ' M103 is shown.
    MessageRichTextBox.Text = MessageManager.GetMessage(_messageNo)
  End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarningDialog
  Inherits BaseWindow

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.MessageCheckBox = New System.Windows.Forms.CheckBox
    Me.WarningOkButton = New System.Windows.Forms.Button
    Me.WarningCancelButton = New System.Windows.Forms.Button
    Me.MessageLabel = New System.Windows.Forms.Label
    Me.MessageRichTextBox = New System.Windows.Forms.RichTextBox
    Me.DeleteCheckBox = New System.Windows.Forms.CheckBox
    Me.SuspendLayout()
    '
    'MessageCheckBox
    '
    Me.MessageCheckBox.AutoSize = True
    Me.MessageCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.MessageCheckBox.Location = New System.Drawing.Point(16, 186)
    Me.MessageCheckBox.Name = "MessageCheckBox"
    Me.MessageCheckBox.Size = New System.Drawing.Size(384, 16)
    Me.MessageCheckBox.TabIndex = 2
    Me.MessageCheckBox.Text = "Understand these warning messages and then perform the processing."
    Me.MessageCheckBox.UseVisualStyleBackColor = True
    '
    'WarningOkButton
    '
    Me.WarningOkButton.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.WarningOkButton.Enabled = False
    Me.WarningOkButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.WarningOkButton.Location = New System.Drawing.Point(350, 208)
    Me.WarningOkButton.Name = "WarningOkButton"
    Me.WarningOkButton.Size = New System.Drawing.Size(75, 23)
    Me.WarningOkButton.TabIndex = 3
    Me.WarningOkButton.Text = "OK"
    Me.WarningOkButton.UseVisualStyleBackColor = True
    '
    'WarningCancelButton
    '
    Me.WarningCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.WarningCancelButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.WarningCancelButton.Location = New System.Drawing.Point(431, 208)
    Me.WarningCancelButton.Name = "WarningCancelButton"
    Me.WarningCancelButton.Size = New System.Drawing.Size(75, 23)
    Me.WarningCancelButton.TabIndex = 4
    Me.WarningCancelButton.Text = "Cancel"
    Me.WarningCancelButton.UseVisualStyleBackColor = True
    '
    'MessageLabel
    '
    Me.MessageLabel.AutoSize = True
    Me.MessageLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.MessageLabel.Location = New System.Drawing.Point(14, 11)
    Me.MessageLabel.Name = "MessageLabel"
    Me.MessageLabel.Size = New System.Drawing.Size(246, 12)
    Me.MessageLabel.TabIndex = 0
    Me.MessageLabel.Text = "Carefully read the following warning messages."
    '
    'MessageRichTextBox
    '
    Me.MessageRichTextBox.BackColor = System.Drawing.SystemColors.Window
    Me.MessageRichTextBox.Location = New System.Drawing.Point(13, 26)
    Me.MessageRichTextBox.Name = "MessageRichTextBox"
    Me.MessageRichTextBox.ReadOnly = True
    Me.MessageRichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
    Me.MessageRichTextBox.ShortcutsEnabled = False
    Me.MessageRichTextBox.Size = New System.Drawing.Size(493, 153)
    Me.MessageRichTextBox.TabIndex = 1
    Me.MessageRichTextBox.Text = ""
    '
    'DeleteCheckBox
    '
    Me.DeleteCheckBox.AutoSize = True
    Me.DeleteCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.DeleteCheckBox.Location = New System.Drawing.Point(16, 212)
    Me.DeleteCheckBox.Name = "DeleteCheckBox"
    Me.DeleteCheckBox.Size = New System.Drawing.Size(94, 16)
    Me.DeleteCheckBox.TabIndex = 5
    Me.DeleteCheckBox.Text = "indent delete "
    Me.DeleteCheckBox.UseVisualStyleBackColor = True
    Me.DeleteCheckBox.Visible = False
    '
    'WarningDialog
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.CancelButton = Me.WarningCancelButton
    Me.ClientSize = New System.Drawing.Size(518, 242)
    Me.CloseBox = False
    Me.Controls.Add(Me.DeleteCheckBox)
    Me.Controls.Add(Me.MessageCheckBox)
    Me.Controls.Add(Me.MessageRichTextBox)
    Me.Controls.Add(Me.WarningOkButton)
    Me.Controls.Add(Me.WarningCancelButton)
    Me.Controls.Add(Me.MessageLabel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "WarningDialog"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Warning"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Private WithEvents MessageCheckBox As System.Windows.Forms.CheckBox
  Private WithEvents WarningOkButton As System.Windows.Forms.Button
  Private WithEvents WarningCancelButton As System.Windows.Forms.Button
  Private WithEvents MessageLabel As System.Windows.Forms.Label
  Friend WithEvents MessageRichTextBox As System.Windows.Forms.RichTextBox
  Private WithEvents DeleteCheckBox As System.Windows.Forms.CheckBox
End Class

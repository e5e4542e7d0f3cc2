<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpgradeConfirmDialog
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
    Dim MessageLabelCustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
    Dim FolderTextBoxCustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
    Me.MessageLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
    Me.BrowseButton = New PSC.Framework.UI.Forms.Control.BasicButton
    Me.FolderTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
    Me.CancelActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
    Me.OkActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
    Me.SuspendLayout()
    '
    'MessageLabel
    '
    Me.MessageLabel.AutoSize = True
    MessageLabelCustomFormatter1.FormatPattern = ""
    Me.MessageLabel.CustomFormatter = MessageLabelCustomFormatter1
    Me.MessageLabel.DisabledBackColor = System.Drawing.Color.Empty
    Me.MessageLabel.DisabledForeColor = System.Drawing.Color.Empty
    Me.MessageLabel.Location = New System.Drawing.Point(10, 9)
    Me.MessageLabel.Name = "MessageLabel"
    Me.MessageLabel.Size = New System.Drawing.Size(132, 12)
    Me.MessageLabel.TabIndex = 0
    Me.MessageLabel.Text = "フォルダを選択してください。"
    Me.MessageLabel.Value = "フォルダを選択してください。"
    '
    'BrowseButton
    '
    Me.BrowseButton.Location = New System.Drawing.Point(309, 26)
    Me.BrowseButton.Name = "BrowseButton"
    Me.BrowseButton.Size = New System.Drawing.Size(93, 23)
    Me.BrowseButton.TabIndex = 2
    Me.BrowseButton.Text = "Browse"
    Me.BrowseButton.UseVisualStyleBackColor = True
    '
    'FolderTextBox
    '
    Me.FolderTextBox.BackColor = System.Drawing.SystemColors.Window
    FolderTextBoxCustomFormatter1.FormatPattern = ""
    Me.FolderTextBox.CustomFormatter = FolderTextBoxCustomFormatter1
    Me.FolderTextBox.DefaultValue = ""
    Me.FolderTextBox.DisabledBackColor = System.Drawing.Color.Empty
    Me.FolderTextBox.DisabledForeColor = System.Drawing.Color.Gray
    Me.FolderTextBox.Location = New System.Drawing.Point(12, 28)
    Me.FolderTextBox.Name = "FolderTextBox"
    Me.FolderTextBox.ReadOnly = True
    Me.FolderTextBox.Size = New System.Drawing.Size(291, 19)
    Me.FolderTextBox.TabIndex = 1
    '
    'CancelActionButton
    '
    Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.CancelActionButton.Location = New System.Drawing.Point(309, 70)
    Me.CancelActionButton.Name = "CancelActionButton"
    Me.CancelActionButton.Size = New System.Drawing.Size(93, 23)
    Me.CancelActionButton.TabIndex = 4
    Me.CancelActionButton.Text = "Cancel"
    Me.CancelActionButton.UseVisualStyleBackColor = True
    '
    'OkActionButton
    '
    Me.OkActionButton.Location = New System.Drawing.Point(210, 70)
    Me.OkActionButton.Name = "OkActionButton"
    Me.OkActionButton.Size = New System.Drawing.Size(93, 23)
    Me.OkActionButton.TabIndex = 3
    Me.OkActionButton.Text = "OK"
    Me.OkActionButton.UseVisualStyleBackColor = True
    '
    'UpgradeConfirmDialog
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.ClientSize = New System.Drawing.Size(414, 105)
    Me.Controls.Add(Me.MessageLabel)
    Me.Controls.Add(Me.BrowseButton)
    Me.Controls.Add(Me.FolderTextBox)
    Me.Controls.Add(Me.CancelActionButton)
    Me.Controls.Add(Me.OkActionButton)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "UpgradeConfirmDialog"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "バージョンアップフォルダ確認"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents MessageLabel As PSC.Framework.UI.Forms.Control.BasicLabel
  Friend WithEvents BrowseButton As PSC.Framework.UI.Forms.Control.BasicButton
  Friend WithEvents FolderTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
  Friend WithEvents CancelActionButton As PSC.Framework.UI.Forms.Control.BasicButton
  Friend WithEvents OkActionButton As PSC.Framework.UI.Forms.Control.BasicButton
End Class

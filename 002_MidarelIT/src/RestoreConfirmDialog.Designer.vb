<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RestoreConfirmDialog
    ''' <summary>
    ''' 必要なデザイナ変数です。
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' 使用中のリソースをすべてクリーンアップします。
    ''' </summary>
    ''' <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' デザイナ サポートに必要なメソッドです。このメソッドの内容を
    ''' コード エディタで変更しないでください。
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter2 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.MessageLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.BrowseButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.FolderTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.TrendCheckBox = New System.Windows.Forms.CheckBox
        Me.OkActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.CancelActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.MessageLabel.CustomFormatter = CustomFormatter1
        Me.MessageLabel.DisabledBackColor = System.Drawing.Color.Empty
        Me.MessageLabel.DisabledForeColor = System.Drawing.Color.Empty
        Me.MessageLabel.Location = New System.Drawing.Point(10, 9)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(223, 12)
        Me.MessageLabel.TabIndex = 0
        Me.MessageLabel.Text = "以下のフォルダでリストアしてもよろしいですか？"
        Me.MessageLabel.Value = "以下のフォルダでリストアしてもよろしいですか？"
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
        CustomFormatter2.FormatPattern = ""
        Me.FolderTextBox.CustomFormatter = CustomFormatter2
        Me.FolderTextBox.DefaultValue = ""
        Me.FolderTextBox.DisabledBackColor = System.Drawing.Color.Empty
        Me.FolderTextBox.DisabledForeColor = System.Drawing.Color.Gray
        Me.FolderTextBox.Location = New System.Drawing.Point(12, 28)
        Me.FolderTextBox.Name = "FolderTextBox"
        Me.FolderTextBox.ReadOnly = True
        Me.FolderTextBox.Size = New System.Drawing.Size(291, 19)
        Me.FolderTextBox.TabIndex = 1
        '
        'TrendCheckBox
        '
        Me.TrendCheckBox.AutoSize = True
        Me.TrendCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TrendCheckBox.Location = New System.Drawing.Point(12, 53)
        Me.TrendCheckBox.Name = "TrendCheckBox"
        Me.TrendCheckBox.Size = New System.Drawing.Size(154, 16)
        Me.TrendCheckBox.TabIndex = 3
        Me.TrendCheckBox.Text = "トレンドファイルをリストアする"
        Me.TrendCheckBox.UseVisualStyleBackColor = True
        '
        'OkActionButton
        '
        Me.OkActionButton.Location = New System.Drawing.Point(210, 70)
        Me.OkActionButton.Name = "OkActionButton"
        Me.OkActionButton.Size = New System.Drawing.Size(93, 23)
        Me.OkActionButton.TabIndex = 4
        Me.OkActionButton.Text = "OK"
        Me.OkActionButton.UseVisualStyleBackColor = True
        '
        'CancelActionButton
        '
        Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelActionButton.Location = New System.Drawing.Point(309, 70)
        Me.CancelActionButton.Name = "CancelActionButton"
        Me.CancelActionButton.Size = New System.Drawing.Size(93, 23)
        Me.CancelActionButton.TabIndex = 5
        Me.CancelActionButton.Text = "Cancel"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'RestoreConfirmDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.CancelButton = Me.CancelActionButton
        Me.ClientSize = New System.Drawing.Size(414, 105)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.FolderTextBox)
        Me.Controls.Add(Me.CancelActionButton)
        Me.Controls.Add(Me.TrendCheckBox)
        Me.Controls.Add(Me.OkActionButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RestoreConfirmDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "リストアフォルダ確認"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents CancelActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Private WithEvents TrendCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BrowseButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents FolderTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents MessageLabel As PSC.Framework.UI.Forms.Control.BasicLabel
#End Region

End Class

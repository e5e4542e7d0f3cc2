<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EngineerFileMainWindow
    Inherits BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OpenActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.FilePathLabel = New System.Windows.Forms.Label
        Me.SettingTreeView = New System.Windows.Forms.TreeView
        Me.OutputActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.CloseActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.SuspendLayout()
        '
        'OpenActionButton
        '
        Me.OpenActionButton.Location = New System.Drawing.Point(12, 12)
        Me.OpenActionButton.Name = "OpenActionButton"
        Me.OpenActionButton.Size = New System.Drawing.Size(82, 30)
        Me.OpenActionButton.TabIndex = 0
        Me.OpenActionButton.Text = "開く"
        Me.OpenActionButton.UseVisualStyleBackColor = True
        '
        'FilePathLabel
        '
        Me.FilePathLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilePathLabel.AutoEllipsis = True
        Me.FilePathLabel.Location = New System.Drawing.Point(100, 12)
        Me.FilePathLabel.Name = "FilePathLabel"
        Me.FilePathLabel.Size = New System.Drawing.Size(448, 30)
        Me.FilePathLabel.TabIndex = 1
        Me.FilePathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SettingTreeView
        '
        Me.SettingTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SettingTreeView.Location = New System.Drawing.Point(12, 48)
        Me.SettingTreeView.Name = "SettingTreeView"
        Me.SettingTreeView.Size = New System.Drawing.Size(536, 362)
        Me.SettingTreeView.TabIndex = 2
        '
        'OutputActionButton
        '
        Me.OutputActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutputActionButton.Location = New System.Drawing.Point(378, 418)
        Me.OutputActionButton.Name = "OutputActionButton"
        Me.OutputActionButton.Size = New System.Drawing.Size(82, 30)
        Me.OutputActionButton.TabIndex = 3
        Me.OutputActionButton.Text = "出力"
        Me.OutputActionButton.UseVisualStyleBackColor = True
        '
        'CloseActionButton
        '
        Me.CloseActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseActionButton.Location = New System.Drawing.Point(466, 418)
        Me.CloseActionButton.Name = "CloseActionButton"
        Me.CloseActionButton.Size = New System.Drawing.Size(82, 30)
        Me.CloseActionButton.TabIndex = 4
        Me.CloseActionButton.Text = "閉じる"
        Me.CloseActionButton.UseVisualStyleBackColor = True
        '
        'EngineerFileMainWindow
        '
        Me.CancelButton = Me.CloseActionButton
        Me.ClientSize = New System.Drawing.Size(560, 480)
        Me.Controls.Add(Me.CloseActionButton)
        Me.Controls.Add(Me.OutputActionButton)
        Me.Controls.Add(Me.SettingTreeView)
        Me.Controls.Add(Me.FilePathLabel)
        Me.Controls.Add(Me.OpenActionButton)
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "EngineerFileMainWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "エンジニアファイル"
        Me.Controls.SetChildIndex(Me.OpenActionButton, 0)
        Me.Controls.SetChildIndex(Me.FilePathLabel, 0)
        Me.Controls.SetChildIndex(Me.SettingTreeView, 0)
        Me.Controls.SetChildIndex(Me.OutputActionButton, 0)
        Me.Controls.SetChildIndex(Me.CloseActionButton, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents FilePathLabel As System.Windows.Forms.Label
    Friend WithEvents SettingTreeView As System.Windows.Forms.TreeView
    Friend WithEvents OutputActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents CloseActionButton As PSC.Framework.UI.Forms.Control.BasicButton

End Class

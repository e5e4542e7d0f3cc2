<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModelEditorMainWindow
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
        Me.ModelGridView = New System.Windows.Forms.DataGridView
        Me.SaveActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.CloseActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        CType(Me.ModelGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ModelGridView
        '
        Me.ModelGridView.AllowUserToAddRows = True
        Me.ModelGridView.AllowUserToDeleteRows = True
        Me.ModelGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ModelGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ModelGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ModelGridView.Location = New System.Drawing.Point(12, 12)
        Me.ModelGridView.Name = "ModelGridView"
        Me.ModelGridView.Size = New System.Drawing.Size(536, 398)
        Me.ModelGridView.TabIndex = 0
        '
        'SaveActionButton
        '
        Me.SaveActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveActionButton.Location = New System.Drawing.Point(378, 418)
        Me.SaveActionButton.Name = "SaveActionButton"
        Me.SaveActionButton.Size = New System.Drawing.Size(82, 30)
        Me.SaveActionButton.TabIndex = 1
        Me.SaveActionButton.Text = "保存"
        Me.SaveActionButton.UseVisualStyleBackColor = True
        '
        'CloseActionButton
        '
        Me.CloseActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseActionButton.Location = New System.Drawing.Point(466, 418)
        Me.CloseActionButton.Name = "CloseActionButton"
        Me.CloseActionButton.Size = New System.Drawing.Size(82, 30)
        Me.CloseActionButton.TabIndex = 2
        Me.CloseActionButton.Text = "閉じる"
        Me.CloseActionButton.UseVisualStyleBackColor = True
        '
        'ModelEditorMainWindow
        '
        Me.CancelButton = Me.CloseActionButton
        Me.ClientSize = New System.Drawing.Size(560, 480)
        Me.Controls.Add(Me.CloseActionButton)
        Me.Controls.Add(Me.SaveActionButton)
        Me.Controls.Add(Me.ModelGridView)
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "ModelEditorMainWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "機種エディタ"
        Me.Controls.SetChildIndex(Me.ModelGridView, 0)
        Me.Controls.SetChildIndex(Me.SaveActionButton, 0)
        Me.Controls.SetChildIndex(Me.CloseActionButton, 0)
        CType(Me.ModelGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ModelGridView As System.Windows.Forms.DataGridView
    Friend WithEvents SaveActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents CloseActionButton As PSC.Framework.UI.Forms.Control.BasicButton

End Class

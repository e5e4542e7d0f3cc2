<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SystemSelectDialog

    Private components As System.ComponentModel.IContainer

    Friend WithEvents OKActionButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents CancelActionButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents SystemTypeLabel As System.Windows.Forms.Label
    Friend WithEvents SystemTypeComboBox As VALRIVIA.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ModelNameLabel As System.Windows.Forms.Label
    Friend WithEvents ModelNameComboBox As VALRIVIA.Framework.UI.Forms.Control.BasicComboBox

    ''' <summary>
    ''' Dispose はフォームをクリーンアップするために、Windows フォーム デザイナから呼び出されます。
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OKActionButton = New VALRIVIA.Framework.UI.Forms.Control.BasicButton
        Me.CancelActionButton = New VALRIVIA.Framework.UI.Forms.Control.BasicButton
        Me.SystemTypeLabel = New System.Windows.Forms.Label
        Me.SystemTypeComboBox = New VALRIVIA.Framework.UI.Forms.Control.BasicComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ModelNameLabel = New System.Windows.Forms.Label
        Me.ModelNameComboBox = New VALRIVIA.Framework.UI.Forms.Control.BasicComboBox
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKActionButton
        '
        Me.OKActionButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKActionButton.Location = New System.Drawing.Point(76, 100)
        Me.OKActionButton.Name = "OKActionButton"
        Me.OKActionButton.Size = New System.Drawing.Size(85, 34)
        Me.OKActionButton.TabIndex = 5
        Me.OKActionButton.Text = "OK"
        Me.OKActionButton.UseVisualStyleBackColor = True
        '
        'CancelActionButton
        '
        Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelActionButton.Location = New System.Drawing.Point(187, 100)
        Me.CancelActionButton.Name = "CancelActionButton"
        Me.CancelActionButton.Size = New System.Drawing.Size(85, 34)
        Me.CancelActionButton.TabIndex = 6
        Me.CancelActionButton.Text = "キャンセル"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'SystemTypeLabel
        '
        Me.SystemTypeLabel.AutoSize = True
        Me.SystemTypeLabel.Location = New System.Drawing.Point(3, 11)
        Me.SystemTypeLabel.Name = "SystemTypeLabel"
        Me.SystemTypeLabel.Size = New System.Drawing.Size(27, 12)
        Me.SystemTypeLabel.TabIndex = 7
        Me.SystemTypeLabel.Text = "type"
        '
        'SystemTypeComboBox
        '
        Me.SystemTypeComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SystemTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SystemTypeComboBox.FormattingEnabled = True
        Me.SystemTypeComboBox.Location = New System.Drawing.Point(82, 7)
        Me.SystemTypeComboBox.Name = "SystemTypeComboBox"
        Me.SystemTypeComboBox.Size = New System.Drawing.Size(240, 20)
        Me.SystemTypeComboBox.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SystemTypeLabel)
        Me.Panel1.Controls.Add(Me.SystemTypeComboBox)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(325, 35)
        Me.Panel1.TabIndex = 9
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ModelNameLabel)
        Me.Panel2.Controls.Add(Me.ModelNameComboBox)
        Me.Panel2.Location = New System.Drawing.Point(12, 53)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(325, 35)
        Me.Panel2.TabIndex = 10
        '
        'ModelNameLabel
        '
        Me.ModelNameLabel.AutoSize = True
        Me.ModelNameLabel.Location = New System.Drawing.Point(3, 11)
        Me.ModelNameLabel.Name = "ModelNameLabel"
        Me.ModelNameLabel.Size = New System.Drawing.Size(66, 12)
        Me.ModelNameLabel.TabIndex = 7
        Me.ModelNameLabel.Text = "model name"
        '
        'ModelNameComboBox
        '
        Me.ModelNameComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ModelNameComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModelNameComboBox.FormattingEnabled = True
        Me.ModelNameComboBox.Location = New System.Drawing.Point(82, 7)
        Me.ModelNameComboBox.Name = "ModelNameComboBox"
        Me.ModelNameComboBox.Size = New System.Drawing.Size(240, 20)
        Me.ModelNameComboBox.TabIndex = 8
        '
        'SystemSelectDialog
        '
        Me.CancelButton = Me.CancelActionButton
        Me.ClientSize = New System.Drawing.Size(349, 147)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CancelActionButton)
        Me.Controls.Add(Me.OKActionButton)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SystemSelectDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "system select"
        Me.Controls.SetChildIndex(Me.OKActionButton, 0)
        Me.Controls.SetChildIndex(Me.CancelActionButton, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

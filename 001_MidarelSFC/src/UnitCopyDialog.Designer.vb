<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitCopyDialog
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
        Dim CustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.lblCopyCount = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.nudUnitCount = New PSC.Framework.UI.Forms.Control.BasicNumericUpDown
        Me.btnCancel = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.btnOK = New PSC.Framework.UI.Forms.Control.BasicButton
        CType(Me.nudUnitCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCopyCount
        '
        Me.lblCopyCount.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.lblCopyCount.CustomFormatter = CustomFormatter1
        Me.lblCopyCount.Location = New System.Drawing.Point(12, 9)
        Me.lblCopyCount.Name = "lblCopyCount"
        Me.lblCopyCount.Size = New System.Drawing.Size(56, 12)
        Me.lblCopyCount.TabIndex = 1
        Me.lblCopyCount.Text = "コピー行数"
        Me.lblCopyCount.Value = "コピー行数"
        '
        'nudUnitCount
        '
        Me.nudUnitCount.Font = New System.Drawing.Font("MS UI Gothic", 14.25!)
        Me.nudUnitCount.Location = New System.Drawing.Point(88, 30)
        Me.nudUnitCount.Name = "nudUnitCount"
        Me.nudUnitCount.PageIncrement = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUnitCount.PossiblePattern = "[0-9]"
        Me.nudUnitCount.Size = New System.Drawing.Size(134, 26)
        Me.nudUnitCount.TabIndex = 1
        Me.nudUnitCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(175, 74)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 34)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(51, 74)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 34)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'UnitCopyDialog
        '
        Me.AutoSizingGrip = False
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(307, 149)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.nudUnitCount)
        Me.Controls.Add(Me.lblCopyCount)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UnitCopyDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "コピー"
        Me.Controls.SetChildIndex(Me.lblCopyCount, 0)
        Me.Controls.SetChildIndex(Me.nudUnitCount, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        CType(Me.nudUnitCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCopyCount As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents nudUnitCount As PSC.Framework.UI.Forms.Control.BasicNumericUpDown
    Friend WithEvents btnCancel As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents btnOK As PSC.Framework.UI.Forms.Control.BasicButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DemandNameSettingDialog
    Inherits Midarel.SFC.BaseWindow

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
        Dim CustomFormatter2 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.btnCancel = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.btnOK = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.lblDemandName = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.txtDemandName = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(172, 68)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 34)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(58, 68)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 34)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblDemandName
        '
        Me.lblDemandName.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.lblDemandName.CustomFormatter = CustomFormatter1
        Me.lblDemandName.Location = New System.Drawing.Point(11, 8)
        Me.lblDemandName.Name = "lblDemandName"
        Me.lblDemandName.Size = New System.Drawing.Size(53, 12)
        Me.lblDemandName.TabIndex = 5
        Me.lblDemandName.Text = "請求先名"
        Me.lblDemandName.Value = "請求先名"
        '
        'txtDemandName
        '
        CustomFormatter2.FormatPattern = ""
        Me.txtDemandName.CustomFormatter = CustomFormatter2
        Me.txtDemandName.DefaultValue = ""
        Me.txtDemandName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDemandName.Location = New System.Drawing.Point(90, 29)
        Me.txtDemandName.MaxLength = 32
        Me.txtDemandName.Name = "txtDemandName"
        Me.txtDemandName.Size = New System.Drawing.Size(134, 26)
        Me.txtDemandName.TabIndex = 0
        '
        'DemandNameSettingDialog
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(314, 135)
        Me.Controls.Add(Me.txtDemandName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblDemandName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DemandNameSettingDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "請求先名称設定"
        Me.Controls.SetChildIndex(Me.lblDemandName, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.txtDemandName, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents btnOK As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents lblDemandName As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents txtDemandName As PSC.Framework.UI.Forms.Control.BasicTextBox

End Class

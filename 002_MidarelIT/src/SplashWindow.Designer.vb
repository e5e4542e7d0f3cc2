<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashWindow
    Inherits PSC.Framework.UI.Forms.Control.SplashForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter2 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.VersionLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.CopyrightLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.SuspendLayout()
        '
        'VersionLabel
        '
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        CustomFormatter1.FormatPattern = ""
        Me.VersionLabel.CustomFormatter = CustomFormatter1
        Me.VersionLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(152, 268)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(180, 20)
        Me.VersionLabel.TabIndex = 0
        Me.VersionLabel.Text = "Version X.X.X"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VersionLabel.Value = "Version X.X.X"
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.BackColor = System.Drawing.Color.Transparent
        CustomFormatter2.FormatPattern = ""
        Me.CopyrightLabel.CustomFormatter = CustomFormatter2
        Me.CopyrightLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyrightLabel.ForeColor = System.Drawing.Color.Black
        Me.CopyrightLabel.Location = New System.Drawing.Point(12, 296)
        Me.CopyrightLabel.Name = "CopyrightLabel"
        Me.CopyrightLabel.Size = New System.Drawing.Size(320, 30)
        Me.CopyrightLabel.TabIndex = 1
        Me.CopyrightLabel.Text = "Copyright 2006 Northwind Systems Ltd."
        Me.CopyrightLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CopyrightLabel.Value = "Copyright 2006 Northwind Systems Ltd."
        '
        'SplashWindow
        '
        Me.ClientSize = New System.Drawing.Size(344, 342)
        Me.Controls.Add(Me.CopyrightLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Name = "SplashWindow"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VersionLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents CopyrightLabel As PSC.Framework.UI.Forms.Control.BasicLabel

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DebugWindow
    Inherits BaseWindow

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim formatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter()
        Me.DebugTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.SuspendLayout()
        '
        'DebugTextBox
        '
        formatter1.FormatPattern = ""
        Me.DebugTextBox.CustomFormatter = formatter1
        Me.DebugTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DebugTextBox.Location = New System.Drawing.Point(0, 0)
        Me.DebugTextBox.MaxLength = 0
        Me.DebugTextBox.Multiline = True
        Me.DebugTextBox.Name = "DebugTextBox"
        Me.DebugTextBox.ReadOnly = True
        Me.DebugTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.DebugTextBox.Size = New System.Drawing.Size(522, 273)
        Me.DebugTextBox.TabIndex = 0
        Me.DebugTextBox.WordWrap = False
        '
        'DebugWindow
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(522, 273)
        Me.CloseBox = False
        Me.Controls.Add(Me.DebugTextBox)
        Me.Name = "DebugWindow"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DebugTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
End Class

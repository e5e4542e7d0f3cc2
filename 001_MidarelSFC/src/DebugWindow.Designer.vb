<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DebugWindow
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
        Me.DebugTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.SuspendLayout()
        '
        'DebugTextBox
        '
        CustomFormatter1.FormatPattern = ""
        Me.DebugTextBox.CustomFormatter = CustomFormatter1
        Me.DebugTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DebugTextBox.Location = New System.Drawing.Point(0, 0)
        Me.DebugTextBox.MaxLength = 0
        Me.DebugTextBox.Multiline = True
        Me.DebugTextBox.Name = "DebugTextBox"
        Me.DebugTextBox.ReadOnly = True
        Me.DebugTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.DebugTextBox.Size = New System.Drawing.Size(522, 251)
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
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.DebugTextBox, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DebugTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox

End Class

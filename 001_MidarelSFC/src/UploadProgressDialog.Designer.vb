<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UploadProgressDialog
    Inherits BaseWindow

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
        Me.components = New System.ComponentModel.Container
        Dim CustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter2 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter3 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.MessageLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.ProcessProgressBar = New PSC.Framework.UI.Forms.Control.BasicProgressBar
        Me.TransferLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.CancelActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ProgressPanel = New PSC.Framework.UI.Forms.Control.BasicPanel
        Me.RemainingLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.ProgressTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.MessageLabel.CustomFormatter = CustomFormatter1
        Me.MessageLabel.Location = New System.Drawing.Point(187, 10)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(105, 12)
        Me.MessageLabel.TabIndex = 1
        Me.MessageLabel.Text = "アップロードしています"
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MessageLabel.Value = "アップロードしています"
        '
        'ProcessProgressBar
        '
        Me.ProcessProgressBar.Location = New System.Drawing.Point(12, 30)
        Me.ProcessProgressBar.Name = "ProcessProgressBar"
        Me.ProcessProgressBar.Size = New System.Drawing.Size(455, 24)
        Me.ProcessProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProcessProgressBar.TabIndex = 2
        '
        'TransferLabel
        '
        Me.TransferLabel.AutoSize = True
        CustomFormatter2.FormatPattern = ""
        Me.TransferLabel.CustomFormatter = CustomFormatter2
        Me.TransferLabel.Location = New System.Drawing.Point(11, 57)
        Me.TransferLabel.Name = "TransferLabel"
        Me.TransferLabel.Size = New System.Drawing.Size(47, 12)
        Me.TransferLabel.TabIndex = 3
        Me.TransferLabel.Text = "転送中："
        Me.TransferLabel.Value = "転送中："
        '
        'CancelActionButton
        '
        Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelActionButton.Location = New System.Drawing.Point(193, 79)
        Me.CancelActionButton.Name = "CancelActionButton"
        Me.CancelActionButton.Size = New System.Drawing.Size(93, 23)
        Me.CancelActionButton.TabIndex = 4
        Me.CancelActionButton.Text = "中断"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'ProgressPanel
        '
        Me.ProgressPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProgressPanel.Controls.Add(Me.RemainingLabel)
        Me.ProgressPanel.Controls.Add(Me.MessageLabel)
        Me.ProgressPanel.Controls.Add(Me.CancelActionButton)
        Me.ProgressPanel.Controls.Add(Me.ProcessProgressBar)
        Me.ProgressPanel.Controls.Add(Me.TransferLabel)
        Me.ProgressPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressPanel.Location = New System.Drawing.Point(0, 0)
        Me.ProgressPanel.Name = "ProgressPanel"
        Me.ProgressPanel.Size = New System.Drawing.Size(480, 114)
        Me.ProgressPanel.TabIndex = 5
        '
        'RemainingLabel
        '
        CustomFormatter3.FormatPattern = ""
        Me.RemainingLabel.CustomFormatter = CustomFormatter3
        Me.RemainingLabel.DisabledBackColor = System.Drawing.Color.Empty
        Me.RemainingLabel.DisabledForeColor = System.Drawing.Color.Empty
        Me.RemainingLabel.Location = New System.Drawing.Point(292, 79)
        Me.RemainingLabel.Name = "RemainingLabel"
        Me.RemainingLabel.Size = New System.Drawing.Size(175, 23)
        Me.RemainingLabel.TabIndex = 5
        Me.RemainingLabel.Text = "残り：XX時間XX分..."
        Me.RemainingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RemainingLabel.Value = "残り：XX時間XX分..."
        '
        'ProgressTimer
        '
        Me.ProgressTimer.Enabled = True
        Me.ProgressTimer.Interval = 500
        '
        'UploadProgressDialog
        '
        Me.CancelButton = Me.CancelActionButton
        Me.ClientSize = New System.Drawing.Size(480, 136)
        Me.Controls.Add(Me.ProgressPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "UploadProgressDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.ProgressPanel, 0)
        Me.ProgressPanel.ResumeLayout(False)
        Me.ProgressPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MessageLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents ProcessProgressBar As PSC.Framework.UI.Forms.Control.BasicProgressBar
    Friend WithEvents TransferLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents CancelActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ProgressPanel As PSC.Framework.UI.Forms.Control.BasicPanel
    Friend WithEvents RemainingLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents ProgressTimer As System.Windows.Forms.Timer
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProgressDialog
    Inherits BaseWindow

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim tmp_RemainingLabel_CustomFormatter As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim tmp_TransferLabel_CustomFormatter As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim tmp_MessageLabel_CustomFormatter As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.ProgressPanel = New PSC.Framework.UI.Forms.Control.BasicPanel
        Me.RemainingLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.TransferLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.CancelActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.MessageLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.ProcessProgressBar = New PSC.Framework.UI.Forms.Control.BasicProgressBar
        Me.ProgressTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressPanel
        '
        Me.ProgressPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProgressPanel.Controls.Add(Me.RemainingLabel)
        Me.ProgressPanel.Controls.Add(Me.TransferLabel)
        Me.ProgressPanel.Controls.Add(Me.CancelActionButton)
        Me.ProgressPanel.Controls.Add(Me.MessageLabel)
        Me.ProgressPanel.Controls.Add(Me.ProcessProgressBar)
        Me.ProgressPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressPanel.Location = New System.Drawing.Point(0, 0)
        Me.ProgressPanel.Name = "ProgressPanel"
        Me.ProgressPanel.Size = New System.Drawing.Size(480, 114)
        Me.ProgressPanel.TabIndex = 0
        '
        'RemainingLabel
        '
        tmp_RemainingLabel_CustomFormatter.FormatPattern = ""
        Me.RemainingLabel.CustomFormatter = tmp_RemainingLabel_CustomFormatter
        Me.RemainingLabel.DisabledBackColor = System.Drawing.Color.Empty
        Me.RemainingLabel.DisabledForeColor = System.Drawing.Color.Empty
        Me.RemainingLabel.Location = New System.Drawing.Point(292, 79)
        Me.RemainingLabel.Name = "RemainingLabel"
        Me.RemainingLabel.Size = New System.Drawing.Size(175, 23)
        Me.RemainingLabel.TabIndex = 3
        Me.RemainingLabel.Text = "残り：XX時間XX分..."
        Me.RemainingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RemainingLabel.Value = "残り：XX時間XX分..."
        '
        'TransferLabel
        '
        Me.TransferLabel.AutoSize = True
        tmp_TransferLabel_CustomFormatter.FormatPattern = ""
        Me.TransferLabel.CustomFormatter = tmp_TransferLabel_CustomFormatter
        Me.TransferLabel.DisabledBackColor = System.Drawing.Color.Empty
        Me.TransferLabel.DisabledForeColor = System.Drawing.Color.Empty
        Me.TransferLabel.Location = New System.Drawing.Point(11, 57)
        Me.TransferLabel.Name = "TransferLabel"
        Me.TransferLabel.Size = New System.Drawing.Size(47, 12)
        Me.TransferLabel.TabIndex = 2
        Me.TransferLabel.Text = "転送中："
        Me.TransferLabel.Value = "転送中："
        '
        'CancelActionButton
        '
        Me.CancelActionButton.Location = New System.Drawing.Point(193, 79)
        Me.CancelActionButton.Name = "CancelActionButton"
        Me.CancelActionButton.Size = New System.Drawing.Size(93, 23)
        Me.CancelActionButton.TabIndex = 4
        Me.CancelActionButton.Text = "中断"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        tmp_MessageLabel_CustomFormatter.FormatPattern = ""
        Me.MessageLabel.CustomFormatter = tmp_MessageLabel_CustomFormatter
        Me.MessageLabel.Location = New System.Drawing.Point(147, 9)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(184, 12)
        Me.MessageLabel.TabIndex = 0
        Me.MessageLabel.Text = "Connection to Compliant Manager..."
        Me.MessageLabel.Value = "Connection to Compliant Manager..."
        '
        'ProcessProgressBar
        '
        Me.ProcessProgressBar.Location = New System.Drawing.Point(12, 30)
        Me.ProcessProgressBar.Name = "ProcessProgressBar"
        Me.ProcessProgressBar.Size = New System.Drawing.Size(455, 24)
        Me.ProcessProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProcessProgressBar.TabIndex = 1
        '
        'ProgressTimer
        '
        Me.ProgressTimer.Interval = 500
        '
        'ProgressDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(480, 114)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ProgressDialog"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ProgressPanel.ResumeLayout(False)
        Me.ProgressPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressPanel As PSC.Framework.UI.Forms.Control.BasicPanel
    Friend WithEvents MessageLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents ProcessProgressBar As PSC.Framework.UI.Forms.Control.BasicProgressBar
    Friend WithEvents CancelActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents RemainingLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents TransferLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents ProgressTimer As System.Windows.Forms.Timer
End Class

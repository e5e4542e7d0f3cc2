<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailSettingDialog
'''<summary>
'''Required designer variable.
'''</summary>
    Private components As System.ComponentModel.IContainer

    '''<summary>
    '''Clean up any resources being used.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter2 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter3 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter4 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter5 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter6 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter7 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter8 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter9 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter10 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Me.SmtpIpAddressLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.SmtpPortNumberLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.SmtpIpAddressTextBox = New PSC.Framework.UI.Forms.Control.NetworkBox
        Me.SmtpPortNumberNumericUpDown = New PSC.Framework.UI.Forms.Control.BasicNumericUpDown
        Me.SmtpPortNumberCheckBox = New PSC.Framework.UI.Forms.Control.BasicCheckBox
        Me.MailAddressLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.MailAddressTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.MailSubjectTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.MailSubjectLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.MailBodyTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.MailBodyLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.OKActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.CancelActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.SmtpServerGroupBox = New PSC.Framework.UI.Forms.Control.BasicGroupBox
        Me.SmtpConnectionSecurityComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.SmtpConnectionSecurityLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.MailSettingGroupBox = New PSC.Framework.UI.Forms.Control.BasicGroupBox
        Me.ClearActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.MainFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.MailSettingControlPanel = New System.Windows.Forms.Panel
        Me.ButtonPanel = New System.Windows.Forms.Panel
        CType(Me.SmtpPortNumberNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SmtpServerGroupBox.SuspendLayout()
        Me.MailSettingGroupBox.SuspendLayout()
        Me.MainFlowLayoutPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SmtpIpAddressLabel
        '
        Me.SmtpIpAddressLabel.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.SmtpIpAddressLabel.CustomFormatter = CustomFormatter1
        Me.SmtpIpAddressLabel.Location = New System.Drawing.Point(13, 24)
        Me.SmtpIpAddressLabel.Name = "SmtpIpAddressLabel"
        Me.SmtpIpAddressLabel.Size = New System.Drawing.Size(51, 12)
        Me.SmtpIpAddressLabel.TabIndex = 0
        Me.SmtpIpAddressLabel.Text = "IPアドレス"
        Me.SmtpIpAddressLabel.Value = "IPアドレス"
        '
        'SmtpPortNumberLabel
        '
        Me.SmtpPortNumberLabel.AutoSize = True
        CustomFormatter2.FormatPattern = ""
        Me.SmtpPortNumberLabel.CustomFormatter = CustomFormatter2
        Me.SmtpPortNumberLabel.Location = New System.Drawing.Point(13, 49)
        Me.SmtpPortNumberLabel.Name = "SmtpPortNumberLabel"
        Me.SmtpPortNumberLabel.Size = New System.Drawing.Size(57, 12)
        Me.SmtpPortNumberLabel.TabIndex = 2
        Me.SmtpPortNumberLabel.Text = "ポート番号"
        Me.SmtpPortNumberLabel.Value = "ポート番号"
        '
        'SmtpIpAddressTextBox
        '
        Me.SmtpIpAddressTextBox.AllowInternalTab = False
        Me.SmtpIpAddressTextBox.AutoHeight = True
        Me.SmtpIpAddressTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.SmtpIpAddressTextBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SmtpIpAddressTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SmtpIpAddressTextBox.Location = New System.Drawing.Point(136, 21)
        Me.SmtpIpAddressTextBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.SmtpIpAddressTextBox.Name = "SmtpIpAddressTextBox"
        Me.SmtpIpAddressTextBox.ReadOnly = False
        Me.SmtpIpAddressTextBox.Size = New System.Drawing.Size(128, 19)
        Me.SmtpIpAddressTextBox.TabIndex = 1
        Me.SmtpIpAddressTextBox.Text = "..."
        '
        'SmtpPortNumberNumericUpDown
        '
        CustomFormatter3.FormatPattern = ""
        Me.SmtpPortNumberNumericUpDown.CustomFormatter = CustomFormatter3
        Me.SmtpPortNumberNumericUpDown.Location = New System.Drawing.Point(136, 46)
        Me.SmtpPortNumberNumericUpDown.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.SmtpPortNumberNumericUpDown.Name = "SmtpPortNumberNumericUpDown"
        Me.SmtpPortNumberNumericUpDown.PageIncrement = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SmtpPortNumberNumericUpDown.PossiblePattern = "[0-9]"
        Me.SmtpPortNumberNumericUpDown.Size = New System.Drawing.Size(70, 19)
        Me.SmtpPortNumberNumericUpDown.TabIndex = 3
        Me.SmtpPortNumberNumericUpDown.Tag = "25"
        Me.SmtpPortNumberNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SmtpPortNumberNumericUpDown.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'SmtpPortNumberCheckBox
        '
        Me.SmtpPortNumberCheckBox.AutoSize = True
        Me.SmtpPortNumberCheckBox.Location = New System.Drawing.Point(253, 48)
        Me.SmtpPortNumberCheckBox.Name = "SmtpPortNumberCheckBox"
        Me.SmtpPortNumberCheckBox.Size = New System.Drawing.Size(128, 16)
        Me.SmtpPortNumberCheckBox.TabIndex = 4
        Me.SmtpPortNumberCheckBox.Text = "ポート番号を変更する"
        Me.SmtpPortNumberCheckBox.UseVisualStyleBackColor = True
        '
        'MailAddressLabel
        '
        Me.MailAddressLabel.AutoSize = True
        CustomFormatter4.FormatPattern = ""
        Me.MailAddressLabel.CustomFormatter = CustomFormatter4
        Me.MailAddressLabel.Location = New System.Drawing.Point(13, 25)
        Me.MailAddressLabel.Name = "MailAddressLabel"
        Me.MailAddressLabel.Size = New System.Drawing.Size(69, 12)
        Me.MailAddressLabel.TabIndex = 0
        Me.MailAddressLabel.Text = "メールアドレス"
        Me.MailAddressLabel.Value = "メールアドレス"
        '
        'MailAddressTextBox
        '
        CustomFormatter5.FormatPattern = ""
        Me.MailAddressTextBox.CustomFormatter = CustomFormatter5
        Me.MailAddressTextBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.MailAddressTextBox.Location = New System.Drawing.Point(136, 22)
        Me.MailAddressTextBox.MaxLength = 64
        Me.MailAddressTextBox.MaxLengthUnit = PSC.Framework.UI.Forms.Control.LengthUnit.Byte
        Me.MailAddressTextBox.Name = "MailAddressTextBox"
        Me.MailAddressTextBox.Size = New System.Drawing.Size(280, 19)
        Me.MailAddressTextBox.TabIndex = 1
        '
        'MailSubjectTextBox
        '
        CustomFormatter6.FormatPattern = ""
        Me.MailSubjectTextBox.CustomFormatter = CustomFormatter6
        Me.MailSubjectTextBox.Location = New System.Drawing.Point(136, 47)
        Me.MailSubjectTextBox.MaxLength = 64
        Me.MailSubjectTextBox.Name = "MailSubjectTextBox"
        Me.MailSubjectTextBox.Size = New System.Drawing.Size(280, 19)
        Me.MailSubjectTextBox.TabIndex = 3
        '
        'MailSubjectLabel
        '
        Me.MailSubjectLabel.AutoSize = True
        CustomFormatter7.FormatPattern = ""
        Me.MailSubjectLabel.CustomFormatter = CustomFormatter7
        Me.MailSubjectLabel.Location = New System.Drawing.Point(13, 50)
        Me.MailSubjectLabel.Name = "MailSubjectLabel"
        Me.MailSubjectLabel.Size = New System.Drawing.Size(37, 12)
        Me.MailSubjectLabel.TabIndex = 2
        Me.MailSubjectLabel.Text = "件　名"
        Me.MailSubjectLabel.Value = "件　名"
        '
        'MailBodyTextBox
        '
        CustomFormatter8.FormatPattern = ""
        Me.MailBodyTextBox.CustomFormatter = CustomFormatter8
        Me.MailBodyTextBox.Location = New System.Drawing.Point(136, 72)
        Me.MailBodyTextBox.MaxLength = 64
        Me.MailBodyTextBox.Name = "MailBodyTextBox"
        Me.MailBodyTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MailBodyTextBox.Size = New System.Drawing.Size(280, 19)
        Me.MailBodyTextBox.TabIndex = 5
        '
        'MailBodyLabel
        '
        Me.MailBodyLabel.AutoSize = True
        CustomFormatter9.FormatPattern = ""
        Me.MailBodyLabel.CustomFormatter = CustomFormatter9
        Me.MailBodyLabel.Location = New System.Drawing.Point(13, 75)
        Me.MailBodyLabel.Name = "MailBodyLabel"
        Me.MailBodyLabel.Size = New System.Drawing.Size(37, 12)
        Me.MailBodyLabel.TabIndex = 4
        Me.MailBodyLabel.Text = "本　文"
        Me.MailBodyLabel.Value = "本　文"
        '
        'OKActionButton
        '
        Me.OKActionButton.Location = New System.Drawing.Point(201, 11)
        Me.OKActionButton.Name = "OKActionButton"
        Me.OKActionButton.Size = New System.Drawing.Size(75, 23)
        Me.OKActionButton.TabIndex = 3
        Me.OKActionButton.Text = "OK"
        Me.OKActionButton.UseVisualStyleBackColor = True
        '
        'CancelActionButton
        '
        Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelActionButton.Location = New System.Drawing.Point(282, 11)
        Me.CancelActionButton.Name = "CancelActionButton"
        Me.CancelActionButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelActionButton.TabIndex = 4
        Me.CancelActionButton.Text = "キャンセル"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'SmtpServerGroupBox
        '
        Me.SmtpServerGroupBox.Controls.Add(Me.SmtpConnectionSecurityComboBox)
        Me.SmtpServerGroupBox.Controls.Add(Me.SmtpIpAddressLabel)
        Me.SmtpServerGroupBox.Controls.Add(Me.SmtpConnectionSecurityLabel)
        Me.SmtpServerGroupBox.Controls.Add(Me.SmtpPortNumberLabel)
        Me.SmtpServerGroupBox.Controls.Add(Me.SmtpIpAddressTextBox)
        Me.SmtpServerGroupBox.Controls.Add(Me.SmtpPortNumberNumericUpDown)
        Me.SmtpServerGroupBox.Controls.Add(Me.SmtpPortNumberCheckBox)
        Me.SmtpServerGroupBox.Location = New System.Drawing.Point(12, 124)
        Me.SmtpServerGroupBox.Name = "SmtpServerGroupBox"
        Me.SmtpServerGroupBox.Size = New System.Drawing.Size(438, 107)
        Me.SmtpServerGroupBox.TabIndex = 1
        Me.SmtpServerGroupBox.TabStop = False
        Me.SmtpServerGroupBox.Text = "SMTPサーバ"
        '
        'SmtpConnectionSecurityComboBox
        '
        Me.SmtpConnectionSecurityComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SmtpConnectionSecurityComboBox.FormattingEnabled = True
        Me.SmtpConnectionSecurityComboBox.Location = New System.Drawing.Point(136, 70)
        Me.SmtpConnectionSecurityComboBox.Name = "SmtpConnectionSecurityComboBox"
        Me.SmtpConnectionSecurityComboBox.Size = New System.Drawing.Size(280, 20)
        Me.SmtpConnectionSecurityComboBox.TabIndex = 7
        '
        'SmtpConnectionSecurityLabel
        '
        Me.SmtpConnectionSecurityLabel.AutoSize = True
        CustomFormatter10.FormatPattern = ""
        Me.SmtpConnectionSecurityLabel.CustomFormatter = CustomFormatter10
        Me.SmtpConnectionSecurityLabel.Location = New System.Drawing.Point(13, 74)
        Me.SmtpConnectionSecurityLabel.Name = "SmtpConnectionSecurityLabel"
        Me.SmtpConnectionSecurityLabel.Size = New System.Drawing.Size(63, 12)
        Me.SmtpConnectionSecurityLabel.TabIndex = 5
        Me.SmtpConnectionSecurityLabel.Text = "接続の保護"
        Me.SmtpConnectionSecurityLabel.Value = "接続の保護"
        '
        'MailSettingGroupBox
        '
        Me.MailSettingGroupBox.Controls.Add(Me.MailAddressLabel)
        Me.MailSettingGroupBox.Controls.Add(Me.MailAddressTextBox)
        Me.MailSettingGroupBox.Controls.Add(Me.MailSubjectLabel)
        Me.MailSettingGroupBox.Controls.Add(Me.MailBodyTextBox)
        Me.MailSettingGroupBox.Controls.Add(Me.MailSubjectTextBox)
        Me.MailSettingGroupBox.Controls.Add(Me.MailBodyLabel)
        Me.MailSettingGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.MailSettingGroupBox.Name = "MailSettingGroupBox"
        Me.MailSettingGroupBox.Size = New System.Drawing.Size(438, 106)
        Me.MailSettingGroupBox.TabIndex = 0
        Me.MailSettingGroupBox.TabStop = False
        Me.MailSettingGroupBox.Text = "メール表示設定"
        '
        'ClearActionButton
        '
        Me.ClearActionButton.Location = New System.Drawing.Point(363, 11)
        Me.ClearActionButton.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.ClearActionButton.Name = "ClearActionButton"
        Me.ClearActionButton.Size = New System.Drawing.Size(75, 23)
        Me.ClearActionButton.TabIndex = 5
        Me.ClearActionButton.Text = "クリア"
        Me.ClearActionButton.UseVisualStyleBackColor = True
        '
        'MainFlowLayoutPanel
        '
        Me.MainFlowLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MainFlowLayoutPanel.Controls.Add(Me.MailSettingGroupBox)
        Me.MainFlowLayoutPanel.Controls.Add(Me.SmtpServerGroupBox)
        Me.MainFlowLayoutPanel.Controls.Add(Me.MailSettingControlPanel)
        Me.MainFlowLayoutPanel.Controls.Add(Me.ButtonPanel)
        Me.MainFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MainFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.MainFlowLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainFlowLayoutPanel.Name = "MainFlowLayoutPanel"
        Me.MainFlowLayoutPanel.Padding = New System.Windows.Forms.Padding(9)
        Me.MainFlowLayoutPanel.Size = New System.Drawing.Size(462, 377)
        Me.MainFlowLayoutPanel.TabIndex = 6
        '
        'MailSettingControlPanel
        '
        Me.MailSettingControlPanel.Location = New System.Drawing.Point(12, 237)
        Me.MailSettingControlPanel.Name = "MailSettingControlPanel"
        Me.MailSettingControlPanel.Size = New System.Drawing.Size(438, 50)
        Me.MailSettingControlPanel.TabIndex = 2
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.ClearActionButton)
        Me.ButtonPanel.Controls.Add(Me.CancelActionButton)
        Me.ButtonPanel.Controls.Add(Me.OKActionButton)
        Me.ButtonPanel.Location = New System.Drawing.Point(12, 293)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Padding = New System.Windows.Forms.Padding(8, 8, 0, 8)
        Me.ButtonPanel.Size = New System.Drawing.Size(438, 48)
        Me.ButtonPanel.TabIndex = 8
        '
        'MailSettingDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(462, 399)
        Me.Controls.Add(Me.MainFlowLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MailSettingDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "メール設定"
        Me.Controls.SetChildIndex(Me.MainFlowLayoutPanel, 0)
        CType(Me.SmtpPortNumberNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SmtpServerGroupBox.ResumeLayout(False)
        Me.SmtpServerGroupBox.PerformLayout()
        Me.MailSettingGroupBox.ResumeLayout(False)
        Me.MailSettingGroupBox.PerformLayout()
        Me.MainFlowLayoutPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SmtpIpAddressLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents SmtpPortNumberLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents SmtpIpAddressTextBox As PSC.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents SmtpPortNumberNumericUpDown As PSC.Framework.UI.Forms.Control.BasicNumericUpDown
    Friend WithEvents SmtpPortNumberCheckBox As PSC.Framework.UI.Forms.Control.BasicCheckBox
    Friend WithEvents MailAddressLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents MailAddressTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents MailSubjectTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents MailSubjectLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents MailBodyTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents MailBodyLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents OKActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents CancelActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents SmtpServerGroupBox As PSC.Framework.UI.Forms.Control.BasicGroupBox
    Friend WithEvents MailSettingGroupBox As PSC.Framework.UI.Forms.Control.BasicGroupBox
    Friend WithEvents ClearActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents SmtpConnectionSecurityLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents MainFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MailSettingControlPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents SmtpConnectionSecurityComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainWindow
    Inherits Midarel.IT.BaseWindow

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
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.BasicStatusBar1 = New PSC.Framework.UI.Forms.Control.BasicStatusBar
        Me.TargetSystemModelComboBox = New System.Windows.Forms.ComboBox
        Me.TargetSystemModelLabel = New System.Windows.Forms.Label
        Me.IpAddressLabel = New System.Windows.Forms.Label
        Me.PingButton = New System.Windows.Forms.Button
        Me.IpAddressNetworkBox = New PSC.Framework.UI.Forms.Control.NetworkBox
        Me.BackupFolderGroupBox = New System.Windows.Forms.GroupBox
        Me.BackupBrowseButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.BackupFolderTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
        Me.BackupFolderCheckBox = New PSC.Framework.UI.Forms.Control.BasicCheckBox
        Me.TargetSystemComboBox = New System.Windows.Forms.ComboBox
        Me.TrendGroupBox = New System.Windows.Forms.GroupBox
        Me.TrendCheckBox = New System.Windows.Forms.CheckBox
        Me.TargetSystemLabel = New System.Windows.Forms.Label
        Me.InitializeGroupBox = New System.Windows.Forms.GroupBox
        Me.SettingRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.DeleteRadioButton = New System.Windows.Forms.RadioButton
        Me.DeleteGroupBox = New System.Windows.Forms.GroupBox
        Me.DeleteFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.ScheduleCheckBox = New System.Windows.Forms.CheckBox
        Me.AlarmCheckBox = New System.Windows.Forms.CheckBox
        Me.ReportCheckBox = New System.Windows.Forms.CheckBox
        Me.IconCheckBox = New System.Windows.Forms.CheckBox
        Me.LayoutCheckBox = New System.Windows.Forms.CheckBox
        Me.PositionCheckBox = New System.Windows.Forms.CheckBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationExecuteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolFullBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolInitializeSystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolUpgradeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolDownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolDeleteControllerBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolSearchObjectLogDownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolMenuSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolLanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolLanguageEnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolLanguageJapaneseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpAboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ExecuteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PingBackgroundWorker = New System.ComponentModel.BackgroundWorker
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.BackupFolderGroupBox.SuspendLayout()
        Me.TrendGroupBox.SuspendLayout()
        Me.InitializeGroupBox.SuspendLayout()
        Me.DeleteGroupBox.SuspendLayout()
        Me.DeleteFlowLayoutPanel.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.BasicStatusBar1)
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TargetSystemModelComboBox)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TargetSystemModelLabel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.IpAddressLabel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.PingButton)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.IpAddressNetworkBox)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.BackupFolderGroupBox)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TargetSystemComboBox)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TrendGroupBox)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TargetSystemLabel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.InitializeGroupBox)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(514, 411)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(514, 462)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'BasicStatusBar1
        '
        Me.BasicStatusBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.BasicStatusBar1.Location = New System.Drawing.Point(0, 0)
        Me.BasicStatusBar1.Name = "BasicStatusBar1"
        Me.BasicStatusBar1.Size = New System.Drawing.Size(202, 22)
        Me.BasicStatusBar1.TabIndex = 0
        Me.BasicStatusBar1.Visible = False
        '
        'TargetSystemModelComboBox
        '
        Me.TargetSystemModelComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.TargetSystemModelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetSystemModelComboBox.FormattingEnabled = True
        Me.TargetSystemModelComboBox.Location = New System.Drawing.Point(110, 65)
        Me.TargetSystemModelComboBox.Name = "TargetSystemModelComboBox"
        Me.TargetSystemModelComboBox.Size = New System.Drawing.Size(240, 20)
        Me.TargetSystemModelComboBox.TabIndex = 10
        '
        'TargetSystemModelLabel
        '
        Me.TargetSystemModelLabel.AutoSize = True
        Me.TargetSystemModelLabel.Location = New System.Drawing.Point(12, 69)
        Me.TargetSystemModelLabel.Name = "TargetSystemModelLabel"
        Me.TargetSystemModelLabel.Size = New System.Drawing.Size(35, 12)
        Me.TargetSystemModelLabel.TabIndex = 9
        Me.TargetSystemModelLabel.Text = "model"
        '
        'IpAddressLabel
        '
        Me.IpAddressLabel.AutoSize = True
        Me.IpAddressLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.IpAddressLabel.Location = New System.Drawing.Point(12, 13)
        Me.IpAddressLabel.Name = "IpAddressLabel"
        Me.IpAddressLabel.Size = New System.Drawing.Size(61, 12)
        Me.IpAddressLabel.TabIndex = 0
        Me.IpAddressLabel.Text = "IP Address"
        '
        'PingButton
        '
        Me.PingButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PingButton.Location = New System.Drawing.Point(237, 8)
        Me.PingButton.Name = "PingButton"
        Me.PingButton.Size = New System.Drawing.Size(75, 23)
        Me.PingButton.TabIndex = 2
        Me.PingButton.Text = "PING"
        Me.PingButton.UseVisualStyleBackColor = True
        '
        'IpAddressNetworkBox
        '
        Me.IpAddressNetworkBox.AllowInternalTab = False
        Me.IpAddressNetworkBox.AutoHeight = True
        Me.IpAddressNetworkBox.BackColor = System.Drawing.SystemColors.Window
        Me.IpAddressNetworkBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IpAddressNetworkBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.IpAddressNetworkBox.Location = New System.Drawing.Point(110, 10)
        Me.IpAddressNetworkBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.IpAddressNetworkBox.Name = "IpAddressNetworkBox"
        Me.IpAddressNetworkBox.ReadOnly = False
        Me.IpAddressNetworkBox.Size = New System.Drawing.Size(121, 19)
        Me.IpAddressNetworkBox.TabIndex = 1
        Me.IpAddressNetworkBox.Text = "..."
        '
        'BackupFolderGroupBox
        '
        Me.BackupFolderGroupBox.Controls.Add(Me.BackupBrowseButton)
        Me.BackupFolderGroupBox.Controls.Add(Me.BackupFolderTextBox)
        Me.BackupFolderGroupBox.Controls.Add(Me.BackupFolderCheckBox)
        Me.BackupFolderGroupBox.Location = New System.Drawing.Point(12, 303)
        Me.BackupFolderGroupBox.Name = "BackupFolderGroupBox"
        Me.BackupFolderGroupBox.Size = New System.Drawing.Size(491, 76)
        Me.BackupFolderGroupBox.TabIndex = 8
        Me.BackupFolderGroupBox.TabStop = False
        Me.BackupFolderGroupBox.Text = "Folder Name"
        '
        'BackupBrowseButton
        '
        Me.BackupBrowseButton.Location = New System.Drawing.Point(394, 40)
        Me.BackupBrowseButton.Name = "BackupBrowseButton"
        Me.BackupBrowseButton.Size = New System.Drawing.Size(88, 26)
        Me.BackupBrowseButton.TabIndex = 2
        Me.BackupBrowseButton.Text = "Browse"
        Me.BackupBrowseButton.UseVisualStyleBackColor = True
        '
        'BackupFolderTextBox
        '
        Me.BackupFolderTextBox.BackColor = System.Drawing.SystemColors.Window
        CustomFormatter1.FormatPattern = ""
        Me.BackupFolderTextBox.CustomFormatter = CustomFormatter1
        Me.BackupFolderTextBox.DefaultValue = ""
        Me.BackupFolderTextBox.DisabledForeColor = System.Drawing.SystemColors.ControlDark
        Me.BackupFolderTextBox.Location = New System.Drawing.Point(27, 44)
        Me.BackupFolderTextBox.Name = "BackupFolderTextBox"
        Me.BackupFolderTextBox.ReadOnly = True
        Me.BackupFolderTextBox.Size = New System.Drawing.Size(361, 19)
        Me.BackupFolderTextBox.TabIndex = 1
        '
        'BackupFolderCheckBox
        '
        Me.BackupFolderCheckBox.AutoSize = True
        Me.BackupFolderCheckBox.Location = New System.Drawing.Point(27, 22)
        Me.BackupFolderCheckBox.Name = "BackupFolderCheckBox"
        Me.BackupFolderCheckBox.Size = New System.Drawing.Size(131, 16)
        Me.BackupFolderCheckBox.TabIndex = 0
        Me.BackupFolderCheckBox.Text = "Specify Folder Name"
        Me.BackupFolderCheckBox.UseVisualStyleBackColor = True
        '
        'TargetSystemComboBox
        '
        Me.TargetSystemComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.TargetSystemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetSystemComboBox.FormattingEnabled = True
        Me.TargetSystemComboBox.Location = New System.Drawing.Point(110, 37)
        Me.TargetSystemComboBox.Name = "TargetSystemComboBox"
        Me.TargetSystemComboBox.Size = New System.Drawing.Size(240, 20)
        Me.TargetSystemComboBox.TabIndex = 4
        '
        'TrendGroupBox
        '
        Me.TrendGroupBox.Controls.Add(Me.TrendCheckBox)
        Me.TrendGroupBox.Location = New System.Drawing.Point(12, 243)
        Me.TrendGroupBox.Name = "TrendGroupBox"
        Me.TrendGroupBox.Size = New System.Drawing.Size(491, 52)
        Me.TrendGroupBox.TabIndex = 7
        Me.TrendGroupBox.TabStop = False
        Me.TrendGroupBox.Text = "省エネシーマス"
        '
        'TrendCheckBox
        '
        Me.TrendCheckBox.AutoSize = True
        Me.TrendCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TrendCheckBox.Location = New System.Drawing.Point(27, 22)
        Me.TrendCheckBox.Name = "TrendCheckBox"
        Me.TrendCheckBox.Size = New System.Drawing.Size(139, 16)
        Me.TrendCheckBox.TabIndex = 0
        Me.TrendCheckBox.Text = "トレンドファイルの初期化"
        Me.TrendCheckBox.UseVisualStyleBackColor = True
        '
        'TargetSystemLabel
        '
        Me.TargetSystemLabel.AutoSize = True
        Me.TargetSystemLabel.Location = New System.Drawing.Point(12, 41)
        Me.TargetSystemLabel.Name = "TargetSystemLabel"
        Me.TargetSystemLabel.Size = New System.Drawing.Size(42, 12)
        Me.TargetSystemLabel.TabIndex = 3
        Me.TargetSystemLabel.Text = "system"
        '
        'InitializeGroupBox
        '
        Me.InitializeGroupBox.Controls.Add(Me.SettingRadioButton)
        Me.InitializeGroupBox.Controls.Add(Me.DeleteRadioButton)
        Me.InitializeGroupBox.Controls.Add(Me.DeleteGroupBox)
        Me.InitializeGroupBox.Location = New System.Drawing.Point(12, 97)
        Me.InitializeGroupBox.Name = "InitializeGroupBox"
        Me.InitializeGroupBox.Size = New System.Drawing.Size(491, 138)
        Me.InitializeGroupBox.TabIndex = 6
        Me.InitializeGroupBox.TabStop = False
        Me.InitializeGroupBox.Text = "Processing"
        '
        'SettingRadioButton
        '
        Me.SettingRadioButton.AutoSize = True
        Me.SettingRadioButton.Location = New System.Drawing.Point(19, 18)
        Me.SettingRadioButton.Name = "SettingRadioButton"
        Me.SettingRadioButton.Size = New System.Drawing.Size(150, 16)
        Me.SettingRadioButton.TabIndex = 0
        Me.SettingRadioButton.TabStop = True
        Me.SettingRadioButton.Text = "Delete only Setting Files"
        Me.SettingRadioButton.UseVisualStyleBackColor = True
        '
        'DeleteRadioButton
        '
        Me.DeleteRadioButton.AutoSize = True
        Me.DeleteRadioButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DeleteRadioButton.Location = New System.Drawing.Point(19, 50)
        Me.DeleteRadioButton.Name = "DeleteRadioButton"
        Me.DeleteRadioButton.Size = New System.Drawing.Size(126, 16)
        Me.DeleteRadioButton.TabIndex = 1
        Me.DeleteRadioButton.Text = "Delete specific data"
        Me.DeleteRadioButton.UseVisualStyleBackColor = True
        '
        'DeleteGroupBox
        '
        Me.DeleteGroupBox.Controls.Add(Me.DeleteFlowLayoutPanel)
        Me.DeleteGroupBox.Location = New System.Drawing.Point(9, 52)
        Me.DeleteGroupBox.Name = "DeleteGroupBox"
        Me.DeleteGroupBox.Size = New System.Drawing.Size(473, 78)
        Me.DeleteGroupBox.TabIndex = 2
        Me.DeleteGroupBox.TabStop = False
        '
        'DeleteFlowLayoutPanel
        '
        Me.DeleteFlowLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.DeleteFlowLayoutPanel.Controls.Add(Me.ScheduleCheckBox)
        Me.DeleteFlowLayoutPanel.Controls.Add(Me.AlarmCheckBox)
        Me.DeleteFlowLayoutPanel.Controls.Add(Me.ReportCheckBox)
        Me.DeleteFlowLayoutPanel.Controls.Add(Me.IconCheckBox)
        Me.DeleteFlowLayoutPanel.Controls.Add(Me.LayoutCheckBox)
        Me.DeleteFlowLayoutPanel.Controls.Add(Me.PositionCheckBox)
        Me.DeleteFlowLayoutPanel.Location = New System.Drawing.Point(15, 15)
        Me.DeleteFlowLayoutPanel.Name = "DeleteFlowLayoutPanel"
        Me.DeleteFlowLayoutPanel.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.DeleteFlowLayoutPanel.Size = New System.Drawing.Size(456, 60)
        Me.DeleteFlowLayoutPanel.TabIndex = 11
        '
        'ScheduleCheckBox
        '
        Me.ScheduleCheckBox.AutoSize = True
        Me.ScheduleCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ScheduleCheckBox.Location = New System.Drawing.Point(3, 6)
        Me.ScheduleCheckBox.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.ScheduleCheckBox.Name = "ScheduleCheckBox"
        Me.ScheduleCheckBox.Size = New System.Drawing.Size(70, 16)
        Me.ScheduleCheckBox.TabIndex = 0
        Me.ScheduleCheckBox.Text = "Schedule"
        Me.ScheduleCheckBox.UseVisualStyleBackColor = True
        '
        'AlarmCheckBox
        '
        Me.AlarmCheckBox.AutoSize = True
        Me.AlarmCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.AlarmCheckBox.Location = New System.Drawing.Point(88, 6)
        Me.AlarmCheckBox.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.AlarmCheckBox.Name = "AlarmCheckBox"
        Me.AlarmCheckBox.Size = New System.Drawing.Size(95, 16)
        Me.AlarmCheckBox.TabIndex = 1
        Me.AlarmCheckBox.Text = "Alarm History"
        Me.AlarmCheckBox.UseVisualStyleBackColor = True
        '
        'ReportCheckBox
        '
        Me.ReportCheckBox.AutoSize = True
        Me.ReportCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ReportCheckBox.Location = New System.Drawing.Point(198, 6)
        Me.ReportCheckBox.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.ReportCheckBox.Name = "ReportCheckBox"
        Me.ReportCheckBox.Size = New System.Drawing.Size(119, 16)
        Me.ReportCheckBox.TabIndex = 2
        Me.ReportCheckBox.Text = "Report information"
        Me.ReportCheckBox.UseVisualStyleBackColor = True
        '
        'IconCheckBox
        '
        Me.IconCheckBox.AutoSize = True
        Me.IconCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.IconCheckBox.Location = New System.Drawing.Point(332, 6)
        Me.IconCheckBox.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.IconCheckBox.Name = "IconCheckBox"
        Me.IconCheckBox.Size = New System.Drawing.Size(85, 16)
        Me.IconCheckBox.TabIndex = 3
        Me.IconCheckBox.Text = "icon display"
        Me.IconCheckBox.UseVisualStyleBackColor = True
        '
        'LayoutCheckBox
        '
        Me.LayoutCheckBox.AutoSize = True
        Me.LayoutCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LayoutCheckBox.Location = New System.Drawing.Point(3, 28)
        Me.LayoutCheckBox.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.LayoutCheckBox.Name = "LayoutCheckBox"
        Me.LayoutCheckBox.Size = New System.Drawing.Size(58, 16)
        Me.LayoutCheckBox.TabIndex = 3
        Me.LayoutCheckBox.Text = "Layout"
        Me.LayoutCheckBox.UseVisualStyleBackColor = True
        '
        'PositionCheckBox
        '
        Me.PositionCheckBox.AutoSize = True
        Me.PositionCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PositionCheckBox.Location = New System.Drawing.Point(76, 28)
        Me.PositionCheckBox.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.PositionCheckBox.Name = "PositionCheckBox"
        Me.PositionCheckBox.Size = New System.Drawing.Size(65, 16)
        Me.PositionCheckBox.TabIndex = 3
        Me.PositionCheckBox.Text = "Position"
        Me.PositionCheckBox.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OperationToolStripMenuItem, Me.ToolToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(514, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(40, 22)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'FileExitToolStripMenuItem
        '
        Me.FileExitToolStripMenuItem.Image = My.Resources.Resources._exit
        Me.FileExitToolStripMenuItem.Name = "FileExitToolStripMenuItem"
        Me.FileExitToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.FileExitToolStripMenuItem.Text = "&Exit"
        '
        'OperationToolStripMenuItem
        '
        Me.OperationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperationExecuteToolStripMenuItem})
        Me.OperationToolStripMenuItem.Name = "OperationToolStripMenuItem"
        Me.OperationToolStripMenuItem.Size = New System.Drawing.Size(77, 22)
        Me.OperationToolStripMenuItem.Text = "&Operation"
        '
        'OperationExecuteToolStripMenuItem
        '
        Me.OperationExecuteToolStripMenuItem.Image = My.Resources.Resources.PlayHS
        Me.OperationExecuteToolStripMenuItem.Name = "OperationExecuteToolStripMenuItem"
        Me.OperationExecuteToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.OperationExecuteToolStripMenuItem.Text = "&Execute"
        '
        'ToolToolStripMenuItem
        '
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolFullBackupToolStripMenuItem, Me.ToolInitializeSystemToolStripMenuItem, Me.ToolRestoreToolStripMenuItem, Me.ToolUpgradeToolStripMenuItem, Me.ToolDownloadToolStripMenuItem, Me.ToolDeleteControllerBackupToolStripMenuItem, Me.ToolSearchObjectLogDownloadToolStripMenuItem, Me.ToolMenuSeparator1, Me.ToolLanguageToolStripMenuItem})
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        Me.ToolToolStripMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.ToolToolStripMenuItem.Text = "&Tool"
        '
        'ToolFullBackupToolStripMenuItem
        '
        Me.ToolFullBackupToolStripMenuItem.Enabled = False
        Me.ToolFullBackupToolStripMenuItem.Name = "ToolFullBackupToolStripMenuItem"
        Me.ToolFullBackupToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ToolFullBackupToolStripMenuItem.Text = "&Full Backup"
        '
        'ToolInitializeSystemToolStripMenuItem
        '
        Me.ToolInitializeSystemToolStripMenuItem.Name = "ToolInitializeSystemToolStripMenuItem"
        Me.ToolInitializeSystemToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ToolInitializeSystemToolStripMenuItem.Text = "&Initialize System"
        '
        'ToolRestoreToolStripMenuItem
        '
        Me.ToolRestoreToolStripMenuItem.Name = "ToolRestoreToolStripMenuItem"
        Me.ToolRestoreToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ToolRestoreToolStripMenuItem.Text = "&Restore"
        '
        'ToolUpgradeToolStripMenuItem
        '
        Me.ToolUpgradeToolStripMenuItem.Name = "ToolUpgradeToolStripMenuItem"
        Me.ToolUpgradeToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ToolUpgradeToolStripMenuItem.Text = "&Upgrade"
        '
        'ToolDownloadToolStripMenuItem
        '
        Me.ToolDownloadToolStripMenuItem.Enabled = False
        Me.ToolDownloadToolStripMenuItem.Name = "ToolDownloadToolStripMenuItem"
        Me.ToolDownloadToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ToolDownloadToolStripMenuItem.Text = "download"
        '
        'ToolDeleteControllerBackupToolStripMenuItem
        '
        Me.ToolDeleteControllerBackupToolStripMenuItem.Name = "ToolDeleteControllerBackupToolStripMenuItem"
        Me.ToolDeleteControllerBackupToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ToolDeleteControllerBackupToolStripMenuItem.Text = "deletecontrollerbackup"
        '
        'ToolSearchObjectLogDownloadToolStripMenuItem
        '
        Me.ToolSearchObjectLogDownloadToolStripMenuItem.Name = "ToolSearchObjectLogDownloadToolStripMenuItem"
        Me.ToolSearchObjectLogDownloadToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ToolSearchObjectLogDownloadToolStripMenuItem.Text = "searchObjectLog Download"
        '
        'ToolMenuSeparator1
        '
        Me.ToolMenuSeparator1.Name = "ToolMenuSeparator1"
        Me.ToolMenuSeparator1.Size = New System.Drawing.Size(231, 6)
        Me.ToolMenuSeparator1.Visible = False
        '
        'ToolLanguageToolStripMenuItem
        '
        Me.ToolLanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLanguageEnglishToolStripMenuItem, Me.ToolLanguageJapaneseToolStripMenuItem})
        Me.ToolLanguageToolStripMenuItem.Name = "ToolLanguageToolStripMenuItem"
        Me.ToolLanguageToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ToolLanguageToolStripMenuItem.Text = "language"
        Me.ToolLanguageToolStripMenuItem.Visible = False
        '
        'ToolLanguageEnglishToolStripMenuItem
        '
        Me.ToolLanguageEnglishToolStripMenuItem.Name = "ToolLanguageEnglishToolStripMenuItem"
        Me.ToolLanguageEnglishToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ToolLanguageEnglishToolStripMenuItem.Tag = "en"
        Me.ToolLanguageEnglishToolStripMenuItem.Text = "en"
        '
        'ToolLanguageJapaneseToolStripMenuItem
        '
        Me.ToolLanguageJapaneseToolStripMenuItem.Name = "ToolLanguageJapaneseToolStripMenuItem"
        Me.ToolLanguageJapaneseToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ToolLanguageJapaneseToolStripMenuItem.Tag = "ja"
        Me.ToolLanguageJapaneseToolStripMenuItem.Text = "ja"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpAboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(46, 22)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HelpAboutToolStripMenuItem
        '
        Me.HelpAboutToolStripMenuItem.Name = "HelpAboutToolStripMenuItem"
        Me.HelpAboutToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.HelpAboutToolStripMenuItem.Text = "&About"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExecuteToolStripButton, Me.ToolStripSeparator1, Me.ExitToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 26)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(5, 0, 1, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(514, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 1
        '
        'ExecuteToolStripButton
        '
        Me.ExecuteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExecuteToolStripButton.Image = My.Resources.Resources.PlayHS
        Me.ExecuteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExecuteToolStripButton.Name = "ExecuteToolStripButton"
        Me.ExecuteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExecuteToolStripButton.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ExitToolStripButton
        '
        Me.ExitToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExitToolStripButton.Image = My.Resources.Resources._exit
        Me.ExitToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExitToolStripButton.Name = "ExitToolStripButton"
        Me.ExitToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExitToolStripButton.Text = "ToolStripButton2"
        '
        'PingBackgroundWorker
        '
        '
        'MainWindow
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(514, 462)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainWindow"
        Me.SavePosition = True
        Me.Text = "Initialization Tool for Compliant Manager"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.PerformLayout()
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.BackupFolderGroupBox.ResumeLayout(False)
        Me.BackupFolderGroupBox.PerformLayout()
        Me.TrendGroupBox.ResumeLayout(False)
        Me.TrendGroupBox.PerformLayout()
        Me.InitializeGroupBox.ResumeLayout(False)
        Me.InitializeGroupBox.PerformLayout()
        Me.DeleteGroupBox.ResumeLayout(False)
        Me.DeleteFlowLayoutPanel.ResumeLayout(False)
        Me.DeleteFlowLayoutPanel.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Private WithEvents DeleteRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents IpAddressLabel As System.Windows.Forms.Label
    Private WithEvents PingButton As System.Windows.Forms.Button
    Private WithEvents DeleteGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents ReportCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents AlarmCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents ScheduleCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents InitializeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpAboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ExecuteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExitToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BasicStatusBar1 As PSC.Framework.UI.Forms.Control.BasicStatusBar
    Friend WithEvents IpAddressNetworkBox As PSC.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents SettingRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents OperationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationExecuteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PingBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolInitializeSystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolUpgradeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TargetSystemLabel As System.Windows.Forms.Label
    Friend WithEvents TargetSystemComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolFullBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolRestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private WithEvents TrendGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents TrendCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents BackupFolderGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents BackupFolderTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents BackupFolderCheckBox As PSC.Framework.UI.Forms.Control.BasicCheckBox
    Friend WithEvents BackupBrowseButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ToolDownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TargetSystemModelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TargetSystemModelLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents IconCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ToolMenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolLanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolLanguageEnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolLanguageJapaneseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents LayoutCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents PositionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ToolDeleteControllerBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolSearchObjectLogDownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PulseCheckWindow
    Inherits BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TargetSystemLabel_FormatPattern As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter()
        Dim IpAddressLabel_FormatPattern As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter()
        Dim SubnetLabel_FormatPattern As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter()
        Dim TargetSystemModelLabel_FormatPattern As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter()
        Dim GatewayLabel_FormatPattern As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PulseCheckWindow))
        Dim PulseDataSheet_MessageManager As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager()
        Dim SheetSetting_0 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting()
        Dim SheetInputCollection_1 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection()
        Dim SheetSizeCollection_2 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection()
        Dim ColumnCompare_3 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare()
        Me.SettingPanel = New System.Windows.Forms.Panel()
        Me.TargetSystemLabel = New PSC.Framework.UI.Forms.Control.BasicLabel()
        Me.PingButton = New PSC.Framework.UI.Forms.Control.BasicButton()
        Me.IpAddressNetworkBox = New PSC.Framework.UI.Forms.Control.NetworkBox()
        Me.TargetSystemComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox()
        Me.IpAddressLabel = New PSC.Framework.UI.Forms.Control.BasicLabel()
        Me.GatewayNetworkBox = New PSC.Framework.UI.Forms.Control.NetworkBox()
        Me.SubnetLabel = New PSC.Framework.UI.Forms.Control.BasicLabel()
        Me.TargetSystemModelLabel = New PSC.Framework.UI.Forms.Control.BasicLabel()
        Me.TargetSystemModelComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox()
        Me.SubnetNetworkBox = New PSC.Framework.UI.Forms.Control.NetworkBox()
        Me.GatewayLabel = New PSC.Framework.UI.Forms.Control.BasicLabel()
        Me.PulseDataSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet()
        Me.SheetPanel = New System.Windows.Forms.Panel()
        Me.StatusBarLabel = New System.Windows.Forms.Label()
        Me.PingBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.GetDataTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PulseMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperationStartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperationStopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PulseToolStrip = New System.Windows.Forms.ToolStrip()
        Me.StartToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StopToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PulseToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.TimeSpanToolStripLabel = New System.Windows.Forms.ToolStripLabel()
        Me.TimeSpanToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.StatusBarToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusBarTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SettingPanel.SuspendLayout()
        CType(Me.PulseDataSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SheetPanel.SuspendLayout()
        Me.PulseMenuStrip.SuspendLayout()
        Me.PulseToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingPanel
        '
        Me.SettingPanel.Controls.Add(Me.TargetSystemLabel)
        Me.SettingPanel.Controls.Add(Me.PingButton)
        Me.SettingPanel.Controls.Add(Me.IpAddressNetworkBox)
        Me.SettingPanel.Controls.Add(Me.TargetSystemComboBox)
        Me.SettingPanel.Controls.Add(Me.IpAddressLabel)
        Me.SettingPanel.Controls.Add(Me.GatewayNetworkBox)
        Me.SettingPanel.Controls.Add(Me.SubnetLabel)
        Me.SettingPanel.Controls.Add(Me.TargetSystemModelLabel)
        Me.SettingPanel.Controls.Add(Me.TargetSystemModelComboBox)
        Me.SettingPanel.Controls.Add(Me.SubnetNetworkBox)
        Me.SettingPanel.Controls.Add(Me.GatewayLabel)
        Me.SettingPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SettingPanel.Location = New System.Drawing.Point(0, 53)
        Me.SettingPanel.Name = "SettingPanel"
        Me.SettingPanel.Size = New System.Drawing.Size(784, 100)
        Me.SettingPanel.TabIndex = 1
        '
        'TargetSystemLabel
        '
        Me.TargetSystemLabel.AutoSize = True
        TargetSystemLabel_FormatPattern.FormatPattern = ""
        Me.TargetSystemLabel.CustomFormatter = TargetSystemLabel_FormatPattern
        Me.TargetSystemLabel.Location = New System.Drawing.Point(12, 12)
        Me.TargetSystemLabel.Name = "TargetSystemLabel"
        Me.TargetSystemLabel.Size = New System.Drawing.Size(27, 12)
        Me.TargetSystemLabel.TabIndex = 0
        Me.TargetSystemLabel.Text = "type"
        Me.TargetSystemLabel.Value = "type"
        '
        'PingButton
        '
        Me.PingButton.Location = New System.Drawing.Point(310, 68)
        Me.PingButton.Name = "PingButton"
        Me.PingButton.Size = New System.Drawing.Size(85, 26)
        Me.PingButton.TabIndex = 6
        Me.PingButton.Text = "ping"
        Me.PingButton.UseVisualStyleBackColor = True
        '
        'IpAddressNetworkBox
        '
        Me.IpAddressNetworkBox.AllowInternalTab = False
        Me.IpAddressNetworkBox.AutoHeight = True
        Me.IpAddressNetworkBox.BackColor = System.Drawing.SystemColors.Window
        Me.IpAddressNetworkBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IpAddressNetworkBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.IpAddressNetworkBox.Location = New System.Drawing.Point(156, 70)
        Me.IpAddressNetworkBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.IpAddressNetworkBox.Name = "IpAddressNetworkBox"
        Me.IpAddressNetworkBox.ReadOnly = False
        Me.IpAddressNetworkBox.Size = New System.Drawing.Size(128, 19)
        Me.IpAddressNetworkBox.TabIndex = 5
        Me.IpAddressNetworkBox.Text = "..."
        '
        'TargetSystemComboBox
        '
        Me.TargetSystemComboBox.DropDownHeight = 144
        Me.TargetSystemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetSystemComboBox.FormattingEnabled = True
        Me.TargetSystemComboBox.IntegralHeight = False
        Me.TargetSystemComboBox.ItemHeight = 12
        Me.TargetSystemComboBox.Location = New System.Drawing.Point(156, 8)
        Me.TargetSystemComboBox.Name = "TargetSystemComboBox"
        Me.TargetSystemComboBox.Size = New System.Drawing.Size(240, 20)
        Me.TargetSystemComboBox.TabIndex = 1
        '
        'IpAddressLabel
        '
        Me.IpAddressLabel.AutoSize = True
        IpAddressLabel_FormatPattern.FormatPattern = ""
        Me.IpAddressLabel.CustomFormatter = IpAddressLabel_FormatPattern
        Me.IpAddressLabel.Location = New System.Drawing.Point(12, 73)
        Me.IpAddressLabel.Name = "IpAddressLabel"
        Me.IpAddressLabel.Size = New System.Drawing.Size(36, 12)
        Me.IpAddressLabel.TabIndex = 4
        Me.IpAddressLabel.Text = "ip add"
        Me.IpAddressLabel.Value = "ip add"
        '
        'GatewayNetworkBox
        '
        Me.GatewayNetworkBox.AllowInternalTab = False
        Me.GatewayNetworkBox.AutoHeight = True
        Me.GatewayNetworkBox.BackColor = System.Drawing.SystemColors.Window
        Me.GatewayNetworkBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GatewayNetworkBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GatewayNetworkBox.Enabled = False
        Me.GatewayNetworkBox.Location = New System.Drawing.Point(156, 132)
        Me.GatewayNetworkBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.GatewayNetworkBox.Name = "GatewayNetworkBox"
        Me.GatewayNetworkBox.ReadOnly = False
        Me.GatewayNetworkBox.Size = New System.Drawing.Size(128, 19)
        Me.GatewayNetworkBox.TabIndex = 22
        Me.GatewayNetworkBox.Text = "..."
        '
        'SubnetLabel
        '
        Me.SubnetLabel.AutoSize = True
        SubnetLabel_FormatPattern.FormatPattern = ""
        Me.SubnetLabel.CustomFormatter = SubnetLabel_FormatPattern
        Me.SubnetLabel.Location = New System.Drawing.Point(12, 105)
        Me.SubnetLabel.Name = "SubnetLabel"
        Me.SubnetLabel.Size = New System.Drawing.Size(39, 12)
        Me.SubnetLabel.TabIndex = 19
        Me.SubnetLabel.Text = "subnet"
        Me.SubnetLabel.Value = "subnet"
        '
        'TargetSystemModelLabel
        '
        Me.TargetSystemModelLabel.AutoSize = True
        TargetSystemModelLabel_FormatPattern.FormatPattern = ""
        Me.TargetSystemModelLabel.CustomFormatter = TargetSystemModelLabel_FormatPattern
        Me.TargetSystemModelLabel.Location = New System.Drawing.Point(12, 43)
        Me.TargetSystemModelLabel.Name = "TargetSystemModelLabel"
        Me.TargetSystemModelLabel.Size = New System.Drawing.Size(35, 12)
        Me.TargetSystemModelLabel.TabIndex = 2
        Me.TargetSystemModelLabel.Text = "model"
        Me.TargetSystemModelLabel.Value = "model"
        '
        'TargetSystemModelComboBox
        '
        Me.TargetSystemModelComboBox.DropDownHeight = 144
        Me.TargetSystemModelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetSystemModelComboBox.FormattingEnabled = True
        Me.TargetSystemModelComboBox.IntegralHeight = False
        Me.TargetSystemModelComboBox.ItemHeight = 12
        Me.TargetSystemModelComboBox.Location = New System.Drawing.Point(156, 39)
        Me.TargetSystemModelComboBox.Name = "TargetSystemModelComboBox"
        Me.TargetSystemModelComboBox.Size = New System.Drawing.Size(240, 20)
        Me.TargetSystemModelComboBox.TabIndex = 3
        '
        'SubnetNetworkBox
        '
        Me.SubnetNetworkBox.AllowInternalTab = False
        Me.SubnetNetworkBox.AutoHeight = True
        Me.SubnetNetworkBox.BackColor = System.Drawing.SystemColors.Window
        Me.SubnetNetworkBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubnetNetworkBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SubnetNetworkBox.Enabled = False
        Me.SubnetNetworkBox.Location = New System.Drawing.Point(156, 102)
        Me.SubnetNetworkBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.SubnetNetworkBox.Name = "SubnetNetworkBox"
        Me.SubnetNetworkBox.ReadOnly = False
        Me.SubnetNetworkBox.Size = New System.Drawing.Size(128, 19)
        Me.SubnetNetworkBox.TabIndex = 20
        Me.SubnetNetworkBox.Text = "..."
        '
        'GatewayLabel
        '
        Me.GatewayLabel.AutoSize = True
        GatewayLabel_FormatPattern.FormatPattern = ""
        Me.GatewayLabel.CustomFormatter = GatewayLabel_FormatPattern
        Me.GatewayLabel.Location = New System.Drawing.Point(12, 135)
        Me.GatewayLabel.Name = "GatewayLabel"
        Me.GatewayLabel.Size = New System.Drawing.Size(59, 12)
        Me.GatewayLabel.TabIndex = 21
        Me.GatewayLabel.Text = "d-gateway"
        Me.GatewayLabel.Value = "d-gateway"
        '
        'PulseDataSheet
        '
        Me.PulseDataSheet.AllowDragDropRange = False
        Me.PulseDataSheet.AllowDropDown = False
        Me.PulseDataSheet.Data = CType(resources.GetObject("PulseDataSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.PulseDataSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PulseDataSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.PulseDataSheet.IsRunning = False
        Me.PulseDataSheet.Location = New System.Drawing.Point(3, 3)
        PulseDataSheet_MessageManager.Resource = Nothing
        Me.PulseDataSheet.MessageManager = PulseDataSheet_MessageManager
        Me.PulseDataSheet.Name = "PulseDataSheet"
        Me.PulseDataSheet.Reentrant = True
        SheetInputCollection_1.Capacity = 0
        SheetSetting_0.SheetInputCollection = SheetInputCollection_1
        SheetSizeCollection_2.Capacity = 0
        SheetSetting_0.SheetSizeCollection = SheetSizeCollection_2
        Me.PulseDataSheet.SheetSetting = SheetSetting_0
        Me.PulseDataSheet.Size = New System.Drawing.Size(778, 201)
        Me.PulseDataSheet.SortEnabled = False
        Me.PulseDataSheet.SortKey = -1
        Me.PulseDataSheet.SortKeyCompare = ColumnCompare_3
        Me.PulseDataSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.None
        Me.PulseDataSheet.SystemType = CType(-1,Midarel.SystemTypes)
        Me.PulseDataSheet.TabIndex = 2
        '
        'SheetPanel
        '
        Me.SheetPanel.Controls.Add(Me.PulseDataSheet)
        Me.SheetPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SheetPanel.Location = New System.Drawing.Point(0, 153)
        Me.SheetPanel.Name = "SheetPanel"
        Me.SheetPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.SheetPanel.Size = New System.Drawing.Size(784, 207)
        Me.SheetPanel.TabIndex = 3
        '
        'StatusBarLabel
        '
        Me.StatusBarLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.StatusBarLabel.AutoSize = True
        Me.StatusBarLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusBarLabel.Location = New System.Drawing.Point(2, 362)
        Me.StatusBarLabel.Name = "StatusBarLabel"
        Me.StatusBarLabel.Size = New System.Drawing.Size(0, 12)
        Me.StatusBarLabel.TabIndex = 4
        Me.StatusBarLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GetDataTimer
        '
        '
        'PulseMenuStrip
        '
        Me.PulseMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OperationToolStripMenuItem})
        Me.PulseMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.PulseMenuStrip.Name = "PulseMenuStrip"
        Me.PulseMenuStrip.Size = New System.Drawing.Size(784, 26)
        Me.PulseMenuStrip.TabIndex = 5
        Me.PulseMenuStrip.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 22)
        Me.FileToolStripMenuItem.Text = "file"
        '
        'FileExitToolStripMenuItem
        '
        Me.FileExitToolStripMenuItem.Image = My.Resources.Resources._Exit
        Me.FileExitToolStripMenuItem.Name = "FileExitToolStripMenuItem"
        Me.FileExitToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.FileExitToolStripMenuItem.Text = "close"
        '
        'OperationToolStripMenuItem
        '
        Me.OperationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperationStartToolStripMenuItem, Me.OperationStopToolStripMenuItem})
        Me.OperationToolStripMenuItem.Name = "OperationToolStripMenuItem"
        Me.OperationToolStripMenuItem.Size = New System.Drawing.Size(41, 22)
        Me.OperationToolStripMenuItem.Text = "ope"
        '
        'OperationStartToolStripMenuItem
        '
        Me.OperationStartToolStripMenuItem.Image = My.Resources.Resources.PlayHS
        Me.OperationStartToolStripMenuItem.Name = "OperationStartToolStripMenuItem"
        Me.OperationStartToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.OperationStartToolStripMenuItem.Text = "start"
        '
        'OperationStopToolStripMenuItem
        '
        Me.OperationStopToolStripMenuItem.Image = My.Resources.Resources.StopHS
        Me.OperationStopToolStripMenuItem.Name = "OperationStopToolStripMenuItem"
        Me.OperationStopToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.OperationStopToolStripMenuItem.Text = "stop"
        '
        'PulseToolStrip
        '
        Me.PulseToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartToolStripButton, Me.StopToolStripButton, Me.PulseToolStripSeparator, Me.TimeSpanToolStripLabel, Me.TimeSpanToolStripComboBox})
        Me.PulseToolStrip.Location = New System.Drawing.Point(0, 26)
        Me.PulseToolStrip.Name = "PulseToolStrip"
        Me.PulseToolStrip.Size = New System.Drawing.Size(784, 27)
        Me.PulseToolStrip.TabIndex = 6
        Me.PulseToolStrip.Text = "ToolStrip1"
        '
        'StartToolStripButton
        '
        Me.StartToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StartToolStripButton.Image = My.Resources.Resources.PlayHS
        Me.StartToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StartToolStripButton.Name = "StartToolStripButton"
        Me.StartToolStripButton.Size = New System.Drawing.Size(23, 24)
        Me.StartToolStripButton.Text = "start"
        '
        'StopToolStripButton
        '
        Me.StopToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StopToolStripButton.Image = My.Resources.Resources.StopHS
        Me.StopToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StopToolStripButton.Name = "StopToolStripButton"
        Me.StopToolStripButton.Size = New System.Drawing.Size(23, 24)
        Me.StopToolStripButton.Text = "stop"
        '
        'PulseToolStripSeparator
        '
        Me.PulseToolStripSeparator.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PulseToolStripSeparator.Name = "PulseToolStripSeparator"
        Me.PulseToolStripSeparator.Size = New System.Drawing.Size(6, 27)
        '
        'TimeSpanToolStripLabel
        '
        Me.TimeSpanToolStripLabel.Name = "TimeSpanToolStripLabel"
        Me.TimeSpanToolStripLabel.Size = New System.Drawing.Size(62, 24)
        Me.TimeSpanToolStripLabel.Text = "timespan"
        '
        'TimeSpanToolStripComboBox
        '
        Me.TimeSpanToolStripComboBox.AutoSize = False
        Me.TimeSpanToolStripComboBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TimeSpanToolStripComboBox.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.TimeSpanToolStripComboBox.MaxLength = 2
        Me.TimeSpanToolStripComboBox.Name = "TimeSpanToolStripComboBox"
        Me.TimeSpanToolStripComboBox.Size = New System.Drawing.Size(40, 23)
        Me.TimeSpanToolStripComboBox.Text = "00"
        '
        'StatusBarToolTip
        '
        '
        'StatusBarTimer
        '
        '
        'PulseCheckWindow
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(784, 382)
        Me.Controls.Add(Me.SheetPanel)
        Me.Controls.Add(Me.SettingPanel)
        Me.Controls.Add(Me.PulseToolStrip)
        Me.Controls.Add(Me.StatusBarLabel)
        Me.Controls.Add(Me.PulseMenuStrip)
        Me.MainMenuStrip = Me.PulseMenuStrip
        Me.MinimumSize = New System.Drawing.Size(600, 300)
        Me.Name = "PulseCheckWindow"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PulseCheckWindow"
        Me.Controls.SetChildIndex(Me.PulseMenuStrip, 0)
        Me.Controls.SetChildIndex(Me.StatusBarLabel, 0)
        Me.Controls.SetChildIndex(Me.PulseToolStrip, 0)
        Me.Controls.SetChildIndex(Me.SettingPanel, 0)
        Me.Controls.SetChildIndex(Me.SheetPanel, 0)
        Me.SettingPanel.ResumeLayout(false)
        Me.SettingPanel.PerformLayout
        CType(Me.PulseDataSheet,System.ComponentModel.ISupportInitialize).EndInit
        Me.SheetPanel.ResumeLayout(false)
        Me.PulseMenuStrip.ResumeLayout(false)
        Me.PulseMenuStrip.PerformLayout
        Me.PulseToolStrip.ResumeLayout(false)
        Me.PulseToolStrip.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents SettingPanel As System.Windows.Forms.Panel
    Friend WithEvents TargetSystemModelComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents TargetSystemModelLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents TargetSystemComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents TargetSystemLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents GatewayNetworkBox As PSC.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents SubnetNetworkBox As PSC.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents GatewayLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents SubnetLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents IpAddressNetworkBox As PSC.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents IpAddressLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents PulseDataSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents PingButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents SheetPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusBarLabel As System.Windows.Forms.Label
    Friend WithEvents PingBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents GetDataTimer As System.Windows.Forms.Timer
    Friend WithEvents PulseMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationStartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationStopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PulseToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents StartToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents StopToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PulseToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TimeSpanToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TimeSpanToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents StatusBarToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents StatusBarTimer As System.Windows.Forms.Timer
End Class

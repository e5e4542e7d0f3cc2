Imports PSC.Framework.Globalization
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Net.Scripts

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UploadWindow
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
        Dim CustomFormatter13 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter14 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter7 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter16 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter1 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter17 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter5 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter12 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter10 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim CustomFormatter8 As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UploadWindow))
        Dim MessageManager1 As VALRIVIA.Framework.UI.Forms.Control.MessageManager = New VALRIVIA.Framework.UI.Forms.Control.MessageManager()
        Dim SheetSetting1 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting()
        Dim SheetInputCollection1 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection()
        Dim SheetSizeCollection1 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection()
        Dim ColumnCompare1 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Me.FileGroupBox = New VALRIVIA.Framework.UI.Forms.Control.BasicGroupBox()
        Me.TargetSystemModelComboBox = New VALRIVIA.Framework.UI.Forms.Control.BasicComboBox()
        Me.TargetSystemModelLabel = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.FileOutlineTextBox = New VALRIVIA.Framework.UI.Forms.Control.BasicTextBox()
        Me.FileOutlineLabel = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.FileSaveCheckBox = New VALRIVIA.Framework.UI.Forms.Control.BasicCheckBox()
        Me.TargetSystemComboBox = New VALRIVIA.Framework.UI.Forms.Control.BasicComboBox()
        Me.TargetSystemLabel = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.FileFolderButton = New VALRIVIA.Framework.UI.Forms.Control.BasicButton()
        Me.FileFolderTextBox = New VALRIVIA.Framework.UI.Forms.Control.BasicTextBox()
        Me.FileFolderLabel = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.DataFileBrowseButton = New VALRIVIA.Framework.UI.Forms.Control.BasicButton()
        Me.DataFileTextBox = New VALRIVIA.Framework.UI.Forms.Control.BasicTextBox()
        Me.DataFileLabel = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.AddressGroupBox = New VALRIVIA.Framework.UI.Forms.Control.BasicGroupBox()
        Me.PingButton = New VALRIVIA.Framework.UI.Forms.Control.BasicButton()
        Me.GatewayNetworkBox = New VALRIVIA.Framework.UI.Forms.Control.NetworkBox()
        Me.SubnetNetworkBox = New VALRIVIA.Framework.UI.Forms.Control.NetworkBox()
        Me.GatewayLabel = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.SubnetLabel = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.IpAddressNetworkBox = New VALRIVIA.Framework.UI.Forms.Control.NetworkBox()
        Me.IpAddressLabel = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.FileListGroupBox = New VALRIVIA.Framework.UI.Forms.Control.BasicGroupBox()
        Me.FileListSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet()
        Me.CancelActionButton = New VALRIVIA.Framework.UI.Forms.Control.BasicButton()
        Me.UploadButton = New VALRIVIA.Framework.UI.Forms.Control.BasicButton()
        Me.PingBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.StatusMessageLabel = New System.Windows.Forms.Label()
        Me.MessageBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.FileAddButton = New VALRIVIA.Framework.UI.Forms.Control.BasicButton()
        Me.FileGroupBox.SuspendLayout()
        Me.AddressGroupBox.SuspendLayout()
        Me.FileListGroupBox.SuspendLayout()
        CType(Me.FileListSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FileGroupBox
        '
        Me.FileGroupBox.Controls.Add(Me.TargetSystemModelComboBox)
        Me.FileGroupBox.Controls.Add(Me.TargetSystemModelLabel)
        Me.FileGroupBox.Controls.Add(Me.FileOutlineTextBox)
        Me.FileGroupBox.Controls.Add(Me.FileOutlineLabel)
        Me.FileGroupBox.Controls.Add(Me.FileSaveCheckBox)
        Me.FileGroupBox.Controls.Add(Me.TargetSystemComboBox)
        Me.FileGroupBox.Controls.Add(Me.TargetSystemLabel)
        Me.FileGroupBox.Controls.Add(Me.FileFolderButton)
        Me.FileGroupBox.Controls.Add(Me.FileFolderTextBox)
        Me.FileGroupBox.Controls.Add(Me.FileFolderLabel)
        Me.FileGroupBox.Controls.Add(Me.DataFileBrowseButton)
        Me.FileGroupBox.Controls.Add(Me.DataFileTextBox)
        Me.FileGroupBox.Controls.Add(Me.DataFileLabel)
        Me.FileGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.FileGroupBox.Name = "FileGroupBox"
        Me.FileGroupBox.Size = New System.Drawing.Size(631, 178)
        Me.FileGroupBox.TabIndex = 0
        Me.FileGroupBox.TabStop = False
        Me.FileGroupBox.Text = "ファイル設定"
        '
        'TargetSystemModelComboBox
        '
        Me.TargetSystemModelComboBox.DropDownHeight = 144
        Me.TargetSystemModelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetSystemModelComboBox.FormattingEnabled = True
        Me.TargetSystemModelComboBox.IntegralHeight = False
        Me.TargetSystemModelComboBox.ItemHeight = 12
        Me.TargetSystemModelComboBox.Location = New System.Drawing.Point(142, 110)
        Me.TargetSystemModelComboBox.Name = "TargetSystemModelComboBox"
        Me.TargetSystemModelComboBox.Size = New System.Drawing.Size(240, 20)
        Me.TargetSystemModelComboBox.TabIndex = 12
        '
        'TargetSystemModelLabel
        '
        Me.TargetSystemModelLabel.AutoSize = True
        CustomFormatter13.FormatPattern = ""
        Me.TargetSystemModelLabel.CustomFormatter = CustomFormatter13
        Me.TargetSystemModelLabel.Location = New System.Drawing.Point(8, 114)
        Me.TargetSystemModelLabel.Name = "TargetSystemModelLabel"
        Me.TargetSystemModelLabel.Size = New System.Drawing.Size(35, 12)
        Me.TargetSystemModelLabel.TabIndex = 11
        Me.TargetSystemModelLabel.Text = "model"
        Me.TargetSystemModelLabel.Value = "model"
        '
        'FileOutlineTextBox
        '
        Me.FileOutlineTextBox.BackColor = System.Drawing.SystemColors.Window
        CustomFormatter.FormatPattern = ""
        Me.FileOutlineTextBox.CustomFormatter = CustomFormatter
        Me.FileOutlineTextBox.Location = New System.Drawing.Point(142, 141)
        Me.FileOutlineTextBox.Name = "FileOutlineTextBox"
        Me.FileOutlineTextBox.Size = New System.Drawing.Size(388, 19)
        Me.FileOutlineTextBox.TabIndex = 10
        '
        'FileOutlineLabel
        '
        Me.FileOutlineLabel.AutoSize = True
        CustomFormatter14.FormatPattern = ""
        Me.FileOutlineLabel.CustomFormatter = CustomFormatter14
        Me.FileOutlineLabel.Location = New System.Drawing.Point(8, 144)
        Me.FileOutlineLabel.Name = "FileOutlineLabel"
        Me.FileOutlineLabel.Size = New System.Drawing.Size(87, 12)
        Me.FileOutlineLabel.TabIndex = 9
        Me.FileOutlineLabel.Text = "設定ファイル概要"
        Me.FileOutlineLabel.Value = "設定ファイル概要"
        '
        'FileSaveCheckBox
        '
        Me.FileSaveCheckBox.AutoSize = True
        Me.FileSaveCheckBox.Location = New System.Drawing.Point(404, 82)
        Me.FileSaveCheckBox.Name = "FileSaveCheckBox"
        Me.FileSaveCheckBox.Size = New System.Drawing.Size(100, 16)
        Me.FileSaveCheckBox.TabIndex = 8
        Me.FileSaveCheckBox.Text = "上書き保存する"
        Me.FileSaveCheckBox.UseVisualStyleBackColor = True
        '
        'TargetSystemComboBox
        '
        Me.TargetSystemComboBox.DropDownHeight = 144
        Me.TargetSystemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetSystemComboBox.FormattingEnabled = True
        Me.TargetSystemComboBox.IntegralHeight = False
        Me.TargetSystemComboBox.ItemHeight = 12
        Me.TargetSystemComboBox.Location = New System.Drawing.Point(142, 80)
        Me.TargetSystemComboBox.Name = "TargetSystemComboBox"
        Me.TargetSystemComboBox.Size = New System.Drawing.Size(240, 20)
        Me.TargetSystemComboBox.TabIndex = 7
        '
        'TargetSystemLabel
        '
        Me.TargetSystemLabel.AutoSize = True
        CustomFormatter7.FormatPattern = ""
        Me.TargetSystemLabel.CustomFormatter = CustomFormatter7
        Me.TargetSystemLabel.Location = New System.Drawing.Point(8, 84)
        Me.TargetSystemLabel.Name = "TargetSystemLabel"
        Me.TargetSystemLabel.Size = New System.Drawing.Size(67, 12)
        Me.TargetSystemLabel.TabIndex = 6
        Me.TargetSystemLabel.Text = "対象システム"
        Me.TargetSystemLabel.Value = "対象システム"
        '
        'FileFolderButton
        '
        Me.FileFolderButton.Location = New System.Drawing.Point(536, 49)
        Me.FileFolderButton.Name = "FileFolderButton"
        Me.FileFolderButton.Size = New System.Drawing.Size(85, 23)
        Me.FileFolderButton.TabIndex = 5
        Me.FileFolderButton.Text = "参照"
        Me.FileFolderButton.UseVisualStyleBackColor = True
        '
        'FileFolderTextBox
        '
        Me.FileFolderTextBox.BackColor = System.Drawing.SystemColors.Window
        CustomFormatter16.FormatPattern = ""
        Me.FileFolderTextBox.CustomFormatter = CustomFormatter16
        Me.FileFolderTextBox.Location = New System.Drawing.Point(142, 51)
        Me.FileFolderTextBox.Name = "FileFolderTextBox"
        Me.FileFolderTextBox.ReadOnly = True
        Me.FileFolderTextBox.Size = New System.Drawing.Size(388, 19)
        Me.FileFolderTextBox.TabIndex = 4
        '
        'FileFolderLabel
        '
        Me.FileFolderLabel.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.FileFolderLabel.CustomFormatter = CustomFormatter1
        Me.FileFolderLabel.Location = New System.Drawing.Point(8, 54)
        Me.FileFolderLabel.Name = "FileFolderLabel"
        Me.FileFolderLabel.Size = New System.Drawing.Size(98, 12)
        Me.FileFolderLabel.TabIndex = 3
        Me.FileFolderLabel.Text = "設定ファイルフォルダ"
        Me.FileFolderLabel.Value = "設定ファイルフォルダ"
        '
        'DataFileBrowseButton
        '
        Me.DataFileBrowseButton.Location = New System.Drawing.Point(536, 19)
        Me.DataFileBrowseButton.Name = "DataFileBrowseButton"
        Me.DataFileBrowseButton.Size = New System.Drawing.Size(85, 23)
        Me.DataFileBrowseButton.TabIndex = 2
        Me.DataFileBrowseButton.Text = "参照"
        Me.DataFileBrowseButton.UseVisualStyleBackColor = True
        '
        'DataFileTextBox
        '
        Me.DataFileTextBox.BackColor = System.Drawing.SystemColors.Window
        CustomFormatter17.FormatPattern = ""
        Me.DataFileTextBox.CustomFormatter = CustomFormatter17
        Me.DataFileTextBox.Location = New System.Drawing.Point(142, 21)
        Me.DataFileTextBox.Name = "DataFileTextBox"
        Me.DataFileTextBox.ReadOnly = True
        Me.DataFileTextBox.Size = New System.Drawing.Size(388, 19)
        Me.DataFileTextBox.TabIndex = 1
        '
        'DataFileLabel
        '
        Me.DataFileLabel.AutoSize = True
        CustomFormatter5.FormatPattern = ""
        Me.DataFileLabel.CustomFormatter = CustomFormatter5
        Me.DataFileLabel.Location = New System.Drawing.Point(8, 24)
        Me.DataFileLabel.Name = "DataFileLabel"
        Me.DataFileLabel.Size = New System.Drawing.Size(91, 12)
        Me.DataFileLabel.TabIndex = 0
        Me.DataFileLabel.Text = "設定ファイルデータ"
        Me.DataFileLabel.Value = "設定ファイルデータ"
        '
        'AddressGroupBox
        '
        Me.AddressGroupBox.Controls.Add(Me.PingButton)
        Me.AddressGroupBox.Controls.Add(Me.GatewayNetworkBox)
        Me.AddressGroupBox.Controls.Add(Me.SubnetNetworkBox)
        Me.AddressGroupBox.Controls.Add(Me.GatewayLabel)
        Me.AddressGroupBox.Controls.Add(Me.SubnetLabel)
        Me.AddressGroupBox.Controls.Add(Me.IpAddressNetworkBox)
        Me.AddressGroupBox.Controls.Add(Me.IpAddressLabel)
        Me.AddressGroupBox.Location = New System.Drawing.Point(12, 206)
        Me.AddressGroupBox.Name = "AddressGroupBox"
        Me.AddressGroupBox.Size = New System.Drawing.Size(631, 120)
        Me.AddressGroupBox.TabIndex = 1
        Me.AddressGroupBox.TabStop = False
        Me.AddressGroupBox.Text = "アドレス設定"
        '
        'PingButton
        '
        Me.PingButton.Location = New System.Drawing.Point(290, 19)
        Me.PingButton.Name = "PingButton"
        Me.PingButton.Size = New System.Drawing.Size(92, 23)
        Me.PingButton.TabIndex = 2
        Me.PingButton.Text = "Ping"
        Me.PingButton.UseVisualStyleBackColor = True
        '
        'GatewayNetworkBox
        '
        Me.GatewayNetworkBox.AllowInternalTab = False
        Me.GatewayNetworkBox.AutoHeight = True
        Me.GatewayNetworkBox.BackColor = System.Drawing.SystemColors.Window
        Me.GatewayNetworkBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GatewayNetworkBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GatewayNetworkBox.Location = New System.Drawing.Point(142, 83)
        Me.GatewayNetworkBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.GatewayNetworkBox.Name = "GatewayNetworkBox"
        Me.GatewayNetworkBox.ReadOnly = False
        Me.GatewayNetworkBox.Size = New System.Drawing.Size(128, 19)
        Me.GatewayNetworkBox.TabIndex = 6
        Me.GatewayNetworkBox.Text = "..."
        '
        'SubnetNetworkBox
        '
        Me.SubnetNetworkBox.AllowInternalTab = False
        Me.SubnetNetworkBox.AutoHeight = True
        Me.SubnetNetworkBox.BackColor = System.Drawing.SystemColors.Window
        Me.SubnetNetworkBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubnetNetworkBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SubnetNetworkBox.Location = New System.Drawing.Point(142, 52)
        Me.SubnetNetworkBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.SubnetNetworkBox.Name = "SubnetNetworkBox"
        Me.SubnetNetworkBox.ReadOnly = False
        Me.SubnetNetworkBox.Size = New System.Drawing.Size(128, 19)
        Me.SubnetNetworkBox.TabIndex = 4
        Me.SubnetNetworkBox.Text = "..."
        '
        'GatewayLabel
        '
        Me.GatewayLabel.AutoSize = True
        CustomFormatter10.FormatPattern = ""
        Me.GatewayLabel.CustomFormatter = CustomFormatter10
        Me.GatewayLabel.Location = New System.Drawing.Point(8, 86)
        Me.GatewayLabel.Name = "GatewayLabel"
        Me.GatewayLabel.Size = New System.Drawing.Size(102, 12)
        Me.GatewayLabel.TabIndex = 5
        Me.GatewayLabel.Text = "デフォルトゲートウェイ"
        Me.GatewayLabel.Value = "デフォルトゲートウェイ"
        '
        'SubnetLabel
        '
        Me.SubnetLabel.AutoSize = True
        CustomFormatter8.FormatPattern = ""
        Me.SubnetLabel.CustomFormatter = CustomFormatter8
        Me.SubnetLabel.Location = New System.Drawing.Point(8, 55)
        Me.SubnetLabel.Name = "SubnetLabel"
        Me.SubnetLabel.Size = New System.Drawing.Size(75, 12)
        Me.SubnetLabel.TabIndex = 3
        Me.SubnetLabel.Text = "サブネットマスク"
        Me.SubnetLabel.Value = "サブネットマスク"
        '
        'IpAddressNetworkBox
        '
        Me.IpAddressNetworkBox.AllowInternalTab = False
        Me.IpAddressNetworkBox.AutoHeight = True
        Me.IpAddressNetworkBox.BackColor = System.Drawing.SystemColors.Window
        Me.IpAddressNetworkBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IpAddressNetworkBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.IpAddressNetworkBox.Location = New System.Drawing.Point(142, 21)
        Me.IpAddressNetworkBox.MinimumSize = New System.Drawing.Size(90, 19)
        Me.IpAddressNetworkBox.Name = "IpAddressNetworkBox"
        Me.IpAddressNetworkBox.ReadOnly = False
        Me.IpAddressNetworkBox.Size = New System.Drawing.Size(128, 19)
        Me.IpAddressNetworkBox.TabIndex = 1
        Me.IpAddressNetworkBox.Text = "..."
        '
        'IpAddressLabel
        '
        Me.IpAddressLabel.AutoSize = True
        CustomFormatter12.FormatPattern = ""
        Me.IpAddressLabel.CustomFormatter = CustomFormatter12
        Me.IpAddressLabel.Location = New System.Drawing.Point(8, 24)
        Me.IpAddressLabel.Name = "IpAddressLabel"
        Me.IpAddressLabel.Size = New System.Drawing.Size(51, 12)
        Me.IpAddressLabel.TabIndex = 0
        Me.IpAddressLabel.Text = "IPアドレス"
        Me.IpAddressLabel.Value = "IPアドレス"
        '
        'FileListGroupBox
        '
        Me.FileListGroupBox.Controls.Add(Me.FileListSheet)
        Me.FileListGroupBox.Location = New System.Drawing.Point(12, 342)
        Me.FileListGroupBox.Name = "FileListGroupBox"
        Me.FileListGroupBox.Padding = New System.Windows.Forms.Padding(10)
        Me.FileListGroupBox.Size = New System.Drawing.Size(631, 249)
        Me.FileListGroupBox.TabIndex = 2
        Me.FileListGroupBox.TabStop = False
        Me.FileListGroupBox.Text = "ファイル一覧"
        '
        'FileListSheet
        '
        Me.FileListSheet.AllowDragDropRange = False
        Me.FileListSheet.AllowDropDown = False
        Me.FileListSheet.Data = CType(resources.GetObject("FileListSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.FileListSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileListSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.FileListSheet.IsRunning = False
        Me.FileListSheet.Location = New System.Drawing.Point(10, 22)
        MessageManager1.Resource = Nothing
        Me.FileListSheet.MessageManager = MessageManager1
        Me.FileListSheet.Name = "FileListSheet"
        Me.FileListSheet.Reentrant = True
        SheetInputCollection1.Capacity = 0
        SheetSetting1.SheetInputCollection = SheetInputCollection1
        SheetSizeCollection1.Capacity = 0
        SheetSetting1.SheetSizeCollection = SheetSizeCollection1
        Me.FileListSheet.SheetSetting = SheetSetting1
        Me.FileListSheet.Size = New System.Drawing.Size(611, 217)
        Me.FileListSheet.SortEnabled = False
        Me.FileListSheet.SortKey = -1
        Me.FileListSheet.SortKeyCompare = ColumnCompare1
        Me.FileListSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.FileListSheet.SystemType = Midarel.SystemTypes.None
        Me.FileListSheet.TabIndex = 0
        '
        'CancelActionButton
        '
        Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelActionButton.Location = New System.Drawing.Point(559, 604)
        Me.CancelActionButton.Name = "CancelActionButton"
        Me.CancelActionButton.Size = New System.Drawing.Size(84, 24)
        Me.CancelActionButton.TabIndex = 5
        Me.CancelActionButton.Text = "キャンセル"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'UploadButton
        '
        Me.UploadButton.Location = New System.Drawing.Point(463, 604)
        Me.UploadButton.Name = "UploadButton"
        Me.UploadButton.Size = New System.Drawing.Size(84, 24)
        Me.UploadButton.TabIndex = 4
        Me.UploadButton.Text = "アップロード"
        Me.UploadButton.UseVisualStyleBackColor = True
        '
        'PingBackgroundWorker
        '
        '
        'StatusMessageLabel
        '
        Me.StatusMessageLabel.AutoSize = True
        Me.StatusMessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusMessageLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusMessageLabel.Location = New System.Drawing.Point(0, 642)
        Me.StatusMessageLabel.Name = "StatusMessageLabel"
        Me.StatusMessageLabel.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.StatusMessageLabel.Size = New System.Drawing.Size(61, 18)
        Me.StatusMessageLabel.TabIndex = 6
        Me.StatusMessageLabel.Text = "Message"
        '
        'MessageBackgroundWorker
        '
        Me.MessageBackgroundWorker.WorkerReportsProgress = True
        '
        'FileAddButton
        '
        Me.FileAddButton.Location = New System.Drawing.Point(12, 604)
        Me.FileAddButton.Name = "FileAddButton"
        Me.FileAddButton.Size = New System.Drawing.Size(84, 24)
        Me.FileAddButton.TabIndex = 3
        Me.FileAddButton.Text = "file add"
        Me.FileAddButton.UseVisualStyleBackColor = True
        '
        'UploadWindow
        '
        Me.CancelButton = Me.CancelActionButton
        Me.ClientSize = New System.Drawing.Size(658, 662)
        Me.Controls.Add(Me.FileAddButton)
        Me.Controls.Add(Me.StatusMessageLabel)
        Me.Controls.Add(Me.CancelActionButton)
        Me.Controls.Add(Me.UploadButton)
        Me.Controls.Add(Me.FileListGroupBox)
        Me.Controls.Add(Me.AddressGroupBox)
        Me.Controls.Add(Me.FileGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UploadWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "アップロード設定"
        Me.Controls.SetChildIndex(Me.FileGroupBox, 0)
        Me.Controls.SetChildIndex(Me.AddressGroupBox, 0)
        Me.Controls.SetChildIndex(Me.FileListGroupBox, 0)
        Me.Controls.SetChildIndex(Me.UploadButton, 0)
        Me.Controls.SetChildIndex(Me.CancelActionButton, 0)
        Me.Controls.SetChildIndex(Me.StatusMessageLabel, 0)
        Me.Controls.SetChildIndex(Me.FileAddButton, 0)
        Me.FileGroupBox.ResumeLayout(False)
        Me.FileGroupBox.PerformLayout()
        Me.AddressGroupBox.ResumeLayout(False)
        Me.AddressGroupBox.PerformLayout()
        Me.FileListGroupBox.ResumeLayout(False)
        CType(Me.FileListSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileGroupBox As VALRIVIA.Framework.UI.Forms.Control.BasicGroupBox
    Friend WithEvents FileOutlineTextBox As VALRIVIA.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents FileOutlineLabel As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents FileSaveCheckBox As VALRIVIA.Framework.UI.Forms.Control.BasicCheckBox
    Friend WithEvents TargetSystemComboBox As VALRIVIA.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents TargetSystemLabel As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents FileFolderButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents FileFolderTextBox As VALRIVIA.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents FileFolderLabel As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents DataFileBrowseButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents DataFileTextBox As VALRIVIA.Framework.UI.Forms.Control.BasicTextBox
    Friend WithEvents DataFileLabel As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents AddressGroupBox As VALRIVIA.Framework.UI.Forms.Control.BasicGroupBox
    Friend WithEvents IpAddressNetworkBox As VALRIVIA.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents IpAddressLabel As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents GatewayNetworkBox As VALRIVIA.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents SubnetNetworkBox As VALRIVIA.Framework.UI.Forms.Control.NetworkBox
    Friend WithEvents GatewayLabel As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents SubnetLabel As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents PingButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents FileListGroupBox As VALRIVIA.Framework.UI.Forms.Control.BasicGroupBox
    Friend WithEvents FileListSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents CancelActionButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents UploadButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents PingBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents StatusMessageLabel As System.Windows.Forms.Label
    Friend WithEvents MessageBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents FileAddButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents TargetSystemModelComboBox As VALRIVIA.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents TargetSystemModelLabel As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
End Class

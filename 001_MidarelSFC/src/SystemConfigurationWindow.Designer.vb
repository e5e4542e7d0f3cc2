Partial Class SystemConfigurationWindow
    Inherits Midarel.SFC.BaseWindow

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SystemConfigurationWindow))
        Dim MessageManager3 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting3 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection3 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection3 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare3 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager4 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting4 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection4 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection4 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare4 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager5 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting5 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection5 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection5 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare5 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager6 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting6 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection6 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection6 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare6 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager7 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting7 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection7 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection7 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare7 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager8 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting8 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection8 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection8 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare8 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager9 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting9 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection9 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection9 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare9 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager10 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting10 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection10 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection10 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare10 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager11 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting11 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection11 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection11 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare11 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ノード0")
        Dim MessageManager12 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting12 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection12 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection12 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare12 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager13 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting13 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection13 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection13 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare13 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager14 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting14 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection14 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection14 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare14 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager15 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting15 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection15 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection15 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare15 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim CustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim CustomFormatter2 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
        Dim MessageManager16 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting16 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection16 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection16 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare16 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager17 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting17 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection17 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection17 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare17 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager18 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting18 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection18 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection18 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare18 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager19 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting19 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection19 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection19 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare19 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager20 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting20 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection20 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection20 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare20 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager21 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting21 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection21 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection21 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare21 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager22 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting22 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection22 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection22 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare22 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager23 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting23 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection23 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection23 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare23 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager24 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting24 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection24 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection24 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare24 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager25 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting25 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection25 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection25 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare25 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager26 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting26 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection26 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection26 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare26 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager27 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting27 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection27 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection27 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare27 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Dim MessageManager28 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting28 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection28 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection28 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare28 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileUploadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileDefOutputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileUsbOutputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileAllFileOutputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.FileSaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileNewSaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.FileCloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationLevelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationTreeDisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationFilteringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameMultiCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameInsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameNumberingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationZoneNameSetTenantToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.OperationOutdoorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationOutdoorNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationOutdoorCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationOutdoorMultiCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationOutdoorDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationOutdoorInsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorZoneAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorZoneEditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorZoneDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.OperationIndoorNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorMultiCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorInsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationIndoorClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationDigitalIOEquipmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationDigitalIOEquipmentNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationDigitalIOEquipmentCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationDigitalIOEquipmentMultiCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationDigitalIOEquipmentDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OperationToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.OperationMailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolCentralAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolBACnetSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbUpload = New System.Windows.Forms.ToolStripButton
        Me.tsbOutput = New System.Windows.Forms.ToolStripButton
        Me.UsbOutputToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbLevel = New System.Windows.Forms.ToolStripButton
        Me.TreeDisplayToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tsbMonthlyTenant = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbZoneAdd = New System.Windows.Forms.ToolStripButton
        Me.tsbZoneEdit = New System.Windows.Forms.ToolStripButton
        Me.tsbZoneDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbZoneNameNew = New System.Windows.Forms.ToolStripButton
        Me.tsbZoneNameCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbZoneNameMultiCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbZoneNameDelete = New System.Windows.Forms.ToolStripButton
        Me.tsbZoneNameInsert = New System.Windows.Forms.ToolStripButton
        Me.tsbZoneNameNumbering = New System.Windows.Forms.ToolStripButton
        Me.ZoneNameUpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ZoneNameDownToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ZoneNameSetTenantToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbIndoorNew = New System.Windows.Forms.ToolStripButton
        Me.tsbIndoorCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbIndoorMultiCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbIndoorDelete = New System.Windows.Forms.ToolStripButton
        Me.tsbIndoorInsert = New System.Windows.Forms.ToolStripButton
        Me.IndoorUpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.IndoorDownToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.IndoorClearToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbOutdoorNew = New System.Windows.Forms.ToolStripButton
        Me.tsbOutdoorCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbOutdoorMultiCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbOutdoorDelete = New System.Windows.Forms.ToolStripButton
        Me.tsbOutdoorInsert = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbDigitalIOEquipmentNew = New System.Windows.Forms.ToolStripButton
        Me.tsbDigitalIOEquipmentCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbDigitalIOEquipmentMultiCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbDigitalIOEquipmentDelete = New System.Windows.Forms.ToolStripButton
        Me.tabSetting = New PSC.Framework.UI.Forms.Control.BasicTabControl
        Me.SystemTabPage = New System.Windows.Forms.TabPage
        Me.shtSystem = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ServerTabPage = New System.Windows.Forms.TabPage
        Me.tabServer = New PSC.Framework.UI.Forms.Control.BasicTabControl
        Me.ServerSettingTabPage = New System.Windows.Forms.TabPage
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.shtServerSetting = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.shtIOKitSetting = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.InterfaceAddressTabPage = New System.Windows.Forms.TabPage
        Me.shtInterfaceAddress = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.InterfaceSettingTabPage = New System.Windows.Forms.TabPage
        Me.FlowLayoutPanel3 = New System.Windows.Forms.Panel
        Me.InterfaceSettingSplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.shtInterfaceSettingPulse = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.InterfaceSettingSplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.shtInterfaceSettingDio = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.BuiltInIoChannelSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ServerFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.cmbServer = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.OutdoorTabPage = New System.Windows.Forms.TabPage
        Me.shtOutdoor = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ZoneTabPage = New System.Windows.Forms.TabPage
        Me.shtZoneNameSetting = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.cmbZoneName = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.IndoorTabPage = New System.Windows.Forms.TabPage
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.ZoneTreeView = New Midarel.SFC.UI.Forms.Control.ZoneTreeView
        Me.ZoneContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZoneAppendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoneChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoneToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.ZoneDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.shtIndoor = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.OtherTabPage = New System.Windows.Forms.TabPage
        Me.shtCustom = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.DemandTabPage = New System.Windows.Forms.TabPage
        Me.DemandTabControl = New System.Windows.Forms.TabControl
        Me.DemandIndoorTabPage = New System.Windows.Forms.TabPage
        Me.DemandIndoorSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.DemandIndoorTopPanel = New System.Windows.Forms.Panel
        Me.DemandIndoorModeLabel = New System.Windows.Forms.Label
        Me.DemandIndoorComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.DemandIndoorReleaseActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.DemandIndoorSetupActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.DemandOutdoorTabPage = New System.Windows.Forms.TabPage
        Me.DemandOutdoorSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.DemandOutdoorTopPanel = New System.Windows.Forms.Panel
        Me.DemandOutdoorUnitLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.DemandOutdoorReleaseActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.DemandOutdoorSetupActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.DemandOutdoorHeadLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
        Me.DemandOutdoorComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.ControlCommunicationTabPage = New System.Windows.Forms.TabPage
        Me.ControlCommunicationTabControl = New System.Windows.Forms.TabControl
        Me.ControlLinkTabPage = New System.Windows.Forms.TabPage
        Me.ControlLinkSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlLinkRightPanel = New System.Windows.Forms.Panel
        Me.ControlLinkDeleteButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ControlLinkAddButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ControlObjectTabPage = New System.Windows.Forms.TabPage
        Me.ControlObjectSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlPriorityTabPage = New System.Windows.Forms.TabPage
        Me.ControlPrioritySheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlPartnerTabPage = New System.Windows.Forms.TabPage
        Me.ControlPartnerSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlPartnerRightPanel = New System.Windows.Forms.Panel
        Me.ControlPartnerDeleteButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ControlPartnerAddButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ControlForeignDeviceTabPage = New System.Windows.Forms.TabPage
        Me.ControlForeignDeviceSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlForeignDeviceRightPanel = New System.Windows.Forms.Panel
        Me.ControlForeignDeviceDeleteButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ControlForeignDeviceAddButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ControlIndoorTabPage = New System.Windows.Forms.TabPage
        Me.ControlIndoorTabControl = New PSC.Framework.UI.Forms.Control.BasicTabControl
        Me.ControlDemandTabPage = New System.Windows.Forms.TabPage
        Me.ControlDemandSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlDemandTopPanel = New System.Windows.Forms.Panel
        Me.ControlReleaseActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ControlSetupActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ControlLevelComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.ControlLevelLabel = New System.Windows.Forms.Label
        Me.ControlFireAlarmTabPage = New System.Windows.Forms.TabPage
        Me.ControlFireAlarmSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlFireAlarmTopPanel = New System.Windows.Forms.Panel
        Me.ControlPowerOutageTabPage = New System.Windows.Forms.TabPage
        Me.ControlPowerOutageSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlPowerOutageTopPanel = New System.Windows.Forms.Panel
        Me.ControlSecurityTabPage = New System.Windows.Forms.TabPage
        Me.ControlSecuritySheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlSecurityTopPanel = New System.Windows.Forms.Panel
        Me.ControlPrivatePowerGenerationTabPage = New System.Windows.Forms.TabPage
        Me.ControlPrivatePowerGenerationSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlPrivatePowerGenerationTopPanel = New System.Windows.Forms.Panel
        Me.ControlGeneralTabPage = New System.Windows.Forms.TabPage
        Me.ControlGeneralSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.ControlExternalDeviceTopPanel = New System.Windows.Forms.Panel
        Me.ControlModeTabPage = New System.Windows.Forms.TabPage
        Me.ControlModeSheet = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.DigitalIOEquipmentTabPage = New System.Windows.Forms.TabPage
        Me.shtDigitalIOEquipment = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.SystemModelLabel = New System.Windows.Forms.Label
        Me.OperationTccLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.tabSetting.SuspendLayout()
        Me.SystemTabPage.SuspendLayout()
        CType(Me.shtSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ServerTabPage.SuspendLayout()
        Me.tabServer.SuspendLayout()
        Me.ServerSettingTabPage.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.shtServerSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shtIOKitSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InterfaceAddressTabPage.SuspendLayout()
        CType(Me.shtInterfaceAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InterfaceSettingTabPage.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.InterfaceSettingSplitContainer1.Panel1.SuspendLayout()
        Me.InterfaceSettingSplitContainer1.Panel2.SuspendLayout()
        Me.InterfaceSettingSplitContainer1.SuspendLayout()
        CType(Me.shtInterfaceSettingPulse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InterfaceSettingSplitContainer2.Panel1.SuspendLayout()
        Me.InterfaceSettingSplitContainer2.Panel2.SuspendLayout()
        Me.InterfaceSettingSplitContainer2.SuspendLayout()
        CType(Me.shtInterfaceSettingDio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuiltInIoChannelSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ServerFlowLayoutPanel.SuspendLayout()
        Me.OutdoorTabPage.SuspendLayout()
        CType(Me.shtOutdoor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ZoneTabPage.SuspendLayout()
        CType(Me.shtZoneNameSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.IndoorTabPage.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.ZoneContextMenuStrip.SuspendLayout()
        CType(Me.shtIndoor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OtherTabPage.SuspendLayout()
        CType(Me.shtCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DemandTabPage.SuspendLayout()
        Me.DemandTabControl.SuspendLayout()
        Me.DemandIndoorTabPage.SuspendLayout()
        CType(Me.DemandIndoorSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DemandIndoorTopPanel.SuspendLayout()
        Me.DemandOutdoorTabPage.SuspendLayout()
        CType(Me.DemandOutdoorSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DemandOutdoorTopPanel.SuspendLayout()
        Me.ControlCommunicationTabPage.SuspendLayout()
        Me.ControlCommunicationTabControl.SuspendLayout()
        Me.ControlLinkTabPage.SuspendLayout()
        CType(Me.ControlLinkSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlLinkRightPanel.SuspendLayout()
        Me.ControlObjectTabPage.SuspendLayout()
        CType(Me.ControlObjectSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlPriorityTabPage.SuspendLayout()
        CType(Me.ControlPrioritySheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlPartnerTabPage.SuspendLayout()
        CType(Me.ControlPartnerSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlPartnerRightPanel.SuspendLayout()
        Me.ControlForeignDeviceTabPage.SuspendLayout()
        CType(Me.ControlForeignDeviceSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlForeignDeviceRightPanel.SuspendLayout()
        Me.ControlIndoorTabPage.SuspendLayout()
        Me.ControlIndoorTabControl.SuspendLayout()
        Me.ControlDemandTabPage.SuspendLayout()
        CType(Me.ControlDemandSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlDemandTopPanel.SuspendLayout()
        Me.ControlFireAlarmTabPage.SuspendLayout()
        CType(Me.ControlFireAlarmSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlPowerOutageTabPage.SuspendLayout()
        CType(Me.ControlPowerOutageSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlSecurityTabPage.SuspendLayout()
        CType(Me.ControlSecuritySheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlPrivatePowerGenerationTabPage.SuspendLayout()
        CType(Me.ControlPrivatePowerGenerationSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlGeneralTabPage.SuspendLayout()
        CType(Me.ControlGeneralSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlModeTabPage.SuspendLayout()
        CType(Me.ControlModeSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DigitalIOEquipmentTabPage.SuspendLayout()
        CType(Me.shtDigitalIOEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OperationToolStripMenuItem, Me.ToolToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(864, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileUploadToolStripMenuItem, Me.FileDefOutputToolStripMenuItem, Me.FileUsbOutputToolStripMenuItem, Me.FileAllFileOutputToolStripMenuItem, Me.FileToolStripSeparator1, Me.FileSaveToolStripMenuItem, Me.FileNewSaveToolStripMenuItem, Me.FileToolStripSeparator2, Me.FileCloseToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(36, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'FileUploadToolStripMenuItem
        '
        Me.FileUploadToolStripMenuItem.Image = My.Resources.Resources.UploadFile16
        Me.FileUploadToolStripMenuItem.Name = "FileUploadToolStripMenuItem"
        Me.FileUploadToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileUploadToolStripMenuItem.Text = "アップロード"
        '
        'FileDefOutputToolStripMenuItem
        '
        Me.FileDefOutputToolStripMenuItem.Image = My.Resources.Resources.Download16
        Me.FileDefOutputToolStripMenuItem.Name = "FileDefOutputToolStripMenuItem"
        Me.FileDefOutputToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileDefOutputToolStripMenuItem.Text = "DEFファイル出力"
        '
        'FileUsbOutputToolStripMenuItem
        '
        Me.FileUsbOutputToolStripMenuItem.Image = My.Resources.Resources.UsbDriveDownArrow16
        Me.FileUsbOutputToolStripMenuItem.Name = "FileUsbOutputToolStripMenuItem"
        Me.FileUsbOutputToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileUsbOutputToolStripMenuItem.Text = "usb output"
        Me.FileUsbOutputToolStripMenuItem.Visible = False
        '
        'FileAllFileOutputToolStripMenuItem
        '
        Me.FileAllFileOutputToolStripMenuItem.Name = "FileAllFileOutputToolStripMenuItem"
        Me.FileAllFileOutputToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileAllFileOutputToolStripMenuItem.Text = "all output"
        Me.FileAllFileOutputToolStripMenuItem.Visible = False
        '
        'FileToolStripSeparator1
        '
        Me.FileToolStripSeparator1.Name = "FileToolStripSeparator1"
        Me.FileToolStripSeparator1.Size = New System.Drawing.Size(223, 6)
        '
        'FileSaveToolStripMenuItem
        '
        Me.FileSaveToolStripMenuItem.Image = My.Resources.Resources.Save16
        Me.FileSaveToolStripMenuItem.Name = "FileSaveToolStripMenuItem"
        Me.FileSaveToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileSaveToolStripMenuItem.Text = "設定ファイルを保存"
        '
        'FileNewSaveToolStripMenuItem
        '
        Me.FileNewSaveToolStripMenuItem.Name = "FileNewSaveToolStripMenuItem"
        Me.FileNewSaveToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileNewSaveToolStripMenuItem.Text = "名前をつけて設定ファイルを保存"
        '
        'FileToolStripSeparator2
        '
        Me.FileToolStripSeparator2.Name = "FileToolStripSeparator2"
        Me.FileToolStripSeparator2.Size = New System.Drawing.Size(223, 6)
        '
        'FileCloseToolStripMenuItem
        '
        Me.FileCloseToolStripMenuItem.Image = My.Resources.Resources._Exit
        Me.FileCloseToolStripMenuItem.Name = "FileCloseToolStripMenuItem"
        Me.FileCloseToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileCloseToolStripMenuItem.Text = "閉じる"
        '
        'OperationToolStripMenuItem
        '
        Me.OperationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperationLevelToolStripMenuItem, Me.OperationTreeDisplayToolStripMenuItem, Me.OperationFilteringToolStripMenuItem, Me.OperationZoneNameToolStripMenuItem, Me.OperationToolStripSeparator1, Me.OperationOutdoorToolStripMenuItem, Me.OperationIndoorToolStripMenuItem, Me.OperationDigitalIOEquipmentToolStripMenuItem, Me.OperationToolStripSeparator2, Me.OperationMailToolStripMenuItem, Me.OperationTccLinkToolStripMenuItem})
        Me.OperationToolStripMenuItem.Name = "OperationToolStripMenuItem"
        Me.OperationToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.OperationToolStripMenuItem.Text = "&Operation"
        '
        'OperationLevelToolStripMenuItem
        '
        Me.OperationLevelToolStripMenuItem.Name = "OperationLevelToolStripMenuItem"
        Me.OperationLevelToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationLevelToolStripMenuItem.Text = "階層名称設定"
        '
        'OperationTreeDisplayToolStripMenuItem
        '
        Me.OperationTreeDisplayToolStripMenuItem.Image = My.Resources.Resources.Level
        Me.OperationTreeDisplayToolStripMenuItem.Name = "OperationTreeDisplayToolStripMenuItem"
        Me.OperationTreeDisplayToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationTreeDisplayToolStripMenuItem.Text = "ツリー表示"
        '
        'OperationFilteringToolStripMenuItem
        '
        Me.OperationFilteringToolStripMenuItem.Image = My.Resources.Resources.MonthlyTenant
        Me.OperationFilteringToolStripMenuItem.Name = "OperationFilteringToolStripMenuItem"
        Me.OperationFilteringToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationFilteringToolStripMenuItem.Text = "請求先別空調機振り分け"
        '
        'OperationZoneNameToolStripMenuItem
        '
        Me.OperationZoneNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperationZoneNameNewToolStripMenuItem, Me.OperationZoneNameCopyToolStripMenuItem, Me.OperationZoneNameMultiCopyToolStripMenuItem, Me.OperationZoneNameDeleteToolStripMenuItem, Me.OperationZoneNameInsertToolStripMenuItem, Me.OperationZoneNameNumberingToolStripMenuItem, Me.OperationZoneNameUpToolStripMenuItem, Me.OperationZoneNameDownToolStripMenuItem, Me.OperationZoneNameSetTenantToolStripMenuItem})
        Me.OperationZoneNameToolStripMenuItem.Name = "OperationZoneNameToolStripMenuItem"
        Me.OperationZoneNameToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationZoneNameToolStripMenuItem.Text = "階層"
        '
        'OperationZoneNameNewToolStripMenuItem
        '
        Me.OperationZoneNameNewToolStripMenuItem.Image = My.Resources.Resources.New16
        Me.OperationZoneNameNewToolStripMenuItem.Name = "OperationZoneNameNewToolStripMenuItem"
        Me.OperationZoneNameNewToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameNewToolStripMenuItem.Text = "新規作成"
        '
        'OperationZoneNameCopyToolStripMenuItem
        '
        Me.OperationZoneNameCopyToolStripMenuItem.Image = My.Resources.Resources.Copy16
        Me.OperationZoneNameCopyToolStripMenuItem.Name = "OperationZoneNameCopyToolStripMenuItem"
        Me.OperationZoneNameCopyToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameCopyToolStripMenuItem.Text = "コピー"
        '
        'OperationZoneNameMultiCopyToolStripMenuItem
        '
        Me.OperationZoneNameMultiCopyToolStripMenuItem.Image = My.Resources.Resources.MultiCopy16
        Me.OperationZoneNameMultiCopyToolStripMenuItem.Name = "OperationZoneNameMultiCopyToolStripMenuItem"
        Me.OperationZoneNameMultiCopyToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameMultiCopyToolStripMenuItem.Text = "マルチコピー"
        '
        'OperationZoneNameDeleteToolStripMenuItem
        '
        Me.OperationZoneNameDeleteToolStripMenuItem.Image = My.Resources.Resources.Delete16
        Me.OperationZoneNameDeleteToolStripMenuItem.Name = "OperationZoneNameDeleteToolStripMenuItem"
        Me.OperationZoneNameDeleteToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameDeleteToolStripMenuItem.Text = "削除"
        '
        'OperationZoneNameInsertToolStripMenuItem
        '
        Me.OperationZoneNameInsertToolStripMenuItem.Image = My.Resources.Resources.Edit16
        Me.OperationZoneNameInsertToolStripMenuItem.Name = "OperationZoneNameInsertToolStripMenuItem"
        Me.OperationZoneNameInsertToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameInsertToolStripMenuItem.Text = "挿入"
        '
        'OperationZoneNameNumberingToolStripMenuItem
        '
        Me.OperationZoneNameNumberingToolStripMenuItem.Image = My.Resources.Resources.MonthlyTenant
        Me.OperationZoneNameNumberingToolStripMenuItem.Name = "OperationZoneNameNumberingToolStripMenuItem"
        Me.OperationZoneNameNumberingToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameNumberingToolStripMenuItem.Text = "再発番"
        '
        'OperationZoneNameUpToolStripMenuItem
        '
        Me.OperationZoneNameUpToolStripMenuItem.Image = My.Resources.Resources.MoveUpArrowBlack16
        Me.OperationZoneNameUpToolStripMenuItem.Name = "OperationZoneNameUpToolStripMenuItem"
        Me.OperationZoneNameUpToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameUpToolStripMenuItem.Text = "上へ"
        '
        'OperationZoneNameDownToolStripMenuItem
        '
        Me.OperationZoneNameDownToolStripMenuItem.Image = My.Resources.Resources.MoveDownArrowBlack16
        Me.OperationZoneNameDownToolStripMenuItem.Name = "OperationZoneNameDownToolStripMenuItem"
        Me.OperationZoneNameDownToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameDownToolStripMenuItem.Text = "下へ"
        '
        'OperationZoneNameSetTenantToolStripMenuItem
        '
        Me.OperationZoneNameSetTenantToolStripMenuItem.Image = My.Resources.Resources.RubberStampAdd16
        Me.OperationZoneNameSetTenantToolStripMenuItem.Name = "OperationZoneNameSetTenantToolStripMenuItem"
        Me.OperationZoneNameSetTenantToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationZoneNameSetTenantToolStripMenuItem.Text = "テナント自動設定"
        '
        'OperationToolStripSeparator1
        '
        Me.OperationToolStripSeparator1.Name = "OperationToolStripSeparator1"
        Me.OperationToolStripSeparator1.Size = New System.Drawing.Size(197, 6)
        Me.OperationToolStripSeparator1.Visible = False
        '
        'OperationOutdoorToolStripMenuItem
        '
        Me.OperationOutdoorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperationOutdoorNewToolStripMenuItem, Me.OperationOutdoorCopyToolStripMenuItem, Me.OperationOutdoorMultiCopyToolStripMenuItem, Me.OperationOutdoorDeleteToolStripMenuItem, Me.OperationOutdoorInsertToolStripMenuItem})
        Me.OperationOutdoorToolStripMenuItem.Name = "OperationOutdoorToolStripMenuItem"
        Me.OperationOutdoorToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationOutdoorToolStripMenuItem.Text = "室外機"
        '
        'OperationOutdoorNewToolStripMenuItem
        '
        Me.OperationOutdoorNewToolStripMenuItem.Image = My.Resources.Resources.New16
        Me.OperationOutdoorNewToolStripMenuItem.Name = "OperationOutdoorNewToolStripMenuItem"
        Me.OperationOutdoorNewToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationOutdoorNewToolStripMenuItem.Text = "新規作成"
        '
        'OperationOutdoorCopyToolStripMenuItem
        '
        Me.OperationOutdoorCopyToolStripMenuItem.Image = My.Resources.Resources.Copy16
        Me.OperationOutdoorCopyToolStripMenuItem.Name = "OperationOutdoorCopyToolStripMenuItem"
        Me.OperationOutdoorCopyToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationOutdoorCopyToolStripMenuItem.Text = "コピー"
        '
        'OperationOutdoorMultiCopyToolStripMenuItem
        '
        Me.OperationOutdoorMultiCopyToolStripMenuItem.Image = My.Resources.Resources.MultiCopy16
        Me.OperationOutdoorMultiCopyToolStripMenuItem.Name = "OperationOutdoorMultiCopyToolStripMenuItem"
        Me.OperationOutdoorMultiCopyToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationOutdoorMultiCopyToolStripMenuItem.Text = "マルチコピー"
        '
        'OperationOutdoorDeleteToolStripMenuItem
        '
        Me.OperationOutdoorDeleteToolStripMenuItem.Image = My.Resources.Resources.Delete16
        Me.OperationOutdoorDeleteToolStripMenuItem.Name = "OperationOutdoorDeleteToolStripMenuItem"
        Me.OperationOutdoorDeleteToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationOutdoorDeleteToolStripMenuItem.Text = "削除"
        '
        'OperationOutdoorInsertToolStripMenuItem
        '
        Me.OperationOutdoorInsertToolStripMenuItem.Image = My.Resources.Resources.Edit16
        Me.OperationOutdoorInsertToolStripMenuItem.Name = "OperationOutdoorInsertToolStripMenuItem"
        Me.OperationOutdoorInsertToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationOutdoorInsertToolStripMenuItem.Text = "挿入"
        '
        'OperationIndoorToolStripMenuItem
        '
        Me.OperationIndoorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperationIndoorZoneAddToolStripMenuItem, Me.OperationIndoorZoneEditToolStripMenuItem, Me.OperationIndoorZoneDeleteToolStripMenuItem, Me.ToolStripSeparator8, Me.OperationIndoorNewToolStripMenuItem, Me.OperationIndoorCopyToolStripMenuItem, Me.OperationIndoorMultiCopyToolStripMenuItem, Me.OperationIndoorDeleteToolStripMenuItem, Me.OperationIndoorInsertToolStripMenuItem, Me.OperationIndoorUpToolStripMenuItem, Me.OperationIndoorDownToolStripMenuItem, Me.OperationIndoorClearToolStripMenuItem})
        Me.OperationIndoorToolStripMenuItem.Name = "OperationIndoorToolStripMenuItem"
        Me.OperationIndoorToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationIndoorToolStripMenuItem.Text = "室内機"
        '
        'OperationIndoorZoneAddToolStripMenuItem
        '
        Me.OperationIndoorZoneAddToolStripMenuItem.Image = My.Resources.Resources.ZoneAdd
        Me.OperationIndoorZoneAddToolStripMenuItem.Name = "OperationIndoorZoneAddToolStripMenuItem"
        Me.OperationIndoorZoneAddToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorZoneAddToolStripMenuItem.Text = "階層追加"
        '
        'OperationIndoorZoneEditToolStripMenuItem
        '
        Me.OperationIndoorZoneEditToolStripMenuItem.Image = My.Resources.Resources.ZoneEdit
        Me.OperationIndoorZoneEditToolStripMenuItem.Name = "OperationIndoorZoneEditToolStripMenuItem"
        Me.OperationIndoorZoneEditToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorZoneEditToolStripMenuItem.Text = "階層名称編集"
        '
        'OperationIndoorZoneDeleteToolStripMenuItem
        '
        Me.OperationIndoorZoneDeleteToolStripMenuItem.Image = My.Resources.Resources.ZoneDelete
        Me.OperationIndoorZoneDeleteToolStripMenuItem.Name = "OperationIndoorZoneDeleteToolStripMenuItem"
        Me.OperationIndoorZoneDeleteToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorZoneDeleteToolStripMenuItem.Text = "階層削除"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(155, 6)
        '
        'OperationIndoorNewToolStripMenuItem
        '
        Me.OperationIndoorNewToolStripMenuItem.Image = My.Resources.Resources.New16
        Me.OperationIndoorNewToolStripMenuItem.Name = "OperationIndoorNewToolStripMenuItem"
        Me.OperationIndoorNewToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorNewToolStripMenuItem.Text = "新規作成"
        '
        'OperationIndoorCopyToolStripMenuItem
        '
        Me.OperationIndoorCopyToolStripMenuItem.Image = My.Resources.Resources.Copy16
        Me.OperationIndoorCopyToolStripMenuItem.Name = "OperationIndoorCopyToolStripMenuItem"
        Me.OperationIndoorCopyToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorCopyToolStripMenuItem.Text = "コピー"
        '
        'OperationIndoorMultiCopyToolStripMenuItem
        '
        Me.OperationIndoorMultiCopyToolStripMenuItem.Image = My.Resources.Resources.MultiCopy16
        Me.OperationIndoorMultiCopyToolStripMenuItem.Name = "OperationIndoorMultiCopyToolStripMenuItem"
        Me.OperationIndoorMultiCopyToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorMultiCopyToolStripMenuItem.Text = "マルチコピー"
        '
        'OperationIndoorDeleteToolStripMenuItem
        '
        Me.OperationIndoorDeleteToolStripMenuItem.Image = My.Resources.Resources.Delete16
        Me.OperationIndoorDeleteToolStripMenuItem.Name = "OperationIndoorDeleteToolStripMenuItem"
        Me.OperationIndoorDeleteToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorDeleteToolStripMenuItem.Text = "削除"
        '
        'OperationIndoorInsertToolStripMenuItem
        '
        Me.OperationIndoorInsertToolStripMenuItem.Image = My.Resources.Resources.Edit16
        Me.OperationIndoorInsertToolStripMenuItem.Name = "OperationIndoorInsertToolStripMenuItem"
        Me.OperationIndoorInsertToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorInsertToolStripMenuItem.Text = "挿入"
        '
        'OperationIndoorUpToolStripMenuItem
        '
        Me.OperationIndoorUpToolStripMenuItem.Image = My.Resources.Resources.MoveUpArrowBlack16
        Me.OperationIndoorUpToolStripMenuItem.Name = "OperationIndoorUpToolStripMenuItem"
        Me.OperationIndoorUpToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorUpToolStripMenuItem.Text = "上へ"
        '
        'OperationIndoorDownToolStripMenuItem
        '
        Me.OperationIndoorDownToolStripMenuItem.Image = My.Resources.Resources.MoveDownArrowBlack16
        Me.OperationIndoorDownToolStripMenuItem.Name = "OperationIndoorDownToolStripMenuItem"
        Me.OperationIndoorDownToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorDownToolStripMenuItem.Text = "下へ"
        '
        'OperationIndoorClearToolStripMenuItem
        '
        Me.OperationIndoorClearToolStripMenuItem.Image = My.Resources.Resources.Refresh16
        Me.OperationIndoorClearToolStripMenuItem.Name = "OperationIndoorClearToolStripMenuItem"
        Me.OperationIndoorClearToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.OperationIndoorClearToolStripMenuItem.Text = "空調機番号クリア"
        '
        'OperationDigitalIOEquipmentToolStripMenuItem
        '
        Me.OperationDigitalIOEquipmentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperationDigitalIOEquipmentNewToolStripMenuItem, Me.OperationDigitalIOEquipmentCopyToolStripMenuItem, Me.OperationDigitalIOEquipmentMultiCopyToolStripMenuItem, Me.OperationDigitalIOEquipmentDeleteToolStripMenuItem})
        Me.OperationDigitalIOEquipmentToolStripMenuItem.Name = "OperationDigitalIOEquipmentToolStripMenuItem"
        Me.OperationDigitalIOEquipmentToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationDigitalIOEquipmentToolStripMenuItem.Text = "外部機器"
        '
        'OperationDigitalIOEquipmentNewToolStripMenuItem
        '
        Me.OperationDigitalIOEquipmentNewToolStripMenuItem.Image = My.Resources.Resources.New16
        Me.OperationDigitalIOEquipmentNewToolStripMenuItem.Name = "OperationDigitalIOEquipmentNewToolStripMenuItem"
        Me.OperationDigitalIOEquipmentNewToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationDigitalIOEquipmentNewToolStripMenuItem.Text = "新規作成"
        '
        'OperationDigitalIOEquipmentCopyToolStripMenuItem
        '
        Me.OperationDigitalIOEquipmentCopyToolStripMenuItem.Image = My.Resources.Resources.Copy16
        Me.OperationDigitalIOEquipmentCopyToolStripMenuItem.Name = "OperationDigitalIOEquipmentCopyToolStripMenuItem"
        Me.OperationDigitalIOEquipmentCopyToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationDigitalIOEquipmentCopyToolStripMenuItem.Text = "コピー"
        '
        'OperationDigitalIOEquipmentMultiCopyToolStripMenuItem
        '
        Me.OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.Image = My.Resources.Resources.MultiCopy16
        Me.OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.Name = "OperationDigitalIOEquipmentMultiCopyToolStripMenuItem"
        Me.OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.Text = "マルチコピー"
        '
        'OperationDigitalIOEquipmentDeleteToolStripMenuItem
        '
        Me.OperationDigitalIOEquipmentDeleteToolStripMenuItem.Image = My.Resources.Resources.Delete16
        Me.OperationDigitalIOEquipmentDeleteToolStripMenuItem.Name = "OperationDigitalIOEquipmentDeleteToolStripMenuItem"
        Me.OperationDigitalIOEquipmentDeleteToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.OperationDigitalIOEquipmentDeleteToolStripMenuItem.Text = "削除"
        '
        'OperationToolStripSeparator2
        '
        Me.OperationToolStripSeparator2.Name = "OperationToolStripSeparator2"
        Me.OperationToolStripSeparator2.Size = New System.Drawing.Size(197, 6)
        '
        'OperationMailToolStripMenuItem
        '
        Me.OperationMailToolStripMenuItem.Name = "OperationMailToolStripMenuItem"
        Me.OperationMailToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationMailToolStripMenuItem.Text = "メール設定"
        '
        'ToolToolStripMenuItem
        '
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCentralAddressToolStripMenuItem, Me.ToolBACnetSettingToolStripMenuItem})
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        Me.ToolToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.ToolToolStripMenuItem.Text = "&Tool"
        '
        'ToolCentralAddressToolStripMenuItem
        '
        Me.ToolCentralAddressToolStripMenuItem.CheckOnClick = True
        Me.ToolCentralAddressToolStripMenuItem.Name = "ToolCentralAddressToolStripMenuItem"
        Me.ToolCentralAddressToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ToolCentralAddressToolStripMenuItem.Text = "集中アドレス設定"
        '
        'ToolBACnetSettingToolStripMenuItem
        '
        Me.ToolBACnetSettingToolStripMenuItem.Name = "ToolBACnetSettingToolStripMenuItem"
        Me.ToolBACnetSettingToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ToolBACnetSettingToolStripMenuItem.Text = "bacnet setting"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpVersionToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HelpVersionToolStripMenuItem
        '
        Me.HelpVersionToolStripMenuItem.Name = "HelpVersionToolStripMenuItem"
        Me.HelpVersionToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.HelpVersionToolStripMenuItem.Text = "バージョン情報"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbUpload, Me.tsbOutput, Me.UsbOutputToolStripButton, Me.ToolStripSeparator1, Me.tsbSave, Me.ToolStripSeparator2, Me.tsbLevel, Me.TreeDisplayToolStripButton, Me.tsbMonthlyTenant, Me.ToolStripSeparator3, Me.tsbZoneAdd, Me.tsbZoneEdit, Me.tsbZoneDelete, Me.ToolStripSeparator6, Me.tsbZoneNameNew, Me.tsbZoneNameCopy, Me.tsbZoneNameMultiCopy, Me.tsbZoneNameDelete, Me.tsbZoneNameInsert, Me.tsbZoneNameNumbering, Me.ZoneNameUpToolStripButton, Me.ZoneNameDownToolStripButton, Me.ZoneNameSetTenantToolStripButton, Me.ToolStripSeparator4, Me.tsbIndoorNew, Me.tsbIndoorCopy, Me.tsbIndoorMultiCopy, Me.tsbIndoorDelete, Me.tsbIndoorInsert, Me.IndoorUpToolStripButton, Me.IndoorDownToolStripButton, Me.IndoorClearToolStripButton, Me.ToolStripSeparator5, Me.tsbOutdoorNew, Me.tsbOutdoorCopy, Me.tsbOutdoorMultiCopy, Me.tsbOutdoorDelete, Me.tsbOutdoorInsert, Me.ToolStripSeparator7, Me.tsbDigitalIOEquipmentNew, Me.tsbDigitalIOEquipmentCopy, Me.tsbDigitalIOEquipmentMultiCopy, Me.tsbDigitalIOEquipmentDelete})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(864, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbUpload
        '
        Me.tsbUpload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUpload.Image = My.Resources.Resources.UploadFile16
        Me.tsbUpload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUpload.Name = "tsbUpload"
        Me.tsbUpload.Size = New System.Drawing.Size(23, 22)
        Me.tsbUpload.Text = "アップロード"
        '
        'tsbOutput
        '
        Me.tsbOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutput.Image = My.Resources.Resources.Download16
        Me.tsbOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutput.Name = "tsbOutput"
        Me.tsbOutput.Size = New System.Drawing.Size(23, 22)
        Me.tsbOutput.Text = "DEFファイル出力"
        '
        'UsbOutputToolStripButton
        '
        Me.UsbOutputToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UsbOutputToolStripButton.Image = My.Resources.Resources.UsbDriveDownArrow16
        Me.UsbOutputToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UsbOutputToolStripButton.Name = "UsbOutputToolStripButton"
        Me.UsbOutputToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.UsbOutputToolStripButton.Text = "usb output"
        Me.UsbOutputToolStripButton.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Image = My.Resources.Resources.Save16
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbSave.Text = "設定ファイル保存"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator2.Visible = False
        '
        'tsbLevel
        '
        Me.tsbLevel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLevel.Image = My.Resources.Resources.Level
        Me.tsbLevel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLevel.Name = "tsbLevel"
        Me.tsbLevel.Size = New System.Drawing.Size(23, 22)
        Me.tsbLevel.Text = "階層数・名称設定"
        Me.tsbLevel.Visible = False
        '
        'TreeDisplayToolStripButton
        '
        Me.TreeDisplayToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TreeDisplayToolStripButton.Image = My.Resources.Resources.Level
        Me.TreeDisplayToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TreeDisplayToolStripButton.Name = "TreeDisplayToolStripButton"
        Me.TreeDisplayToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TreeDisplayToolStripButton.Text = "ツリー表示"
        Me.TreeDisplayToolStripButton.Visible = False
        '
        'tsbMonthlyTenant
        '
        Me.tsbMonthlyTenant.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMonthlyTenant.Image = My.Resources.Resources.MonthlyTenant
        Me.tsbMonthlyTenant.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMonthlyTenant.Name = "tsbMonthlyTenant"
        Me.tsbMonthlyTenant.Size = New System.Drawing.Size(23, 22)
        Me.tsbMonthlyTenant.Text = "請求先名称設定"
        Me.tsbMonthlyTenant.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator3.Visible = False
        '
        'tsbZoneAdd
        '
        Me.tsbZoneAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneAdd.Image = My.Resources.Resources.ZoneAdd
        Me.tsbZoneAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneAdd.Name = "tsbZoneAdd"
        Me.tsbZoneAdd.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneAdd.Text = "ゾーン追加"
        Me.tsbZoneAdd.Visible = False
        '
        'tsbZoneEdit
        '
        Me.tsbZoneEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneEdit.Image = My.Resources.Resources.ZoneEdit
        Me.tsbZoneEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneEdit.Name = "tsbZoneEdit"
        Me.tsbZoneEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneEdit.Text = "ゾーン編集"
        Me.tsbZoneEdit.Visible = False
        '
        'tsbZoneDelete
        '
        Me.tsbZoneDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneDelete.Image = My.Resources.Resources.ZoneDelete
        Me.tsbZoneDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneDelete.Name = "tsbZoneDelete"
        Me.tsbZoneDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneDelete.Text = "ゾーン削除"
        Me.tsbZoneDelete.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator6.Visible = False
        '
        'tsbZoneNameNew
        '
        Me.tsbZoneNameNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneNameNew.Image = My.Resources.Resources.New16
        Me.tsbZoneNameNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneNameNew.Name = "tsbZoneNameNew"
        Me.tsbZoneNameNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneNameNew.Text = "階層追加"
        Me.tsbZoneNameNew.Visible = False
        '
        'tsbZoneNameCopy
        '
        Me.tsbZoneNameCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneNameCopy.Image = My.Resources.Resources.Copy16
        Me.tsbZoneNameCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneNameCopy.Name = "tsbZoneNameCopy"
        Me.tsbZoneNameCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneNameCopy.Text = "階層コピー"
        Me.tsbZoneNameCopy.Visible = False
        '
        'tsbZoneNameMultiCopy
        '
        Me.tsbZoneNameMultiCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneNameMultiCopy.Image = My.Resources.Resources.MultiCopy16
        Me.tsbZoneNameMultiCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneNameMultiCopy.Name = "tsbZoneNameMultiCopy"
        Me.tsbZoneNameMultiCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneNameMultiCopy.Text = "階層マルチコピー"
        Me.tsbZoneNameMultiCopy.Visible = False
        '
        'tsbZoneNameDelete
        '
        Me.tsbZoneNameDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneNameDelete.Image = My.Resources.Resources.Delete16
        Me.tsbZoneNameDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneNameDelete.Name = "tsbZoneNameDelete"
        Me.tsbZoneNameDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneNameDelete.Text = "階層削除"
        Me.tsbZoneNameDelete.Visible = False
        '
        'tsbZoneNameInsert
        '
        Me.tsbZoneNameInsert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneNameInsert.Image = My.Resources.Resources.Edit16
        Me.tsbZoneNameInsert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneNameInsert.Name = "tsbZoneNameInsert"
        Me.tsbZoneNameInsert.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneNameInsert.Text = "挿入"
        Me.tsbZoneNameInsert.Visible = False
        '
        'tsbZoneNameNumbering
        '
        Me.tsbZoneNameNumbering.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoneNameNumbering.Image = My.Resources.Resources.MonthlyTenant
        Me.tsbZoneNameNumbering.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoneNameNumbering.Name = "tsbZoneNameNumbering"
        Me.tsbZoneNameNumbering.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoneNameNumbering.Text = "再発番"
        Me.tsbZoneNameNumbering.Visible = False
        '
        'ZoneNameUpToolStripButton
        '
        Me.ZoneNameUpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoneNameUpToolStripButton.Image = My.Resources.Resources.MoveUpArrowBlack16
        Me.ZoneNameUpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoneNameUpToolStripButton.Name = "ZoneNameUpToolStripButton"
        Me.ZoneNameUpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ZoneNameUpToolStripButton.Text = "Up"
        Me.ZoneNameUpToolStripButton.Visible = False
        '
        'ZoneNameDownToolStripButton
        '
        Me.ZoneNameDownToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoneNameDownToolStripButton.Image = My.Resources.Resources.MoveDownArrowBlack16
        Me.ZoneNameDownToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoneNameDownToolStripButton.Name = "ZoneNameDownToolStripButton"
        Me.ZoneNameDownToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ZoneNameDownToolStripButton.Text = "Down"
        Me.ZoneNameDownToolStripButton.Visible = False
        '
        'ZoneNameSetTenantToolStripButton
        '
        Me.ZoneNameSetTenantToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoneNameSetTenantToolStripButton.Image = My.Resources.Resources.RubberStampAdd16
        Me.ZoneNameSetTenantToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoneNameSetTenantToolStripButton.Name = "ZoneNameSetTenantToolStripButton"
        Me.ZoneNameSetTenantToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ZoneNameSetTenantToolStripButton.Text = "SetTenant"
        Me.ZoneNameSetTenantToolStripButton.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator4.Visible = False
        '
        'tsbIndoorNew
        '
        Me.tsbIndoorNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIndoorNew.Image = My.Resources.Resources.New16
        Me.tsbIndoorNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIndoorNew.Name = "tsbIndoorNew"
        Me.tsbIndoorNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbIndoorNew.Text = "室内機追加"
        Me.tsbIndoorNew.Visible = False
        '
        'tsbIndoorCopy
        '
        Me.tsbIndoorCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIndoorCopy.Image = My.Resources.Resources.Copy16
        Me.tsbIndoorCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIndoorCopy.Name = "tsbIndoorCopy"
        Me.tsbIndoorCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbIndoorCopy.Text = "室内機コピー"
        Me.tsbIndoorCopy.Visible = False
        '
        'tsbIndoorMultiCopy
        '
        Me.tsbIndoorMultiCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIndoorMultiCopy.Image = My.Resources.Resources.MultiCopy16
        Me.tsbIndoorMultiCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIndoorMultiCopy.Name = "tsbIndoorMultiCopy"
        Me.tsbIndoorMultiCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbIndoorMultiCopy.Text = "室内機マルチコピー"
        Me.tsbIndoorMultiCopy.Visible = False
        '
        'tsbIndoorDelete
        '
        Me.tsbIndoorDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIndoorDelete.Image = My.Resources.Resources.Delete16
        Me.tsbIndoorDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIndoorDelete.Name = "tsbIndoorDelete"
        Me.tsbIndoorDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbIndoorDelete.Text = "室内機削除"
        Me.tsbIndoorDelete.Visible = False
        '
        'tsbIndoorInsert
        '
        Me.tsbIndoorInsert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIndoorInsert.Image = My.Resources.Resources.Edit16
        Me.tsbIndoorInsert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIndoorInsert.Name = "tsbIndoorInsert"
        Me.tsbIndoorInsert.Size = New System.Drawing.Size(23, 22)
        Me.tsbIndoorInsert.Text = "挿入"
        Me.tsbIndoorInsert.Visible = False
        '
        'IndoorUpToolStripButton
        '
        Me.IndoorUpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IndoorUpToolStripButton.Image = My.Resources.Resources.MoveUpArrowBlack16
        Me.IndoorUpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IndoorUpToolStripButton.Name = "IndoorUpToolStripButton"
        Me.IndoorUpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.IndoorUpToolStripButton.Text = "Up"
        Me.IndoorUpToolStripButton.Visible = False
        '
        'IndoorDownToolStripButton
        '
        Me.IndoorDownToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IndoorDownToolStripButton.Image = My.Resources.Resources.MoveDownArrowBlack16
        Me.IndoorDownToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IndoorDownToolStripButton.Name = "IndoorDownToolStripButton"
        Me.IndoorDownToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.IndoorDownToolStripButton.Text = "Down"
        Me.IndoorDownToolStripButton.Visible = False
        '
        'IndoorClearToolStripButton
        '
        Me.IndoorClearToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IndoorClearToolStripButton.Image = My.Resources.Resources.Refresh16
        Me.IndoorClearToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IndoorClearToolStripButton.Name = "IndoorClearToolStripButton"
        Me.IndoorClearToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.IndoorClearToolStripButton.Text = "Refresh"
        Me.IndoorClearToolStripButton.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator5.Visible = False
        '
        'tsbOutdoorNew
        '
        Me.tsbOutdoorNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutdoorNew.Image = My.Resources.Resources.New16
        Me.tsbOutdoorNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutdoorNew.Name = "tsbOutdoorNew"
        Me.tsbOutdoorNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbOutdoorNew.Text = "室外機追加"
        Me.tsbOutdoorNew.Visible = False
        '
        'tsbOutdoorCopy
        '
        Me.tsbOutdoorCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutdoorCopy.Image = My.Resources.Resources.Copy16
        Me.tsbOutdoorCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutdoorCopy.Name = "tsbOutdoorCopy"
        Me.tsbOutdoorCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbOutdoorCopy.Text = "室外機コピー"
        Me.tsbOutdoorCopy.Visible = False
        '
        'tsbOutdoorMultiCopy
        '
        Me.tsbOutdoorMultiCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutdoorMultiCopy.Image = My.Resources.Resources.MultiCopy16
        Me.tsbOutdoorMultiCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutdoorMultiCopy.Name = "tsbOutdoorMultiCopy"
        Me.tsbOutdoorMultiCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbOutdoorMultiCopy.Text = "室外機マルチコピー"
        Me.tsbOutdoorMultiCopy.Visible = False
        '
        'tsbOutdoorDelete
        '
        Me.tsbOutdoorDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutdoorDelete.Image = My.Resources.Resources.Delete16
        Me.tsbOutdoorDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutdoorDelete.Name = "tsbOutdoorDelete"
        Me.tsbOutdoorDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbOutdoorDelete.Text = "室外機削除"
        Me.tsbOutdoorDelete.Visible = False
        '
        'tsbOutdoorInsert
        '
        Me.tsbOutdoorInsert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutdoorInsert.Image = My.Resources.Resources.Edit16
        Me.tsbOutdoorInsert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutdoorInsert.Name = "tsbOutdoorInsert"
        Me.tsbOutdoorInsert.Size = New System.Drawing.Size(23, 22)
        Me.tsbOutdoorInsert.Text = "挿入"
        Me.tsbOutdoorInsert.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator7.Visible = False
        '
        'tsbDigitalIOEquipmentNew
        '
        Me.tsbDigitalIOEquipmentNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDigitalIOEquipmentNew.Image = My.Resources.Resources.New16
        Me.tsbDigitalIOEquipmentNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDigitalIOEquipmentNew.Name = "tsbDigitalIOEquipmentNew"
        Me.tsbDigitalIOEquipmentNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbDigitalIOEquipmentNew.Text = "デジタル入出力機器追加"
        Me.tsbDigitalIOEquipmentNew.Visible = False
        '
        'tsbDigitalIOEquipmentCopy
        '
        Me.tsbDigitalIOEquipmentCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDigitalIOEquipmentCopy.Image = My.Resources.Resources.Copy16
        Me.tsbDigitalIOEquipmentCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDigitalIOEquipmentCopy.Name = "tsbDigitalIOEquipmentCopy"
        Me.tsbDigitalIOEquipmentCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbDigitalIOEquipmentCopy.Text = "デジタル入出力機器コピー"
        Me.tsbDigitalIOEquipmentCopy.Visible = False
        '
        'tsbDigitalIOEquipmentMultiCopy
        '
        Me.tsbDigitalIOEquipmentMultiCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDigitalIOEquipmentMultiCopy.Image = My.Resources.Resources.MultiCopy16
        Me.tsbDigitalIOEquipmentMultiCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDigitalIOEquipmentMultiCopy.Name = "tsbDigitalIOEquipmentMultiCopy"
        Me.tsbDigitalIOEquipmentMultiCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbDigitalIOEquipmentMultiCopy.Text = "デジタル入出力機器マルチコピー"
        Me.tsbDigitalIOEquipmentMultiCopy.Visible = False
        '
        'tsbDigitalIOEquipmentDelete
        '
        Me.tsbDigitalIOEquipmentDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDigitalIOEquipmentDelete.Image = My.Resources.Resources.Delete16
        Me.tsbDigitalIOEquipmentDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDigitalIOEquipmentDelete.Name = "tsbDigitalIOEquipmentDelete"
        Me.tsbDigitalIOEquipmentDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDigitalIOEquipmentDelete.Text = "デジタル入出力機器削除"
        Me.tsbDigitalIOEquipmentDelete.Visible = False
        '
        'tabSetting
        '
        Me.tabSetting.Controls.Add(Me.SystemTabPage)
        Me.tabSetting.Controls.Add(Me.ServerTabPage)
        Me.tabSetting.Controls.Add(Me.OutdoorTabPage)
        Me.tabSetting.Controls.Add(Me.ZoneTabPage)
        Me.tabSetting.Controls.Add(Me.IndoorTabPage)
        Me.tabSetting.Controls.Add(Me.OtherTabPage)
        Me.tabSetting.Controls.Add(Me.DemandTabPage)
        Me.tabSetting.Controls.Add(Me.ControlCommunicationTabPage)
        Me.tabSetting.Controls.Add(Me.ControlIndoorTabPage)
        Me.tabSetting.Controls.Add(Me.DigitalIOEquipmentTabPage)
        Me.tabSetting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSetting.Location = New System.Drawing.Point(0, 49)
        Me.tabSetting.Name = "tabSetting"
        Me.tabSetting.SelectedIndex = 0
        Me.tabSetting.Size = New System.Drawing.Size(864, 382)
        Me.tabSetting.TabIndex = 2
        '
        'SystemTabPage
        '
        Me.SystemTabPage.Controls.Add(Me.shtSystem)
        Me.SystemTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SystemTabPage.Name = "SystemTabPage"
        Me.SystemTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SystemTabPage.Size = New System.Drawing.Size(856, 356)
        Me.SystemTabPage.TabIndex = 0
        Me.SystemTabPage.Text = "System"
        Me.SystemTabPage.UseVisualStyleBackColor = True
        '
        'shtSystem
        '
        Me.shtSystem.AllowDragDropRange = False
        Me.shtSystem.AllowDropDown = False
        Me.shtSystem.Data = CType(resources.GetObject("shtSystem.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtSystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtSystem.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtSystem.IsRunning = False
        Me.shtSystem.Location = New System.Drawing.Point(3, 3)
        MessageManager3.Resource = Nothing
        Me.shtSystem.MessageManager = MessageManager3
        Me.shtSystem.Name = "shtSystem"
        Me.shtSystem.Reentrant = True
        SheetInputCollection3.Capacity = 0
        SheetSetting3.SheetInputCollection = SheetInputCollection3
        SheetSizeCollection3.Capacity = 0
        SheetSetting3.SheetSizeCollection = SheetSizeCollection3
        Me.shtSystem.SheetSetting = SheetSetting3
        Me.shtSystem.Size = New System.Drawing.Size(850, 350)
        Me.shtSystem.SortEnabled = False
        Me.shtSystem.SortKey = -1
        Me.shtSystem.SortKeyCompare = ColumnCompare3
        Me.shtSystem.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtSystem.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtSystem.TabIndex = 0
        '
        'ServerTabPage
        '
        Me.ServerTabPage.Controls.Add(Me.tabServer)
        Me.ServerTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ServerTabPage.Name = "ServerTabPage"
        Me.ServerTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ServerTabPage.Size = New System.Drawing.Size(856, 356)
        Me.ServerTabPage.TabIndex = 1
        Me.ServerTabPage.Text = "Server / Interface"
        Me.ServerTabPage.UseVisualStyleBackColor = True
        '
        'tabServer
        '
        Me.tabServer.Controls.Add(Me.ServerSettingTabPage)
        Me.tabServer.Controls.Add(Me.InterfaceAddressTabPage)
        Me.tabServer.Controls.Add(Me.InterfaceSettingTabPage)
        Me.tabServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabServer.Location = New System.Drawing.Point(3, 3)
        Me.tabServer.Name = "tabServer"
        Me.tabServer.SelectedIndex = 0
        Me.tabServer.Size = New System.Drawing.Size(850, 350)
        Me.tabServer.TabIndex = 0
        '
        'ServerSettingTabPage
        '
        Me.ServerSettingTabPage.Controls.Add(Me.SplitContainer4)
        Me.ServerSettingTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ServerSettingTabPage.Name = "ServerSettingTabPage"
        Me.ServerSettingTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ServerSettingTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ServerSettingTabPage.TabIndex = 0
        Me.ServerSettingTabPage.Text = "Server Setting"
        Me.ServerSettingTabPage.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.shtServerSetting)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.shtIOKitSetting)
        Me.SplitContainer4.Size = New System.Drawing.Size(836, 318)
        Me.SplitContainer4.SplitterDistance = 168
        Me.SplitContainer4.TabIndex = 2
        '
        'shtServerSetting
        '
        Me.shtServerSetting.AllowDragDropRange = False
        Me.shtServerSetting.AllowDropDown = False
        Me.shtServerSetting.Data = CType(resources.GetObject("shtServerSetting.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtServerSetting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtServerSetting.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtServerSetting.IsRunning = False
        Me.shtServerSetting.Location = New System.Drawing.Point(0, 0)
        MessageManager4.Resource = Nothing
        Me.shtServerSetting.MessageManager = MessageManager4
        Me.shtServerSetting.Name = "shtServerSetting"
        Me.shtServerSetting.Reentrant = True
        SheetInputCollection4.Capacity = 0
        SheetSetting4.SheetInputCollection = SheetInputCollection4
        SheetSizeCollection4.Capacity = 0
        SheetSetting4.SheetSizeCollection = SheetSizeCollection4
        Me.shtServerSetting.SheetSetting = SheetSetting4
        Me.shtServerSetting.Size = New System.Drawing.Size(836, 168)
        Me.shtServerSetting.SortEnabled = False
        Me.shtServerSetting.SortKey = -1
        Me.shtServerSetting.SortKeyCompare = ColumnCompare4
        Me.shtServerSetting.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtServerSetting.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtServerSetting.TabIndex = 2
        '
        'shtIOKitSetting
        '
        Me.shtIOKitSetting.AllowDragDropRange = False
        Me.shtIOKitSetting.AllowDropDown = False
        Me.shtIOKitSetting.Data = CType(resources.GetObject("shtIOKitSetting.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtIOKitSetting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtIOKitSetting.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtIOKitSetting.IsRunning = False
        Me.shtIOKitSetting.Location = New System.Drawing.Point(0, 0)
        MessageManager5.Resource = Nothing
        Me.shtIOKitSetting.MessageManager = MessageManager5
        Me.shtIOKitSetting.Name = "shtIOKitSetting"
        Me.shtIOKitSetting.Reentrant = True
        SheetInputCollection5.Capacity = 0
        SheetSetting5.SheetInputCollection = SheetInputCollection5
        SheetSizeCollection5.Capacity = 0
        SheetSetting5.SheetSizeCollection = SheetSizeCollection5
        Me.shtIOKitSetting.SheetSetting = SheetSetting5
        Me.shtIOKitSetting.Size = New System.Drawing.Size(836, 146)
        Me.shtIOKitSetting.SortEnabled = False
        Me.shtIOKitSetting.SortKey = -1
        Me.shtIOKitSetting.SortKeyCompare = ColumnCompare5
        Me.shtIOKitSetting.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtIOKitSetting.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtIOKitSetting.TabIndex = 3
        '
        'InterfaceAddressTabPage
        '
        Me.InterfaceAddressTabPage.Controls.Add(Me.shtInterfaceAddress)
        Me.InterfaceAddressTabPage.Location = New System.Drawing.Point(4, 22)
        Me.InterfaceAddressTabPage.Name = "InterfaceAddressTabPage"
        Me.InterfaceAddressTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.InterfaceAddressTabPage.Size = New System.Drawing.Size(842, 324)
        Me.InterfaceAddressTabPage.TabIndex = 1
        Me.InterfaceAddressTabPage.Text = "Interface Address"
        Me.InterfaceAddressTabPage.UseVisualStyleBackColor = True
        '
        'shtInterfaceAddress
        '
        Me.shtInterfaceAddress.AllowDragDropRange = False
        Me.shtInterfaceAddress.AllowDropDown = False
        Me.shtInterfaceAddress.Data = CType(resources.GetObject("shtInterfaceAddress.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtInterfaceAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtInterfaceAddress.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtInterfaceAddress.IsRunning = False
        Me.shtInterfaceAddress.Location = New System.Drawing.Point(3, 3)
        MessageManager6.Resource = Nothing
        Me.shtInterfaceAddress.MessageManager = MessageManager6
        Me.shtInterfaceAddress.Name = "shtInterfaceAddress"
        Me.shtInterfaceAddress.Reentrant = True
        SheetInputCollection6.Capacity = 0
        SheetSetting6.SheetInputCollection = SheetInputCollection6
        SheetSizeCollection6.Capacity = 0
        SheetSetting6.SheetSizeCollection = SheetSizeCollection6
        Me.shtInterfaceAddress.SheetSetting = SheetSetting6
        Me.shtInterfaceAddress.Size = New System.Drawing.Size(836, 318)
        Me.shtInterfaceAddress.SortEnabled = False
        Me.shtInterfaceAddress.SortKey = -1
        Me.shtInterfaceAddress.SortKeyCompare = ColumnCompare6
        Me.shtInterfaceAddress.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtInterfaceAddress.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtInterfaceAddress.TabIndex = 0
        '
        'InterfaceSettingTabPage
        '
        Me.InterfaceSettingTabPage.Controls.Add(Me.FlowLayoutPanel3)
        Me.InterfaceSettingTabPage.Controls.Add(Me.ServerFlowLayoutPanel)
        Me.InterfaceSettingTabPage.Location = New System.Drawing.Point(4, 22)
        Me.InterfaceSettingTabPage.Name = "InterfaceSettingTabPage"
        Me.InterfaceSettingTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.InterfaceSettingTabPage.Size = New System.Drawing.Size(842, 324)
        Me.InterfaceSettingTabPage.TabIndex = 2
        Me.InterfaceSettingTabPage.Text = "Interface Setting"
        Me.InterfaceSettingTabPage.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.InterfaceSettingSplitContainer1)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 27)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(836, 294)
        Me.FlowLayoutPanel3.TabIndex = 9
        '
        'InterfaceSettingSplitContainer1
        '
        Me.InterfaceSettingSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InterfaceSettingSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.InterfaceSettingSplitContainer1.Name = "InterfaceSettingSplitContainer1"
        Me.InterfaceSettingSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'InterfaceSettingSplitContainer1.Panel1
        '
        Me.InterfaceSettingSplitContainer1.Panel1.Controls.Add(Me.shtInterfaceSettingPulse)
        '
        'InterfaceSettingSplitContainer1.Panel2
        '
        Me.InterfaceSettingSplitContainer1.Panel2.Controls.Add(Me.InterfaceSettingSplitContainer2)
        Me.InterfaceSettingSplitContainer1.Size = New System.Drawing.Size(836, 294)
        Me.InterfaceSettingSplitContainer1.SplitterDistance = 125
        Me.InterfaceSettingSplitContainer1.TabIndex = 0
        '
        'shtInterfaceSettingPulse
        '
        Me.shtInterfaceSettingPulse.AllowDragDropRange = False
        Me.shtInterfaceSettingPulse.AllowDropDown = False
        Me.shtInterfaceSettingPulse.Data = CType(resources.GetObject("shtInterfaceSettingPulse.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtInterfaceSettingPulse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtInterfaceSettingPulse.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtInterfaceSettingPulse.IsRunning = False
        Me.shtInterfaceSettingPulse.Location = New System.Drawing.Point(0, 0)
        MessageManager7.Resource = Nothing
        Me.shtInterfaceSettingPulse.MessageManager = MessageManager7
        Me.shtInterfaceSettingPulse.Name = "shtInterfaceSettingPulse"
        Me.shtInterfaceSettingPulse.Reentrant = True
        SheetInputCollection7.Capacity = 0
        SheetSetting7.SheetInputCollection = SheetInputCollection7
        SheetSizeCollection7.Capacity = 0
        SheetSetting7.SheetSizeCollection = SheetSizeCollection7
        Me.shtInterfaceSettingPulse.SheetSetting = SheetSetting7
        Me.shtInterfaceSettingPulse.Size = New System.Drawing.Size(836, 125)
        Me.shtInterfaceSettingPulse.SortEnabled = False
        Me.shtInterfaceSettingPulse.SortKey = -1
        Me.shtInterfaceSettingPulse.SortKeyCompare = ColumnCompare7
        Me.shtInterfaceSettingPulse.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtInterfaceSettingPulse.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtInterfaceSettingPulse.TabIndex = 2
        '
        'InterfaceSettingSplitContainer2
        '
        Me.InterfaceSettingSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InterfaceSettingSplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.InterfaceSettingSplitContainer2.Name = "InterfaceSettingSplitContainer2"
        Me.InterfaceSettingSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'InterfaceSettingSplitContainer2.Panel1
        '
        Me.InterfaceSettingSplitContainer2.Panel1.Controls.Add(Me.shtInterfaceSettingDio)
        '
        'InterfaceSettingSplitContainer2.Panel2
        '
        Me.InterfaceSettingSplitContainer2.Panel2.Controls.Add(Me.BuiltInIoChannelSheet)
        Me.InterfaceSettingSplitContainer2.Size = New System.Drawing.Size(836, 165)
        Me.InterfaceSettingSplitContainer2.SplitterDistance = 98
        Me.InterfaceSettingSplitContainer2.TabIndex = 2
        '
        'shtInterfaceSettingDio
        '
        Me.shtInterfaceSettingDio.AllowDragDropRange = False
        Me.shtInterfaceSettingDio.AllowDropDown = False
        Me.shtInterfaceSettingDio.Data = CType(resources.GetObject("shtInterfaceSettingDio.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtInterfaceSettingDio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtInterfaceSettingDio.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtInterfaceSettingDio.IsRunning = False
        Me.shtInterfaceSettingDio.Location = New System.Drawing.Point(0, 0)
        MessageManager8.Resource = Nothing
        Me.shtInterfaceSettingDio.MessageManager = MessageManager8
        Me.shtInterfaceSettingDio.Name = "shtInterfaceSettingDio"
        Me.shtInterfaceSettingDio.Reentrant = True
        SheetInputCollection8.Capacity = 0
        SheetSetting8.SheetInputCollection = SheetInputCollection8
        SheetSizeCollection8.Capacity = 0
        SheetSetting8.SheetSizeCollection = SheetSizeCollection8
        Me.shtInterfaceSettingDio.SheetSetting = SheetSetting8
        Me.shtInterfaceSettingDio.Size = New System.Drawing.Size(836, 98)
        Me.shtInterfaceSettingDio.SortEnabled = False
        Me.shtInterfaceSettingDio.SortKey = -1
        Me.shtInterfaceSettingDio.SortKeyCompare = ColumnCompare8
        Me.shtInterfaceSettingDio.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtInterfaceSettingDio.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtInterfaceSettingDio.TabIndex = 1
        '
        'BuiltInIoChannelSheet
        '
        Me.BuiltInIoChannelSheet.AllowDragDropRange = False
        Me.BuiltInIoChannelSheet.AllowDropDown = False
        Me.BuiltInIoChannelSheet.Data = CType(resources.GetObject("BuiltInIoChannelSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.BuiltInIoChannelSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BuiltInIoChannelSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.BuiltInIoChannelSheet.IsRunning = False
        Me.BuiltInIoChannelSheet.Location = New System.Drawing.Point(0, 0)
        MessageManager9.Resource = Nothing
        Me.BuiltInIoChannelSheet.MessageManager = MessageManager9
        Me.BuiltInIoChannelSheet.Name = "BuiltInIoChannelSheet"
        Me.BuiltInIoChannelSheet.Reentrant = True
        SheetInputCollection9.Capacity = 0
        SheetSetting9.SheetInputCollection = SheetInputCollection9
        SheetSizeCollection9.Capacity = 0
        SheetSetting9.SheetSizeCollection = SheetSizeCollection9
        Me.BuiltInIoChannelSheet.SheetSetting = SheetSetting9
        Me.BuiltInIoChannelSheet.Size = New System.Drawing.Size(836, 63)
        Me.BuiltInIoChannelSheet.SortEnabled = False
        Me.BuiltInIoChannelSheet.SortKey = -1
        Me.BuiltInIoChannelSheet.SortKeyCompare = ColumnCompare9
        Me.BuiltInIoChannelSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.BuiltInIoChannelSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.BuiltInIoChannelSheet.TabIndex = 2
        '
        'ServerFlowLayoutPanel
        '
        Me.ServerFlowLayoutPanel.Controls.Add(Me.cmbServer)
        Me.ServerFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ServerFlowLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.ServerFlowLayoutPanel.Name = "ServerFlowLayoutPanel"
        Me.ServerFlowLayoutPanel.Size = New System.Drawing.Size(836, 24)
        Me.ServerFlowLayoutPanel.TabIndex = 8
        '
        'cmbServer
        '
        Me.cmbServer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbServer.FormattingEnabled = True
        Me.cmbServer.Location = New System.Drawing.Point(0, 0)
        Me.cmbServer.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbServer.Name = "cmbServer"
        Me.cmbServer.Size = New System.Drawing.Size(200, 20)
        Me.cmbServer.TabIndex = 0
        '
        'OutdoorTabPage
        '
        Me.OutdoorTabPage.Controls.Add(Me.shtOutdoor)
        Me.OutdoorTabPage.Location = New System.Drawing.Point(4, 22)
        Me.OutdoorTabPage.Name = "OutdoorTabPage"
        Me.OutdoorTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.OutdoorTabPage.Size = New System.Drawing.Size(856, 356)
        Me.OutdoorTabPage.TabIndex = 2
        Me.OutdoorTabPage.Text = "Outdoor"
        Me.OutdoorTabPage.UseVisualStyleBackColor = True
        '
        'shtOutdoor
        '
        Me.shtOutdoor.AllowDragDropRange = False
        Me.shtOutdoor.AllowDropDown = False
        Me.shtOutdoor.Data = CType(resources.GetObject("shtOutdoor.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtOutdoor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtOutdoor.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtOutdoor.IsRunning = False
        Me.shtOutdoor.Location = New System.Drawing.Point(3, 3)
        MessageManager10.Resource = Nothing
        Me.shtOutdoor.MessageManager = MessageManager10
        Me.shtOutdoor.Name = "shtOutdoor"
        Me.shtOutdoor.Reentrant = True
        SheetInputCollection10.Capacity = 0
        SheetSetting10.SheetInputCollection = SheetInputCollection10
        SheetSizeCollection10.Capacity = 0
        SheetSetting10.SheetSizeCollection = SheetSizeCollection10
        Me.shtOutdoor.SheetSetting = SheetSetting10
        Me.shtOutdoor.Size = New System.Drawing.Size(850, 350)
        Me.shtOutdoor.SortEnabled = False
        Me.shtOutdoor.SortKey = -1
        Me.shtOutdoor.SortKeyCompare = ColumnCompare10
        Me.shtOutdoor.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtOutdoor.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtOutdoor.TabIndex = 0
        '
        'ZoneTabPage
        '
        Me.ZoneTabPage.Controls.Add(Me.shtZoneNameSetting)
        Me.ZoneTabPage.Controls.Add(Me.FlowLayoutPanel2)
        Me.ZoneTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ZoneTabPage.Name = "ZoneTabPage"
        Me.ZoneTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ZoneTabPage.Size = New System.Drawing.Size(856, 356)
        Me.ZoneTabPage.TabIndex = 5
        Me.ZoneTabPage.Text = "Zone"
        Me.ZoneTabPage.UseVisualStyleBackColor = True
        '
        'shtZoneNameSetting
        '
        Me.shtZoneNameSetting.AllowDragDropRange = True
        Me.shtZoneNameSetting.AllowDropDown = False
        Me.shtZoneNameSetting.Data = CType(resources.GetObject("shtZoneNameSetting.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtZoneNameSetting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtZoneNameSetting.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtZoneNameSetting.IsRunning = False
        Me.shtZoneNameSetting.Location = New System.Drawing.Point(3, 28)
        MessageManager11.Resource = Nothing
        Me.shtZoneNameSetting.MessageManager = MessageManager11
        Me.shtZoneNameSetting.Name = "shtZoneNameSetting"
        Me.shtZoneNameSetting.Reentrant = True
        SheetInputCollection11.Capacity = 0
        SheetSetting11.SheetInputCollection = SheetInputCollection11
        SheetSizeCollection11.Capacity = 0
        SheetSetting11.SheetSizeCollection = SheetSizeCollection11
        Me.shtZoneNameSetting.SheetSetting = SheetSetting11
        Me.shtZoneNameSetting.Size = New System.Drawing.Size(850, 325)
        Me.shtZoneNameSetting.SortEnabled = False
        Me.shtZoneNameSetting.SortKey = -1
        Me.shtZoneNameSetting.SortKeyCompare = ColumnCompare11
        Me.shtZoneNameSetting.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtZoneNameSetting.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtZoneNameSetting.TabIndex = 10
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.cmbZoneName)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(850, 25)
        Me.FlowLayoutPanel2.TabIndex = 9
        '
        'cmbZoneName
        '
        Me.cmbZoneName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZoneName.FormattingEnabled = True
        Me.cmbZoneName.ItemHeight = 12
        Me.cmbZoneName.Items.AddRange(New Object() {"フロア", "エリア", "月報用テナント", "テナント"})
        Me.cmbZoneName.Location = New System.Drawing.Point(0, 0)
        Me.cmbZoneName.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbZoneName.Name = "cmbZoneName"
        Me.cmbZoneName.Size = New System.Drawing.Size(200, 20)
        Me.cmbZoneName.TabIndex = 0
        '
        'IndoorTabPage
        '
        Me.IndoorTabPage.Controls.Add(Me.SplitContainer3)
        Me.IndoorTabPage.Location = New System.Drawing.Point(4, 22)
        Me.IndoorTabPage.Name = "IndoorTabPage"
        Me.IndoorTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.IndoorTabPage.Size = New System.Drawing.Size(856, 356)
        Me.IndoorTabPage.TabIndex = 3
        Me.IndoorTabPage.Text = "Indoor"
        Me.IndoorTabPage.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.ZoneTreeView)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.shtIndoor)
        Me.SplitContainer3.Size = New System.Drawing.Size(850, 350)
        Me.SplitContainer3.SplitterDistance = 283
        Me.SplitContainer3.TabIndex = 5
        '
        'ZoneTreeView
        '
        Me.ZoneTreeView.AllowDrop = True
        Me.ZoneTreeView.ContextMenuStrip = Me.ZoneContextMenuStrip
        Me.ZoneTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZoneTreeView.HideSelection = False
        Me.ZoneTreeView.Location = New System.Drawing.Point(0, 0)
        Me.ZoneTreeView.Name = "ZoneTreeView"
        TreeNode1.Name = "ノード0"
        TreeNode1.Text = "ノード0"
        Me.ZoneTreeView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.ZoneTreeView.Size = New System.Drawing.Size(283, 350)
        Me.ZoneTreeView.TabIndex = 2
        '
        'ZoneContextMenuStrip
        '
        Me.ZoneContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoneAppendToolStripMenuItem, Me.ZoneChangeToolStripMenuItem, Me.ZoneToolStripMenuItem, Me.ZoneDeleteToolStripMenuItem})
        Me.ZoneContextMenuStrip.Name = "ContextMenuStrip1"
        Me.ZoneContextMenuStrip.Size = New System.Drawing.Size(164, 76)
        '
        'ZoneAppendToolStripMenuItem
        '
        Me.ZoneAppendToolStripMenuItem.Image = My.Resources.Resources.ZoneAdd
        Me.ZoneAppendToolStripMenuItem.Name = "ZoneAppendToolStripMenuItem"
        Me.ZoneAppendToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ZoneAppendToolStripMenuItem.Text = "子階層の追加(&W)"
        '
        'ZoneChangeToolStripMenuItem
        '
        Me.ZoneChangeToolStripMenuItem.Image = My.Resources.Resources.ZoneEdit
        Me.ZoneChangeToolStripMenuItem.Name = "ZoneChangeToolStripMenuItem"
        Me.ZoneChangeToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ZoneChangeToolStripMenuItem.Text = "名前の変更(&M)"
        '
        'ZoneToolStripMenuItem
        '
        Me.ZoneToolStripMenuItem.Name = "ZoneToolStripMenuItem"
        Me.ZoneToolStripMenuItem.Size = New System.Drawing.Size(160, 6)
        '
        'ZoneDeleteToolStripMenuItem
        '
        Me.ZoneDeleteToolStripMenuItem.Image = My.Resources.Resources.ZoneDelete
        Me.ZoneDeleteToolStripMenuItem.Name = "ZoneDeleteToolStripMenuItem"
        Me.ZoneDeleteToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ZoneDeleteToolStripMenuItem.Text = "削除(&D)"
        '
        'shtIndoor
        '
        Me.shtIndoor.AllowDragDropRange = True
        Me.shtIndoor.AllowDropDown = False
        Me.shtIndoor.Data = CType(resources.GetObject("shtIndoor.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtIndoor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtIndoor.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtIndoor.IsRunning = False
        Me.shtIndoor.Location = New System.Drawing.Point(0, 0)
        MessageManager12.Resource = Nothing
        Me.shtIndoor.MessageManager = MessageManager12
        Me.shtIndoor.Name = "shtIndoor"
        Me.shtIndoor.Reentrant = True
        SheetInputCollection12.Capacity = 0
        SheetSetting12.SheetInputCollection = SheetInputCollection12
        SheetSizeCollection12.Capacity = 0
        SheetSetting12.SheetSizeCollection = SheetSizeCollection12
        Me.shtIndoor.SheetSetting = SheetSetting12
        Me.shtIndoor.Size = New System.Drawing.Size(563, 350)
        Me.shtIndoor.SortEnabled = False
        Me.shtIndoor.SortKey = -1
        Me.shtIndoor.SortKeyCompare = ColumnCompare12
        Me.shtIndoor.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtIndoor.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtIndoor.TabIndex = 4
        '
        'OtherTabPage
        '
        Me.OtherTabPage.Controls.Add(Me.shtCustom)
        Me.OtherTabPage.Location = New System.Drawing.Point(4, 22)
        Me.OtherTabPage.Name = "OtherTabPage"
        Me.OtherTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.OtherTabPage.Size = New System.Drawing.Size(856, 356)
        Me.OtherTabPage.TabIndex = 4
        Me.OtherTabPage.Text = "Other"
        Me.OtherTabPage.UseVisualStyleBackColor = True
        '
        'shtCustom
        '
        Me.shtCustom.AllowDragDropRange = False
        Me.shtCustom.AllowDropDown = False
        Me.shtCustom.Data = CType(resources.GetObject("shtCustom.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtCustom.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtCustom.IsRunning = False
        Me.shtCustom.Location = New System.Drawing.Point(3, 3)
        MessageManager13.Resource = Nothing
        Me.shtCustom.MessageManager = MessageManager13
        Me.shtCustom.Name = "shtCustom"
        Me.shtCustom.Reentrant = True
        SheetInputCollection13.Capacity = 0
        SheetSetting13.SheetInputCollection = SheetInputCollection13
        SheetSizeCollection13.Capacity = 0
        SheetSetting13.SheetSizeCollection = SheetSizeCollection13
        Me.shtCustom.SheetSetting = SheetSetting13
        Me.shtCustom.Size = New System.Drawing.Size(850, 350)
        Me.shtCustom.SortEnabled = False
        Me.shtCustom.SortKey = -1
        Me.shtCustom.SortKeyCompare = ColumnCompare13
        Me.shtCustom.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtCustom.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtCustom.TabIndex = 0
        '
        'DemandTabPage
        '
        Me.DemandTabPage.Controls.Add(Me.DemandTabControl)
        Me.DemandTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DemandTabPage.Name = "DemandTabPage"
        Me.DemandTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DemandTabPage.Size = New System.Drawing.Size(856, 356)
        Me.DemandTabPage.TabIndex = 6
        Me.DemandTabPage.Text = "Demand"
        Me.DemandTabPage.UseVisualStyleBackColor = True
        '
        'DemandTabControl
        '
        Me.DemandTabControl.Controls.Add(Me.DemandIndoorTabPage)
        Me.DemandTabControl.Controls.Add(Me.DemandOutdoorTabPage)
        Me.DemandTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DemandTabControl.Location = New System.Drawing.Point(3, 3)
        Me.DemandTabControl.Name = "DemandTabControl"
        Me.DemandTabControl.SelectedIndex = 0
        Me.DemandTabControl.Size = New System.Drawing.Size(850, 350)
        Me.DemandTabControl.TabIndex = 8
        '
        'DemandIndoorTabPage
        '
        Me.DemandIndoorTabPage.Controls.Add(Me.DemandIndoorSheet)
        Me.DemandIndoorTabPage.Controls.Add(Me.DemandIndoorTopPanel)
        Me.DemandIndoorTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DemandIndoorTabPage.Name = "DemandIndoorTabPage"
        Me.DemandIndoorTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DemandIndoorTabPage.Size = New System.Drawing.Size(842, 324)
        Me.DemandIndoorTabPage.TabIndex = 0
        Me.DemandIndoorTabPage.Text = "室内機"
        Me.DemandIndoorTabPage.UseVisualStyleBackColor = True
        '
        'DemandIndoorSheet
        '
        Me.DemandIndoorSheet.AllowDragDropRange = False
        Me.DemandIndoorSheet.AllowDropDown = False
        Me.DemandIndoorSheet.Data = CType(resources.GetObject("DemandIndoorSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DemandIndoorSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DemandIndoorSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.DemandIndoorSheet.IsRunning = False
        Me.DemandIndoorSheet.Location = New System.Drawing.Point(3, 30)
        MessageManager14.Resource = Nothing
        Me.DemandIndoorSheet.MessageManager = MessageManager14
        Me.DemandIndoorSheet.Name = "DemandIndoorSheet"
        Me.DemandIndoorSheet.Reentrant = True
        SheetInputCollection14.Capacity = 0
        SheetSetting14.SheetInputCollection = SheetInputCollection14
        SheetSizeCollection14.Capacity = 0
        SheetSetting14.SheetSizeCollection = SheetSizeCollection14
        Me.DemandIndoorSheet.SheetSetting = SheetSetting14
        Me.DemandIndoorSheet.Size = New System.Drawing.Size(836, 291)
        Me.DemandIndoorSheet.SortEnabled = False
        Me.DemandIndoorSheet.SortKey = -1
        Me.DemandIndoorSheet.SortKeyCompare = ColumnCompare14
        Me.DemandIndoorSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.DemandIndoorSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.DemandIndoorSheet.TabIndex = 7
        '
        'DemandIndoorTopPanel
        '
        Me.DemandIndoorTopPanel.Controls.Add(Me.DemandIndoorModeLabel)
        Me.DemandIndoorTopPanel.Controls.Add(Me.DemandIndoorComboBox)
        Me.DemandIndoorTopPanel.Controls.Add(Me.DemandIndoorReleaseActionButton)
        Me.DemandIndoorTopPanel.Controls.Add(Me.DemandIndoorSetupActionButton)
        Me.DemandIndoorTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DemandIndoorTopPanel.Location = New System.Drawing.Point(3, 3)
        Me.DemandIndoorTopPanel.Name = "DemandIndoorTopPanel"
        Me.DemandIndoorTopPanel.Size = New System.Drawing.Size(836, 27)
        Me.DemandIndoorTopPanel.TabIndex = 0
        '
        'DemandIndoorModeLabel
        '
        Me.DemandIndoorModeLabel.AutoSize = True
        Me.DemandIndoorModeLabel.Location = New System.Drawing.Point(0, 5)
        Me.DemandIndoorModeLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.DemandIndoorModeLabel.Name = "DemandIndoorModeLabel"
        Me.DemandIndoorModeLabel.Size = New System.Drawing.Size(61, 12)
        Me.DemandIndoorModeLabel.TabIndex = 3
        Me.DemandIndoorModeLabel.Text = "制御 モード"
        '
        'DemandIndoorComboBox
        '
        Me.DemandIndoorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DemandIndoorComboBox.FormattingEnabled = True
        Me.DemandIndoorComboBox.Location = New System.Drawing.Point(130, 1)
        Me.DemandIndoorComboBox.Name = "DemandIndoorComboBox"
        Me.DemandIndoorComboBox.Size = New System.Drawing.Size(450, 20)
        Me.DemandIndoorComboBox.TabIndex = 1
        '
        'DemandIndoorReleaseActionButton
        '
        Me.DemandIndoorReleaseActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DemandIndoorReleaseActionButton.Location = New System.Drawing.Point(761, 0)
        Me.DemandIndoorReleaseActionButton.Name = "DemandIndoorReleaseActionButton"
        Me.DemandIndoorReleaseActionButton.Size = New System.Drawing.Size(75, 23)
        Me.DemandIndoorReleaseActionButton.TabIndex = 2
        Me.DemandIndoorReleaseActionButton.Text = "解除"
        Me.DemandIndoorReleaseActionButton.UseVisualStyleBackColor = True
        '
        'DemandIndoorSetupActionButton
        '
        Me.DemandIndoorSetupActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DemandIndoorSetupActionButton.Location = New System.Drawing.Point(670, 0)
        Me.DemandIndoorSetupActionButton.Name = "DemandIndoorSetupActionButton"
        Me.DemandIndoorSetupActionButton.Size = New System.Drawing.Size(75, 23)
        Me.DemandIndoorSetupActionButton.TabIndex = 1
        Me.DemandIndoorSetupActionButton.Text = "設定"
        Me.DemandIndoorSetupActionButton.UseVisualStyleBackColor = True
        '
        'DemandOutdoorTabPage
        '
        Me.DemandOutdoorTabPage.Controls.Add(Me.DemandOutdoorSheet)
        Me.DemandOutdoorTabPage.Controls.Add(Me.DemandOutdoorTopPanel)
        Me.DemandOutdoorTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DemandOutdoorTabPage.Name = "DemandOutdoorTabPage"
        Me.DemandOutdoorTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DemandOutdoorTabPage.Size = New System.Drawing.Size(842, 324)
        Me.DemandOutdoorTabPage.TabIndex = 1
        Me.DemandOutdoorTabPage.Text = "室外機"
        Me.DemandOutdoorTabPage.UseVisualStyleBackColor = True
        '
        'DemandOutdoorSheet
        '
        Me.DemandOutdoorSheet.AllowDragDropRange = False
        Me.DemandOutdoorSheet.AllowDropDown = False
        Me.DemandOutdoorSheet.Data = CType(resources.GetObject("DemandOutdoorSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DemandOutdoorSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DemandOutdoorSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.DemandOutdoorSheet.IsRunning = False
        Me.DemandOutdoorSheet.Location = New System.Drawing.Point(3, 30)
        MessageManager15.Resource = Nothing
        Me.DemandOutdoorSheet.MessageManager = MessageManager15
        Me.DemandOutdoorSheet.Name = "DemandOutdoorSheet"
        Me.DemandOutdoorSheet.Reentrant = True
        SheetInputCollection15.Capacity = 0
        SheetSetting15.SheetInputCollection = SheetInputCollection15
        SheetSizeCollection15.Capacity = 0
        SheetSetting15.SheetSizeCollection = SheetSizeCollection15
        Me.DemandOutdoorSheet.SheetSetting = SheetSetting15
        Me.DemandOutdoorSheet.Size = New System.Drawing.Size(836, 291)
        Me.DemandOutdoorSheet.SortEnabled = False
        Me.DemandOutdoorSheet.SortKey = -1
        Me.DemandOutdoorSheet.SortKeyCompare = ColumnCompare15
        Me.DemandOutdoorSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.DemandOutdoorSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.DemandOutdoorSheet.TabIndex = 8
        '
        'DemandOutdoorTopPanel
        '
        Me.DemandOutdoorTopPanel.Controls.Add(Me.DemandOutdoorUnitLabel)
        Me.DemandOutdoorTopPanel.Controls.Add(Me.DemandOutdoorReleaseActionButton)
        Me.DemandOutdoorTopPanel.Controls.Add(Me.DemandOutdoorSetupActionButton)
        Me.DemandOutdoorTopPanel.Controls.Add(Me.DemandOutdoorHeadLabel)
        Me.DemandOutdoorTopPanel.Controls.Add(Me.DemandOutdoorComboBox)
        Me.DemandOutdoorTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DemandOutdoorTopPanel.Location = New System.Drawing.Point(3, 3)
        Me.DemandOutdoorTopPanel.Name = "DemandOutdoorTopPanel"
        Me.DemandOutdoorTopPanel.Size = New System.Drawing.Size(836, 27)
        Me.DemandOutdoorTopPanel.TabIndex = 1
        '
        'DemandOutdoorUnitLabel
        '
        Me.DemandOutdoorUnitLabel.AutoSize = True
        CustomFormatter1.FormatPattern = ""
        Me.DemandOutdoorUnitLabel.CustomFormatter = CustomFormatter1
        Me.DemandOutdoorUnitLabel.Location = New System.Drawing.Point(205, 5)
        Me.DemandOutdoorUnitLabel.Name = "DemandOutdoorUnitLabel"
        Me.DemandOutdoorUnitLabel.Size = New System.Drawing.Size(11, 12)
        Me.DemandOutdoorUnitLabel.TabIndex = 5
        Me.DemandOutdoorUnitLabel.Text = "%"
        Me.DemandOutdoorUnitLabel.Value = "%"
        '
        'DemandOutdoorReleaseActionButton
        '
        Me.DemandOutdoorReleaseActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DemandOutdoorReleaseActionButton.Location = New System.Drawing.Point(761, 0)
        Me.DemandOutdoorReleaseActionButton.Name = "DemandOutdoorReleaseActionButton"
        Me.DemandOutdoorReleaseActionButton.Size = New System.Drawing.Size(75, 23)
        Me.DemandOutdoorReleaseActionButton.TabIndex = 2
        Me.DemandOutdoorReleaseActionButton.Text = "解除"
        Me.DemandOutdoorReleaseActionButton.UseVisualStyleBackColor = True
        '
        'DemandOutdoorSetupActionButton
        '
        Me.DemandOutdoorSetupActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DemandOutdoorSetupActionButton.Location = New System.Drawing.Point(670, 0)
        Me.DemandOutdoorSetupActionButton.Name = "DemandOutdoorSetupActionButton"
        Me.DemandOutdoorSetupActionButton.Size = New System.Drawing.Size(75, 23)
        Me.DemandOutdoorSetupActionButton.TabIndex = 1
        Me.DemandOutdoorSetupActionButton.Text = "設定"
        Me.DemandOutdoorSetupActionButton.UseVisualStyleBackColor = True
        '
        'DemandOutdoorHeadLabel
        '
        Me.DemandOutdoorHeadLabel.AutoSize = True
        CustomFormatter2.FormatPattern = ""
        Me.DemandOutdoorHeadLabel.CustomFormatter = CustomFormatter2
        Me.DemandOutdoorHeadLabel.Location = New System.Drawing.Point(0, 5)
        Me.DemandOutdoorHeadLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.DemandOutdoorHeadLabel.Name = "DemandOutdoorHeadLabel"
        Me.DemandOutdoorHeadLabel.Size = New System.Drawing.Size(54, 12)
        Me.DemandOutdoorHeadLabel.TabIndex = 3
        Me.DemandOutdoorHeadLabel.Text = "デマンド率"
        Me.DemandOutdoorHeadLabel.Value = "デマンド率"
        '
        'DemandOutdoorComboBox
        '
        Me.DemandOutdoorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DemandOutdoorComboBox.FormattingEnabled = True
        Me.DemandOutdoorComboBox.Location = New System.Drawing.Point(130, 1)
        Me.DemandOutdoorComboBox.Name = "DemandOutdoorComboBox"
        Me.DemandOutdoorComboBox.Size = New System.Drawing.Size(70, 20)
        Me.DemandOutdoorComboBox.TabIndex = 4
        '
        'ControlCommunicationTabPage
        '
        Me.ControlCommunicationTabPage.Controls.Add(Me.ControlCommunicationTabControl)
        Me.ControlCommunicationTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlCommunicationTabPage.Name = "ControlCommunicationTabPage"
        Me.ControlCommunicationTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlCommunicationTabPage.Size = New System.Drawing.Size(856, 356)
        Me.ControlCommunicationTabPage.TabIndex = 8
        Me.ControlCommunicationTabPage.Text = "ControlCommunication"
        Me.ControlCommunicationTabPage.UseVisualStyleBackColor = True
        '
        'ControlCommunicationTabControl
        '
        Me.ControlCommunicationTabControl.Controls.Add(Me.ControlLinkTabPage)
        Me.ControlCommunicationTabControl.Controls.Add(Me.ControlObjectTabPage)
        Me.ControlCommunicationTabControl.Controls.Add(Me.ControlPriorityTabPage)
        Me.ControlCommunicationTabControl.Controls.Add(Me.ControlPartnerTabPage)
        Me.ControlCommunicationTabControl.Controls.Add(Me.ControlForeignDeviceTabPage)
        Me.ControlCommunicationTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlCommunicationTabControl.Location = New System.Drawing.Point(3, 3)
        Me.ControlCommunicationTabControl.Name = "ControlCommunicationTabControl"
        Me.ControlCommunicationTabControl.SelectedIndex = 0
        Me.ControlCommunicationTabControl.Size = New System.Drawing.Size(850, 350)
        Me.ControlCommunicationTabControl.TabIndex = 0
        '
        'ControlLinkTabPage
        '
        Me.ControlLinkTabPage.Controls.Add(Me.ControlLinkSheet)
        Me.ControlLinkTabPage.Controls.Add(Me.ControlLinkRightPanel)
        Me.ControlLinkTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlLinkTabPage.Name = "ControlLinkTabPage"
        Me.ControlLinkTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlLinkTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlLinkTabPage.TabIndex = 0
        Me.ControlLinkTabPage.Text = "link"
        Me.ControlLinkTabPage.UseVisualStyleBackColor = True
        '
        'ControlLinkSheet
        '
        Me.ControlLinkSheet.AllowDragDropRange = False
        Me.ControlLinkSheet.AllowDropDown = False
        Me.ControlLinkSheet.Data = CType(resources.GetObject("ControlLinkSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlLinkSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlLinkSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlLinkSheet.IsRunning = False
        Me.ControlLinkSheet.Location = New System.Drawing.Point(3, 3)
        MessageManager16.Resource = Nothing
        Me.ControlLinkSheet.MessageManager = MessageManager16
        Me.ControlLinkSheet.Name = "ControlLinkSheet"
        Me.ControlLinkSheet.Reentrant = True
        SheetInputCollection16.Capacity = 0
        SheetSetting16.SheetInputCollection = SheetInputCollection16
        SheetSizeCollection16.Capacity = 0
        SheetSetting16.SheetSizeCollection = SheetSizeCollection16
        Me.ControlLinkSheet.SheetSetting = SheetSetting16
        Me.ControlLinkSheet.Size = New System.Drawing.Size(756, 318)
        Me.ControlLinkSheet.SortEnabled = False
        Me.ControlLinkSheet.SortKey = -1
        Me.ControlLinkSheet.SortKeyCompare = ColumnCompare16
        Me.ControlLinkSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlLinkSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlLinkSheet.TabIndex = 1
        '
        'ControlLinkRightPanel
        '
        Me.ControlLinkRightPanel.Controls.Add(Me.ControlLinkDeleteButton)
        Me.ControlLinkRightPanel.Controls.Add(Me.ControlLinkAddButton)
        Me.ControlLinkRightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ControlLinkRightPanel.Location = New System.Drawing.Point(759, 3)
        Me.ControlLinkRightPanel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.ControlLinkRightPanel.Name = "ControlLinkRightPanel"
        Me.ControlLinkRightPanel.Size = New System.Drawing.Size(80, 318)
        Me.ControlLinkRightPanel.TabIndex = 0
        '
        'ControlLinkDeleteButton
        '
        Me.ControlLinkDeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlLinkDeleteButton.Location = New System.Drawing.Point(5, 37)
        Me.ControlLinkDeleteButton.Name = "ControlLinkDeleteButton"
        Me.ControlLinkDeleteButton.Size = New System.Drawing.Size(75, 23)
        Me.ControlLinkDeleteButton.TabIndex = 4
        Me.ControlLinkDeleteButton.Text = "delete"
        Me.ControlLinkDeleteButton.UseVisualStyleBackColor = True
        '
        'ControlLinkAddButton
        '
        Me.ControlLinkAddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlLinkAddButton.Location = New System.Drawing.Point(5, 0)
        Me.ControlLinkAddButton.Name = "ControlLinkAddButton"
        Me.ControlLinkAddButton.Size = New System.Drawing.Size(75, 23)
        Me.ControlLinkAddButton.TabIndex = 3
        Me.ControlLinkAddButton.Text = "add"
        Me.ControlLinkAddButton.UseVisualStyleBackColor = True
        '
        'ControlObjectTabPage
        '
        Me.ControlObjectTabPage.Controls.Add(Me.ControlObjectSheet)
        Me.ControlObjectTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlObjectTabPage.Name = "ControlObjectTabPage"
        Me.ControlObjectTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlObjectTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlObjectTabPage.TabIndex = 1
        Me.ControlObjectTabPage.Text = "object"
        Me.ControlObjectTabPage.UseVisualStyleBackColor = True
        '
        'ControlObjectSheet
        '
        Me.ControlObjectSheet.AllowDragDropRange = False
        Me.ControlObjectSheet.AllowDropDown = False
        Me.ControlObjectSheet.Data = CType(resources.GetObject("ControlObjectSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlObjectSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlObjectSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlObjectSheet.IsRunning = False
        Me.ControlObjectSheet.Location = New System.Drawing.Point(3, 3)
        MessageManager17.Resource = Nothing
        Me.ControlObjectSheet.MessageManager = MessageManager17
        Me.ControlObjectSheet.Name = "ControlObjectSheet"
        Me.ControlObjectSheet.Reentrant = True
        SheetInputCollection17.Capacity = 0
        SheetSetting17.SheetInputCollection = SheetInputCollection17
        SheetSizeCollection17.Capacity = 0
        SheetSetting17.SheetSizeCollection = SheetSizeCollection17
        Me.ControlObjectSheet.SheetSetting = SheetSetting17
        Me.ControlObjectSheet.Size = New System.Drawing.Size(836, 318)
        Me.ControlObjectSheet.SortEnabled = False
        Me.ControlObjectSheet.SortKey = -1
        Me.ControlObjectSheet.SortKeyCompare = ColumnCompare17
        Me.ControlObjectSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlObjectSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlObjectSheet.TabIndex = 2
        '
        'ControlPriorityTabPage
        '
        Me.ControlPriorityTabPage.Controls.Add(Me.ControlPrioritySheet)
        Me.ControlPriorityTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlPriorityTabPage.Name = "ControlPriorityTabPage"
        Me.ControlPriorityTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlPriorityTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlPriorityTabPage.TabIndex = 2
        Me.ControlPriorityTabPage.Text = "priority"
        Me.ControlPriorityTabPage.UseVisualStyleBackColor = True
        '
        'ControlPrioritySheet
        '
        Me.ControlPrioritySheet.AllowDragDropRange = False
        Me.ControlPrioritySheet.AllowDropDown = False
        Me.ControlPrioritySheet.Data = CType(resources.GetObject("ControlPrioritySheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlPrioritySheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlPrioritySheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlPrioritySheet.IsRunning = False
        Me.ControlPrioritySheet.Location = New System.Drawing.Point(3, 3)
        MessageManager18.Resource = Nothing
        Me.ControlPrioritySheet.MessageManager = MessageManager18
        Me.ControlPrioritySheet.Name = "ControlPrioritySheet"
        Me.ControlPrioritySheet.Reentrant = True
        SheetInputCollection18.Capacity = 0
        SheetSetting18.SheetInputCollection = SheetInputCollection18
        SheetSizeCollection18.Capacity = 0
        SheetSetting18.SheetSizeCollection = SheetSizeCollection18
        Me.ControlPrioritySheet.SheetSetting = SheetSetting18
        Me.ControlPrioritySheet.Size = New System.Drawing.Size(836, 318)
        Me.ControlPrioritySheet.SortEnabled = False
        Me.ControlPrioritySheet.SortKey = -1
        Me.ControlPrioritySheet.SortKeyCompare = ColumnCompare18
        Me.ControlPrioritySheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlPrioritySheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlPrioritySheet.TabIndex = 3
        '
        'ControlPartnerTabPage
        '
        Me.ControlPartnerTabPage.Controls.Add(Me.ControlPartnerSheet)
        Me.ControlPartnerTabPage.Controls.Add(Me.ControlPartnerRightPanel)
        Me.ControlPartnerTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlPartnerTabPage.Name = "ControlPartnerTabPage"
        Me.ControlPartnerTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlPartnerTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlPartnerTabPage.TabIndex = 3
        Me.ControlPartnerTabPage.Text = "partner"
        Me.ControlPartnerTabPage.UseVisualStyleBackColor = True
        '
        'ControlPartnerSheet
        '
        Me.ControlPartnerSheet.AllowDragDropRange = False
        Me.ControlPartnerSheet.AllowDropDown = False
        Me.ControlPartnerSheet.Data = CType(resources.GetObject("ControlPartnerSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlPartnerSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlPartnerSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlPartnerSheet.IsRunning = False
        Me.ControlPartnerSheet.Location = New System.Drawing.Point(3, 3)
        MessageManager19.Resource = Nothing
        Me.ControlPartnerSheet.MessageManager = MessageManager19
        Me.ControlPartnerSheet.Name = "ControlPartnerSheet"
        Me.ControlPartnerSheet.Reentrant = True
        SheetInputCollection19.Capacity = 0
        SheetSetting19.SheetInputCollection = SheetInputCollection19
        SheetSizeCollection19.Capacity = 0
        SheetSetting19.SheetSizeCollection = SheetSizeCollection19
        Me.ControlPartnerSheet.SheetSetting = SheetSetting19
        Me.ControlPartnerSheet.Size = New System.Drawing.Size(756, 318)
        Me.ControlPartnerSheet.SortEnabled = False
        Me.ControlPartnerSheet.SortKey = -1
        Me.ControlPartnerSheet.SortKeyCompare = ColumnCompare19
        Me.ControlPartnerSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlPartnerSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlPartnerSheet.TabIndex = 2
        '
        'ControlPartnerRightPanel
        '
        Me.ControlPartnerRightPanel.Controls.Add(Me.ControlPartnerDeleteButton)
        Me.ControlPartnerRightPanel.Controls.Add(Me.ControlPartnerAddButton)
        Me.ControlPartnerRightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ControlPartnerRightPanel.Location = New System.Drawing.Point(759, 3)
        Me.ControlPartnerRightPanel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.ControlPartnerRightPanel.Name = "ControlPartnerRightPanel"
        Me.ControlPartnerRightPanel.Size = New System.Drawing.Size(80, 318)
        Me.ControlPartnerRightPanel.TabIndex = 1
        '
        'ControlPartnerDeleteButton
        '
        Me.ControlPartnerDeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlPartnerDeleteButton.Location = New System.Drawing.Point(5, 37)
        Me.ControlPartnerDeleteButton.Name = "ControlPartnerDeleteButton"
        Me.ControlPartnerDeleteButton.Size = New System.Drawing.Size(75, 23)
        Me.ControlPartnerDeleteButton.TabIndex = 4
        Me.ControlPartnerDeleteButton.Text = "delete"
        Me.ControlPartnerDeleteButton.UseVisualStyleBackColor = True
        '
        'ControlPartnerAddButton
        '
        Me.ControlPartnerAddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlPartnerAddButton.Location = New System.Drawing.Point(5, 0)
        Me.ControlPartnerAddButton.Name = "ControlPartnerAddButton"
        Me.ControlPartnerAddButton.Size = New System.Drawing.Size(75, 23)
        Me.ControlPartnerAddButton.TabIndex = 3
        Me.ControlPartnerAddButton.Text = "add"
        Me.ControlPartnerAddButton.UseVisualStyleBackColor = True
        '
        'ControlForeignDeviceTabPage
        '
        Me.ControlForeignDeviceTabPage.Controls.Add(Me.ControlForeignDeviceSheet)
        Me.ControlForeignDeviceTabPage.Controls.Add(Me.ControlForeignDeviceRightPanel)
        Me.ControlForeignDeviceTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlForeignDeviceTabPage.Name = "ControlForeignDeviceTabPage"
        Me.ControlForeignDeviceTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlForeignDeviceTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlForeignDeviceTabPage.TabIndex = 4
        Me.ControlForeignDeviceTabPage.Text = "foreign device"
        Me.ControlForeignDeviceTabPage.UseVisualStyleBackColor = True
        '
        'ControlForeignDeviceSheet
        '
        Me.ControlForeignDeviceSheet.AllowDragDropRange = False
        Me.ControlForeignDeviceSheet.AllowDropDown = False
        Me.ControlForeignDeviceSheet.Data = CType(resources.GetObject("ControlForeignDeviceSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlForeignDeviceSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlForeignDeviceSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlForeignDeviceSheet.IsRunning = False
        Me.ControlForeignDeviceSheet.Location = New System.Drawing.Point(3, 3)
        MessageManager20.Resource = Nothing
        Me.ControlForeignDeviceSheet.MessageManager = MessageManager20
        Me.ControlForeignDeviceSheet.Name = "ControlForeignDeviceSheet"
        Me.ControlForeignDeviceSheet.Reentrant = True
        SheetInputCollection20.Capacity = 0
        SheetSetting20.SheetInputCollection = SheetInputCollection20
        SheetSizeCollection20.Capacity = 0
        SheetSetting20.SheetSizeCollection = SheetSizeCollection20
        Me.ControlForeignDeviceSheet.SheetSetting = SheetSetting20
        Me.ControlForeignDeviceSheet.Size = New System.Drawing.Size(756, 318)
        Me.ControlForeignDeviceSheet.SortEnabled = False
        Me.ControlForeignDeviceSheet.SortKey = -1
        Me.ControlForeignDeviceSheet.SortKeyCompare = ColumnCompare20
        Me.ControlForeignDeviceSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlForeignDeviceSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlForeignDeviceSheet.TabIndex = 3
        '
        'ControlForeignDeviceRightPanel
        '
        Me.ControlForeignDeviceRightPanel.Controls.Add(Me.ControlForeignDeviceDeleteButton)
        Me.ControlForeignDeviceRightPanel.Controls.Add(Me.ControlForeignDeviceAddButton)
        Me.ControlForeignDeviceRightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ControlForeignDeviceRightPanel.Location = New System.Drawing.Point(759, 3)
        Me.ControlForeignDeviceRightPanel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.ControlForeignDeviceRightPanel.Name = "ControlForeignDeviceRightPanel"
        Me.ControlForeignDeviceRightPanel.Size = New System.Drawing.Size(80, 318)
        Me.ControlForeignDeviceRightPanel.TabIndex = 2
        '
        'ControlForeignDeviceDeleteButton
        '
        Me.ControlForeignDeviceDeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlForeignDeviceDeleteButton.Location = New System.Drawing.Point(5, 37)
        Me.ControlForeignDeviceDeleteButton.Name = "ControlForeignDeviceDeleteButton"
        Me.ControlForeignDeviceDeleteButton.Size = New System.Drawing.Size(75, 23)
        Me.ControlForeignDeviceDeleteButton.TabIndex = 4
        Me.ControlForeignDeviceDeleteButton.Text = "delete"
        Me.ControlForeignDeviceDeleteButton.UseVisualStyleBackColor = True
        '
        'ControlForeignDeviceAddButton
        '
        Me.ControlForeignDeviceAddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlForeignDeviceAddButton.Location = New System.Drawing.Point(5, 0)
        Me.ControlForeignDeviceAddButton.Name = "ControlForeignDeviceAddButton"
        Me.ControlForeignDeviceAddButton.Size = New System.Drawing.Size(75, 23)
        Me.ControlForeignDeviceAddButton.TabIndex = 3
        Me.ControlForeignDeviceAddButton.Text = "add"
        Me.ControlForeignDeviceAddButton.UseVisualStyleBackColor = True
        '
        'ControlIndoorTabPage
        '
        Me.ControlIndoorTabPage.Controls.Add(Me.ControlIndoorTabControl)
        Me.ControlIndoorTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlIndoorTabPage.Name = "ControlIndoorTabPage"
        Me.ControlIndoorTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlIndoorTabPage.Size = New System.Drawing.Size(856, 356)
        Me.ControlIndoorTabPage.TabIndex = 7
        Me.ControlIndoorTabPage.Text = "ControlIndoor"
        Me.ControlIndoorTabPage.UseVisualStyleBackColor = True
        '
        'ControlIndoorTabControl
        '
        Me.ControlIndoorTabControl.Controls.Add(Me.ControlDemandTabPage)
        Me.ControlIndoorTabControl.Controls.Add(Me.ControlFireAlarmTabPage)
        Me.ControlIndoorTabControl.Controls.Add(Me.ControlPowerOutageTabPage)
        Me.ControlIndoorTabControl.Controls.Add(Me.ControlSecurityTabPage)
        Me.ControlIndoorTabControl.Controls.Add(Me.ControlPrivatePowerGenerationTabPage)
        Me.ControlIndoorTabControl.Controls.Add(Me.ControlGeneralTabPage)
        Me.ControlIndoorTabControl.Controls.Add(Me.ControlModeTabPage)
        Me.ControlIndoorTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlIndoorTabControl.Location = New System.Drawing.Point(3, 3)
        Me.ControlIndoorTabControl.Name = "ControlIndoorTabControl"
        Me.ControlIndoorTabControl.SelectedIndex = 0
        Me.ControlIndoorTabControl.Size = New System.Drawing.Size(850, 350)
        Me.ControlIndoorTabControl.TabIndex = 0
        '
        'ControlDemandTabPage
        '
        Me.ControlDemandTabPage.Controls.Add(Me.ControlDemandSheet)
        Me.ControlDemandTabPage.Controls.Add(Me.ControlDemandTopPanel)
        Me.ControlDemandTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlDemandTabPage.Name = "ControlDemandTabPage"
        Me.ControlDemandTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlDemandTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlDemandTabPage.TabIndex = 0
        Me.ControlDemandTabPage.Text = "demand"
        Me.ControlDemandTabPage.UseVisualStyleBackColor = True
        '
        'ControlDemandSheet
        '
        Me.ControlDemandSheet.AllowDragDropRange = False
        Me.ControlDemandSheet.AllowDropDown = False
        Me.ControlDemandSheet.Data = CType(resources.GetObject("ControlDemandSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlDemandSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlDemandSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlDemandSheet.IsRunning = False
        Me.ControlDemandSheet.Location = New System.Drawing.Point(3, 30)
        MessageManager21.Resource = Nothing
        Me.ControlDemandSheet.MessageManager = MessageManager21
        Me.ControlDemandSheet.Name = "ControlDemandSheet"
        Me.ControlDemandSheet.Reentrant = True
        SheetInputCollection21.Capacity = 0
        SheetSetting21.SheetInputCollection = SheetInputCollection21
        SheetSizeCollection21.Capacity = 0
        SheetSetting21.SheetSizeCollection = SheetSizeCollection21
        Me.ControlDemandSheet.SheetSetting = SheetSetting21
        Me.ControlDemandSheet.Size = New System.Drawing.Size(836, 291)
        Me.ControlDemandSheet.SortEnabled = False
        Me.ControlDemandSheet.SortKey = -1
        Me.ControlDemandSheet.SortKeyCompare = ColumnCompare21
        Me.ControlDemandSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlDemandSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlDemandSheet.TabIndex = 8
        '
        'ControlDemandTopPanel
        '
        Me.ControlDemandTopPanel.Controls.Add(Me.ControlReleaseActionButton)
        Me.ControlDemandTopPanel.Controls.Add(Me.ControlSetupActionButton)
        Me.ControlDemandTopPanel.Controls.Add(Me.ControlLevelComboBox)
        Me.ControlDemandTopPanel.Controls.Add(Me.ControlLevelLabel)
        Me.ControlDemandTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ControlDemandTopPanel.Location = New System.Drawing.Point(3, 3)
        Me.ControlDemandTopPanel.Name = "ControlDemandTopPanel"
        Me.ControlDemandTopPanel.Size = New System.Drawing.Size(836, 27)
        Me.ControlDemandTopPanel.TabIndex = 0
        '
        'ControlReleaseActionButton
        '
        Me.ControlReleaseActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlReleaseActionButton.Location = New System.Drawing.Point(761, 0)
        Me.ControlReleaseActionButton.Name = "ControlReleaseActionButton"
        Me.ControlReleaseActionButton.Size = New System.Drawing.Size(75, 23)
        Me.ControlReleaseActionButton.TabIndex = 3
        Me.ControlReleaseActionButton.Text = "解除"
        Me.ControlReleaseActionButton.UseVisualStyleBackColor = True
        '
        'ControlSetupActionButton
        '
        Me.ControlSetupActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlSetupActionButton.Location = New System.Drawing.Point(670, 0)
        Me.ControlSetupActionButton.Name = "ControlSetupActionButton"
        Me.ControlSetupActionButton.Size = New System.Drawing.Size(75, 23)
        Me.ControlSetupActionButton.TabIndex = 2
        Me.ControlSetupActionButton.Text = "設定"
        Me.ControlSetupActionButton.UseVisualStyleBackColor = True
        '
        'ControlLevelComboBox
        '
        Me.ControlLevelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ControlLevelComboBox.FormattingEnabled = True
        Me.ControlLevelComboBox.Location = New System.Drawing.Point(63, 1)
        Me.ControlLevelComboBox.Name = "ControlLevelComboBox"
        Me.ControlLevelComboBox.Size = New System.Drawing.Size(85, 20)
        Me.ControlLevelComboBox.TabIndex = 1
        '
        'ControlLevelLabel
        '
        Me.ControlLevelLabel.AutoSize = True
        Me.ControlLevelLabel.Location = New System.Drawing.Point(0, 4)
        Me.ControlLevelLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ControlLevelLabel.Name = "ControlLevelLabel"
        Me.ControlLevelLabel.Size = New System.Drawing.Size(29, 12)
        Me.ControlLevelLabel.TabIndex = 0
        Me.ControlLevelLabel.Text = "level"
        '
        'ControlFireAlarmTabPage
        '
        Me.ControlFireAlarmTabPage.Controls.Add(Me.ControlFireAlarmSheet)
        Me.ControlFireAlarmTabPage.Controls.Add(Me.ControlFireAlarmTopPanel)
        Me.ControlFireAlarmTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlFireAlarmTabPage.Name = "ControlFireAlarmTabPage"
        Me.ControlFireAlarmTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlFireAlarmTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlFireAlarmTabPage.TabIndex = 1
        Me.ControlFireAlarmTabPage.Text = "fireAlarm"
        Me.ControlFireAlarmTabPage.UseVisualStyleBackColor = True
        '
        'ControlFireAlarmSheet
        '
        Me.ControlFireAlarmSheet.AllowDragDropRange = False
        Me.ControlFireAlarmSheet.AllowDropDown = False
        Me.ControlFireAlarmSheet.Data = CType(resources.GetObject("ControlFireAlarmSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlFireAlarmSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlFireAlarmSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlFireAlarmSheet.IsRunning = False
        Me.ControlFireAlarmSheet.Location = New System.Drawing.Point(3, 30)
        MessageManager22.Resource = Nothing
        Me.ControlFireAlarmSheet.MessageManager = MessageManager22
        Me.ControlFireAlarmSheet.Name = "ControlFireAlarmSheet"
        Me.ControlFireAlarmSheet.Reentrant = True
        SheetInputCollection22.Capacity = 0
        SheetSetting22.SheetInputCollection = SheetInputCollection22
        SheetSizeCollection22.Capacity = 0
        SheetSetting22.SheetSizeCollection = SheetSizeCollection22
        Me.ControlFireAlarmSheet.SheetSetting = SheetSetting22
        Me.ControlFireAlarmSheet.Size = New System.Drawing.Size(836, 291)
        Me.ControlFireAlarmSheet.SortEnabled = False
        Me.ControlFireAlarmSheet.SortKey = -1
        Me.ControlFireAlarmSheet.SortKeyCompare = ColumnCompare22
        Me.ControlFireAlarmSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlFireAlarmSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlFireAlarmSheet.TabIndex = 9
        '
        'ControlFireAlarmTopPanel
        '
        Me.ControlFireAlarmTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ControlFireAlarmTopPanel.Location = New System.Drawing.Point(3, 3)
        Me.ControlFireAlarmTopPanel.Name = "ControlFireAlarmTopPanel"
        Me.ControlFireAlarmTopPanel.Size = New System.Drawing.Size(836, 27)
        Me.ControlFireAlarmTopPanel.TabIndex = 1
        '
        'ControlPowerOutageTabPage
        '
        Me.ControlPowerOutageTabPage.Controls.Add(Me.ControlPowerOutageSheet)
        Me.ControlPowerOutageTabPage.Controls.Add(Me.ControlPowerOutageTopPanel)
        Me.ControlPowerOutageTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlPowerOutageTabPage.Name = "ControlPowerOutageTabPage"
        Me.ControlPowerOutageTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlPowerOutageTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlPowerOutageTabPage.TabIndex = 2
        Me.ControlPowerOutageTabPage.Text = "powerOutage"
        Me.ControlPowerOutageTabPage.UseVisualStyleBackColor = True
        '
        'ControlPowerOutageSheet
        '
        Me.ControlPowerOutageSheet.AllowDragDropRange = False
        Me.ControlPowerOutageSheet.AllowDropDown = False
        Me.ControlPowerOutageSheet.Data = CType(resources.GetObject("ControlPowerOutageSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlPowerOutageSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlPowerOutageSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlPowerOutageSheet.IsRunning = False
        Me.ControlPowerOutageSheet.Location = New System.Drawing.Point(3, 30)
        MessageManager23.Resource = Nothing
        Me.ControlPowerOutageSheet.MessageManager = MessageManager23
        Me.ControlPowerOutageSheet.Name = "ControlPowerOutageSheet"
        Me.ControlPowerOutageSheet.Reentrant = True
        SheetInputCollection23.Capacity = 0
        SheetSetting23.SheetInputCollection = SheetInputCollection23
        SheetSizeCollection23.Capacity = 0
        SheetSetting23.SheetSizeCollection = SheetSizeCollection23
        Me.ControlPowerOutageSheet.SheetSetting = SheetSetting23
        Me.ControlPowerOutageSheet.Size = New System.Drawing.Size(836, 291)
        Me.ControlPowerOutageSheet.SortEnabled = False
        Me.ControlPowerOutageSheet.SortKey = -1
        Me.ControlPowerOutageSheet.SortKeyCompare = ColumnCompare23
        Me.ControlPowerOutageSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlPowerOutageSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlPowerOutageSheet.TabIndex = 10
        '
        'ControlPowerOutageTopPanel
        '
        Me.ControlPowerOutageTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ControlPowerOutageTopPanel.Location = New System.Drawing.Point(3, 3)
        Me.ControlPowerOutageTopPanel.Name = "ControlPowerOutageTopPanel"
        Me.ControlPowerOutageTopPanel.Size = New System.Drawing.Size(836, 27)
        Me.ControlPowerOutageTopPanel.TabIndex = 2
        '
        'ControlSecurityTabPage
        '
        Me.ControlSecurityTabPage.Controls.Add(Me.ControlSecuritySheet)
        Me.ControlSecurityTabPage.Controls.Add(Me.ControlSecurityTopPanel)
        Me.ControlSecurityTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlSecurityTabPage.Name = "ControlSecurityTabPage"
        Me.ControlSecurityTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlSecurityTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlSecurityTabPage.TabIndex = 4
        Me.ControlSecurityTabPage.Text = "security"
        Me.ControlSecurityTabPage.UseVisualStyleBackColor = True
        '
        'ControlSecuritySheet
        '
        Me.ControlSecuritySheet.AllowDragDropRange = False
        Me.ControlSecuritySheet.AllowDropDown = False
        Me.ControlSecuritySheet.Data = CType(resources.GetObject("ControlSecuritySheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlSecuritySheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlSecuritySheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlSecuritySheet.IsRunning = False
        Me.ControlSecuritySheet.Location = New System.Drawing.Point(3, 30)
        MessageManager24.Resource = Nothing
        Me.ControlSecuritySheet.MessageManager = MessageManager24
        Me.ControlSecuritySheet.Name = "ControlSecuritySheet"
        Me.ControlSecuritySheet.Reentrant = True
        SheetInputCollection24.Capacity = 0
        SheetSetting24.SheetInputCollection = SheetInputCollection24
        SheetSizeCollection24.Capacity = 0
        SheetSetting24.SheetSizeCollection = SheetSizeCollection24
        Me.ControlSecuritySheet.SheetSetting = SheetSetting24
        Me.ControlSecuritySheet.Size = New System.Drawing.Size(836, 291)
        Me.ControlSecuritySheet.SortEnabled = False
        Me.ControlSecuritySheet.SortKey = -1
        Me.ControlSecuritySheet.SortKeyCompare = ColumnCompare24
        Me.ControlSecuritySheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlSecuritySheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlSecuritySheet.TabIndex = 11
        '
        'ControlSecurityTopPanel
        '
        Me.ControlSecurityTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ControlSecurityTopPanel.Location = New System.Drawing.Point(3, 3)
        Me.ControlSecurityTopPanel.Name = "ControlSecurityTopPanel"
        Me.ControlSecurityTopPanel.Size = New System.Drawing.Size(836, 27)
        Me.ControlSecurityTopPanel.TabIndex = 3
        '
        'ControlPrivatePowerGenerationTabPage
        '
        Me.ControlPrivatePowerGenerationTabPage.Controls.Add(Me.ControlPrivatePowerGenerationSheet)
        Me.ControlPrivatePowerGenerationTabPage.Controls.Add(Me.ControlPrivatePowerGenerationTopPanel)
        Me.ControlPrivatePowerGenerationTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlPrivatePowerGenerationTabPage.Name = "ControlPrivatePowerGenerationTabPage"
        Me.ControlPrivatePowerGenerationTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlPrivatePowerGenerationTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlPrivatePowerGenerationTabPage.TabIndex = 3
        Me.ControlPrivatePowerGenerationTabPage.Text = "privatePowerGeneration"
        Me.ControlPrivatePowerGenerationTabPage.UseVisualStyleBackColor = True
        '
        'ControlPrivatePowerGenerationSheet
        '
        Me.ControlPrivatePowerGenerationSheet.AllowDragDropRange = False
        Me.ControlPrivatePowerGenerationSheet.AllowDropDown = False
        Me.ControlPrivatePowerGenerationSheet.Data = CType(resources.GetObject("ControlPrivatePowerGenerationSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlPrivatePowerGenerationSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlPrivatePowerGenerationSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlPrivatePowerGenerationSheet.IsRunning = False
        Me.ControlPrivatePowerGenerationSheet.Location = New System.Drawing.Point(3, 30)
        MessageManager25.Resource = Nothing
        Me.ControlPrivatePowerGenerationSheet.MessageManager = MessageManager25
        Me.ControlPrivatePowerGenerationSheet.Name = "ControlPrivatePowerGenerationSheet"
        Me.ControlPrivatePowerGenerationSheet.Reentrant = True
        SheetInputCollection25.Capacity = 0
        SheetSetting25.SheetInputCollection = SheetInputCollection25
        SheetSizeCollection25.Capacity = 0
        SheetSetting25.SheetSizeCollection = SheetSizeCollection25
        Me.ControlPrivatePowerGenerationSheet.SheetSetting = SheetSetting25
        Me.ControlPrivatePowerGenerationSheet.Size = New System.Drawing.Size(836, 291)
        Me.ControlPrivatePowerGenerationSheet.SortEnabled = False
        Me.ControlPrivatePowerGenerationSheet.SortKey = -1
        Me.ControlPrivatePowerGenerationSheet.SortKeyCompare = ColumnCompare25
        Me.ControlPrivatePowerGenerationSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlPrivatePowerGenerationSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlPrivatePowerGenerationSheet.TabIndex = 11
        '
        'ControlPrivatePowerGenerationTopPanel
        '
        Me.ControlPrivatePowerGenerationTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ControlPrivatePowerGenerationTopPanel.Location = New System.Drawing.Point(3, 3)
        Me.ControlPrivatePowerGenerationTopPanel.Name = "ControlPrivatePowerGenerationTopPanel"
        Me.ControlPrivatePowerGenerationTopPanel.Size = New System.Drawing.Size(836, 27)
        Me.ControlPrivatePowerGenerationTopPanel.TabIndex = 3
        '
        'ControlGeneralTabPage
        '
        Me.ControlGeneralTabPage.Controls.Add(Me.ControlGeneralSheet)
        Me.ControlGeneralTabPage.Controls.Add(Me.ControlExternalDeviceTopPanel)
        Me.ControlGeneralTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlGeneralTabPage.Name = "ControlGeneralTabPage"
        Me.ControlGeneralTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlGeneralTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlGeneralTabPage.TabIndex = 5
        Me.ControlGeneralTabPage.Text = "general"
        Me.ControlGeneralTabPage.UseVisualStyleBackColor = True
        '
        'ControlGeneralSheet
        '
        Me.ControlGeneralSheet.AllowDragDropRange = False
        Me.ControlGeneralSheet.AllowDropDown = False
        Me.ControlGeneralSheet.Data = CType(resources.GetObject("ControlGeneralSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlGeneralSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlGeneralSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlGeneralSheet.IsRunning = False
        Me.ControlGeneralSheet.Location = New System.Drawing.Point(3, 30)
        MessageManager26.Resource = Nothing
        Me.ControlGeneralSheet.MessageManager = MessageManager26
        Me.ControlGeneralSheet.Name = "ControlGeneralSheet"
        Me.ControlGeneralSheet.Reentrant = True
        SheetInputCollection26.Capacity = 0
        SheetSetting26.SheetInputCollection = SheetInputCollection26
        SheetSizeCollection26.Capacity = 0
        SheetSetting26.SheetSizeCollection = SheetSizeCollection26
        Me.ControlGeneralSheet.SheetSetting = SheetSetting26
        Me.ControlGeneralSheet.Size = New System.Drawing.Size(836, 291)
        Me.ControlGeneralSheet.SortEnabled = False
        Me.ControlGeneralSheet.SortKey = -1
        Me.ControlGeneralSheet.SortKeyCompare = ColumnCompare26
        Me.ControlGeneralSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlGeneralSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlGeneralSheet.TabIndex = 11
        '
        'ControlExternalDeviceTopPanel
        '
        Me.ControlExternalDeviceTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ControlExternalDeviceTopPanel.Location = New System.Drawing.Point(3, 3)
        Me.ControlExternalDeviceTopPanel.Name = "ControlExternalDeviceTopPanel"
        Me.ControlExternalDeviceTopPanel.Size = New System.Drawing.Size(836, 27)
        Me.ControlExternalDeviceTopPanel.TabIndex = 3
        '
        'ControlModeTabPage
        '
        Me.ControlModeTabPage.Controls.Add(Me.ControlModeSheet)
        Me.ControlModeTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ControlModeTabPage.Name = "ControlModeTabPage"
        Me.ControlModeTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ControlModeTabPage.Size = New System.Drawing.Size(842, 324)
        Me.ControlModeTabPage.TabIndex = 6
        Me.ControlModeTabPage.Text = "mode"
        Me.ControlModeTabPage.UseVisualStyleBackColor = True
        '
        'ControlModeSheet
        '
        Me.ControlModeSheet.AllowDragDropRange = False
        Me.ControlModeSheet.AllowDropDown = False
        Me.ControlModeSheet.Data = CType(resources.GetObject("ControlModeSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ControlModeSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlModeSheet.ExclusionString = "\/:;*?""'&<>|,#"
        Me.ControlModeSheet.IsRunning = False
        Me.ControlModeSheet.Location = New System.Drawing.Point(3, 3)
        MessageManager27.Resource = Nothing
        Me.ControlModeSheet.MessageManager = MessageManager27
        Me.ControlModeSheet.Name = "ControlModeSheet"
        Me.ControlModeSheet.Reentrant = True
        SheetInputCollection27.Capacity = 0
        SheetSetting27.SheetInputCollection = SheetInputCollection27
        SheetSizeCollection27.Capacity = 0
        SheetSetting27.SheetSizeCollection = SheetSizeCollection27
        Me.ControlModeSheet.SheetSetting = SheetSetting27
        Me.ControlModeSheet.Size = New System.Drawing.Size(836, 318)
        Me.ControlModeSheet.SortEnabled = False
        Me.ControlModeSheet.SortKey = -1
        Me.ControlModeSheet.SortKeyCompare = ColumnCompare27
        Me.ControlModeSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.ControlModeSheet.SystemType = CType(-1, Midarel.SystemTypes)
        Me.ControlModeSheet.TabIndex = 12
        '
        'DigitalIOEquipmentTabPage
        '
        Me.DigitalIOEquipmentTabPage.Controls.Add(Me.shtDigitalIOEquipment)
        Me.DigitalIOEquipmentTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DigitalIOEquipmentTabPage.Name = "DigitalIOEquipmentTabPage"
        Me.DigitalIOEquipmentTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DigitalIOEquipmentTabPage.Size = New System.Drawing.Size(856, 356)
        Me.DigitalIOEquipmentTabPage.TabIndex = 9
        Me.DigitalIOEquipmentTabPage.Text = "外部機器"
        Me.DigitalIOEquipmentTabPage.UseVisualStyleBackColor = True
        '
        'shtDigitalIOEquipment
        '
        Me.shtDigitalIOEquipment.AllowDragDropRange = False
        Me.shtDigitalIOEquipment.AllowDropDown = False
        Me.shtDigitalIOEquipment.Data = CType(resources.GetObject("shtDigitalIOEquipment.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtDigitalIOEquipment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtDigitalIOEquipment.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtDigitalIOEquipment.IsRunning = False
        Me.shtDigitalIOEquipment.Location = New System.Drawing.Point(3, 3)
        MessageManager28.Resource = Nothing
        Me.shtDigitalIOEquipment.MessageManager = MessageManager28
        Me.shtDigitalIOEquipment.Name = "shtDigitalIOEquipment"
        Me.shtDigitalIOEquipment.Reentrant = True
        SheetInputCollection28.Capacity = 0
        SheetSetting28.SheetInputCollection = SheetInputCollection28
        SheetSizeCollection28.Capacity = 0
        SheetSetting28.SheetSizeCollection = SheetSizeCollection28
        Me.shtDigitalIOEquipment.SheetSetting = SheetSetting28
        Me.shtDigitalIOEquipment.Size = New System.Drawing.Size(850, 350)
        Me.shtDigitalIOEquipment.SortEnabled = False
        Me.shtDigitalIOEquipment.SortKey = -1
        Me.shtDigitalIOEquipment.SortKeyCompare = ColumnCompare28
        Me.shtDigitalIOEquipment.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtDigitalIOEquipment.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtDigitalIOEquipment.TabIndex = 1
        '
        'SystemModelLabel
        '
        Me.SystemModelLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SystemModelLabel.AutoSize = True
        Me.SystemModelLabel.BackColor = System.Drawing.Color.Transparent
        Me.SystemModelLabel.Location = New System.Drawing.Point(2, 435)
        Me.SystemModelLabel.Name = "SystemModelLabel"
        Me.SystemModelLabel.Size = New System.Drawing.Size(86, 12)
        Me.SystemModelLabel.TabIndex = 3
        Me.SystemModelLabel.Text = "system - model"
        '
        'OperationTccLinkToolStripMenuItem
        '
        Me.OperationTccLinkToolStripMenuItem.Name = "OperationTccLinkToolStripMenuItem"
        Me.OperationTccLinkToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OperationTccLinkToolStripMenuItem.Text = "TCC-LINKパラメータ設定"
        Me.OperationTccLinkToolStripMenuItem.Visible = False
        '
        'SystemConfigurationWindow
        '
        Me.ClientSize = New System.Drawing.Size(864, 453)
        Me.Controls.Add(Me.SystemModelLabel)
        Me.Controls.Add(Me.tabSetting)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(800, 480)
        Me.Name = "SystemConfigurationWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Input Main"
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip1, 0)
        Me.Controls.SetChildIndex(Me.tabSetting, 0)
        Me.Controls.SetChildIndex(Me.SystemModelLabel, 0)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.tabSetting.ResumeLayout(False)
        Me.SystemTabPage.ResumeLayout(False)
        CType(Me.shtSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ServerTabPage.ResumeLayout(False)
        Me.tabServer.ResumeLayout(False)
        Me.ServerSettingTabPage.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.shtServerSetting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shtIOKitSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InterfaceAddressTabPage.ResumeLayout(False)
        CType(Me.shtInterfaceAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InterfaceSettingTabPage.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.InterfaceSettingSplitContainer1.Panel1.ResumeLayout(False)
        Me.InterfaceSettingSplitContainer1.Panel2.ResumeLayout(False)
        Me.InterfaceSettingSplitContainer1.ResumeLayout(False)
        CType(Me.shtInterfaceSettingPulse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InterfaceSettingSplitContainer2.Panel1.ResumeLayout(False)
        Me.InterfaceSettingSplitContainer2.Panel2.ResumeLayout(False)
        Me.InterfaceSettingSplitContainer2.ResumeLayout(False)
        CType(Me.shtInterfaceSettingDio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuiltInIoChannelSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ServerFlowLayoutPanel.ResumeLayout(False)
        Me.OutdoorTabPage.ResumeLayout(False)
        CType(Me.shtOutdoor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ZoneTabPage.ResumeLayout(False)
        CType(Me.shtZoneNameSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.IndoorTabPage.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.ZoneContextMenuStrip.ResumeLayout(False)
        CType(Me.shtIndoor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OtherTabPage.ResumeLayout(False)
        CType(Me.shtCustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DemandTabPage.ResumeLayout(False)
        Me.DemandTabControl.ResumeLayout(False)
        Me.DemandIndoorTabPage.ResumeLayout(False)
        CType(Me.DemandIndoorSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DemandIndoorTopPanel.ResumeLayout(False)
        Me.DemandIndoorTopPanel.PerformLayout()
        Me.DemandOutdoorTabPage.ResumeLayout(False)
        CType(Me.DemandOutdoorSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DemandOutdoorTopPanel.ResumeLayout(False)
        Me.DemandOutdoorTopPanel.PerformLayout()
        Me.ControlCommunicationTabPage.ResumeLayout(False)
        Me.ControlCommunicationTabControl.ResumeLayout(False)
        Me.ControlLinkTabPage.ResumeLayout(False)
        CType(Me.ControlLinkSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlLinkRightPanel.ResumeLayout(False)
        Me.ControlObjectTabPage.ResumeLayout(False)
        CType(Me.ControlObjectSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlPriorityTabPage.ResumeLayout(False)
        CType(Me.ControlPrioritySheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlPartnerTabPage.ResumeLayout(False)
        CType(Me.ControlPartnerSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlPartnerRightPanel.ResumeLayout(False)
        Me.ControlForeignDeviceTabPage.ResumeLayout(False)
        CType(Me.ControlForeignDeviceSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlForeignDeviceRightPanel.ResumeLayout(False)
        Me.ControlIndoorTabPage.ResumeLayout(False)
        Me.ControlIndoorTabControl.ResumeLayout(False)
        Me.ControlDemandTabPage.ResumeLayout(False)
        CType(Me.ControlDemandSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlDemandTopPanel.ResumeLayout(False)
        Me.ControlDemandTopPanel.PerformLayout()
        Me.ControlFireAlarmTabPage.ResumeLayout(False)
        CType(Me.ControlFireAlarmSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlPowerOutageTabPage.ResumeLayout(False)
        CType(Me.ControlPowerOutageSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlSecurityTabPage.ResumeLayout(False)
        CType(Me.ControlSecuritySheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlPrivatePowerGenerationTabPage.ResumeLayout(False)
        CType(Me.ControlPrivatePowerGenerationSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlGeneralTabPage.ResumeLayout(False)
        CType(Me.ControlGeneralSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlModeTabPage.ResumeLayout(False)
        CType(Me.ControlModeSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DigitalIOEquipmentTabPage.ResumeLayout(False)
        CType(Me.shtDigitalIOEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsbIndoorMultiCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbIndoorDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbOutdoorCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOutdoorMultiCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOutdoorDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbMonthlyTenant As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLevel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbIndoorNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOutdoorNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ServerFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents OperationLevelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbServer As VALRIVIA.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents OperationFilteringToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationOutdoorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorNewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorMultiCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationOutdoorNewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationOutdoorCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationOutdoorMultiCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationOutdoorDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorZoneAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorZoneEditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorZoneDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents shtCustom As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents FileUploadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbUpload As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents ZoneTreeView As Midarel.SFC.UI.Forms.Control.ZoneTreeView
    Friend WithEvents shtIndoor As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents shtServerSetting As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents shtIOKitSetting As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ZoneTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmbZoneName As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents OperationZoneNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationZoneNameNewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationZoneNameMultiCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationZoneNameCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationZoneNameDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbZoneNameNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoneNameCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoneNameMultiCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoneNameDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents shtZoneNameSetting As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents OperationToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OperationMailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DemandTabPage As System.Windows.Forms.TabPage
    Friend WithEvents DemandOutdoorHeadLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents DemandOutdoorComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents DemandIndoorComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents DemandIndoorSetupActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents DemandIndoorReleaseActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents DemandOutdoorUnitLabel As PSC.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents DemandIndoorSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents InterfaceSettingSplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents BuiltInIoChannelSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.Panel
    Friend WithEvents DemandIndoorTopPanel As System.Windows.Forms.Panel
    Friend WithEvents DemandTabControl As System.Windows.Forms.TabControl
    Friend WithEvents DemandIndoorTabPage As System.Windows.Forms.TabPage
    Friend WithEvents DemandOutdoorTabPage As System.Windows.Forms.TabPage
    Friend WithEvents DemandOutdoorTopPanel As System.Windows.Forms.Panel
    Friend WithEvents DemandOutdoorReleaseActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents DemandOutdoorSetupActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents DemandIndoorModeLabel As System.Windows.Forms.Label
    Friend WithEvents DemandOutdoorSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ToolCentralAddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationZoneNameInsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationZoneNameNumberingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationOutdoorInsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorInsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbZoneNameInsert As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoneNameNumbering As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbIndoorInsert As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOutdoorInsert As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZoneNameUpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZoneNameDownToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents IndoorUpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents IndoorDownToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents IndoorClearToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OperationZoneNameUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationZoneNameDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationIndoorClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationZoneNameSetTenantToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoneNameSetTenantToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OperationTreeDisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeDisplayToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ControlIndoorTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlCommunicationTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlIndoorTabControl As PSC.Framework.UI.Forms.Control.BasicTabControl
    Friend WithEvents ControlDemandTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlFireAlarmTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlPowerOutageTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlPrivatePowerGenerationTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlSecurityTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlGeneralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlDemandSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlDemandTopPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlReleaseActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ControlSetupActionButton As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ControlLevelComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents ControlLevelLabel As System.Windows.Forms.Label
    Friend WithEvents ControlFireAlarmSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlFireAlarmTopPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlPowerOutageTopPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlSecurityTopPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlPrivatePowerGenerationTopPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlExternalDeviceTopPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlPowerOutageSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlSecuritySheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlPrivatePowerGenerationSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlGeneralSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlCommunicationTabControl As System.Windows.Forms.TabControl
    Friend WithEvents ControlLinkTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlObjectTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlPriorityTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlPartnerTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlLinkSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlLinkRightPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlLinkDeleteButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ControlLinkAddButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ControlModeTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlModeSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlObjectSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlPrioritySheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlPartnerSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlPartnerRightPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlPartnerDeleteButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ControlPartnerAddButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ToolBACnetSettingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemModelLabel As System.Windows.Forms.Label
    Friend WithEvents ControlForeignDeviceTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ControlForeignDeviceSheet As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ControlForeignDeviceRightPanel As System.Windows.Forms.Panel
    Friend WithEvents ControlForeignDeviceDeleteButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents ControlForeignDeviceAddButton As VALRIVIA.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents FileUsbOutputToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsbOutputToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileAllFileOutputToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DigitalIOEquipmentTabPage As System.Windows.Forms.TabPage
End Class

Partial Class SystemConfigurationWindow
    Inherits Midarel.SFC.BaseWindow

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
End Class

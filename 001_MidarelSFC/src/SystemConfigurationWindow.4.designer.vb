Partial Class SystemConfigurationWindow
    Inherits BaseWindow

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

End Class

Partial Class SystemConfigurationWindow
    Inherits BaseWindow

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

Partial Class SystemConfigurationWindow
    Inherits BaseWindow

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
End Class

Imports PSC.Framework.UI.Forms
Imports PSC.Framework.Common.Table
Imports VALRIVIA.SFC.Data
Imports PSC.Framework.UI.Forms.Control

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

    ''' <summary>
    ''' Each field is WithEvents, so Handles clauses bound to it follow the field: assigning
    ''' another control moves those handlers to it, and setting it to Nothing detaches them.
    ''' Friend lets any code in this assembly reach these controls.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Because the class is Partial, these fields belong to the same SystemConfigurationWindow type
    ''' as every other Partial declaration of it in the assembly, so code in those declarations can
    ''' use them directly.
    ''' </summary>
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' BasicTabControl is not qualified, so the compiler finds it through this file's Imports, and
    ''' if two imported namespaces defined that name the reference would be ambiguous; tabServer
    ''' below resolves the same way.
    ''' </summary>
    Friend WithEvents tabSetting As BasicTabControl
    Friend WithEvents SystemTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ServerTabPage As System.Windows.Forms.TabPage
    Friend WithEvents OutdoorTabPage As System.Windows.Forms.TabPage
    Friend WithEvents IndoorTabPage As System.Windows.Forms.TabPage
    Friend WithEvents OtherTabPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The SettingSheet fields name their full namespace, so the Imports at the top of the file
    ''' play no part in finding that type.
    ''' </summary>
    Friend WithEvents shtSystem As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents tabServer As BasicTabControl
    Friend WithEvents ServerSettingTabPage As System.Windows.Forms.TabPage
    Friend WithEvents InterfaceAddressTabPage As System.Windows.Forms.TabPage
    Friend WithEvents InterfaceSettingTabPage As System.Windows.Forms.TabPage
    Friend WithEvents InterfaceSettingSplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents shtInterfaceAddress As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents shtInterfaceSettingDio As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents shtInterfaceSettingPulse As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents shtOutdoor As Midarel.SFC.UI.Forms.Control.SettingSheet
    ''' <summary>
    ''' A ContextMenuStrip shows only when it is assigned to a control's ContextMenuStrip property
    ''' or opened by code, so declaring it here does not attach it to anything.
    ''' </summary>
    Friend WithEvents ZoneContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ZoneDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoneChangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoneAppendToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its name this field is a ToolStripSeparator, not a ToolStripMenuItem, so it has
    ''' no DropDownItems or Checked state.
    ''' </summary>
    Friend WithEvents ZoneToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileDefOutputToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators are declared WithEvents like the other items, which has no effect unless a
    ''' Handles clause names them.
    ''' </summary>
    Friend WithEvents FileToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileSaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileNewSaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileCloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' These buttons pair with the Zone menu items above, and since a Handles clause may list
    ''' several events, one method can serve both a button and its menu item.
    ''' </summary>
    Friend WithEvents tsbZoneAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoneEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoneDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbIndoorCopy As System.Windows.Forms.ToolStripButton
End Class

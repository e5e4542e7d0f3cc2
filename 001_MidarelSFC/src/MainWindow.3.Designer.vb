Partial Class MainWindow
    Inherits BaseWindow

    Friend WithEvents ToolImportTSC1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportCMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportSmartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportSeemasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportWBCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportBACToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateSmartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency50HzEuropeModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency50HzJapanModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency60HzNormalModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency60HzJapanModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency50HzAsiaModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency50HzChinaModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency60HzKoreaModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency50HzNormalModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency60Hz220vModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency60HzNorthAmericaModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolLanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolLanguageEnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolLanguageJapaneseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFrequency50HzTurkeyModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTemplateModelListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateBAC2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportBAC2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateTSC1TypeCtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportTSC1TypeCtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolPulseCheckStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileDownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolAddressSearchStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateBacIfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportBacIfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolAddressSearchBACnetStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolAddressSearchBnifStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolUsbDownloadStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTemplateTSC1TypeCtUpdate1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportTSC1TypeCtUpdate1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolDataConvertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateSeemasProductGapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

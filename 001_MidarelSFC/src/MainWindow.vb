' Main application form: this part declares its menu-item fields, model-name constants, state
' fields and the designer-style construction and disposal. The constructor runs
' InitializeComponent, which builds the controls. Dispose releases the components container before
' handing off to BaseWindow.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Microsoft.VisualBasic.ApplicationServices
Imports PSC.Framework.Common.Logging
Imports PSC.Framework.UI.Forms.ElTable
Imports System.Diagnostics
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainWindow
    Inherits BaseWindow

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses bind to these menu items, and assigning a new item to
    ''' a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents ToolImportSeemasProductGapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateSmartProductGapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportSmartProductGapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateBacLocalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportBacLocalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateMultiRemoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportMultiRemoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolUpdateModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolModelEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTemplateTSC128ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolImportTSC128ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolEngineerFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region "定数..."

    ''' <summary>
    ''' Stored without a leading dot, so any caller that builds a file name must add the separator
    ''' itself.
    ''' </summary>
    Private Const OutputExtension As String = "xls"
    Private Const NormalModel As String = "Normal"
    Private Const EuropeModel As String = "Europe"
    Private Const AsiaModel As String = "Asia"
    Private Const ChinaModel As String = "China"
    Private Const KoreaModel As String = "Korea"
    Private Const JapanModel As String = "Japan"
    Private Const _220vModel As String = "220V"
    Private Const NorthAmerica As String = "NorthAmerica"
    Private Const TurkeyModel As String = "Turkey"

#End Region

#Region "字段..."

    Private _recentUseLimit As Integer = 9

    Private _isSecretMode As Boolean = False

    Private _appConfigManager As Manager.AppConfigManager

    ''' <summary>
    ''' Created by the field initializer, which runs before the constructor body reaches
    ''' InitializeComponent.
    ''' </summary>
    Private _equipmentManager As New Manager.EquipmentManager

#End Region

    ''' <summary>
    ''' Begins as an empty list, so code can add to it without a Nothing check.
    ''' </summary>
    Private fileExtensions As New List(Of String)

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no designer component needed a container. When disposing
        ' is False (the finalizer path), managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always called, whatever the branch above did, so the form's own resources are released.
        MyBase.Dispose(disposing)
    End Sub

End Class

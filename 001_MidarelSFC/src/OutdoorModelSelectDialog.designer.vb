<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutdoorModelSelectDialog
    Inherits BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutdoorModelSelectDialog))
        Dim MessageManager1 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting1 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection1 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection1 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare1 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Me.rdoUnit02 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoUnit04 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoUnit01 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.pnlOutdoorUnit = New System.Windows.Forms.FlowLayoutPanel
        Me.rdoUnit16 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.SHRMiRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoUnit128 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.SMMSeRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.SHRMeRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.btnCancel = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.btnOK = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.shtOutdoor = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.OutdoorUnitTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.LowOutdoorUnitFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.MiddleOutdoorUnitFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.TopOutdoorUnitFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.EtcRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.pnlOutdoorUnit.SuspendLayout()
        CType(Me.shtOutdoor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OutdoorUnitTableLayoutPanel.SuspendLayout()
        Me.MiddleOutdoorUnitFlowLayoutPanel.SuspendLayout()
        Me.TopOutdoorUnitFlowLayoutPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdoUnit02
        '
        Me.rdoUnit02.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoUnit02.Location = New System.Drawing.Point(189, 3)
        Me.rdoUnit02.Name = "rdoUnit02"
        Me.rdoUnit02.Size = New System.Drawing.Size(87, 39)
        Me.rdoUnit02.TabIndex = 1
        Me.rdoUnit02.TabStop = True
        Me.rdoUnit02.Tag = Midarel.UnitTypes.S_MMS
        Me.rdoUnit02.Text = "S-MMS"
        Me.rdoUnit02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoUnit02.UseVisualStyleBackColor = True
        '
        'rdoUnit04
        '
        Me.rdoUnit04.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoUnit04.Location = New System.Drawing.Point(282, 3)
        Me.rdoUnit04.Name = "rdoUnit04"
        Me.rdoUnit04.Size = New System.Drawing.Size(87, 39)
        Me.rdoUnit04.TabIndex = 2
        Me.rdoUnit04.TabStop = True
        Me.rdoUnit04.Tag = Midarel.UnitTypes.S_HRM
        Me.rdoUnit04.Text = "S-HRM"
        Me.rdoUnit04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoUnit04.UseVisualStyleBackColor = True
        '
        'rdoUnit01
        '
        Me.rdoUnit01.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoUnit01.Location = New System.Drawing.Point(375, 3)
        Me.rdoUnit01.Name = "rdoUnit01"
        Me.rdoUnit01.Size = New System.Drawing.Size(87, 39)
        Me.rdoUnit01.TabIndex = 3
        Me.rdoUnit01.TabStop = True
        Me.rdoUnit01.Tag = Midarel.UnitTypes.Mini_SMMS
        Me.rdoUnit01.Text = "Mini-SMMS"
        Me.rdoUnit01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoUnit01.UseVisualStyleBackColor = True
        '
        'pnlOutdoorUnit
        '
        Me.pnlOutdoorUnit.Controls.Add(Me.rdoUnit16)
        Me.pnlOutdoorUnit.Controls.Add(Me.SHRMiRadioButton)
        Me.pnlOutdoorUnit.Controls.Add(Me.rdoUnit02)
        Me.pnlOutdoorUnit.Controls.Add(Me.rdoUnit04)
        Me.pnlOutdoorUnit.Controls.Add(Me.rdoUnit01)
        Me.pnlOutdoorUnit.Controls.Add(Me.rdoUnit128)
        Me.pnlOutdoorUnit.Controls.Add(Me.EtcRadioButton)
        Me.pnlOutdoorUnit.Location = New System.Drawing.Point(3, 12)
        Me.pnlOutdoorUnit.Name = "pnlOutdoorUnit"
        Me.pnlOutdoorUnit.Size = New System.Drawing.Size(577, 50)
        Me.pnlOutdoorUnit.TabIndex = 0
        '
        'rdoUnit16
        '
        Me.rdoUnit16.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoUnit16.Location = New System.Drawing.Point(3, 3)
        Me.rdoUnit16.Name = "rdoUnit16"
        Me.rdoUnit16.Size = New System.Drawing.Size(87, 39)
        Me.rdoUnit16.TabIndex = 0
        Me.rdoUnit16.TabStop = True
        Me.rdoUnit16.Tag = Midarel.UnitTypes.SMMS_i
        Me.rdoUnit16.Text = "SMMS-i"
        Me.rdoUnit16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoUnit16.UseVisualStyleBackColor = True
        '
        'SHRMiRadioButton
        '
        Me.SHRMiRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.SHRMiRadioButton.Location = New System.Drawing.Point(96, 3)
        Me.SHRMiRadioButton.Name = "SHRMiRadioButton"
        Me.SHRMiRadioButton.Size = New System.Drawing.Size(87, 39)
        Me.SHRMiRadioButton.TabIndex = 5
        Me.SHRMiRadioButton.TabStop = True
        Me.SHRMiRadioButton.Tag = Midarel.UnitTypes.SHRM_i
        Me.SHRMiRadioButton.Text = "shrm-i"
        Me.SHRMiRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SHRMiRadioButton.UseVisualStyleBackColor = True
        '
        'rdoUnit128
        '
        Me.rdoUnit128.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoUnit128.Location = New System.Drawing.Point(468, 3)
        Me.rdoUnit128.Name = "rdoUnit128"
        Me.rdoUnit128.Size = New System.Drawing.Size(87, 39)
        Me.rdoUnit128.TabIndex = 4
        Me.rdoUnit128.TabStop = True
        Me.rdoUnit128.Tag = Midarel.UnitTypes.UpDate
        Me.rdoUnit128.Text = "更新用"
        Me.rdoUnit128.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoUnit128.UseVisualStyleBackColor = True
        '
        'SMMSeRadioButton
        '
        Me.SMMSeRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.SMMSeRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.SMMSeRadioButton.Name = "SMMSeRadioButton"
        Me.SMMSeRadioButton.Size = New System.Drawing.Size(87, 39)
        Me.SMMSeRadioButton.TabIndex = 6
        Me.SMMSeRadioButton.TabStop = True
        Me.SMMSeRadioButton.Tag = Midarel.UnitTypes.SMMS_e
        Me.SMMSeRadioButton.Text = "smms-e"
        Me.SMMSeRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SMMSeRadioButton.UseVisualStyleBackColor = True
        '
        'SHRMeRadioButton
        '
        Me.SHRMeRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.SHRMeRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.SHRMeRadioButton.Name = "SHRMeRadioButton"
        Me.SHRMeRadioButton.Size = New System.Drawing.Size(87, 39)
        Me.SHRMeRadioButton.TabIndex = 7
        Me.SHRMeRadioButton.TabStop = True
        Me.SHRMeRadioButton.Tag = Midarel.UnitTypes.SHRM_e
        Me.SHRMeRadioButton.Text = "shrm-e"
        Me.SHRMeRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SHRMeRadioButton.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(289, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 34)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(198, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 34)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'shtOutdoor
        '
        Me.shtOutdoor.AllowDragDropRange = False
        Me.shtOutdoor.AllowDropDown = False
        Me.shtOutdoor.Data = CType(resources.GetObject("shtOutdoor.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtOutdoor.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtOutdoor.IsRunning = False
        Me.shtOutdoor.Location = New System.Drawing.Point(6, 68)
        MessageManager1.Resource = Nothing
        Me.shtOutdoor.MessageManager = MessageManager1
        Me.shtOutdoor.Name = "shtOutdoor"
        Me.shtOutdoor.Reentrant = True
        SheetInputCollection1.Capacity = 0
        SheetSetting1.SheetInputCollection = SheetInputCollection1
        SheetSizeCollection1.Capacity = 0
        SheetSetting1.SheetSizeCollection = SheetSizeCollection1
        Me.shtOutdoor.SheetSetting = SheetSetting1
        Me.shtOutdoor.Size = New System.Drawing.Size(572, 288)
        Me.shtOutdoor.SortEnabled = True
        Me.shtOutdoor.SortKey = -1
        Me.shtOutdoor.SortKeyCompare = ColumnCompare1
        Me.shtOutdoor.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtOutdoor.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtOutdoor.TabIndex = 1
        '
        'OutdoorUnitTableLayoutPanel
        '
        Me.OutdoorUnitTableLayoutPanel.ColumnCount = 1
        Me.OutdoorUnitTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OutdoorUnitTableLayoutPanel.Controls.Add(Me.LowOutdoorUnitFlowLayoutPanel, 0, 2)
        Me.OutdoorUnitTableLayoutPanel.Controls.Add(Me.MiddleOutdoorUnitFlowLayoutPanel, 0, 1)
        Me.OutdoorUnitTableLayoutPanel.Controls.Add(Me.TopOutdoorUnitFlowLayoutPanel, 0, 0)
        Me.OutdoorUnitTableLayoutPanel.Location = New System.Drawing.Point(3, 12)
        Me.OutdoorUnitTableLayoutPanel.Name = "OutdoorUnitTableLayoutPanel"
        Me.OutdoorUnitTableLayoutPanel.RowCount = 3
        Me.OutdoorUnitTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OutdoorUnitTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OutdoorUnitTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OutdoorUnitTableLayoutPanel.Size = New System.Drawing.Size(577, 150)
        Me.OutdoorUnitTableLayoutPanel.TabIndex = 4
        Me.OutdoorUnitTableLayoutPanel.Visible = False
        '
        'LowOutdoorUnitFlowLayoutPanel
        '
        Me.LowOutdoorUnitFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LowOutdoorUnitFlowLayoutPanel.Location = New System.Drawing.Point(0, 100)
        Me.LowOutdoorUnitFlowLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.LowOutdoorUnitFlowLayoutPanel.Name = "LowOutdoorUnitFlowLayoutPanel"
        Me.LowOutdoorUnitFlowLayoutPanel.Size = New System.Drawing.Size(577, 50)
        Me.LowOutdoorUnitFlowLayoutPanel.TabIndex = 2
        '
        'MiddleOutdoorUnitFlowLayoutPanel
        '
        Me.MiddleOutdoorUnitFlowLayoutPanel.Controls.Add(Me.SHRMeRadioButton)
        Me.MiddleOutdoorUnitFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MiddleOutdoorUnitFlowLayoutPanel.Location = New System.Drawing.Point(0, 50)
        Me.MiddleOutdoorUnitFlowLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.MiddleOutdoorUnitFlowLayoutPanel.Name = "MiddleOutdoorUnitFlowLayoutPanel"
        Me.MiddleOutdoorUnitFlowLayoutPanel.Size = New System.Drawing.Size(577, 50)
        Me.MiddleOutdoorUnitFlowLayoutPanel.TabIndex = 1
        '
        'TopOutdoorUnitFlowLayoutPanel
        '
        Me.TopOutdoorUnitFlowLayoutPanel.Controls.Add(Me.SMMSeRadioButton)
        Me.TopOutdoorUnitFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopOutdoorUnitFlowLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopOutdoorUnitFlowLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.TopOutdoorUnitFlowLayoutPanel.Name = "TopOutdoorUnitFlowLayoutPanel"
        Me.TopOutdoorUnitFlowLayoutPanel.Size = New System.Drawing.Size(577, 50)
        Me.TopOutdoorUnitFlowLayoutPanel.TabIndex = 0
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.btnOK)
        Me.ButtonPanel.Controls.Add(Me.btnCancel)
        Me.ButtonPanel.Location = New System.Drawing.Point(6, 362)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(572, 47)
        Me.ButtonPanel.TabIndex = 5
        '
        'EtcRadioButton
        '
        Me.EtcRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.EtcRadioButton.Location = New System.Drawing.Point(3, 48)
        Me.EtcRadioButton.Name = "EtcRadioButton"
        Me.EtcRadioButton.Size = New System.Drawing.Size(87, 39)
        Me.EtcRadioButton.TabIndex = 6
        Me.EtcRadioButton.TabStop = True
        Me.EtcRadioButton.Tag = Midarel.UnitTypes.None
        Me.EtcRadioButton.Text = "etc"
        Me.EtcRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.EtcRadioButton.UseVisualStyleBackColor = True
        '
        'OutdoorModelSelectDialog
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(584, 434)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.shtOutdoor)
        Me.Controls.Add(Me.pnlOutdoorUnit)
        Me.Controls.Add(Me.OutdoorUnitTableLayoutPanel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OutdoorModelSelectDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "室外機モデル選択"
        Me.Controls.SetChildIndex(Me.OutdoorUnitTableLayoutPanel, 0)
        Me.Controls.SetChildIndex(Me.pnlOutdoorUnit, 0)
        Me.Controls.SetChildIndex(Me.shtOutdoor, 0)
        Me.Controls.SetChildIndex(Me.ButtonPanel, 0)
        Me.pnlOutdoorUnit.ResumeLayout(False)
        CType(Me.shtOutdoor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OutdoorUnitTableLayoutPanel.ResumeLayout(False)
        Me.MiddleOutdoorUnitFlowLayoutPanel.ResumeLayout(False)
        Me.TopOutdoorUnitFlowLayoutPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoUnit02 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoUnit04 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoUnit01 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents pnlOutdoorUnit As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnCancel As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents btnOK As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents shtOutdoor As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents rdoUnit16 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoUnit128 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents SHRMiRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents SMMSeRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents SHRMeRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents OutdoorUnitTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LowOutdoorUnitFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MiddleOutdoorUnitFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TopOutdoorUnitFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents EtcRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
End Class

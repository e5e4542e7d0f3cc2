<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IndoorModelSelectDialog
    Inherits Midarel.SFC.BaseWindow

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IndoorModelSelectDialog))
        Dim MessageManager5 As PSC.Framework.UI.Forms.Control.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager
        Dim SheetSetting1 As Midarel.SFC.Entity.SheetSetting = New Midarel.SFC.Entity.SheetSetting
        Dim SheetInputCollection1 As Midarel.SFC.Entity.SheetInputCollection = New Midarel.SFC.Entity.SheetInputCollection
        Dim SheetSizeCollection1 As Midarel.SFC.Entity.SheetSizeCollection = New Midarel.SFC.Entity.SheetSizeCollection
        Dim ColumnCompare1 As PSC.Framework.UI.Forms.Control.ColumnCompare = New PSC.Framework.UI.Forms.Control.ColumnCompare
        Me.MultiRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.PackageRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.CustomRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.pnlIndoorUnit = New System.Windows.Forms.FlowLayoutPanel
        Me.rdoIndoor01 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor02 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor03 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor04 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor05 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor06 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor07 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor08 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor09 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor10 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor23 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor11 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor12 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor13 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor14 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor15 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor16 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor17 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor18 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor19 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor21 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor24 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor25 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor20 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor26 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor34 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.pnlUnit = New System.Windows.Forms.FlowLayoutPanel
        Me.OtherRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.btnCancel = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.btnOK = New PSC.Framework.UI.Forms.Control.BasicButton
        Me.ModelToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SMMSiRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.UpdateRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.MiniRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.SHRMRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.SMMSRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.CustomPanel = New PSC.Framework.UI.Forms.Control.BasicPanel
        Me.CustomComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
        Me.SME_DIRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.SPE_SDIRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MultiLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.SMMSeRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.SHRMeRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.SHRMiRadioButton = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.shtIndoor = New Midarel.SFC.UI.Forms.Control.SettingSheet
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rdoIndoor27 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor29 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.rdoIndoor30 = New PSC.Framework.UI.Forms.Control.BasicRadioButton
        Me.pnlIndoorUnit.SuspendLayout()
        Me.pnlUnit.SuspendLayout()
        Me.CustomPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MultiLayoutPanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.shtIndoor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'MultiRadioButton
        '
        Me.MultiRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.MultiRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.MultiRadioButton.Name = "MultiRadioButton"
        Me.MultiRadioButton.Size = New System.Drawing.Size(87, 30)
        Me.MultiRadioButton.TabIndex = 0
        Me.MultiRadioButton.TabStop = True
        Me.MultiRadioButton.Tag = "0"
        Me.MultiRadioButton.Text = "マルチ"
        Me.MultiRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MultiRadioButton.UseVisualStyleBackColor = True
        '
        'PackageRadioButton
        '
        Me.PackageRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.PackageRadioButton.Location = New System.Drawing.Point(3, 75)
        Me.PackageRadioButton.Name = "PackageRadioButton"
        Me.PackageRadioButton.Size = New System.Drawing.Size(87, 30)
        Me.PackageRadioButton.TabIndex = 2
        Me.PackageRadioButton.TabStop = True
        Me.PackageRadioButton.Tag = "2"
        Me.PackageRadioButton.Text = "パッケージ"
        Me.PackageRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PackageRadioButton.UseVisualStyleBackColor = True
        '
        'CustomRadioButton
        '
        Me.CustomRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.CustomRadioButton.Location = New System.Drawing.Point(3, 39)
        Me.CustomRadioButton.Name = "CustomRadioButton"
        Me.CustomRadioButton.Size = New System.Drawing.Size(87, 30)
        Me.CustomRadioButton.TabIndex = 1
        Me.CustomRadioButton.TabStop = True
        Me.CustomRadioButton.Tag = "1"
        Me.CustomRadioButton.Text = "カスタム"
        Me.CustomRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CustomRadioButton.UseVisualStyleBackColor = True
        '
        'pnlIndoorUnit
        '
        Me.pnlIndoorUnit.AutoSize = True
        Me.pnlIndoorUnit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor01)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor02)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor03)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor04)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor05)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor06)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor07)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor08)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor09)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor10)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor23)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor11)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor12)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor13)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor14)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor15)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor16)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor17)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor18)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor19)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor21)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor24)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor25)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor20)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor26)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor27)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor29)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor30)
        Me.pnlIndoorUnit.Controls.Add(Me.rdoIndoor34)
        Me.pnlIndoorUnit.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIndoorUnit.Location = New System.Drawing.Point(6, 6)
        Me.pnlIndoorUnit.Name = "pnlIndoorUnit"
        Me.pnlIndoorUnit.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.pnlIndoorUnit.Size = New System.Drawing.Size(572, 111)
        Me.pnlIndoorUnit.TabIndex = 0
        '
        'rdoIndoor01
        '
        Me.rdoIndoor01.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor01.Image = CType(resources.GetObject("rdoIndoor01.Image"), System.Drawing.Image)
        Me.rdoIndoor01.Location = New System.Drawing.Point(3, 3)
        Me.rdoIndoor01.Name = "rdoIndoor01"
        Me.rdoIndoor01.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor01.TabIndex = 0
        Me.rdoIndoor01.TabStop = True
        Me.rdoIndoor01.Tag = "1"
        Me.rdoIndoor01.UseVisualStyleBackColor = True
        '
        'rdoIndoor02
        '
        Me.rdoIndoor02.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor02.Image = CType(resources.GetObject("rdoIndoor02.Image"), System.Drawing.Image)
        Me.rdoIndoor02.Location = New System.Drawing.Point(47, 3)
        Me.rdoIndoor02.Name = "rdoIndoor02"
        Me.rdoIndoor02.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor02.TabIndex = 1
        Me.rdoIndoor02.TabStop = True
        Me.rdoIndoor02.Tag = "2"
        Me.rdoIndoor02.UseVisualStyleBackColor = True
        '
        'rdoIndoor03
        '
        Me.rdoIndoor03.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor03.Image = CType(resources.GetObject("rdoIndoor03.Image"), System.Drawing.Image)
        Me.rdoIndoor03.Location = New System.Drawing.Point(91, 3)
        Me.rdoIndoor03.Name = "rdoIndoor03"
        Me.rdoIndoor03.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor03.TabIndex = 2
        Me.rdoIndoor03.TabStop = True
        Me.rdoIndoor03.Tag = "3"
        Me.rdoIndoor03.UseVisualStyleBackColor = True
        '
        'rdoIndoor04
        '
        Me.rdoIndoor04.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor04.Image = CType(resources.GetObject("rdoIndoor04.Image"), System.Drawing.Image)
        Me.rdoIndoor04.Location = New System.Drawing.Point(135, 3)
        Me.rdoIndoor04.Name = "rdoIndoor04"
        Me.rdoIndoor04.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor04.TabIndex = 3
        Me.rdoIndoor04.TabStop = True
        Me.rdoIndoor04.Tag = "4"
        Me.rdoIndoor04.UseVisualStyleBackColor = True
        '
        'rdoIndoor05
        '
        Me.rdoIndoor05.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor05.Image = CType(resources.GetObject("rdoIndoor05.Image"), System.Drawing.Image)
        Me.rdoIndoor05.Location = New System.Drawing.Point(179, 3)
        Me.rdoIndoor05.Name = "rdoIndoor05"
        Me.rdoIndoor05.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor05.TabIndex = 4
        Me.rdoIndoor05.TabStop = True
        Me.rdoIndoor05.Tag = "5"
        Me.rdoIndoor05.UseVisualStyleBackColor = True
        '
        'rdoIndoor06
        '
        Me.rdoIndoor06.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor06.Image = CType(resources.GetObject("rdoIndoor06.Image"), System.Drawing.Image)
        Me.rdoIndoor06.Location = New System.Drawing.Point(223, 3)
        Me.rdoIndoor06.Name = "rdoIndoor06"
        Me.rdoIndoor06.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor06.TabIndex = 5
        Me.rdoIndoor06.TabStop = True
        Me.rdoIndoor06.Tag = "6"
        Me.rdoIndoor06.UseVisualStyleBackColor = True
        '
        'rdoIndoor07
        '
        Me.rdoIndoor07.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor07.Image = CType(resources.GetObject("rdoIndoor07.Image"), System.Drawing.Image)
        Me.rdoIndoor07.Location = New System.Drawing.Point(267, 3)
        Me.rdoIndoor07.Name = "rdoIndoor07"
        Me.rdoIndoor07.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor07.TabIndex = 6
        Me.rdoIndoor07.TabStop = True
        Me.rdoIndoor07.Tag = "7"
        Me.rdoIndoor07.UseVisualStyleBackColor = True
        '
        'rdoIndoor08
        '
        Me.rdoIndoor08.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor08.Image = CType(resources.GetObject("rdoIndoor08.Image"), System.Drawing.Image)
        Me.rdoIndoor08.Location = New System.Drawing.Point(311, 3)
        Me.rdoIndoor08.Name = "rdoIndoor08"
        Me.rdoIndoor08.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor08.TabIndex = 7
        Me.rdoIndoor08.TabStop = True
        Me.rdoIndoor08.Tag = "8"
        Me.rdoIndoor08.UseVisualStyleBackColor = True
        '
        'rdoIndoor09
        '
        Me.rdoIndoor09.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor09.Image = CType(resources.GetObject("rdoIndoor09.Image"), System.Drawing.Image)
        Me.rdoIndoor09.Location = New System.Drawing.Point(355, 3)
        Me.rdoIndoor09.Name = "rdoIndoor09"
        Me.rdoIndoor09.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor09.TabIndex = 8
        Me.rdoIndoor09.TabStop = True
        Me.rdoIndoor09.Tag = "9"
        Me.rdoIndoor09.UseVisualStyleBackColor = True
        '
        'rdoIndoor10
        '
        Me.rdoIndoor10.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor10.Image = CType(resources.GetObject("rdoIndoor10.Image"), System.Drawing.Image)
        Me.rdoIndoor10.Location = New System.Drawing.Point(399, 3)
        Me.rdoIndoor10.Name = "rdoIndoor10"
        Me.rdoIndoor10.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor10.TabIndex = 9
        Me.rdoIndoor10.TabStop = True
        Me.rdoIndoor10.Tag = "10"
        Me.rdoIndoor10.UseVisualStyleBackColor = True
        '
        'rdoIndoor23
        '
        Me.rdoIndoor23.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor23.Image = CType(resources.GetObject("rdoIndoor23.Image"), System.Drawing.Image)
        Me.rdoIndoor23.Location = New System.Drawing.Point(443, 3)
        Me.rdoIndoor23.Name = "rdoIndoor23"
        Me.rdoIndoor23.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor23.TabIndex = 10
        Me.rdoIndoor23.TabStop = True
        Me.rdoIndoor23.Tag = "23"
        Me.rdoIndoor23.UseVisualStyleBackColor = False
        '
        'rdoIndoor11
        '
        Me.rdoIndoor11.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor11.Image = CType(resources.GetObject("rdoIndoor11.Image"), System.Drawing.Image)
        Me.rdoIndoor11.Location = New System.Drawing.Point(487, 3)
        Me.rdoIndoor11.Name = "rdoIndoor11"
        Me.rdoIndoor11.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor11.TabIndex = 11
        Me.rdoIndoor11.TabStop = True
        Me.rdoIndoor11.Tag = "11"
        Me.rdoIndoor11.UseVisualStyleBackColor = True
        '
        'rdoIndoor12
        '
        Me.rdoIndoor12.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor12.Image = CType(resources.GetObject("rdoIndoor12.Image"), System.Drawing.Image)
        Me.rdoIndoor12.Location = New System.Drawing.Point(531, 3)
        Me.rdoIndoor12.Name = "rdoIndoor12"
        Me.rdoIndoor12.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor12.TabIndex = 12
        Me.rdoIndoor12.TabStop = True
        Me.rdoIndoor12.Tag = "12"
        Me.rdoIndoor12.UseVisualStyleBackColor = True
        '
        'rdoIndoor13
        '
        Me.rdoIndoor13.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor13.Image = CType(resources.GetObject("rdoIndoor13.Image"), System.Drawing.Image)
        Me.rdoIndoor13.Location = New System.Drawing.Point(3, 39)
        Me.rdoIndoor13.Name = "rdoIndoor13"
        Me.rdoIndoor13.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor13.TabIndex = 13
        Me.rdoIndoor13.TabStop = True
        Me.rdoIndoor13.Tag = "13"
        Me.rdoIndoor13.UseVisualStyleBackColor = True
        '
        'rdoIndoor14
        '
        Me.rdoIndoor14.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor14.Image = CType(resources.GetObject("rdoIndoor14.Image"), System.Drawing.Image)
        Me.rdoIndoor14.Location = New System.Drawing.Point(47, 39)
        Me.rdoIndoor14.Name = "rdoIndoor14"
        Me.rdoIndoor14.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor14.TabIndex = 14
        Me.rdoIndoor14.TabStop = True
        Me.rdoIndoor14.Tag = "14"
        Me.rdoIndoor14.UseVisualStyleBackColor = True
        '
        'rdoIndoor15
        '
        Me.rdoIndoor15.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor15.Image = CType(resources.GetObject("rdoIndoor15.Image"), System.Drawing.Image)
        Me.rdoIndoor15.Location = New System.Drawing.Point(91, 39)
        Me.rdoIndoor15.Name = "rdoIndoor15"
        Me.rdoIndoor15.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor15.TabIndex = 15
        Me.rdoIndoor15.TabStop = True
        Me.rdoIndoor15.Tag = "15"
        Me.rdoIndoor15.UseVisualStyleBackColor = True
        '
        'rdoIndoor16
        '
        Me.rdoIndoor16.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor16.Image = CType(resources.GetObject("rdoIndoor16.Image"), System.Drawing.Image)
        Me.rdoIndoor16.Location = New System.Drawing.Point(135, 39)
        Me.rdoIndoor16.Name = "rdoIndoor16"
        Me.rdoIndoor16.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor16.TabIndex = 16
        Me.rdoIndoor16.TabStop = True
        Me.rdoIndoor16.Tag = "16"
        Me.rdoIndoor16.UseVisualStyleBackColor = True
        '
        'rdoIndoor17
        '
        Me.rdoIndoor17.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor17.Image = CType(resources.GetObject("rdoIndoor17.Image"), System.Drawing.Image)
        Me.rdoIndoor17.Location = New System.Drawing.Point(179, 39)
        Me.rdoIndoor17.Name = "rdoIndoor17"
        Me.rdoIndoor17.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor17.TabIndex = 17
        Me.rdoIndoor17.TabStop = True
        Me.rdoIndoor17.Tag = "17"
        Me.rdoIndoor17.UseVisualStyleBackColor = True
        '
        'rdoIndoor18
        '
        Me.rdoIndoor18.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor18.Image = CType(resources.GetObject("rdoIndoor18.Image"), System.Drawing.Image)
        Me.rdoIndoor18.Location = New System.Drawing.Point(223, 39)
        Me.rdoIndoor18.Name = "rdoIndoor18"
        Me.rdoIndoor18.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor18.TabIndex = 18
        Me.rdoIndoor18.TabStop = True
        Me.rdoIndoor18.Tag = "18"
        Me.rdoIndoor18.UseVisualStyleBackColor = True
        '
        'rdoIndoor19
        '
        Me.rdoIndoor19.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor19.Image = CType(resources.GetObject("rdoIndoor19.Image"), System.Drawing.Image)
        Me.rdoIndoor19.Location = New System.Drawing.Point(267, 39)
        Me.rdoIndoor19.Name = "rdoIndoor19"
        Me.rdoIndoor19.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor19.TabIndex = 19
        Me.rdoIndoor19.TabStop = True
        Me.rdoIndoor19.Tag = "19"
        Me.rdoIndoor19.UseVisualStyleBackColor = True
        '
        'rdoIndoor21
        '
        Me.rdoIndoor21.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor21.Image = CType(resources.GetObject("rdoIndoor21.Image"), System.Drawing.Image)
        Me.rdoIndoor21.Location = New System.Drawing.Point(311, 39)
        Me.rdoIndoor21.Name = "rdoIndoor21"
        Me.rdoIndoor21.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor21.TabIndex = 20
        Me.rdoIndoor21.TabStop = True
        Me.rdoIndoor21.Tag = "21"
        Me.rdoIndoor21.UseVisualStyleBackColor = False
        '
        'rdoIndoor24
        '
        Me.rdoIndoor24.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor24.Image = CType(resources.GetObject("rdoIndoor24.Image"), System.Drawing.Image)
        Me.rdoIndoor24.Location = New System.Drawing.Point(355, 39)
        Me.rdoIndoor24.Name = "rdoIndoor24"
        Me.rdoIndoor24.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor24.TabIndex = 21
        Me.rdoIndoor24.TabStop = True
        Me.rdoIndoor24.Tag = "24"
        Me.rdoIndoor24.UseVisualStyleBackColor = True
        '
        'rdoIndoor25
        '
        Me.rdoIndoor25.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor25.Image = CType(resources.GetObject("rdoIndoor25.Image"), System.Drawing.Image)
        Me.rdoIndoor25.Location = New System.Drawing.Point(399, 39)
        Me.rdoIndoor25.Name = "rdoIndoor25"
        Me.rdoIndoor25.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor25.TabIndex = 22
        Me.rdoIndoor25.TabStop = True
        Me.rdoIndoor25.Tag = "25"
        Me.rdoIndoor25.UseVisualStyleBackColor = True
        '
        'rdoIndoor20
        '
        Me.rdoIndoor20.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor20.Image = CType(resources.GetObject("rdoIndoor20.Image"), System.Drawing.Image)
        Me.rdoIndoor20.Location = New System.Drawing.Point(443, 39)
        Me.rdoIndoor20.Name = "rdoIndoor20"
        Me.rdoIndoor20.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor20.TabIndex = 23
        Me.rdoIndoor20.TabStop = True
        Me.rdoIndoor20.Tag = "20"
        Me.rdoIndoor20.UseVisualStyleBackColor = False
        '
        'rdoIndoor26
        '
        Me.rdoIndoor26.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor26.BackColor = System.Drawing.SystemColors.Control
        Me.rdoIndoor26.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoIndoor26.Image = CType(resources.GetObject("rdoIndoor26.Image"), System.Drawing.Image)
        Me.rdoIndoor26.Location = New System.Drawing.Point(487, 39)
        Me.rdoIndoor26.Name = "rdoIndoor26"
        Me.rdoIndoor26.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor26.TabIndex = 24
        Me.rdoIndoor26.TabStop = True
        Me.rdoIndoor26.Tag = "26"
        Me.rdoIndoor26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoIndoor26.UseVisualStyleBackColor = False
        '
        'rdoIndoor34
        '
        Me.rdoIndoor34.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor34.BackColor = System.Drawing.SystemColors.Control
        Me.rdoIndoor34.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoIndoor34.Image = CType(resources.GetObject("rdoIndoor34.Image"), System.Drawing.Image)
        Me.rdoIndoor34.Location = New System.Drawing.Point(91, 75)
        Me.rdoIndoor34.Name = "rdoIndoor34"
        Me.rdoIndoor34.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor34.TabIndex = 31
        Me.rdoIndoor34.TabStop = True
        Me.rdoIndoor34.Tag = "34"
        Me.rdoIndoor34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoIndoor34.UseVisualStyleBackColor = False
        '
        'pnlUnit
        '
        Me.pnlUnit.AutoSize = True
        Me.pnlUnit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlUnit.Controls.Add(Me.MultiRadioButton)
        Me.pnlUnit.Controls.Add(Me.CustomRadioButton)
        Me.pnlUnit.Controls.Add(Me.PackageRadioButton)
        Me.pnlUnit.Controls.Add(Me.OtherRadioButton)
        Me.pnlUnit.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlUnit.Location = New System.Drawing.Point(3, 3)
        Me.pnlUnit.Name = "pnlUnit"
        Me.pnlUnit.Size = New System.Drawing.Size(93, 144)
        Me.pnlUnit.TabIndex = 0
        '
        'OtherRadioButton
        '
        Me.OtherRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.OtherRadioButton.Location = New System.Drawing.Point(3, 111)
        Me.OtherRadioButton.Name = "OtherRadioButton"
        Me.OtherRadioButton.Size = New System.Drawing.Size(87, 30)
        Me.OtherRadioButton.TabIndex = 3
        Me.OtherRadioButton.TabStop = True
        Me.OtherRadioButton.Tag = "3"
        Me.OtherRadioButton.Text = "その他"
        Me.OtherRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OtherRadioButton.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(289, 9)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 34)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(198, 9)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 34)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'SMMSiRadioButton
        '
        Me.SMMSiRadioButton.AutoSize = True
        Me.SMMSiRadioButton.Location = New System.Drawing.Point(132, 3)
        Me.SMMSiRadioButton.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.SMMSiRadioButton.Name = "SMMSiRadioButton"
        Me.SMMSiRadioButton.Size = New System.Drawing.Size(64, 16)
        Me.SMMSiRadioButton.TabIndex = 0
        Me.SMMSiRadioButton.TabStop = True
        Me.SMMSiRadioButton.Tag = Midarel.UnitTypes.SMMS_i
        Me.SMMSiRadioButton.Text = "SMMS-i"
        Me.SMMSiRadioButton.UseVisualStyleBackColor = True
        '
        'UpdateRadioButton
        '
        Me.UpdateRadioButton.AutoSize = True
        Me.UpdateRadioButton.Location = New System.Drawing.Point(504, 3)
        Me.UpdateRadioButton.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.UpdateRadioButton.Name = "UpdateRadioButton"
        Me.UpdateRadioButton.Size = New System.Drawing.Size(59, 16)
        Me.UpdateRadioButton.TabIndex = 3
        Me.UpdateRadioButton.TabStop = True
        Me.UpdateRadioButton.Tag = Midarel.UnitTypes.Update
        Me.UpdateRadioButton.Text = "更新用"
        Me.UpdateRadioButton.UseVisualStyleBackColor = True
        '
        'MiniRadioButton
        '
        Me.MiniRadioButton.AutoSize = True
        Me.MiniRadioButton.Location = New System.Drawing.Point(420, 3)
        Me.MiniRadioButton.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.MiniRadioButton.Name = "MiniRadioButton"
        Me.MiniRadioButton.Size = New System.Drawing.Size(82, 16)
        Me.MiniRadioButton.TabIndex = 4
        Me.MiniRadioButton.TabStop = True
        Me.MiniRadioButton.Tag = Midarel.UnitTypes.Mini
        Me.MiniRadioButton.Text = "Mini-SMMS"
        Me.MiniRadioButton.UseVisualStyleBackColor = True
        '
        'SHRMRadioButton
        '
        Me.SHRMRadioButton.AutoSize = True
        Me.SHRMRadioButton.Location = New System.Drawing.Point(330, 3)
        Me.SHRMRadioButton.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.SHRMRadioButton.Name = "SHRMRadioButton"
        Me.SHRMRadioButton.Size = New System.Drawing.Size(88, 16)
        Me.SHRMRadioButton.TabIndex = 2
        Me.SHRMRadioButton.TabStop = True
        Me.SHRMRadioButton.Tag = Midarel.UnitTypes.SHRM_a
        Me.SHRMRadioButton.Text = "冷房フレックス"
        Me.SHRMRadioButton.UseVisualStyleBackColor = True
        '
        'SMMSRadioButton
        '
        Me.SMMSRadioButton.AutoSize = True
        Me.SMMSRadioButton.Location = New System.Drawing.Point(257, 3)
        Me.SMMSRadioButton.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.SMMSRadioButton.Name = "SMMSRadioButton"
        Me.SMMSRadioButton.Size = New System.Drawing.Size(71, 16)
        Me.SMMSRadioButton.TabIndex = 1
        Me.SMMSRadioButton.TabStop = True
        Me.SMMSRadioButton.Tag = Midarel.UnitTypes.SMMS
        Me.SMMSRadioButton.Text = "冷房切替"
        Me.SMMSRadioButton.UseVisualStyleBackColor = True
        '
        'CustomPanel
        '
        Me.CustomPanel.Controls.Add(Me.CustomComboBox)
        Me.CustomPanel.Controls.Add(Me.SME_DIRadioButton)
        Me.CustomPanel.Controls.Add(Me.SPE_SDIRadioButton)
        Me.CustomPanel.Location = New System.Drawing.Point(102, 42)
        Me.CustomPanel.Name = "CustomPanel"
        Me.CustomPanel.Size = New System.Drawing.Size(474, 30)
        Me.CustomPanel.TabIndex = 2
        '
        'CustomComboBox
        '
        Me.CustomComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CustomComboBox.FormattingEnabled = True
        Me.CustomComboBox.Location = New System.Drawing.Point(267, 5)
        Me.CustomComboBox.Name = "CustomComboBox"
        Me.CustomComboBox.Size = New System.Drawing.Size(121, 20)
        Me.CustomComboBox.TabIndex = 2
        '
        'SME_DIRadioButton
        '
        Me.SME_DIRadioButton.AutoSize = True
        Me.SME_DIRadioButton.Location = New System.Drawing.Point(135, 7)
        Me.SME_DIRadioButton.Name = "SME_DIRadioButton"
        Me.SME_DIRadioButton.Size = New System.Drawing.Size(46, 16)
        Me.SME_DIRadioButton.TabIndex = 1
        Me.SME_DIRadioButton.TabStop = True
        Me.SME_DIRadioButton.Tag = ""
        Me.SME_DIRadioButton.Text = "SME"
        Me.SME_DIRadioButton.UseVisualStyleBackColor = True
        '
        'SPE_SDIRadioButton
        '
        Me.SPE_SDIRadioButton.AutoSize = True
        Me.SPE_SDIRadioButton.Location = New System.Drawing.Point(3, 7)
        Me.SPE_SDIRadioButton.Name = "SPE_SDIRadioButton"
        Me.SPE_SDIRadioButton.Size = New System.Drawing.Size(44, 16)
        Me.SPE_SDIRadioButton.TabIndex = 0
        Me.SPE_SDIRadioButton.TabStop = True
        Me.SPE_SDIRadioButton.Tag = ""
        Me.SPE_SDIRadioButton.Text = "SPE"
        Me.SPE_SDIRadioButton.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.MultiLayoutPanel)
        Me.Panel1.Controls.Add(Me.pnlUnit)
        Me.Panel1.Controls.Add(Me.CustomPanel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(584, 150)
        Me.Panel1.TabIndex = 0
        '
        'MultiLayoutPanel
        '
        Me.MultiLayoutPanel.Controls.Add(Me.SMMSeRadioButton)
        Me.MultiLayoutPanel.Controls.Add(Me.SHRMeRadioButton)
        Me.MultiLayoutPanel.Controls.Add(Me.SMMSiRadioButton)
        Me.MultiLayoutPanel.Controls.Add(Me.SHRMiRadioButton)
        Me.MultiLayoutPanel.Controls.Add(Me.SMMSRadioButton)
        Me.MultiLayoutPanel.Controls.Add(Me.SHRMRadioButton)
        Me.MultiLayoutPanel.Controls.Add(Me.MiniRadioButton)
        Me.MultiLayoutPanel.Controls.Add(Me.UpdateRadioButton)
        Me.MultiLayoutPanel.Location = New System.Drawing.Point(102, 11)
        Me.MultiLayoutPanel.Name = "MultiLayoutPanel"
        Me.MultiLayoutPanel.Size = New System.Drawing.Size(474, 25)
        Me.MultiLayoutPanel.TabIndex = 3
        Me.MultiLayoutPanel.WrapContents = False
        '
        'SMMSeRadioButton
        '
        Me.SMMSeRadioButton.AutoSize = True
        Me.SMMSeRadioButton.Location = New System.Drawing.Point(1, 3)
        Me.SMMSeRadioButton.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.SMMSeRadioButton.Name = "SMMSeRadioButton"
        Me.SMMSeRadioButton.Size = New System.Drawing.Size(67, 16)
        Me.SMMSeRadioButton.TabIndex = 6
        Me.SMMSeRadioButton.TabStop = True
        Me.SMMSeRadioButton.Tag = Midarel.UnitTypes.SMMS_e
        Me.SMMSeRadioButton.Text = "SMMS-e"
        Me.SMMSeRadioButton.UseVisualStyleBackColor = True
        '
        'SHRMeRadioButton
        '
        Me.SHRMeRadioButton.AutoSize = True
        Me.SHRMeRadioButton.Location = New System.Drawing.Point(70, 3)
        Me.SHRMeRadioButton.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.SHRMeRadioButton.Name = "SHRMeRadioButton"
        Me.SHRMeRadioButton.Size = New System.Drawing.Size(60, 16)
        Me.SHRMeRadioButton.TabIndex = 7
        Me.SHRMeRadioButton.TabStop = True
        Me.SHRMeRadioButton.Tag = Midarel.UnitTypes.SHRM_e
        Me.SHRMeRadioButton.Text = "shrm-e"
        Me.SHRMeRadioButton.UseVisualStyleBackColor = True
        '
        'SHRMiRadioButton
        '
        Me.SHRMiRadioButton.AutoSize = True
        Me.SHRMiRadioButton.Location = New System.Drawing.Point(198, 3)
        Me.SHRMiRadioButton.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.SHRMiRadioButton.Name = "SHRMiRadioButton"
        Me.SHRMiRadioButton.Size = New System.Drawing.Size(57, 16)
        Me.SHRMiRadioButton.TabIndex = 5
        Me.SHRMiRadioButton.TabStop = True
        Me.SHRMiRadioButton.Tag = Midarel.UnitTypes.SHRM_i
        Me.SHRMiRadioButton.Text = "shrm-i"
        Me.SHRMiRadioButton.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.shtIndoor)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.pnlIndoorUnit)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 150)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(6, 6, 6, 0)
        Me.Panel2.Size = New System.Drawing.Size(584, 353)
        Me.Panel2.TabIndex = 1
        '
        'shtIndoor
        '
        Me.shtIndoor.AllowDragDropRange = False
        Me.shtIndoor.AllowDropDown = False
        Me.shtIndoor.Data = CType(resources.GetObject("shtIndoor.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtIndoor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtIndoor.ExclusionString = "\/:;*?""'&<>|,#"
        Me.shtIndoor.IsRunning = False
        Me.shtIndoor.Location = New System.Drawing.Point(6, 117)
        MessageManager5.Resource = Nothing
        Me.shtIndoor.MessageManager = MessageManager5
        Me.shtIndoor.Name = "shtIndoor"
        Me.shtIndoor.Reentrant = True
        SheetInputCollection1.Capacity = 0
        SheetSetting1.SheetInputCollection = SheetInputCollection1
        SheetSizeCollection1.Capacity = 0
        SheetSetting1.SheetSizeCollection = SheetSizeCollection1
        Me.shtIndoor.SheetSetting = SheetSetting1
        Me.shtIndoor.Size = New System.Drawing.Size(572, 184)
        Me.shtIndoor.SortEnabled = True
        Me.shtIndoor.SortKey = -1
        Me.shtIndoor.SortKeyCompare = ColumnCompare1
        Me.shtIndoor.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtIndoor.SystemType = CType(-1, Midarel.SystemTypes)
        Me.shtIndoor.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(6, 301)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(572, 52)
        Me.Panel3.TabIndex = 2
        '
        'rdoIndoor27
        '
        Me.rdoIndoor27.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor27.BackColor = System.Drawing.SystemColors.Control
        Me.rdoIndoor27.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoIndoor27.Image = CType(resources.GetObject("rdoIndoor27.Image"), System.Drawing.Image)
        Me.rdoIndoor27.Location = New System.Drawing.Point(531, 39)
        Me.rdoIndoor27.Name = "rdoIndoor27"
        Me.rdoIndoor27.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor27.TabIndex = 28
        Me.rdoIndoor27.TabStop = True
        Me.rdoIndoor27.Tag = "27"
        Me.rdoIndoor27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoIndoor27.UseVisualStyleBackColor = False
        '
        'rdoIndoor29
        '
        Me.rdoIndoor29.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor29.BackColor = System.Drawing.SystemColors.Control
        Me.rdoIndoor29.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoIndoor29.Image = CType(resources.GetObject("rdoIndoor29.Image"), System.Drawing.Image)
        Me.rdoIndoor29.Location = New System.Drawing.Point(3, 75)
        Me.rdoIndoor29.Name = "rdoIndoor29"
        Me.rdoIndoor29.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor29.TabIndex = 29
        Me.rdoIndoor29.TabStop = True
        Me.rdoIndoor29.Tag = "29"
        Me.rdoIndoor29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoIndoor29.UseVisualStyleBackColor = False
        '
        'rdoIndoor30
        '
        Me.rdoIndoor30.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoIndoor30.BackColor = System.Drawing.SystemColors.Control
        Me.rdoIndoor30.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoIndoor30.Image = CType(resources.GetObject("rdoIndoor30.Image"), System.Drawing.Image)
        Me.rdoIndoor30.Location = New System.Drawing.Point(47, 75)
        Me.rdoIndoor30.Name = "rdoIndoor30"
        Me.rdoIndoor30.Size = New System.Drawing.Size(38, 30)
        Me.rdoIndoor30.TabIndex = 30
        Me.rdoIndoor30.TabStop = True
        Me.rdoIndoor30.Tag = "30"
        Me.rdoIndoor30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoIndoor30.UseVisualStyleBackColor = False
        '
        'IndoorModelSelectDialog
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(584, 525)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IndoorModelSelectDialog"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "室内機モデル選択"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.pnlIndoorUnit.ResumeLayout(False)
        Me.pnlUnit.ResumeLayout(False)
        Me.CustomPanel.ResumeLayout(False)
        Me.CustomPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MultiLayoutPanel.ResumeLayout(False)
        Me.MultiLayoutPanel.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.shtIndoor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MultiRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents PackageRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents CustomRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents pnlIndoorUnit As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlUnit As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnCancel As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents btnOK As PSC.Framework.UI.Forms.Control.BasicButton
    Friend WithEvents rdoIndoor01 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor02 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor03 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor04 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor05 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor06 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor07 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor08 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor09 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor10 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor11 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor12 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor13 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor14 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents OtherRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor15 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor16 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor17 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor18 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor19 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor20 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents ModelToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents rdoIndoor21 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents SMMSRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents MiniRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents SHRMRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents UpdateRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents CustomPanel As PSC.Framework.UI.Forms.Control.BasicPanel
    Friend WithEvents SPE_SDIRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents SME_DIRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents CustomComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
    Friend WithEvents SMMSiRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor24 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor25 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor23 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents shtIndoor As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents rdoIndoor26 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents MultiLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents SHRMiRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents SMMSeRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents SHRMeRadioButton As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor27 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor29 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor30 As PSC.Framework.UI.Forms.Control.BasicRadioButton
    Friend WithEvents rdoIndoor34 As PSC.Framework.UI.Forms.Control.BasicRadioButton

End Class

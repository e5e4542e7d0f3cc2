' Keeps the configuration window's menu items, toolbar buttons and tab pages in step with the
' current sheet selections and the loaded Settings, and re-runs sheet updates after a setting
' changes. The menu methods read each sheet's selected rows and selection blocks and turn them
' into Enabled flags. ChangeTabPageVisible removes and re-adds tab pages according to system type,
' country, server type and the demand channels found in the settings. The item methods build
' short-lived Sheets wrappers around the form's sheet controls and the shared Settings, and call
' their update routines, sometimes once per row. Several of them read shared window state: the
' node selected in ZoneTreeView, _selectedGatawayNo and IsSecretMode.
Imports PSC.Framework.Common
Imports PSC.Framework.UI.Forms
Imports Midarel.SFC.Common

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region "コントロール"
#End Region

#Region "変数"
#End Region

#Region "メニュー・ボタン使用制御"

#Region "室外機メニュー使用変更処理"
    ''' <summary>
    ''' Works out the outermost top and bottom rows across all selection blocks, then sets the
    ''' Enabled flags from them. Example: blocks at rows 2–2 and 5–7 give top 2 and bottom 7, so
    ''' multiRange and two blocks disable Copy, MultiCopy and Insert, while Delete stays enabled.
    ''' </summary>
    Private Sub ChangeOutdoorMenuEnabled()
        Dim rowSelected As Boolean = 0 < shtOutdoor.GetSelectedRows().Length
        '先頭行と最終行
        Dim topRow As Integer = -1
        Dim bottomRow As Integer = -1
        ' -1 marks "no block seen yet", so the first block always seeds both bounds. With no
        ' blocks both stay -1, which makes multiRange False.
        For Each range As GrapeCity.Win.ElTabelleSheet.Range In shtOutdoor.GetBlocks()
            If topRow = -1 OrElse topRow > range.TopRow Then
                topRow = range.TopRow
            End If
            If bottomRow = -1 OrElse bottomRow < range.BottomRow Then
                bottomRow = range.BottomRow
            End If
        Next

        '複数行範囲選択
        Dim multiRange As Boolean = topRow <> bottomRow
        ' Copy needs exactly one block, even when that block spans several rows. MultiCopy and
        ' Insert instead need all blocks to lie on a single row.
        Dim singleBlock As Boolean = shtOutdoor.GetBlocks().Length = 1
        OperationOutdoorCopyToolStripMenuItem.Enabled = rowSelected And singleBlock
        OperationOutdoorMultiCopyToolStripMenuItem.Enabled = rowSelected And Not multiRange
        OperationOutdoorDeleteToolStripMenuItem.Enabled = rowSelected
        OperationOutdoorInsertToolStripMenuItem.Enabled = rowSelected And Not multiRange
    End Sub
#End Region

#Region "室内機メニュー使用変更処理"
    ''' <summary>
    ''' Same bound calculation as the outdoor sheet, plus Up/Down and Clear rules that depend on
    ''' where the selection sits in the sheet.
    ''' </summary>
    Private Sub ChangeIndoorMenuEnabled()
        Dim rowSelected As Boolean = 0 < shtIndoor.GetSelectedRows().Length
        '先頭行と最終行
        Dim topRow As Integer = -1
        Dim bottomRow As Integer = -1
        For Each range As GrapeCity.Win.ElTabelleSheet.Range In shtIndoor.GetBlocks()
            If topRow = -1 OrElse topRow > range.TopRow Then
                topRow = range.TopRow
            End If
            If bottomRow = -1 OrElse bottomRow < range.BottomRow Then
                bottomRow = range.BottomRow
            End If
        Next

        '複数行範囲選択
        Dim multiRange As Boolean = topRow <> bottomRow
        Dim singleBlock As Boolean = shtIndoor.GetBlocks().Length = 1
        '先頭で上移動不可、最終行で下移動不可
        Dim firstRow As Boolean = topRow = 0
        ' When the sheet has no rows and nothing is selected, bottomRow -1 equals MaxRows - 1, so
        ' lastRow is True. rowSelected still keeps Down disabled.
        Dim lastRow As Boolean = bottomRow = shtIndoor.MaxRows - 1
        OperationIndoorCopyToolStripMenuItem.Enabled = rowSelected And singleBlock
        OperationIndoorMultiCopyToolStripMenuItem.Enabled = rowSelected And Not multiRange
        OperationIndoorDeleteToolStripMenuItem.Enabled = rowSelected
        OperationIndoorInsertToolStripMenuItem.Enabled = rowSelected And Not multiRange
        ' Moving needs one block that does not touch the boundary in the move direction. Example:
        ' with 5 rows, a block at rows 3–4 enables Up but disables Down, because bottomRow 4 =
        ' MaxRows - 1.
        OperationIndoorUpToolStripMenuItem.Enabled = rowSelected And singleBlock And Not firstRow
        OperationIndoorDownToolStripMenuItem.Enabled = rowSelected And singleBlock And Not lastRow
        ' Clear depends only on the sheet having rows, not on the selection.
        OperationIndoorClearToolStripMenuItem.Enabled = 0 < shtIndoor.MaxRows
    End Sub
#End Region

#Region "デジタル入出力機器メニュー使用変更処理"
    ''' <summary>
    ''' Same selection rules as the outdoor sheet. This sheet has no Insert, Up or Down items to
    ''' update.
    ''' </summary>
    Private Sub ChangeDigitalIOEquipmentMenuEnabled()
        Dim rowSelected As Boolean = 0 < shtDigitalIOEquipment.GetSelectedRows().Length
        '先頭行と最終行
        Dim topRow As Integer = -1
        Dim bottomRow As Integer = -1
        For Each range As GrapeCity.Win.ElTabelleSheet.Range In shtDigitalIOEquipment.GetBlocks()
            If topRow = -1 OrElse topRow > range.TopRow Then
                topRow = range.TopRow
            End If
            If bottomRow = -1 OrElse bottomRow < range.BottomRow Then
                bottomRow = range.BottomRow
            End If
        Next

        '複数行範囲選択
        Dim multiRange As Boolean = topRow <> bottomRow
        Dim singleBlock As Boolean = shtDigitalIOEquipment.GetBlocks().Length = 1
        OperationDigitalIOEquipmentCopyToolStripMenuItem.Enabled = rowSelected And singleBlock
        OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.Enabled = rowSelected And Not multiRange
        OperationDigitalIOEquipmentDeleteToolStripMenuItem.Enabled = rowSelected
    End Sub
#End Region

#Region "ゾーンメニュー使用変更処理"
    ''' <summary>
    ''' Uses the same Copy/MultiCopy/Insert/Up/Down rules as the indoor sheet. It also controls
    ''' tenant items that depend on the zone-name combo box and the tenant lists in Settings.
    ''' </summary>
    Private Sub ChangeZoneMenuEnabled()
        Dim rowSelected As Boolean = 0 < shtZoneNameSetting.GetSelectedRows().Length
        '先頭行と最終行
        Dim topRow As Integer = -1
        Dim bottomRow As Integer = -1
        For Each range As GrapeCity.Win.ElTabelleSheet.Range In shtZoneNameSetting.GetBlocks()
            If topRow = -1 OrElse topRow > range.TopRow Then
                topRow = range.TopRow
            End If
            If bottomRow = -1 OrElse bottomRow < range.BottomRow Then
                bottomRow = range.BottomRow
            End If
        Next

        '複数行範囲選択
        Dim multiRange As Boolean = topRow <> bottomRow
        Dim singleBlock As Boolean = shtZoneNameSetting.GetBlocks().Length = 1
        '先頭で上移動不可、最終行で下移動不可
        Dim firstRow As Boolean = topRow = 0
        Dim lastRow As Boolean = bottomRow = shtZoneNameSetting.MaxRows - 1
        OperationZoneNameCopyToolStripMenuItem.Enabled = rowSelected And singleBlock
        OperationZoneNameMultiCopyToolStripMenuItem.Enabled = rowSelected And Not multiRange
        OperationZoneNameDeleteToolStripMenuItem.Enabled = rowSelected
        OperationZoneNameInsertToolStripMenuItem.Enabled = rowSelected And Not multiRange
        OperationZoneNameUpToolStripMenuItem.Enabled = rowSelected And singleBlock And Not firstRow
        OperationZoneNameDownToolStripMenuItem.Enabled = rowSelected And singleBlock And Not lastRow
        ' Numbering is enabled whenever the sheet has at least one row, whatever the selection.
        OperationZoneNameNumberingToolStripMenuItem.Enabled = 0 < shtZoneNameSetting.MaxRows

        'テナント設定
        Dim TenantSetting As Boolean = cmbZoneName.SelectedIndex = 2
        ' Available removes the tenant items from the menu and toolbar layout entirely, unless the
        ' combo box has index 2 selected.
        OperationZoneNameSetTenantToolStripMenuItem.Available = TenantSetting
        ZoneNameSetTenantToolStripButton.Available = TenantSetting
        ' The menu item is enabled only when no tenant names exist yet and at least one
        ' monthly-report tenant does. This is independent of Available, so it can be enabled while
        ' hidden.
        OperationZoneNameSetTenantToolStripMenuItem.Enabled = (Settings.ZoneNameSetting.TenantNames.Count = 0 AndAlso 0 < Settings.ZoneNameSetting.MonthlyReportTenants.Count)
    End Sub
#End Region

#Region "制御通信用メニュー使用変更処理"
    ''' <summary>
    ''' Shared by the control-communication sheets: the supplied delete button is enabled only while
    ''' the supplied sheet has a selected row.
    ''' </summary>
    Private Sub ChangeControlCommunicationEnabled(ByVal deleteButton As Button, ByVal sheet As Midarel.SFC.UI.Forms.Control.SettingSheet)
        Dim rowSelected As Boolean = 0 < sheet.GetSelectedRows().Length
        deleteButton.Enabled = rowSelected
    End Sub
#End Region

#End Region

#Region "表示制御"

    ''' <summary>
    ''' Each early Exit Sub leaves the demand tab where it currently is. Only the cases that reach
    ''' the Remove rebuild its presence from the demand channels in the settings.
    ''' </summary>
    Private Sub ChangeTabPageVisible()

        'ワイヤレスDIO以外はデジタル入出力機器タブを表示しない
        If Settings.SystemType <> SystemTypes.WirelessDIO Then
            Me.tabSetting.Controls.Remove(Me.DigitalIOEquipmentTabPage)
            OperationDigitalIOEquipmentToolStripMenuItem.Visible = False
        End If

        'デマンド表示される場合のタブの表示
        Select Case Settings.SystemType
            ' For PC, Mini and Handy, a single-server setup outside the USA keeps the current
            ' tabs. Other server types, or the USA, go on to the channel search.
            Case SystemTypes.PC, SystemTypes.Mini, SystemTypes.Handy
                If Settings.ServerType = ServerTypes.Single AndAlso Settings.CountryType <> CountryTypes.USA Then
                    '初期設定でデマンドタブを表示しない
                    Exit Sub
                End If
            ' These types always fall through to the data-driven check.
            Case SystemTypes.WirelessDIO, SystemTypes.CompliantEX, SystemTypes.CompliantLargeEX
            Case SystemTypes.Compliant, SystemTypes.CompliantLarge
                ' Compliant types reach the channel search only for the USA. Any system type not
                ' listed exits.
                If Settings.CountryType <> CountryTypes.USA Then Exit Sub
            Case Else
                Exit Sub
        End Select

        'デマンド項目の表示変更はデータの設定で行う
        Me.tabSetting.Controls.Remove(Me.DemandTabPage)
        ' The first channel with the Demand function found re-adds the tab and ends the method.
        ' Controls.Add appends it, so after the Remove it comes back as the last tab page.
        For Each serverSetting As Midarel.Entity.ServerSetting In Sheets.DigitalIOSheets.ChannelServers(Settings)
            ' Every digital I/O interface of every server whose channels the interface page edits
            ' is searched before the controller's built-in I/O.
            For index As Integer = 0 To serverSetting.DigitalIOCount - 1
                Dim digitalIOCollection As Midarel.Entity.DigitalIOCollection = serverSetting.DigitalIOInterface(index)
                If 0 < digitalIOCollection.GetChannelList(IOFunctions.Demand).Length Then
                    Me.tabSetting.Controls.Add(Me.DemandTabPage)
                    Exit Sub
                End If
            Next
        Next

        ' The built-in I/O is searched only for these system types. For PC, Mini and Handy it is
        ' searched only when ControllerBuiltInIO is not OFF; WirelessDIO searches it regardless.
        Select Case Settings.SystemType
            Case SystemTypes.PC, SystemTypes.Mini, SystemTypes.Handy, SystemTypes.WirelessDIO
                If Settings.SystemSetting.ControllerBuiltInIO <> Permissions.OFF OrElse Settings.SystemType = SystemTypes.WirelessDIO Then
                    For Each relayInterface As Midarel.Entity.RelayInterface In Settings.ControllerBuildInSetting.IOInterface
                        If 0 < relayInterface.GetChannelList(IOFunctions.Demand).Length Then
                            Me.tabSetting.Controls.Add(Me.DemandTabPage)
                            Exit Sub
                        End If
                    Next
                End If
        End Select
    End Sub

#End Region

#Region "設定項目表示処理"

    ''' <summary>
    ''' Refreshes the server, IO kit and relay-address sheets in turn. Each wrapper is built fresh
    ''' around its sheet control and Settings. SetServerCombobox runs last so the combo box is
    ''' filled after the sheets are updated.
    ''' </summary>
    Public Sub ChangeServerVisible()
        'サーバー設定
        Dim serverSheet As New Sheets.ServerSheets(shtServerSetting, Settings)
        '項目設定
        serverSheet.ChangeSettingHidden()
        '連動No設定
        serverSheet.SetIPAddress()
        '見出し設定
        serverSheet.SetName()
        '値設定
        serverSheet.SetValue()

        'IOキット登録設定
        Dim ioSheet As New Sheets.IOKitSheets(shtIOKitSetting, Settings)
        '項目設定
        ioSheet.ChangeChannelHidden()
        '見出し設定
        ioSheet.SetHeader()
        '値設定
        ioSheet.SetValue()

        '割り当て番号設定
        Dim addressSheet As New Sheets.AddressSheets(shtInterfaceAddress, Settings)
        '項目設定
        addressSheet.ChangeRelayHidden(Me.IsSecretMode)

        'サーバー項目コンボボックス設定
        SetServerCombobox()
    End Sub

    ''' <summary>
    ''' The outdoor sheet is always updated. The indoor sheet's parent zone comes from the tree
    ''' selection for WebBased systems, and from Settings.ZoneSetting otherwise.
    ''' </summary>
    Private Sub ChangeServerItem()
        '室外機項目設定
        Dim outdoorSheet As New Sheets.OutdoorSheets(shtOutdoor, Settings)
        outdoorSheet.ChangeServerItems()

        '全体設定で操作したサーバーの設定をツリーで選択したゾーンの情報に反映
        Select Case Me.Settings.SystemType
            Case SystemTypes.WebBased
                ' For WebBased, nothing is done to the indoor sheet unless the selected tree
                ' node's Tag is a ZoneComposite.
                If Not TypeOf (Me.ZoneTreeView.SelectedNode.Tag) Is Midarel.Entity.ZoneComposite Then Exit Sub
                Dim parent As Midarel.Entity.ZoneComposite = Me.ZoneTreeView.SelectedNode.Tag
                '室内機項目設定
                Dim indoorSheet As New Sheets.IndoorSheets(shtIndoor, Settings, parent)
                indoorSheet.ChangeServerItem()
            Case Else
                '室内機項目設定
                Dim indoorSheet As New Sheets.IndoorSheets(shtIndoor, Settings, Settings.ZoneSetting)
                indoorSheet.ChangeServerItem()
        End Select
    End Sub

    ''' <summary>
    ''' Relay columns follow IsSecretMode. The digital and pulse interface sheets show only what
    ''' belongs to the gateway in _selectedGatawayNo.
    ''' </summary>
    Private Sub ChangeInterfaceVisible()
        '全符合器設定
        Dim addressSheet As New Sheets.AddressSheets(shtInterfaceAddress, Settings)
        '項目設定
        addressSheet.ChangeRelayHidden(Me.IsSecretMode)

        'デジタルI/F番地設定
        Dim digitalIOSheet As New Sheets.DigitalIOSheets(shtInterfaceSettingDio, Settings)
        ' _selectedGatawayNo is window state set elsewhere in the class, so it must be current
        ' before this runs.
        digitalIOSheet.ChangeInterfaceHidden(_selectedGatawayNo)
        'パルスI/F番地設定
        Dim pulseSheet As New Sheets.PulseSheets(shtInterfaceSettingPulse, Settings)
        pulseSheet.ChangeInterfaceHidden(_selectedGatawayNo)
    End Sub

    ''' <summary>
    ''' Re-applies interface-dependent items row by row, first on every outdoor row and then on
    ''' every indoor row.
    ''' </summary>
    Private Sub ChangeInterfaceItem()
        '室外機項目設定
        Dim outdoorSheet As New Sheets.OutdoorSheets(shtOutdoor, Settings)
        For row As Integer = 0 To shtOutdoor.MaxRows - 1
            outdoorSheet.ChangeInterfaceItem(row)
        Next

        '全体設定で操作したサーバーの設定をツリーで選択したゾーンの情報に反映
        If Not TypeOf (Me.ZoneTreeView.SelectedNode.Tag) Is Midarel.Entity.ZoneComposite AndAlso Me.Settings.SystemType = SystemTypes.WebBased Then Exit Sub
        Dim parent As Midarel.Entity.ZoneComposite = Me.ZoneTreeView.SelectedNode.Tag
        '室内機項目設定
        Dim indoorSheet As New Sheets.IndoorSheets(shtIndoor, Settings, parent)
        For row As Integer = 0 To shtIndoor.MaxRows - 1
            indoorSheet.ChangeInterfaceItem(row)
        Next
    End Sub

    ''' <summary>
    ''' Contact names on the digital and pulse sheets and the outdoor power-meter items are
    ''' refreshed for every system type. Further channel handling is then chosen by system type.
    ''' </summary>
    Private Sub ChangeChannelItem()
        'デジタル入力の接点名設定
        Dim digitalIOSheet As New Sheets.DigitalIOSheets(shtInterfaceSettingDio, Settings)
        digitalIOSheet.SetName()

        'パルスの接点名設定
        Dim pulseSheet As New Sheets.PulseSheets(shtInterfaceSettingPulse, Settings)
        pulseSheet.SetName()

        'Al-Mini用電力計項目設定
        Dim outdoorSheet As New Sheets.OutdoorSheets(shtOutdoor, Settings)
        outdoorSheet.ChangePowerMeterChannelItem()

        Select Case Settings.SystemType
            Case SystemTypes.Mini, SystemTypes.Handy, SystemTypes.WirelessDIO
                ChangeChannelItemTouchScreen()
            Case SystemTypes.Compliant, SystemTypes.CompliantLarge, SystemTypes.CompliantEX, SystemTypes.CompliantLargeEX
                ChangeChannelItemCompliant()
            Case SystemTypes.WebBased
                ChangeChannelItemWebBased()
            Case SystemTypes.BACnet
                ChangeChannelItemBACnet()
            ' These types, and any type not listed, get no additional channel update.
            Case SystemTypes.PAC, SystemTypes.GPAC, SystemTypes.EcoPower, SystemTypes.EcoPowerLarge, SystemTypes.EcoPowerStandardModel
        End Select
    End Sub

    ''' <summary>
    ''' Unlike ChangeServerItem, this exits for any system type when the selected node's Tag is not
    ''' a ZoneComposite, and then updates each indoor row.
    ''' </summary>
    Private Sub ChangeOutdoorItem()
        If Not TypeOf (Me.ZoneTreeView.SelectedNode.Tag) Is Midarel.Entity.ZoneComposite Then Exit Sub
        Dim parent As Midarel.Entity.ZoneComposite = Me.ZoneTreeView.SelectedNode.Tag
        '室内機項目設定
        Dim indoorSheet As New Sheets.IndoorSheets(shtIndoor, Settings, parent)
        For row As Integer = 0 To shtIndoor.MaxRows - 1
            indoorSheet.ChangeOutdoorItem(row)
        Next
    End Sub

    ''' <summary>
    ''' Both sheets are put into BeginUpdate with IsRunning set while the wrappers rewrite zone-name
    ''' items. Indoor rows are skipped for WebBased, and the equipment sheet is updated only for
    ''' WirelessDIO.
    ''' </summary>
    Private Sub ChangeZoneNameItem()
        Try
            shtIndoor.BeginUpdate()
            shtIndoor.IsRunning = True

            '室内機項目設定
            If Settings.SystemType <> SystemTypes.WebBased Then
                Dim indoorSheet As New Sheets.IndoorSheets(shtIndoor, Settings, Nothing)
                indoorSheet.ChangeZoneNameItem()
            End If

            ' The equipment sheet is placed into update mode even when its wrapper is not called,
            ' so that the Finally block's EndUpdate has a matching BeginUpdate.
            shtDigitalIOEquipment.BeginUpdate()
            shtDigitalIOEquipment.IsRunning = True

            If Settings.SystemType = SystemTypes.WirelessDIO Then
                'デジタル入出力機器項目設定
                Dim digitalIOEquipmentSheet As New Sheets.DigitalIOEquipmentSheets(shtDigitalIOEquipment, Settings)
                digitalIOEquipmentSheet.ChangeZoneNameItem()
            End If

        Finally
            ' Runs even if a wrapper throws, so both sheets always leave IsRunning False and end
            ' their update.
            shtIndoor.IsRunning = False
            shtIndoor.EndUpdate()
            shtDigitalIOEquipment.IsRunning = False
            shtDigitalIOEquipment.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the parameterless overload, but passes the changed zone item and changeNoList.
    ''' The wrappers renumber or rename only what the mapping lists instead of rebuilding every
    ''' item.
    ''' </summary>
    Private Sub ChangeZoneNameItem(ByVal zone As ZoneNameItems, ByVal changeNoList As Generic.Dictionary(Of Integer, Integer))
        Try
            shtIndoor.BeginUpdate()
            shtIndoor.IsRunning = True

            '室内機項目設定
            If Settings.SystemType <> SystemTypes.WebBased Then
                Dim indoorSheet As New Sheets.IndoorSheets(shtIndoor, Settings, Nothing)
                indoorSheet.ChangeZoneNameItem(zone, changeNoList)
            End If

            shtDigitalIOEquipment.BeginUpdate()
            shtDigitalIOEquipment.IsRunning = True

            If Settings.SystemType = SystemTypes.WirelessDIO Then
                'デジタル入出力機器項目設定
                Dim digitalIOEquipmentSheet As New Sheets.DigitalIOEquipmentSheets(shtDigitalIOEquipment, Settings)
                digitalIOEquipmentSheet.ChangeZoneNameItem(zone, changeNoList)
            End If

        Finally
            shtIndoor.IsRunning = False
            shtIndoor.EndUpdate()

            shtDigitalIOEquipment.IsRunning = False
            shtDigitalIOEquipment.EndUpdate()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Acts only on rows whose Tag is an OutdoorSetting. Other rows are left untouched.
    ''' </summary>
    Private Sub ChangeChildrenUnitValue(ByVal column As Integer, ByVal row As Integer, ByVal value As Object)
        If TypeOf shtOutdoor.Rows(row).Tag Is Midarel.Entity.OutdoorSetting Then
            Dim outdoorSetting As Midarel.Entity.OutdoorSetting = DirectCast(shtOutdoor.Rows(row).Tag, Midarel.Entity.OutdoorSetting)
            ' The capacity entry is looked up by the unit type's integer value and the capacity
            ' number. A Nothing result means no combined-model data, so nothing further is done.
            Dim equipmentCollection As Midarel.Entity.OutdoorCapacity = Parameter.EquipmentEntity.GetOutdoorCapacity(CInt(outdoorSetting.UnitType), outdoorSetting.CapacityNo)
            ' Only combinations of more than one model have children to update.
            If equipmentCollection IsNot Nothing AndAlso 1 < equipmentCollection.CombinedModel.Count Then
                Dim outdoorSheets As New Sheets.OutdoorSheets(shtOutdoor, Settings)
                ' Passes the child count as Count - 1. Example: a three-model combination passes
                ' 2, so the changed column value is copied to the two entries that follow the
                ' parent row.
                outdoorSheets.ChangeChildrenValue(column, row, equipmentCollection.CombinedModel.Count - 1, value)
            End If
        End If
    End Sub

End Class

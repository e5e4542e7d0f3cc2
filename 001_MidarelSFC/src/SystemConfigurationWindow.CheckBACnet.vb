' Validates the whole system configuration before it is used, stopping at the first problem it
' finds. Each check reads the shared Settings object and the sheet controls of
' SystemConfigurationWindow. On a failure it moves focus to the offending cell, zone or tab and
' throws an ApplicationException carrying a MessageManager text; it does not catch that exception
' itself. The checks run in a fixed order: system, server and address sheets, per-gateway network
' values, outdoor units, unit counts, per-zone indoor units, and finally the control-link sheets
' for some server types.
Imports System.Net
Imports PSC.Framework.Common
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.UI.Forms.Control
Imports Midarel.SFC.Utility

Partial Public Class SystemConfigurationWindow
    Inherits Midarel.SFC.BaseWindow

#Region " Check Sheet "

    ''' <summary>
    ''' Returns normally only if every check passes; otherwise the caller receives the first
    ''' ApplicationException raised. Later checks assume earlier ones passed. For example, the
    ''' outdoor checks rely on the sheet having been numbered and checked first, so reordering the
    ''' steps changes which error is reported and can break later lookups.
    ''' </summary>
    Private Sub CheckBACnet()
        ' The form is disabled for the whole run so the user cannot edit sheets while they are
        ' being read; the Finally block re-enables it on success, on any thrown exception, and on
        ' the early Return near the end.
        Try
            Me.Enabled = False

            ''システム名称、機器選択（形式、冷凍機仕向、冷媒仕向、最大台数、R2リピータ接続台数、ゲートウェイ接続台数、制御リモコン接続台数）
            Call New Sheets.SystemSheets(Me.shtSystem, Settings).Check()
            ' The building name is tested against the configured exclusion characters for this
            ' system type, and focus goes to the first cell of the system sheet. The message names
            ' that row by its header caption.
            If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, Me.Settings.SystemSetting.BuildingName, Settings.SystemType) Then
                Me.SetSheetFocus(0, 0, Me.shtSystem)
                Throw New ApplicationException(MessageManager.GetMessage(208, New String() {Me.shtSystem.RowHeaders(0).Caption}))
            End If

            'サーバ設定
            Call New Sheets.ServerSheets(Me.shtServerSetting, Me.Settings).Check()

            'インターフェース及びアドレス
            Call New Sheets.AddressSheets(Me.shtInterfaceAddress, Me.Settings).Check()

            'サーバ名称及びIPアドレスの検証
            Dim gatewayCount As Integer = Settings.SystemSetting.GatewayCount
            ' Gateway n is on row n of the server sheet (GatawayServerSettings(n - 1)), so a
            ' GatewayCount of 0 skips the network checks entirely.
            For serverIndex As Integer = 1 To gatewayCount
                ' Each gateway's name is validated first, then its addresses are parsed, and only
                ' then are they checked semantically. A malformed address is therefore reported
                ' with the generic message 209 before any of the stricter utility checks can run
                ' on it.
                Dim serverSetting As Midarel.Entity.ServerSetting = Settings.GatawayServerSettings(serverIndex - 1)
                If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, serverSetting.Name, Settings.SystemType) Then
                    Me.SetSheetFocus(0, serverIndex, Me.shtServerSetting)
                    ' Message 237 is inserted into 289, that result into 208, and the whole text
                    ' is then passed through String.Format with the row caption. Any placeholder
                    ' left in the composed text is filled with the gateway's row header.
                    Throw New ApplicationException(String.Format(MessageManager.GetMessage(208, New String() {MessageManager.GetMessage(289, New String() {MessageManager.GetMessage(237)})}), Me.shtServerSetting.RowHeaders(0, serverIndex).Caption))
                End If

                Dim parsedAddress As IPAddress = Nothing
                ' In SetSheetFocus the first argument is the column, matching the ColumnHeaders
                ' index used in the message. Column 1 holds the IP address, 2 the subnet mask and
                ' 3 the default gateway.
                If IPAddress.TryParse(serverSetting.IPAddress, parsedAddress) = False Then
                    Me.SetSheetFocus(1, serverIndex, Me.shtServerSetting)
                    Throw New ApplicationException(MessageManager.GetMessage(209, New String() {String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, serverIndex).Caption, MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(1).Caption}))
                End If

                parsedAddress = Nothing
                If IPAddress.TryParse(serverSetting.SubnetMask, parsedAddress) = False Then
                    Me.SetSheetFocus(2, serverIndex, Me.shtServerSetting)
                    Throw New ApplicationException(MessageManager.GetMessage(209, New String() {String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, serverIndex).Caption, MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(2).Caption}))
                End If

                If String.IsNullOrEmpty(serverSetting.DefaultGateway.Replace(".", "")) = False Then
                    parsedAddress = Nothing
                    If IPAddress.TryParse(serverSetting.DefaultGateway, parsedAddress) = False Then
                        Me.SetSheetFocus(3, serverIndex, Me.shtServerSetting)
                        Throw New ApplicationException(MessageManager.GetMessage(209, New String() {String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, serverIndex).Caption, MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(3).Caption}))
                    End If
                End If

                ' These checks only run once IPAddress.TryParse has accepted the text. The
                ' StringUtility checks add rules beyond syntax; the IP failure uses message 218
                ' with no arguments, unlike the subnet and gateway failures.
                If StringUtility.CheckValidIpAddress(serverSetting.IPAddress) = False Then
                    Me.SetSheetFocus(1, serverIndex, Me.shtServerSetting)
                    Throw New ApplicationException(MessageManager.GetMessage(218))
                End If

                If StringUtility.CheckValidSubnetMask(serverSetting.SubnetMask) = False Then
                    Me.SetSheetFocus(2, serverIndex, Me.shtServerSetting)
                    Throw New ApplicationException(MessageManager.GetMessage(209, New String() {String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, serverIndex).Caption, MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(2).Caption}))
                End If

                ' The gateway is validated together with the IP address and subnet mask, so all
                ' three must already have parsed above.
                If String.IsNullOrEmpty(serverSetting.DefaultGateway.Replace(".", "")) = False AndAlso StringUtility.CheckValidDefaultGateway(serverSetting.IPAddress, serverSetting.SubnetMask, serverSetting.DefaultGateway) = False Then
                    Me.SetSheetFocus(3, serverIndex, Me.shtServerSetting)
                    Throw New ApplicationException(MessageManager.GetMessage(209, New String() {String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, serverIndex).Caption, MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(3).Caption}))
                End If

                ' When CheckPrivateSegmentAddress returns True, the address is rejected for every
                ' server type except EC62.
                If StringUtility.CheckPrivateSegmentAddress(serverSetting.IPAddress) AndAlso Settings.ServerType <> Midarel.ServerTypes.EC62 Then
                    Me.SetSheetFocus(1, serverIndex, Me.shtServerSetting)
                    Throw New ApplicationException(MessageManager.GetMessage(266))
                End If
            Next

            ' This check has no cell to focus, so only the message is shown.
            If SettingUtility.HasNoFunctionChannel(Settings) Then
                Throw New ApplicationException(MessageManager.GetMessage(2001))
            End If

            Call New Sheets.DigitalIOSheets(Me.shtInterfaceSettingDio, Me.Settings).CheckSameControlLinkFunction()

            ''戸外機
            Dim tmpOutdoorSheet As New Sheets.OutdoorSheets(Me.shtOutdoor, Me.Settings)
            ' Missing serial numbers are filled in before Check runs, so Check and the later row
            ' loop see the numbered sheet.
            tmpOutdoorSheet.NumberingSerialNoMissing()
            Call tmpOutdoorSheet.Check()
            ' The limit is looked up by the server combo's selected index. For example, if
            ' MaxParentUnit returned 8 and 9 outdoor settings exist, message 248 reports 8.
            If Me.Settings.OutdoorSettings.Count > tmpOutdoorSheet.MaxParentUnit(cmbServer.SelectedIndex) Then
                Call Me.SetSheetFocus(0, 0, Me.shtOutdoor)
                Throw New ApplicationException(MessageManager.GetMessage(248, New String() {CStr(tmpOutdoorSheet.MaxParentUnit(cmbServer.SelectedIndex))}))
            End If

            '戸外機連絡線の検証
            For row As Integer = 0 To Me.shtOutdoor.MaxRows - 1
                ' Only rows whose Tag holds an OutdoorSetting are checked; rows without one are
                ' skipped. The sheet row index is used for focus and, plus one, as the 1-based row
                ' number in messages.
                If TypeOf Me.shtOutdoor.Rows(row).Tag Is Midarel.Entity.OutdoorSetting Then
                    Dim pair As Midarel.Entity.OutdoorSetting = CType(Me.shtOutdoor.Rows(row).Tag, Midarel.Entity.OutdoorSetting)

                    If pair.InterfaceNo = 0 Then
                        Call Me.SetSheetFocus(1, row, Me.shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(214, New String() {Me.shtOutdoor.ColumnHeaders(1).Caption, (row + 1).ToString()}))
                    End If

                    If pair.LineAddress = 0 Then
                        Call Me.SetSheetFocus(2, row, Me.shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(229))
                    End If

                    '室外機名称
                    If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, pair.UnitName, Settings.SystemType) Then
                        Call Me.SetSheetFocus(5, row, Me.shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(208, New String() {String.Format("{0} {1}{2}", Me.shtOutdoor.ColumnHeaders(5).Caption, Me.shtOutdoor.CornerHeaders(0, 0).Caption, row + 1)}))
                    End If

                    'マルチValidate
                    If Parameter.EquipmentEntity.GetOutdoorCapacity(pair.UnitType, pair.CapacityNo) Is Nothing Then
                        Call Me.SetSheetFocus(4, row, Me.shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(284))
                    End If

                    ' An outdoor unit with no connected indoor units is rejected; the loop after
                    ' it needs at least one unit to test.
                    Dim connectedIndoorList As List(Of Midarel.Entity.IndoorSetting) = Settings.ZoneSetting.GetConnectedIndoorList(pair, False)
                    If connectedIndoorList.Count = 0 Then
                        Call Me.SetSheetFocus(2, row, Me.shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(293))
                    End If

                    ' The flag stays True unless at least one connected indoor unit is a parent. A
                    ' multi outdoor unit connected to a non-multi indoor unit fails with 297
                    ' before the parent rule is reached.
                    Dim isNoParentChildUnit As Boolean = True
                    For Each indoor As Midarel.Entity.IndoorSetting In connectedIndoorList
                        If pair.IsMulti AndAlso indoor.IsMulti = False Then
                            'マルチに接続する室内機がマルチでない場合。
                            Call Me.SetSheetFocus(2, row, Me.shtOutdoor)
                            Throw New ApplicationException(MessageManager.GetMessage(297))
                        End If

                        If indoor.IsParent Then
                            isNoParentChildUnit = False
                        End If
                    Next

                    If isNoParentChildUnit Then
                        '親子でない場合
                        Call Me.SetSheetFocus(2, row, Me.shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(244))
                    End If

                    ' Every other outdoor setting is compared by reference, so a unit is never
                    ' matched against itself. Two units on the same server clash if they share
                    ' interface and line address (234) or local serial number (292). The row being
                    ' scanned is the one that gets focus.
                    For Each opuinfo As Midarel.Entity.OutdoorSetting In Settings.OutdoorSettings
                        If opuinfo Is pair = False Then
                            If opuinfo.Server = pair.Server AndAlso opuinfo.InterfaceNo = pair.InterfaceNo AndAlso opuinfo.LineAddress = pair.LineAddress Then
                                Call Me.SetSheetFocus(1, row, Me.shtOutdoor)
                                Throw New ApplicationException(MessageManager.GetMessage(234))
                            End If
                            If opuinfo.Server = pair.Server AndAlso opuinfo.LocalSerialNo = pair.LocalSerialNo Then
                                Call Me.SetSheetFocus(9, row, Me.shtOutdoor)
                                Throw New ApplicationException(MessageManager.GetMessage(292))
                            End If
                        End If
                    Next
                End If
            Next

            ' 対室内機数チェック
            If (Settings.ServerType <> Midarel.ServerTypes.EC62) Then
                ' Only for server types other than EC62, the system sheet's indoor unit count must
                ' equal the counted value exactly. For example, a setting of 10 against a count of
                ' 12 gives 220, and 12 against 10 gives 221. Focus goes to row 6 of the system
                ' sheet.
                Dim indoorCount As Integer = SettingUtility.GetIndoorCount(Settings, Settings.ZoneSetting.GetIndoorList())

                If (Settings.SystemSetting.IndoorUnitCount < indoorCount) Then
                    Call Me.SetSheetFocus(0, 6, Me.shtSystem)
                    Throw New ApplicationException(MessageManager.GetMessage(220))
                ElseIf (Settings.SystemSetting.IndoorUnitCount > indoorCount) Then
                    Call Me.SetSheetFocus(0, 6, Me.shtSystem)
                    Throw New ApplicationException(MessageManager.GetMessage(221))
                End If
            End If

            ''台数マスク
            Dim serverTypeCount As Integer = Settings.SystemSetting.GatewayCount
            For serverTypeInterfaceIndex As Integer = 1 To serverTypeCount
                Dim serverTypeInfo As Midarel.Entity.ServerSetting = Settings.GatawayServerSettings(serverTypeInterfaceIndex - 1)
                ' The limits are applied per gateway: the indoor count on one server may not
                ' exceed GetMaxIndoor, and the count on each of its TcsNet interfaces may not
                ' exceed 64. For example, 65 units counted on one interface fail with 250. Only
                ' the indoor tab is selected, since no single cell is at fault.
                If SettingUtility.GetIndoorCount(Settings, Settings.ZoneSetting.GetIndoorListToServer(serverTypeInfo.No)) > ConstUtility.GetMaxIndoor(Settings) Then
                    Me.tabSetting.SelectTab(Me.IndoorTabPage)
                    Throw New ApplicationException(MessageManager.GetMessage(249, New String() {ConstUtility.GetMaxIndoor(Settings).ToString(), serverTypeInfo.MasterName}))
                End If

                Dim count As Integer = serverTypeInfo.TcsNetCount
                For interfaceIndex As Integer = 0 To count - 1
                    Dim interfaceSetting As Midarel.Entity.RelayInterface = serverTypeInfo.TcsNetInterface(interfaceIndex)
                    If 64 < SettingUtility.GetIndoorCount(Settings, Settings.ZoneSetting.GetindoorListToInterface(serverTypeInfo.No, interfaceSetting.InterfaceNo)) Then
                        Me.tabSetting.SelectTab(Me.IndoorTabPage)
                        Throw New ApplicationException(String.Format(MessageManager.GetMessage(250), serverTypeInfo.MasterName, interfaceSetting.InterfaceNo))
                    End If
                Next
            Next

            ''室内機
            For Each zone As Midarel.Entity.ZoneComposite In Me.Settings.ZoneSetting.GetZoneList()
                If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, zone.Name, Settings.SystemType) Then
                    Me.SetZoneFocus(zone)
                    Me.tabSetting.SelectTab(Me.IndoorTabPage)
                    Throw New ApplicationException(MessageManager.GetMessage(213, New String() {zone.Name}))
                End If

                ' indoorPairList holds only this zone's units and drives row focus on shtIndoor.
                ' indoorList holds all indoor units, so the duplicate checks below span zones.
                ' SetZoneFocus comes before SetSheetFocus so the sheet shows this zone when the
                ' cell is selected.
                Dim indoorPairList As List(Of Midarel.Entity.IndoorSetting) = zone.GetIndoorList(False)
                Dim indoorList As List(Of Midarel.Entity.IndoorSetting) = Me.Settings.ZoneSetting.GetIndoorList()

                ''基本チェック
                For currentIndoorIndex As Integer = 0 To indoorPairList.Count - 1
                    Dim indoor As Midarel.Entity.IndoorSetting = indoorPairList(currentIndoorIndex)

                    'チェック2.22
                    If indoor.InterfaceNo = 0 Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(1, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(214, New String() {Me.shtIndoor.ColumnHeaders(1).Caption, (currentIndoorIndex + 1).ToString()}))
                    End If

                    'チェック2.2
                    If Me.SystemDefault.RequiredCentralAddress AndAlso indoor.CentralAddress = 0 Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(2, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(214, New String() {Me.shtIndoor.ColumnHeaders(2).Caption, (currentIndoorIndex + 1).ToString()}))
                    End If

                    If indoor.LineAddress = 0 Then
                        Me.SetZoneFocus(zone)

                        Me.SetSheetFocus(3, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(214, New String() {Me.shtIndoor.ColumnHeaders(3).Caption, (currentIndoorIndex + 1).ToString()}))
                    End If

                    If indoor.ModelNo = 0 Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(4, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(214, New String() {Me.shtIndoor.ColumnHeaders(4).Caption, (currentIndoorIndex + 1).ToString()}))
                    End If

                    'チェック2.24
                    If String.IsNullOrEmpty(indoor.ModelName) Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(7, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(214, New String() {Me.shtIndoor.ColumnHeaders(7).Caption, (currentIndoorIndex + 1).ToString()}))
                    End If

                    If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, indoor.ModelName, Settings.SystemType) Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(7, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(208, New String() {Me.shtIndoor.ColumnHeaders(7).Caption}))
                    End If

                    If String.IsNullOrEmpty(indoor.UnitName) Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(8, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(214, New String() {Me.shtIndoor.ColumnHeaders(8).Caption, (currentIndoorIndex + 1).ToString()}))
                    End If

                    If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, indoor.UnitName, Settings.SystemType) Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(8, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(208, New String() {Me.shtIndoor.ColumnHeaders(8).Caption}))
                    End If

                    'チェック2.25
                    If indoor.IsMulti Then
                        ' A multi indoor unit must have a connected outdoor unit. Its capacity's
                        ' UnitType must then contain every bit of the outdoor UnitType. For
                        ' example, indoor 6 And outdoor 2 gives 2, which passes; outdoor 8 gives
                        ' 0, which is not 8, so it fails with 241. A missing capacity skips this
                        ' test and is reported just below with 284.
                        Dim parentOutdoor As Midarel.Entity.OutdoorSetting = Me.Settings.OutdoorSettings.GetConnectedOutdoorSetting(indoor)

                        ''チェック1.20->2.6
                        If parentOutdoor Is Nothing Then
                            Me.SetZoneFocus(zone)
                            Me.SetSheetFocus(1, currentIndoorIndex, Me.shtIndoor)
                            Throw New ApplicationException(MessageManager.GetMessage(219))
                        End If

                        'チェック2.6
                        Dim indoorCapacity As Midarel.Entity.Capacity = Parameter.EquipmentEntity.GetIndoorCapacity(indoor.ModelType, indoor.CapacityNo)
                        If indoorCapacity IsNot Nothing AndAlso (indoorCapacity.UnitType And parentOutdoor.UnitType) <> parentOutdoor.UnitType Then
                            Me.SetZoneFocus(zone)
                            Me.SetSheetFocus(7, currentIndoorIndex, Me.shtIndoor)
                            Dim indoorModel As Midarel.Entity.IndoorModel = Parameter.EquipmentEntity.GetIndoorModel(indoor.ModelType)
                            Dim outdoorModel As Midarel.Entity.OutdoorModel = Parameter.EquipmentEntity.GetOutdoorModel(parentOutdoor.UnitType)
                            ' Model names are used when they are found; otherwise the numeric type
                            ' is shown.
                            Throw New ApplicationException(MessageManager.GetMessage(241, New String() {If(outdoorModel Is Nothing, parentOutdoor.UnitType.ToString(), outdoorModel.Name), parentOutdoor.ModelName, If(indoorModel Is Nothing, indoor.ModelType.ToString(), indoorModel.Name), indoor.ModelName}))
                        End If
                    End If

                    'チェック2.25.2
                    If Parameter.EquipmentEntity.GetIndoorCapacity(indoor.ModelType, indoor.CapacityNo) Is Nothing Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(7, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(284))

                    End If

                    ' The count starts at 1 for the unit itself and rises for each other unit
                    ' whose ParentID equals this unit's ModelID, but only when this unit is a
                    ' parent. For example, if GetMaxFamily returned 2, a parent with two children
                    ' counts 3 and fails with 246.
                    Dim familyCount As Integer = 1
                    For Each opuinfo As Midarel.Entity.IndoorSetting In indoorList
                        If opuinfo Is indoor = False Then

                            'チェック2.9
                            If Settings.OptionSetting.CentralAddresCheck = True AndAlso indoor.Server = opuinfo.Server AndAlso indoor.InterfaceNo = opuinfo.InterfaceNo AndAlso indoor.IsParent AndAlso opuinfo.IsParent AndAlso indoor.CentralAddress > 0 AndAlso opuinfo.CentralAddress > 0 AndAlso indoor.CentralAddress = opuinfo.CentralAddress Then
                                Me.SetZoneFocus(zone)
                                Me.SetSheetFocus(2, currentIndoorIndex, Me.shtIndoor)
                                Throw New ApplicationException(MessageManager.GetMessage(278))
                            End If

                            ' Two units on the same server, interface and line address may not
                            ' share a ModelNo (235). They also may not mix multi and custom types
                            ' in either direction (281). AndAlso binds tighter than OrElse, so the
                            ' test reads (multi and custom) or (custom and multi).
                            If indoor.Server = opuinfo.Server AndAlso indoor.InterfaceNo = opuinfo.InterfaceNo AndAlso indoor.LineAddress = opuinfo.LineAddress Then
                                If indoor.ModelNo = opuinfo.ModelNo Then
                                    Me.SetZoneFocus(zone)
                                    Me.SetSheetFocus(4, currentIndoorIndex, Me.shtIndoor)
                                    Throw New ApplicationException(MessageManager.GetMessage(235))
                                End If

                                If indoor.IsMulti AndAlso opuinfo.IsCustom OrElse indoor.IsCustom AndAlso opuinfo.IsMulti Then
                                    Me.SetZoneFocus(zone)
                                    Me.SetSheetFocus(1, currentIndoorIndex, Me.shtIndoor)
                                    Throw New ApplicationException(MessageManager.GetMessage(281))
                                End If
                            End If

                            If indoor.IsParent AndAlso indoor.ModelID = opuinfo.ParentID Then
                                familyCount = familyCount + 1
                            End If
                        End If
                    Next

                    If familyCount > Utility.ConstUtility.GetMaxFamily() Then
                        Me.SetZoneFocus(zone)
                        Me.SetSheetFocus(6, currentIndoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(246))
                    End If

                    ' The comparison against all units makes this loop slow on large systems.
                    ' Every 64th unit (indices 0, 64, 128, ...) lets pending window messages run
                    ' while the form stays disabled.
                    If currentIndoorIndex Mod 64 = 0 Then Application.DoEvents()
                Next

                ''シリアル番号重複チェック
                For currentIndoorIndex As Integer = 0 To indoorPairList.Count - 1
                    Dim indoor As Midarel.Entity.IndoorSetting = indoorPairList(currentIndoorIndex)
                    ' A zero local serial number on either side is ignored, so unnumbered units do
                    ' not clash with each other. Units are compared with Equals rather than Is
                    ' here.
                    If indoor.LocalSerialNo <> 0 Then
                        For Each opuinfo As Midarel.Entity.IndoorSetting In indoorList
                            If indoor.Equals(opuinfo) = False AndAlso opuinfo.LocalSerialNo <> 0 AndAlso indoor.IsParent AndAlso opuinfo.IsParent AndAlso indoor.Server = opuinfo.Server AndAlso indoor.LocalSerialNo = opuinfo.LocalSerialNo Then
                                Me.SetZoneFocus(zone)

                                Me.SetSheetFocus(24, currentIndoorIndex, Me.shtIndoor)
                                Throw New ApplicationException(MessageManager.GetMessage(294))
                            End If
                        Next
                    End If
                Next

                ''空き番号チェック
                Dim tmpIndoorSheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, Nothing)
                ' For the listed server types the existing serial numbers are kept. For all others
                ' they are cleared first, then missing numbers are filled in. The local serial
                ' check below therefore sees the renumbered values, after the duplicate check
                ' above ran on the old ones.
                Select Case Me.Settings.ServerType
                    Case Midarel.ServerTypes.EC62, Midarel.ServerTypes.EC78, Midarel.ServerTypes.EC92, Midarel.ServerTypes.EC151A, ServerDisplayRowCM
                    Case Else
                        tmpIndoorSheet.ClearSerialNo()
                End Select
                tmpIndoorSheet.NumberingSerialNoMissing()

                ''ローカルシリアル番号チェック
                For currentIndoorIndex As Integer = 0 To indoorPairList.Count - 1
                    Dim indoorPair As Midarel.Entity.IndoorSetting = indoorPairList(currentIndoorIndex)

                    For Each indoor As Midarel.Entity.IndoorSetting In indoorList
                        If indoor Is indoorPair = False Then
                            ' Zero serial numbers are not excluded here. A parent pair matching on
                            ' server, interface, line address and serial gets 294. Any other
                            ' parent pair on the same server with the same serial gets 290, so 294
                            ' wins when both conditions hold.
                            If indoorPair.Server = indoor.Server AndAlso indoorPair.InterfaceNo = indoor.InterfaceNo AndAlso indoorPair.LineAddress = indoor.LineAddress AndAlso indoorPair.IsParent AndAlso indoor.IsParent AndAlso indoorPair.LocalSerialNo = indoor.LocalSerialNo Then
                                Me.SetZoneFocus(zone)
                                Me.SetSheetFocus(24, currentIndoorIndex, Me.shtIndoor)
                                Throw New ApplicationException(MessageManager.GetMessage(294))
                            End If
                            If indoorPair.IsParent AndAlso indoor.IsParent AndAlso indoorPair.Server = indoor.Server AndAlso indoorPair.LocalSerialNo = indoor.LocalSerialNo Then
                                Me.SetZoneFocus(zone)
                                Me.SetSheetFocus(24, currentIndoorIndex, Me.shtIndoor)
                                Throw New ApplicationException(MessageManager.GetMessage(290))
                            End If
                        End If
                    Next
                Next
            Next

            Select Case Me.Settings.ServerType
                ' The control-link, object, partner, foreign-device and per-sheet control-indoor
                ' checks run only for these server types, in this order, after all the unit checks
                ' have passed.
                Case Midarel.ServerTypes.EC62, Midarel.ServerTypes.EC78, Midarel.ServerTypes.EC92, Midarel.ServerTypes.EC151A, ServerDisplayRowCM
                    '連結番号設定
                    Call New Sheets.ControlLinkSheets(Me.ControlLinkSheet, Me.Settings).Check()
                    '制御対象設定
                    Call New Sheets.ControlObjectSheets(Me.ControlObjectSheet, Me.Settings).Check()
                    '連結相手設定
                    Call New Sheets.ControlPartnerSheets(Me.ControlPartnerSheet, Me.Settings).Check()
                    '取り合い機器設定
                    Call New Sheets.ControlForeignDeviceSheets(Me.ControlForeignDeviceSheet, Me.Settings).Check()

                    For Each controlIndoorSheet As Midarel.SFC.UI.Forms.Control.SettingSheet In Me.ControlIndoorSheets
                        Call New Sheets.ControlIndoorSheets(controlIndoorSheet, Me.Settings).Check()
                    Next

                ' For the other server types there is nothing more to check; the Return still runs
                ' the Finally block.
                Case Else
                    ''処理なし
                    Return
            End Select

        Finally
            ' Runs on every exit path, so a failed check never leaves the window disabled.
            Me.Enabled = True
        End Try
    End Sub

#End Region

End Class

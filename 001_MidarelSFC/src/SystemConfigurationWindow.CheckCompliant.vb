' Validates the whole system configuration in a fixed order before it is accepted: system sheet,
' building name and contacts, servers, addresses, the compliant server's network fields, pulse and
' digital I/O channels, outdoor units, indoor units by zone, zone names and levels. Each check
' stops at the first failure: it moves the grid focus (and sometimes the server combo or the tab)
' to the offending cell, then throws an ApplicationException carrying a MessageManager text. A
' cancelled confirmation throws OperationCanceledException instead, so callers can tell a user
' cancel from a validation error. Some steps renumber missing serial or meter numbers in Settings
' along the way, so later checks see the renumbered values.
Imports Midarel.Entity
Imports Midarel.SFC.Utility
Imports Midarel.SFC.Sheets
Imports System.Net

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region "定数（Constant)"
    'サーバー表示行(比較用冷房)
#End Region

#Region "順守確認"
    ''' <summary>
    ''' 順守確認を行う
    ''' </summary>
    Private Sub CheckCompliant()
        'システムのチェック
        Dim shtSystemSheets As New SystemSheets(shtSystem, Settings)
        ' The sheet helper's own Check runs before the field checks below. Any exception it raises
        ' ends validation before the building name is examined.
        shtSystemSheets.Check()

        '建物名入力チェック
        If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, Settings.SystemSetting.BuildingName, Settings.SystemType) Then
            ' Row 0 of the system sheet is the building name row. Its row header caption fills the
            ' message.
            SetSheetFocus(0, 0, shtSystem)
            Throw New ApplicationException(MessageManager.GetMessage(208, shtSystem.RowHeaders(0).Caption))
        End If

        '連絡先入力チェック
        For contactIndex As Integer = 0 To Settings.SystemSetting.Contacts.Length - 1
            ' Each contact is checked in array order, so only the first bad contact is reported.
            ' An empty Contacts array skips the loop.
            If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, Settings.SystemSetting.Contacts(contactIndex), Settings.SystemType) Then
                ' Contacts occupy consecutive rows starting at 76. For example, the second contact
                ' (index 1) focuses row 77 and is reported as number 2.
                SetSheetFocus(0, 76 + contactIndex, shtSystem)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(212), contactIndex + 1))
            End If
        Next

        'サーバーのチェック
        Dim serverSht As New ServerSheets(shtServerSetting, Settings)
        ' Server and address sheets validate their own grids before the compliant server's
        ' individual fields are examined.
        serverSht.Check()

        'アドレス設定のチェック
        Dim addressSht As New AddressSheets(shtInterfaceAddress, Settings)
        addressSht.Check()

        ' Every remaining server-level check reads this one ServerSetting. Its No is the index
        ' used for the server combo and the per-server indoor counts below.
        Dim compliantSetting As ServerSetting = Settings.CompliantSetting
        'サーバー名のチェック
        If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, compliantSetting.Name, Settings.SystemType) Then
            SetSheetFocus(0, ServerDisplayRowCM, shtServerSetting)
            ' The message is nested: message 237 is wrapped by 289, that text is wrapped by 208,
            ' and the row header caption of ServerDisplayRowCM is formatted into the result.
            Throw New ApplicationException(String.Format(MessageManager.GetMessage(208, MessageManager.GetMessage(289, MessageManager.GetMessage(237))), shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption))
        End If

        'IPアドレスのチェック
        Dim ip As IPAddress = Nothing
        ' The address must be in a form that IPAddress.TryParse accepts, which includes IPv6 text.
        ' Unlike the mask and gateway, an empty address is not exempted.
        If Not IPAddress.TryParse(compliantSetting.IPAddress, ip) Then
            ' Columns 1, 2 and 3 of ServerDisplayRowCM hold the IP address, subnet mask and
            ' default gateway. The column header caption names the field in the message.
            SetSheetFocus(1, ServerDisplayRowCM, shtServerSetting)
            Throw New ApplicationException(String.Format(MessageManager.GetMessage(209), shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption, shtServerSetting.ColumnHeaders(1).Caption))
        End If

        'サブネットマスクのチェック
        'ブランクの場合はチェックしない
        If compliantSetting.SubnetMask.Replace(".", "") <> String.Empty Then
            ' The IP address is parsed before this point because CheckValidDefaultGateway further
            ' down receives it.
            ip = Nothing
            If Not IPAddress.TryParse(compliantSetting.SubnetMask, ip) Then
                SetSheetFocus(2, ServerDisplayRowCM, shtServerSetting)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(209), shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption, shtServerSetting.ColumnHeaders(2).Caption))
            End If
        End If

        'デフォルトゲートウェイのチェック
        'ブランクの場合はチェックしない
        If compliantSetting.DefaultGateway.Replace(".", "") <> String.Empty Then
            ' A gateway made only of dots, such as "...", becomes empty after Replace and is
            ' treated as blank, so it is not parsed.
            ip = Nothing
            If Not IPAddress.TryParse(compliantSetting.DefaultGateway, ip) Then
                SetSheetFocus(3, ServerDisplayRowCM, shtServerSetting)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(209), shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption, shtServerSetting.ColumnHeaders(3).Caption))
            End If
        End If

        'サブネットマスクのチェック
        'ブランクの場合はチェックしない
        If compliantSetting.SubnetMask.Replace(".", "") <> String.Empty Then
            ' This second mask pass runs only after the mask has parsed. It reports through the
            ' same message and cell as a parse failure, so the user sees one error for both
            ' causes.
            If Not StringUtility.CheckValidSubnetMask(compliantSetting.SubnetMask) Then
                SetSheetFocus(2, ServerDisplayRowCM, shtServerSetting)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(209), shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption, shtServerSetting.ColumnHeaders(2).Caption))
            End If
        End If

        'デフォルトゲートウェイのチェック
        'ブランクの場合はチェックしない
        If compliantSetting.DefaultGateway.Replace(".", "") <> String.Empty Then
            ' Gateway validity is judged together with the IP address and subnet mask. It runs
            ' after all three have passed their parse checks, or after a blank mask skipped its
            ' checks.
            If Not StringUtility.CheckValidDefaultGateway(compliantSetting.IPAddress, compliantSetting.SubnetMask, compliantSetting.DefaultGateway) Then
                SetSheetFocus(3, ServerDisplayRowCM, shtServerSetting)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(209), shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption, shtServerSetting.ColumnHeaders(3).Caption))
            End If
        End If

        '機能未設定のチャンネルチェック
        If SettingUtility.HasNoFunctionChannel(Settings) Then
            ' No focus is set here, so the user gets only the message without being taken to a
            ' cell.
            Throw New ApplicationException(MessageManager.GetMessage(2001))
        End If

        'パルスの未設定番号を詰める
        Dim interfaceSheets As New PulseSheets(shtInterfaceSettingPulse, Settings)
        ' Renumbering runs before the pulse checks, so the range and duplicate checks below see
        ' the renumbered channels. The server index comes from the current combo selection, not
        ' from compliantSetting.No.
        interfaceSheets.NumberingPowerMeterNo(cmbServer.SelectedIndex)

        'パルス関連のチェック
        For pulseIndex As Integer = 0 To compliantSetting.PulseCount - 1
            ' Only channels whose IOFunction is Pulse are checked. Other channels on a pulse
            ' interface are skipped.
            Dim pulse As RelayInterface = compliantSetting.PulseInterface(pulseIndex)
            For chipsetIndex As Integer = 0 To pulse.Channels.Length - 1
                Dim chipset As Channel = pulse.Channels(chipsetIndex)
                If chipset.IOFunction <> IOFunctions.Pulse Then
                    Continue For
                End If

                'パルス定数の範囲チェック
                If chipset.PulseConstants < 0.1 OrElse chipset.PulseConstants > 99.9 Then
                    ' Before focusing, the server combo is switched to the compliant server's No,
                    ' and the pulse sheet row is then addressed.
                    cmbServer.SelectedIndex = compliantSetting.No
                    ' Each pulse interface takes eight rows on the sheet. For example, interface
                    ' index 2, channel index 3 maps to row 2*8+3 = 19.
                    SetSheetFocus(1, (pulseIndex * 8) + chipsetIndex, shtInterfaceSettingPulse)
                    Throw New ApplicationException(String.Format(MessageManager.GetMessage(222), compliantSetting.MasterName, pulseIndex + 1, chipset.Name))
                End If

                '重複するスレーブアドレスのチェック
                For searchPulseIndex As Integer = 0 To compliantSetting.PulseCount - 1
                    Dim searchPulse As RelayInterface = compliantSetting.PulseInterface(searchPulseIndex)

                    ' Each pulse channel is compared with every other pulse channel on all pulse
                    ' interfaces of this server. A pair is therefore seen from both sides, and the
                    ' first channel reached in loop order is the one focused.
                    For searchChipsetIndex As Integer = 0 To searchPulse.Channels.Length - 1
                        Dim searchChip As Channel = searchPulse.Channels(searchChipsetIndex)

                        ' Reference equality skips the channel itself. Only pulse channels with
                        ' the same SerialNo count as duplicates.
                        If chipset Is searchChip OrElse searchChip.IOFunction <> IOFunctions.Pulse OrElse searchChip.SerialNo <> chipset.SerialNo Then
                            Continue For
                        End If
                        cmbServer.SelectedIndex = compliantSetting.No
                        SetSheetFocus(3, (pulseIndex * 8) + chipsetIndex, shtInterfaceSettingPulse)
                        Throw New ApplicationException(MessageManager.GetMessage(291))
                    Next
                Next
            Next
        Next

        ' The system-operation limit applies only when the controller's built-in I/O is in use.
        ' Otherwise neither interface list is counted.
        If Settings.SystemSetting.ControllerBuiltInIO = Permissions.Use Then
            Dim sum As Integer = 0
            For i As Integer = 0 To Settings.CompliantSetting.DigitalIOInterface.Length - 1
                Dim compliantInterface As RelayInterface = Settings.CompliantSetting.DigitalIOInterface(i)
                For channelIndex As Integer = 0 To compliantInterface.Channels.Length - 1
                    ' Channels set to SystemOperation are counted across both the digital I/O and
                    ' the built-in I/O interfaces into one total.
                    If compliantInterface.Channels(channelIndex).IOFunction = IOFunctions.SystemOperation Then
                        sum += 1
                    End If
                Next
            Next
            For i As Integer = 0 To Settings.CompliantSetting.BuiltInIOInterface.Length - 1
                Dim compliantInterface As RelayInterface = Settings.CompliantSetting.BuiltInIOInterface(i)
                For channelIndex As Integer = 0 To compliantInterface.Channels.Length - 1
                    If compliantInterface.Channels(channelIndex).IOFunction = IOFunctions.SystemOperation Then
                        sum += 1
                    End If
                Next
            Next
            ' The limit is on the combined total. For example, 20 digital plus 13 built-in
            ' channels gives 33, which fails, while exactly 32 passes. The value 32 is also
            ' formatted into the message.
            If sum > 32 Then
                SetSheetFocus(0, 0, shtInterfaceSettingDio)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(271), MessageManager.GetMessage(239), 32))
            End If
        End If

        '室外機のチェック
        Dim outdoorSheets As New OutdoorSheets(shtOutdoor, Settings)
        ' Missing outdoor serial numbers are filled in before the sheet's own Check and before the
        ' duplicate checks below.
        outdoorSheets.NumberingSerialNoMissing()
        outdoorSheets.Check()

        '室外機台数オーバーのチェック
        If Settings.OutdoorSettings.Count > 48 Then
            SetSheetFocus(0, 0, shtOutdoor)
            Throw New ApplicationException(MessageManager.GetMessage(288, 48))
        End If

        ' Sheet rows are walked by position, and only rows whose Tag holds an OutdoorSetting are
        ' validated. The row index therefore doubles as the focus row and as the number shown in
        ' messages.
        For outdoorIndex As Integer = 0 To shtOutdoor.MaxRows - 1
            If TypeOf shtOutdoor.Rows(outdoorIndex).Tag Is OutdoorSetting Then
                Dim outdoor As OutdoorSetting = DirectCast(shtOutdoor.Rows(outdoorIndex).Tag, OutdoorSetting)

                'Ｉ/Ｆ番号のチェック
                If outdoor.InterfaceNo = 0 Then
                    SetSheetFocus(1, outdoorIndex, shtOutdoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtOutdoor.ColumnHeaders(1).Caption, outdoorIndex + 1))
                End If
                '室外ラインアドレスのチェック
                If outdoor.LineAddress = 0 Then
                    SetSheetFocus(2, outdoorIndex, shtOutdoor)
                    Throw New ApplicationException(MessageManager.GetMessage(229))
                End If

                '空白や禁則文字が入力されている場合のチェック
                If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, outdoor.UnitName, Settings.SystemType) Then
                    SetSheetFocus(5, outdoorIndex, shtOutdoor)
                    ' The location text is built from the unit-name column caption, a space, the
                    ' corner header caption, and the 1-based row number.
                    Throw New ApplicationException(String.Format(MessageManager.GetMessage(208), String.Format("{0} {1}{2}", shtOutdoor.ColumnHeaders(5).Caption, shtOutdoor.CornerHeaders(0, 0).Caption, outdoorIndex + 1)))
                End If

                '能力について
                If Parameter.EquipmentEntity.GetOutdoorCapacity(CInt(outdoor.UnitType), outdoor.CapacityNo) Is Nothing Then
                    SetSheetFocus(4, outdoorIndex, shtOutdoor)
                    Throw New ApplicationException(MessageManager.GetMessage(284))
                End If

                '設定があるのに接続屋内機が存在しない場合
                Dim indoorList As List(Of IndoorSetting) = Settings.ZoneSetting.GetConnectedIndoorList(outdoor, False)
                If indoorList.Count = 0 Then
                    SetSheetFocus(2, outdoorIndex, shtOutdoor)
                    Throw New ApplicationException(MessageManager.GetMessage(293))
                End If

                ' Despite its name, this flag stays True only while no connected indoor unit is a
                ' parent. Finding one parent clears it, and an error is raised only if it is still
                ' True after the loop.
                Dim hasParent As Boolean = True

                For Each indoor As IndoorSetting In indoorList
                    ' A multi outdoor unit requires every connected indoor unit to be multi as
                    ' well. The first non-multi one fails.
                    If outdoor.IsMulti AndAlso Not indoor.IsMulti Then
                        SetSheetFocus(2, outdoorIndex, shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(297))
                    End If
                    If indoor.IsParent Then
                        hasParent = False
                    End If

                Next
                '親機が設定されていない場合
                If hasParent Then
                    SetSheetFocus(2, outdoorIndex, shtOutdoor)
                    Throw New ApplicationException(MessageManager.GetMessage(244))
                End If

                ' Each outdoor unit is compared with every other setting, with reference equality
                ' skipping itself. The same Server, InterfaceNo and LineAddress together form a
                ' duplicate.
                For Each outdoorSetting As OutdoorSetting In Settings.OutdoorSettings
                    If outdoorSetting Is outdoor Then
                        Continue For
                    End If

                    If outdoorSetting.Server = outdoor.Server AndAlso outdoorSetting.InterfaceNo = outdoor.InterfaceNo AndAlso outdoorSetting.LineAddress = outdoor.LineAddress Then
                        SetSheetFocus(1, outdoorIndex, shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(234))
                    End If

                    '子機接続番号の重複チェック
                    If outdoorSetting.LocalSerialNo = outdoor.LocalSerialNo Then
                        SetSheetFocus(9, outdoorIndex, shtOutdoor)
                        Throw New ApplicationException(MessageManager.GetMessage(292))
                    End If
                Next
            End If
        Next

        '室内機台数のチェック
        Dim indoorCount As Integer = Settings.ZoneSetting.GetIndoorList().Count
        ' The configured indoor count must equal the number of indoor units in the zones exactly.
        ' Too few and too many give different messages but focus the same cell (row 6 of the
        ' system sheet).
        If Settings.SystemSetting.IndoorUnitCount < indoorCount Then
            SetSheetFocus(0, 6, shtSystem)
            Throw New ApplicationException(MessageManager.GetMessage(220))
        ElseIf Settings.SystemSetting.IndoorUnitCount > indoorCount Then
            SetSheetFocus(0, 6, shtSystem)
            Throw New ApplicationException(MessageManager.GetMessage(221))
        End If

        'サーバーごとの上限台数オーバーのチェック
        If Settings.ZoneSetting.GetIndoorListToServer(compliantSetting.No).Count > 128 Then
            tabSetting.SelectTab(IndoorTabPage)
            Throw New ApplicationException(MessageManager.GetMessage(249, 128, compliantSetting.MasterName))
        End If

        'インターフェイスごとの上限台数オーバーのチェック
        For interfaceIndex As Integer = 0 To compliantSetting.TcsNetCount - 1
            Dim iface As RelayInterface = compliantSetting.TcsNetInterface(interfaceIndex)
            ' Each TcsNet interface of the compliant server may hold at most 64 indoor units. The
            ' interface number is included in the message.
            If Settings.ZoneSetting.GetindoorListToInterface(compliantSetting.No, iface.InterfaceNo).Count > 64 Then
                tabSetting.SelectTab(IndoorTabPage)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(298), 64, compliantSetting.MasterName, iface.InterfaceNo))
            End If
        Next

        ' This flag is declared outside the zone loop and never reset. Once any family-group
        ' mismatch is seen, the confirmation below is asked after this zone and after every later
        ' zone.
        Dim hasFamilyGroup As Boolean = False
        '各ゾーンのチェック
        For Each zone As ZoneComposite In Settings.ZoneSetting.GetZoneList()
            'ゾーン名に空白や禁則文字が入力されている場合のチェック
            If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, zone.Name, Settings.SystemType) Then
                ' The zone is brought into view first, because the indoor sheet rows addressed
                ' below are positions within this zone's list.
                SetZoneFocus(zone)

                tabSetting.SelectTab(IndoorTabPage)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(213), zone.Name))
            End If

            ' Checks walk this zone's units, while duplicate searches compare against every indoor
            ' unit in all zones.
            Dim availableIndoors As List(Of IndoorSetting) = zone.GetIndoorList(False)
            Dim allIndoors As List(Of IndoorSetting) = Settings.ZoneSetting.GetIndoorList()

            ' The row passed to SetSheetFocus is the index in availableIndoors, not in allIndoors.
            ' This relies on SetZoneFocus having shown this zone's units on the sheet.
            For indoorIndex As Integer = 0 To availableIndoors.Count - 1
                Dim indoor As IndoorSetting = availableIndoors(indoorIndex)

                'Ｉ／Ｆ番号のチェック
                If indoor.InterfaceNo = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(1, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtIndoor.ColumnHeaders(1).Caption, indoorIndex + 1))
                End If

                'ラインアドレスのチェック
                If indoor.LineAddress = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(3, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtIndoor.ColumnHeaders(3).Caption, indoorIndex + 1))
                End If

                'アドレスのチェック
                If indoor.ModelNo = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(4, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtIndoor.ColumnHeaders(4).Caption, indoorIndex + 1))
                End If

                '機種名が入力されているかチェック

                If String.IsNullOrEmpty(indoor.ModelName) Then
                    SetZoneFocus(zone)
                    SetSheetFocus(7, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtIndoor.ColumnHeaders(7).Caption, indoorIndex + 1))
                End If

                '機種名に禁則文字が入力されている場合
                If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, indoor.ModelName, Settings.SystemType) Then
                    SetZoneFocus(zone)
                    SetSheetFocus(7, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(208, shtIndoor.ColumnHeaders(7).Caption))
                End If


                'ユニット名が入力されているかチェック

                If String.IsNullOrEmpty(indoor.UnitName) Then
                    'ユニット名に空白や禁則文字が入力されている場合のチェック
                    SetZoneFocus(zone)
                    SetSheetFocus(8, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtIndoor.ColumnHeaders(8).Caption, indoorIndex + 1))
                End If

                'ユニット名に禁則文字が入力されている場合
                If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, indoor.UnitName, Settings.SystemType) Then
                    'ユニット名に空白や禁則文字が入力されている場合のチェック
                    SetZoneFocus(zone)
                    SetSheetFocus(8, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(208, shtIndoor.ColumnHeaders(8).Caption))
                End If


                '未設定値が存在するチェック
                If indoor.AreaNo = 0 Then
                    ' The unset-value checks run in the order area, tenant, floor, so an indoor
                    ' unit missing all three is reported for the area column.
                    SetZoneFocus(zone)
                    SetSheetFocus(11, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtIndoor.ColumnHeaders(11).Caption, indoorIndex + 1))
                End If

                '未設定値が存在するチェック
                If indoor.TenantNo = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(10, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtIndoor.ColumnHeaders(10).Caption, indoorIndex + 1))
                End If

                '未設定値が存在するチェック
                If indoor.FloorNo = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(9, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(214, shtIndoor.ColumnHeaders(9).Caption, indoorIndex + 1))
                End If

                '複数台の場合
                If indoor.IsMulti Then
                    'Ｉ/Ｆ番号/ラインアドレスが同じ室外機を探す
                    Dim outdoor As OutdoorSetting = Settings.OutdoorSettings.GetConnectedOutdoorSetting(indoor)

                    '複数台の場合主幹機器がないとエラー
                    If outdoor Is Nothing Then
                        SetZoneFocus(zone)
                        SetSheetFocus(1, indoorIndex, shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(219))
                    End If

                    Dim indoorCapacity As Midarel.Entity.Capacity = Parameter.EquipmentEntity.GetIndoorCapacity(CInt(indoor.ModelType), indoor.CapacityNo)
                    ' The indoor capacity's UnitType is tested as a bit mask. It must contain
                    ' every bit of the outdoor UnitType. For example, indoor 0110 and outdoor 0010
                    ' pass (0110 And 0010 = 0010), while outdoor 1000 fails (0110 And 1000 =
                    ' 0000). A missing indoor capacity skips this test and is caught by the check
                    ' after it.
                    If indoorCapacity IsNot Nothing AndAlso Not (indoorCapacity.UnitType And outdoor.UnitType) = outdoor.UnitType Then
                        SetZoneFocus(zone)
                        SetSheetFocus(7, indoorIndex, shtIndoor)
                        Dim indoorModel As IndoorModel = Parameter.EquipmentEntity.GetIndoorModel(CInt(indoor.ModelType))
                        Dim outdoorModel As OutdoorModel = Parameter.EquipmentEntity.GetOutdoorModel(CInt(outdoor.UnitType))
                        ' When a model lookup returns Nothing, the numeric type's text is shown in
                        ' place of the model name.
                        Throw New ApplicationException(MessageManager.GetMessage(241, If(outdoorModel Is Nothing, outdoor.UnitType.ToString(), outdoorModel.Name), outdoor.ModelName, If(indoorModel Is Nothing, indoor.ModelType.ToString(), indoorModel.Name), indoor.ModelName))
                    End If
                End If

                '能力が存在しないとエラー
                If Parameter.EquipmentEntity.GetIndoorCapacity(CInt(indoor.ModelType), indoor.CapacityNo) Is Nothing Then
                    SetZoneFocus(zone)
                    SetSheetFocus(7, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(284))
                End If

                '同じIf番号, ラインアドレス, モデル名があるとエラー
                Dim family As Integer = 1
                For searchIndoorIndex As Integer = 0 To allIndoors.Count - 1
                    Dim searchIndoor As IndoorSetting = allIndoors(searchIndoorIndex)
                    If indoor Is searchIndoor Then
                        Continue For
                    End If
                    '冷媒系統毎集中アドレスチェック
                    If Settings.OptionSetting.CentralAddresCheck AndAlso indoor.Server = searchIndoor.Server AndAlso indoor.InterfaceNo = searchIndoor.InterfaceNo Then
                        ' The central address check runs only when the option is on, for two
                        ' parent units on the same server and interface. A central address of 0 is
                        ' treated as unset and never matches.
                        If indoor.IsParent AndAlso searchIndoor.IsParent AndAlso indoor.CentralAddress > 0 AndAlso searchIndoor.CentralAddress > 0 AndAlso indoor.CentralAddress = searchIndoor.CentralAddress Then
                            '冷媒系統毎集中アドレスチェック
                            SetZoneFocus(zone)
                            SetSheetFocus(2, indoorIndex, shtIndoor)
                            Throw New ApplicationException(MessageManager.GetMessage(278))
                        End If
                    End If

                    ' Units on the same server, interface and line address may not share a model
                    ' number. Among the remaining pairs, a multi unit paired with a custom unit
                    ' (in either order) fails. AndAlso binds tighter than OrElse, so the condition
                    ' reads as two And pairs joined by OrElse.
                    If indoor.Server = searchIndoor.Server AndAlso indoor.InterfaceNo = searchIndoor.InterfaceNo AndAlso indoor.LineAddress = searchIndoor.LineAddress Then
                        If indoor.ModelNo = searchIndoor.ModelNo Then
                            'モデル名重複チェック
                            SetZoneFocus(zone)
                            SetSheetFocus(4, indoorIndex, shtIndoor)
                            Throw New ApplicationException(MessageManager.GetMessage(235))
                        ElseIf indoor.IsMulti AndAlso searchIndoor.IsCustom OrElse indoor.IsCustom AndAlso searchIndoor.IsMulti Then
                            '通信設定ラインアドレス上共存不可チェック
                            SetZoneFocus(zone)
                            SetSheetFocus(1, indoorIndex, shtIndoor)
                            Throw New ApplicationException(MessageManager.GetMessage(281))
                        End If
                    End If

                    'このIndoorも含めた家族数をカウント
                    If indoor.IsParent AndAlso indoor.ModelID = searchIndoor.ParentID Then
                        family += 1
                    End If

                    ' Once the flag is True, short-circuiting skips the two family-group lookups
                    ' for the rest of the loop.
                    If Not hasFamilyGroup AndAlso Settings.ZoneSetting.GetFamilyGroup(searchIndoor).Count <> Settings.ZoneSetting.GetFamilyGroupAll(searchIndoor).Count Then
                        hasFamilyGroup = True
                    End If
                Next
                '最大家族チェック
                If family > ConstUtility.GetMaxFamily() Then
                    SetZoneFocus(zone)
                    SetSheetFocus(6, indoorIndex, shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(246))
                End If
            Next
            ' Any result other than OK aborts with OperationCanceledException rather than
            ' ApplicationException, and no focus is changed.
            If hasFamilyGroup AndAlso MessageManager.Show(279, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> DialogResult.OK Then
                Throw New OperationCanceledException()
            End If

            For indoorIndex As Integer = 0 To availableIndoors.Count - 1
                Dim indoor As IndoorSetting = availableIndoors(indoorIndex)
                ' Units with LocalSerialNo 0 are skipped on both sides. Only two parent units can
                ' clash here, and any server or address counts.
                If indoor.LocalSerialNo = 0 Then
                    '子機接続番号をもたない室内機は重複チェックしない
                    Continue For
                End If
                '自分と同じ子機接続番号をもつ室内機が存在しないかチェック
                For Each searchindoor As IndoorSetting In allIndoors
                    If indoor.Equals(searchindoor) OrElse searchindoor.LocalSerialNo = 0 OrElse (Not indoor.IsParent) OrElse (Not searchindoor.IsParent) Then
                        Continue For
                    End If
                    If indoor.LocalSerialNo = searchindoor.LocalSerialNo Then
                        '同じIdをもつ室内機が存在していた場合、エラーとする
                        SetZoneFocus(zone)
                        ' Column 24 holds the local serial number on the indoor sheet.
                        SetSheetFocus(24, indoorIndex, shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(294))
                    End If
                Next
            Next

            '室内機の未設定のシリアル番号を詰める
            Dim indoorSheets As New IndoorSheets(shtIndoor, Settings, Nothing)
            ' Missing indoor serial numbers are filled in once per zone, after the duplicate check
            ' above and before the communication check below.
            indoorSheets.NumberingSerialNoMissing()

            '通信設定のチェック
            For indoorIndex As Integer = 0 To availableIndoors.Count - 1
                Dim indoor As IndoorSetting = availableIndoors(indoorIndex)
                For Each searchindoor As IndoorSetting In allIndoors
                    If searchindoor Is indoor Then
                        '同じものはチェックしない
                        Continue For
                    End If
                    ' Unlike the earlier loop, zero values are not skipped here. Two parents with
                    ' equal LocalSerialNo get message 294 when server, interface and line address
                    ' also match, and message 290 otherwise.
                    If indoor.Server = searchindoor.Server AndAlso indoor.InterfaceNo = searchindoor.InterfaceNo AndAlso indoor.LineAddress = searchindoor.LineAddress AndAlso indoor.IsParent AndAlso searchindoor.IsParent AndAlso indoor.LocalSerialNo = searchindoor.LocalSerialNo Then
                        SetZoneFocus(zone)
                        SetSheetFocus(24, indoorIndex, shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(294))
                    ElseIf indoor.IsParent AndAlso searchindoor.IsParent AndAlso indoor.LocalSerialNo = searchindoor.LocalSerialNo Then
                        SetZoneFocus(zone)
                        SetSheetFocus(24, indoorIndex, shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(290))
                    End If
                Next
            Next
        Next

        ' Zone name lists are checked in the order floor, monthly report tenant, tenant, area,
        ' each tagged with its ZoneNameItems value.
        CheckZoneNameSetting(Settings.ZoneNameSetting.FloorNames, ZoneNameItems.Floor)
        CheckZoneNameSetting(Settings.ZoneNameSetting.MonthlyReportTenants, ZoneNameItems.MonthlyReportTenant)
        CheckZoneNameSetting(Settings.ZoneNameSetting.TenantNames, ZoneNameItems.Tenant)
        CheckZoneNameSetting(Settings.ZoneNameSetting.AreaNames, ZoneNameItems.Area)

        'レベル
        For i As Integer = 0 To Settings.LevelSetting.Levels.Length - 1
            ' Levels are reported by their 1-based position. No focus is set before the exception
            ' is thrown.
            Dim level As LevelEntity = Settings.LevelSetting.Items(i)
            If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, level.Name, Settings.SystemType) Then
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(213), i + 1))
            End If
        Next
    End Sub
#End Region

End Class

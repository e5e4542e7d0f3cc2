' Validates every part of the system configuration window's settings in a fixed order: system,
' server, address and outdoor sheets, then indoor units grouped by zone, then level names. The
' sheet wrapper classes run their own Check first. The inline checks then cover excluded
' characters, IP address syntax, pulse constant ranges, unit counts, required selections,
' duplicate addresses and indoor/outdoor pairing. The first failing check moves focus to the
' offending tab, cell or zone and throws an ApplicationException built by MessageManager, so later
' checks do not run. One state flag, maxGroup, is gathered during the indoor loop and is acted on
' only at the very end, as an OK/Cancel prompt.
Imports Midarel.SFC.Utility
Imports Midarel.Parameter
Imports Midarel.SFC.UI.Forms.Control

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region "チェック処理"

    ''' <summary>
    ''' チェック処理
    ''' </summary>
    ''' <remarks>中央監視システムの場合、サーバー変換部設定をチェックする</remarks>
    Private Sub CheckWebBased()
        ' Each Sheets wrapper is built around a grid and the shared Settings object. Nothing here
        ' catches exceptions, so anything Check throws ends the whole validation before the field
        ' checks below.
        Dim shtSystemSheets As SFC.Sheets.SystemSheets = New SFC.Sheets.SystemSheets(Me.shtSystem, Me.Settings)
        shtSystemSheets.Check()

        'システム設定
        '建屋名
        If SFC.Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, Me.Settings.SystemSetting.BuildingName, Me.Settings.SystemType) = True Then
            ' SetSheetFocus takes the column first and the row second, so (0, 0) selects the cell
            ' for the first system row before the error is raised.
            SetSheetFocus(0, 0, Me.shtSystem)
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.ExclusionString, Me.shtSystem.RowHeaders(0).Caption))
        End If
        '連絡先
        For index As Integer = 0 To Me.Settings.SystemSetting.Contacts.Length - 1
            If SFC.Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, Me.Settings.SystemSetting.Contacts(index), Me.Settings.SystemType) = True Then
                ' Contact rows start 76 rows down the system sheet, so contact index 2 focuses row
                ' 78. The message shows it as contact 3 (index + 1).
                SetSheetFocus(0, 76 + index, Me.shtSystem)
                Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(MessageCodes.ExclusionStringContact), (index + 1)))
            End If
        Next

        'サーバー設定
        Dim shtServerSheets As SFC.Sheets.ServerSheets = New SFC.Sheets.ServerSheets(Me.shtServerSetting, Me.Settings)
        shtServerSheets.Check()

        'アドレス設定
        Dim shtAddressSheets As SFC.Sheets.AddressSheets = New SFC.Sheets.AddressSheets(Me.shtInterfaceAddress, Me.Settings)
        shtAddressSheets.Check()

        'Web変換部
        '設定名
        If SFC.Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, Me.Settings.WebServerSetting.Name, Me.Settings.SystemType) = True Then
            SetSheetFocus(0, 0, Me.shtServerSetting)
            ' The message is built in two stages. GetMessage inserts the Web label, then
            ' String.Format substitutes the row header caption into the returned text.
            Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(MessageCodes.ExclusionString, Me.MessageManager.GetMessage(CoreMessageCodes.Web)), Me.shtServerSetting.RowHeaders(0, 0).Caption))
        End If
        'IPアドレス
        Dim ipAddress As String = Me.Settings.WebServerSetting.IPAddress
        ' Only success or failure of TryParse is used; the parsed address is thrown away. It is
        ' reset to Nothing before each later parse.
        Dim outIPAddress As System.Net.IPAddress = Nothing

        ' Only syntax is checked. Any string that IPAddress.TryParse accepts, IPv4 or IPv6,
        ' passes, and nothing checks that it belongs to the same network as the mask or gateway.
        If Not System.Net.IPAddress.TryParse(ipAddress, outIPAddress) Then
            SetSheetFocus(1, 0, Me.shtServerSetting)
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.UnCollectFormat, Me.shtServerSetting.RowHeaders(0, 0).Caption, Me.shtServerSetting.ColumnHeaders(1).Caption))
        End If

        'サブネットマスク
        Dim subnetMask As String = Me.Settings.WebServerSetting.SubnetMask
        outIPAddress = Nothing

        If Not System.Net.IPAddress.TryParse(subnetMask, outIPAddress) Then
            SetSheetFocus(2, 0, Me.shtServerSetting)
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.UnCollectFormat, Me.shtServerSetting.RowHeaders(0, 0).Caption, Me.shtServerSetting.ColumnHeaders(2).Caption))
        End If

        'デフォルトゲートウェイ
        Dim defaultGateway As String = Me.Settings.WebServerSetting.DefaultGateway
        outIPAddress = Nothing

        ' The column index passed to SetSheetFocus matches the ColumnHeaders index used in the
        ' message (1 IP address, 2 mask, 3 gateway).
        If Not System.Net.IPAddress.TryParse(defaultGateway, outIPAddress) Then
            SetSheetFocus(3, 0, Me.shtServerSetting)
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.UnCollectFormat, Me.shtServerSetting.RowHeaders(0, 0).Caption, Me.shtServerSetting.ColumnHeaders(3).Caption))
        End If

        'ゲートウェイ変換部
        For index As Integer = 0 To Me.Settings.GatawayServerSettings.Length - 1
            ' Row 0 of the server sheet holds the Web entry, so gateway entry n sits on row n + 1.
            ' For example, GatawayServerSettings(0) is focused and named through row 1.
            Dim server As Midarel.Entity.ServerSetting = Me.Settings.GatawayServerSettings(index)
            'ゲートウェイ変換部名
            If SFC.Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, server.Name, Me.Settings.SystemType) = True Then
                SetSheetFocus(0, index + 1, Me.shtServerSetting)
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(MessageCodes.ExclusionString, Me.MessageManager.GetMessage(CoreMessageCodes.ProtocolInterface)), Me.shtServerSetting.RowHeaders(0, index + 1).Caption))
            End If

            'IPアドレス
            Dim PulseinterfaceipAddress As String = server.IPAddress
            outIPAddress = Nothing
            ' Gateway servers get the same three address checks as the Web entry, using the same
            ' columns but their own row.
            If Not System.Net.IPAddress.TryParse(PulseinterfaceipAddress, outIPAddress) Then
                SetSheetFocus(1, index + 1, Me.shtServerSetting)
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.UnCollectFormat, Me.shtServerSetting.RowHeaders(0, index + 1).Caption, Me.shtServerSetting.ColumnHeaders(1).Caption))
            End If

            'サブネットマスク
            Dim subnetMaskGate As String = server.SubnetMask
            outIPAddress = Nothing

            If Not System.Net.IPAddress.TryParse(subnetMaskGate, outIPAddress) Then
                SetSheetFocus(2, index + 1, Me.shtServerSetting)
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.UnCollectFormat, Me.shtServerSetting.RowHeaders(0, index + 1).Caption, Me.shtServerSetting.ColumnHeaders(2).Caption))
            End If

            'デフォルトゲートウェイ
            Dim defaultGatewayGate As String = server.DefaultGateway
            outIPAddress = Nothing

            If Not System.Net.IPAddress.TryParse(defaultGatewayGate, outIPAddress) Then
                SetSheetFocus(3, index + 1, Me.shtServerSetting)
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.UnCollectFormat, Me.shtServerSetting.RowHeaders(0, index + 1).Caption, Me.shtServerSetting.ColumnHeaders(3).Caption))
            End If

        Next
        'パルスインターフェイス設定
        Dim servers As New List(Of Midarel.Entity.ServerSetting)
        ' The set of servers whose pulse channels are checked depends on IntegrationServer. Any
        ' value other than Available checks only the Web server entry; Available checks every
        ' gateway server instead.
        If Me.Settings.SystemSetting.IntegrationServer <> Midarel.Permissions.Available Then
            servers.Add(Me.Settings.WebServerSetting)
        Else
            servers.AddRange(Me.Settings.GatawayServerSettings)
        End If

        For index As Integer = 0 To servers.Count - 1
            Dim server As Midarel.Entity.ServerSetting = servers.Item(index)
            ' Every pulse interface of each chosen server is walked channel by channel. Only
            ' channels whose IOFunction is Pulse are range-checked.
            For idx As Integer = 0 To server.PulseCount - 1
                Dim [interface] As Midarel.Entity.RelayInterface = server.PulseInterface(idx)
                For index2 As Integer = 0 To [interface].Channels.Length - 1
                    Dim channel As Midarel.Entity.Channel = [interface].Channels(index2)
                    If channel.IOFunction = IOFunctions.Pulse Then
                        ' The allowed range is 0.1 to 99.9 inclusive, so 0.05 or 100 fails while
                        ' 0.1 passes.
                        If channel.PulseConstants < 0.1 OrElse channel.PulseConstants > 99.9 Then
                            ' The server combo is switched first so the pulse sheet shows this
                            ' server's interfaces. The row is the interface index times 8 plus the
                            ' channel index, so idx 1 and channel 3 focus row 11.
                            Me.cmbServer.SelectedIndex = index
                            Me.SetSheetFocus(1, idx * 8 + index2, Me.shtInterfaceSettingPulse)
                            ' The interface number in the message is 1-based (idx + 1).
                            Throw New ApplicationException(Me.MessageManager.GetMessage(Midarel.MessageCodes.PulseContantRange, server.MasterName, idx + 1, channel.Name))
                        End If
                    End If
                Next
            Next
        Next

        '室外機情報チェック
        Dim shtOutdoorSheets As SFC.Sheets.OutdoorSheets = New SFC.Sheets.OutdoorSheets(Me.shtOutdoor, Me.Settings)
        shtOutdoorSheets.Check()

        'システム最大台数チェック
        Dim brOutdoorMaxUnit As Integer = Me.shtOutdoor.MaxRows
        For index As Integer = 0 To 8
            brOutdoorMaxUnit += Me.Settings.ZoneSetting.GetOtherList(index).Count
        Next index

        If brOutdoorMaxUnit > OutdoorMaxUnit Then
            Me.SetSheetFocus(0, 0, Me.shtOutdoor)
            Throw New ApplicationException(Me.MessageManager.GetMessage(Midarel.MessageCodes.ExceededUnit, OutdoorMaxUnit))
        End If

        ' Only rows whose Tag holds an OutdoorSetting are validated; any other row is skipped.
        For rowIndex As Integer = 0 To Me.shtOutdoor.MaxRows - 1
            If TypeOf Me.shtOutdoor.Rows(rowIndex).Tag Is Midarel.Entity.OutdoorSetting Then
                Dim eneConfig As Midarel.Entity.OutdoorSetting = DirectCast(Me.shtOutdoor.Rows(rowIndex).Tag, Midarel.Entity.OutdoorSetting)

                'サーバー必須チェック
                If Me.Settings.SystemSetting.IntegrationServer <> Midarel.Permissions.Disabled AndAlso eneConfig.Server = 0 Then
                    ' A server must be selected (non-zero) whenever IntegrationServer is anything
                    ' other than Disabled. Interface and line address are required in every case.
                    Me.SetSheetFocus(0, rowIndex, Me.shtOutdoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(Midarel.MessageCodes.OutdoorServerNotSelected))
                End If

                'パルスインターフェイス必須チェック
                If eneConfig.InterfaceNo = 0 Then
                    Me.SetSheetFocus(1, rowIndex, Me.shtOutdoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(Midarel.MessageCodes.InterfaceNotSelected))
                End If

                'アドレス必須チェック
                If eneConfig.LineAddress = 0 Then
                    Me.SetSheetFocus(2, rowIndex, Me.shtOutdoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(Midarel.MessageCodes.LinerNotSelected))
                End If

                ''型式が存在するかチェック
                If Parameter.EquipmentEntity.GetOutdoorCapacity(eneConfig.UnitType, eneConfig.CapacityNo) Is Nothing Then
                    ' The unit type and capacity number pair must resolve to a known outdoor
                    ' capacity.
                    Me.SetSheetFocus(4, rowIndex, Me.shtOutdoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.OutdoorCapacityCodeNotFound))
                End If

                ' The duplicate key is the triple Server, InterfaceNo and LineAddress. The
                ' reference comparison skips the unit itself, so two distinct entries sharing all
                ' three values fail on the first of their rows reached.
                For Each config As Midarel.Entity.OutdoorSetting In Settings.OutdoorSettings
                    If Not config Is eneConfig AndAlso config.Server = eneConfig.Server AndAlso config.InterfaceNo = eneConfig.InterfaceNo AndAlso config.LineAddress = eneConfig.LineAddress Then
                        Me.SetSheetFocus(0, rowIndex, Me.shtOutdoor)
                        Throw New ApplicationException(Me.MessageManager.GetMessage(Midarel.MessageCodes.OutdoorDuplicationKey))
                    End If
                Next
            End If
        Next rowIndex

        '室内機情報チェック
        'リストを取得
        Dim totalIRCount As Integer = Me.Settings.ZoneSetting.GetIndoorList.Count
        ' The configured indoor unit count must exactly equal the number of indoor units placed in
        ' zones. Too few configured gives the exceeded message; too many gives the incomplete one.
        If Me.Settings.SystemSetting.IndoorUnitCount < totalIRCount Then
            SetSheetFocus(0, 6, Me.shtSystem)
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.IndoorUnitExceeded))
        ElseIf Me.Settings.SystemSetting.IndoorUnitCount > totalIRCount Then
            SetSheetFocus(0, 6, Me.shtSystem)
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.IndoorUnitIncomplete))
        End If

        'パラメータコピー関連チェック
        Dim maxGroup As Boolean = False

        For Each server As Midarel.Entity.ServerSetting In Me.Settings.ServerSettings
            ' Each server may hold at most IndoorMaxUnitToServer indoor units. Each TCS-NET
            ' interface on it may hold at most 64.
            If Me.Settings.ZoneSetting.GetIndoorListToServer(server.No).Count > IndoorMaxUnitToServer Then
                ' These two limits only switch to the indoor tab; no cell is focused.
                tabSetting.SelectTab(Me.IndoorTabPage)
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.IndoorExceededUnitToServer, IndoorMaxUnitToServer, server.MasterName))
            End If

            For idx As Integer = 0 To server.TcsNetCount - 1
                Dim [interface] As Midarel.Entity.RelayInterface = server.TcsNetInterface(idx)
                If Me.Settings.ZoneSetting.GetindoorListToInterface(server.No, [interface].InterfaceNo).Count > 64 Then
                    tabSetting.SelectTab(Me.IndoorTabPage)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.ExceededUnit2, server.MasterName, [interface].InterfaceNo))
                End If
            Next
        Next

        For Each zone As Midarel.Entity.ZoneComposite In Me.Settings.ZoneSetting.GetZoneList
            'ゾーン名存在チェック
            If SFC.Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, zone.Name, Me.Settings.SystemType) = True Then
                SetZoneFocus(zone)
                tabSetting.SelectTab(Me.IndoorTabPage)
                ' The zone name is passed both to GetMessage and as the String.Format argument.
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(MessageCodes.ExclusionString, zone.Name), zone.Name))
            End If

            ' Units are visited zone by zone, but the row given to SetSheetFocus is the unit's
            ' position in the full indoor list fetched on the next line.
            For Each config As Midarel.Entity.IndoorSetting In zone.GetIndoorList(False)
                Dim list As List(Of Midarel.Entity.IndoorSetting) = Me.Settings.ZoneSetting.GetIndoorList
                ' The unit's full path is appended on a new line to most indoor messages, so the
                ' user can locate the unit.
                Dim info As String = vbCrLf & Me.Settings.ZoneSetting.GetFullPath(config)

                'サーバー必須チェック
                If Me.Settings.SystemSetting.IntegrationServer <> Midarel.Permissions.Disabled AndAlso config.Server = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(0, list.IndexOf(config), Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(Midarel.MessageCodes.IndoorServerNotSelected) & info)
                End If

                'パルスインターフェイス必須チェック
                If config.InterfaceNo = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(1, list.IndexOf(config), Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(Midarel.MessageCodes.IndoorTcsnetInterfaceNotSelected) & info)
                End If

                'アドレス必須チェック
                If config.LineAddress = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(3, list.IndexOf(config), Me.shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(Midarel.MessageCodes.LinerNotSelected) & info)
                End If

                '型式必須チェック
                If config.ModelNo = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(4, list.IndexOf(config), Me.shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(Midarel.MessageCodes.ModelNotSelected) & info)
                End If

                ' An empty name is reported as missing. Only a non-empty name goes on to the
                ' excluded-character check.
                If String.IsNullOrEmpty(config.ModelName) Then
                    SetZoneFocus(zone)
                    SetSheetFocus(7, list.IndexOf(config), Me.shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(Midarel.MessageCodes.IndoorNotInputName) & info)
                Else
                    '入力文字列チェック
                    If SFC.Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, config.ModelName, Me.Settings.SystemType) = True Then
                        SetZoneFocus(zone)
                        SetSheetFocus(7, list.IndexOf(config), Me.shtIndoor)
                        Throw New ApplicationException(String.Format(MessageManager.GetMessage(MessageCodes.ExclusionString, Me.shtIndoor.ColumnHeaders(7).Caption) & info))
                    End If
                End If

                If String.IsNullOrEmpty(config.UnitName) Then
                    SetZoneFocus(zone)
                    SetSheetFocus(8, list.IndexOf(config), Me.shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(Midarel.MessageCodes.IndoorNotInputReferenceName) & info)
                Else
                    '入力文字列チェック
                    If SFC.Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, config.UnitName, Me.Settings.SystemType) = True Then
                        SetZoneFocus(zone)
                        SetSheetFocus(8, list.IndexOf(config), Me.shtIndoor)
                        Throw New ApplicationException(String.Format(MessageManager.GetMessage(MessageCodes.ExclusionString, Me.shtIndoor.ColumnHeaders(8).Caption) & info))
                    End If
                End If

                'ペア存在チェック
                If config.IsMulti Then
                    ' A multi unit needs a connected outdoor unit. Without one, the pairing
                    ' message is raised before its capacity is examined.
                    Dim outConfig As Midarel.Entity.OutdoorSetting = Settings.OutdoorSettings.GetConnectedOutdoorSetting(config)
                    If outConfig Is Nothing Then
                        SetZoneFocus(zone)
                        SetSheetFocus(0, list.IndexOf(config), Me.shtIndoor)
                        Throw New ApplicationException(MessageManager.GetMessage(Midarel.MessageCodes.PairWaitingRegisterOutdoor) & info)
                    End If
                    Dim incapacity As Midarel.Entity.Capacity = Parameter.EquipmentEntity.GetIndoorCapacity(Convert.ToInt32(config.ModelType), config.CapacityNo)
                    ' The indoor capacity's UnitType bits must contain every bit of the outdoor
                    ' UnitType. For example, outdoor 4 with indoor 6 gives 6 And 4 = 4, which
                    ' passes, while indoor 2 gives 0 and fails. If no capacity is found, this
                    ' check is skipped and the existence check below reports it.
                    If incapacity IsNot Nothing AndAlso (incapacity.UnitType And outConfig.UnitType) <> outConfig.UnitType Then
                        SetZoneFocus(zone)
                        SetSheetFocus(7, list.IndexOf(config), Me.shtIndoor)
                        Dim inModel As Midarel.Entity.IndoorModel = Parameter.EquipmentEntity.GetIndoorModel(Convert.ToInt32(config.ModelType))
                        Dim outModel As Midarel.Entity.OutdoorModel = Parameter.EquipmentEntity.GetOutdoorModel(Convert.ToInt32(outConfig.UnitType))
                        ' When a model lookup finds nothing, the numeric type is shown in the
                        ' message instead of the model name.
                        Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCodes.NotPairing, If(outModel Is Nothing, outConfig.UnitType.ToString, outModel.Name), outConfig.ModelName, If(inModel Is Nothing, config.ModelType.ToString, inModel.Name), config.ModelName))
                    End If
                End If

                '型式が存在するかチェック
                If Parameter.EquipmentEntity.GetIndoorCapacity(config.ModelType, config.CapacityNo) Is Nothing Then
                    SetZoneFocus(zone)
                    SetSheetFocus(7, list.IndexOf(config), Me.shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(MessageCodes.IndoorCapacityCodeNotFound))
                End If

                'Outdoorと紐づかないTCSNET間アドレス重複チェック
                Dim brFamaliyCount As Integer = 1 'ファミリー数
                For Each irConfig As Midarel.Entity.IndoorSetting In list
                    If Not irConfig Is config Then
                        ' Two units sharing Server, InterfaceNo and LineAddress fail if their
                        ' ModelNo is equal. They also fail if one is multi and the other custom;
                        ' AndAlso binds tighter than OrElse, so either combination triggers it.
                        If config.Server = irConfig.Server AndAlso config.InterfaceNo = irConfig.InterfaceNo AndAlso config.LineAddress = irConfig.LineAddress Then
                            If (config.ModelNo = irConfig.ModelNo) Then
                                SetZoneFocus(zone)
                                Me.SetSheetFocus(4, list.IndexOf(config), Me.shtIndoor)
                                Throw New ApplicationException(MessageManager.GetMessage(Midarel.MessageCodes.AddressMultiIndoorError))
                            ElseIf config.IsMulti AndAlso irConfig.IsCustom OrElse config.IsCustom AndAlso irConfig.IsMulti Then
                                SetZoneFocus(zone)
                                Me.SetSheetFocus(1, list.IndexOf(config), Me.shtIndoor)
                                Throw New ApplicationException(MessageManager.GetMessage(Midarel.MessageCodes.PairAndIsolate))
                            End If
                        End If
                        If config.IsParent AndAlso config.ModelID = irConfig.ParentID Then
                            brFamaliyCount += 1
                        End If
                        ' maxGroup is set when any other unit's family group differs in size from
                        ' its full family group. Once set, no further group lookups are made, and
                        ' nothing is thrown here.
                        If maxGroup = False Then
                            If Settings.ZoneSetting.GetFamilyGroup(irConfig).Count <> Settings.ZoneSetting.GetFamilyGroupAll(irConfig).Count Then
                                maxGroup = True
                            End If
                        End If
                    End If
                Next

                ' The family total is compared with ConstUtility.GetMaxFamily after every other
                ' unit has been scanned.
                If brFamaliyCount > Utility.ConstUtility.GetMaxFamily Then
                    SetZoneFocus(zone)
                    Me.SetSheetFocus(0, list.IndexOf(config), Me.shtIndoor)
                    Throw New ApplicationException(MessageManager.GetMessage(Midarel.MessageCodes.FamalyOver))
                End If
            Next
        Next

        '階数チェック
        For i As Integer = 0 To Me.Settings.LevelSetting.Levels.Length - 1
            ' A level name containing an excluded character throws without moving focus. The
            ' message uses a fixed level label with a 1-based number.
            Dim level As Midarel.Entity.LevelEntity = Me.Settings.LevelSetting.Items(i)
            If SFC.Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, level.Name, Me.Settings.SystemType) = True Then
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(MessageCodes.ExclusionString, i + 1), "階数：" + (i + 1).ToString))
            End If
        Next

        ' The prompt is shown only after every check above has passed. Any answer other than OK
        ' raises OperationCanceledException, which is distinct from the ApplicationException used
        ' for validation errors.
        If maxGroup = True Then
            If Me.MessageManager.Show(MessageCodes.MaxGroup, MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) <> Windows.Forms.DialogResult.OK Then
                Throw New OperationCanceledException
            End If
        End If
    End Sub

#End Region

End Class

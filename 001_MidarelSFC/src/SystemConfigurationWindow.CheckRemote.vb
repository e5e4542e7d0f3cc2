' Validates the settings entered in this window for the two remote link types before they are
' used. The checks work in two layers: a sheet object's Check runs first, then field rules are
' tested against the Me.Settings model. On the first failed rule the code moves focus to the cell
' at fault with SetSheetFocus (and SetZoneFocus for indoor units) and throws an
' ApplicationException carrying a MessageManager text, so the caller only ever sees one error at a
' time. CheckChillerRemote runs the system and gateway checks. CheckMultiRemote runs system,
' gateway, outdoor and indoor checks in that order, and assigns serial numbers only when all of
' them pass. The indoor check can also ask the user to confirm and throws
' OperationCanceledException when the answer is not OK.
Imports PSC.Framework.UI.Forms.Control
Imports Midarel.Entity
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.Utility

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow


    ''' <summary>
    ''' チラーリモコン連動内容のチェックを行います。
    ''' </summary>
    Private Sub CheckChillerRemote()
        ' The sheet-level check runs before the field rules below, and any exception it raises
        ' ends this method before the building name or gateways are looked at.
        Dim SystemSheet As New SystemSheets(Me.shtSystem, Me.Settings)
        SystemSheet.Check()
        ''システム設定の除外文字
        If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, Me.Settings.SystemSetting.BuildingName, Me.Settings.SystemType) Then
            SetSheetFocus(0, 0, Me.shtSystem)
            Throw New System.ApplicationException(Me.MessageManager.GetMessage(208, Me.shtSystem.RowHeaders(0).Caption))
        End If
        '2014/09/18 Ⅰ.3.GW台数可変対応 Add star
        If (Me.Settings.SystemSetting.LocalID.Contains("_")) = True Then
            SetSheetFocus(0, 75, Me.shtSystem)
            Throw New System.ApplicationException(Me.MessageManager.GetMessage(2002, Me.shtSystem.RowHeaders(0).Caption))
        End If
        '2014/09/18 Ⅰ.3.GW台数可変対応 Add end

        '入力チェック
        Dim serverSheet As New ServerSheets(Me.shtServerSetting, Me.Settings)
        ' Gateway rows are read from Settings after the sheet check, so this check always runs
        ' before the per-gateway loop.
        serverSheet.Check()

        ' Gateway i is on row i of the server sheet (GatawayServerSettings(i - 1)). With a count
        ' of 0 the loop does not run and no gateway is checked.
        For i = 1 To Me.Settings.SystemSetting.GatewayCount
            ' GatewayCount must not exceed the number of entries in GatawayServerSettings, because
            ' the zero-based index i - 1 reaches entry GatewayCount - 1.
            Dim serverSetting = Me.Settings.GatawayServerSettings(i - 1)
            ''サーバ名の除外文字
            If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, serverSetting.Name, Me.Settings.SystemType) Then
                SetSheetFocus(0, i, Me.shtServerSetting)
                ' Message 208 is built around the nested texts 289 and 237. String.Format then
                ' puts the gateway's row caption into its {0} placeholder.
                Throw New System.ApplicationException(String.Format(Me.MessageManager.GetMessage(208, Me.MessageManager.GetMessage(289, Me.MessageManager.GetMessage(237))), Me.shtServerSetting.RowHeaders(0, i).Caption))
            End If

            'IPアドレスが有効か
            Dim ipAddress As String = String.Empty
            ipAddress = serverSetting.IPAddress
            Dim ip As System.Net.IPAddress = Nothing
            ' This first pass only asks whether the text parses as an address. IPAddress.TryParse
            ' also accepts short forms such as "1" and IPv6 text, so the stricter value checks
            ' below still run for every gateway.
            If System.Net.IPAddress.TryParse(ipAddress, ip) = False Then
                SetSheetFocus(1, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(1).Caption))
            End If

            'サブネットマスクが有効か
            Dim subnetMask As String = String.Empty
            subnetMask = serverSetting.SubnetMask
            ' Only the Boolean result of each TryParse is used, and the parsed address is thrown
            ' away. Resetting ip keeps each parse separate.
            ip = Nothing
            If System.Net.IPAddress.TryParse(subnetMask, ip) = False Then
                SetSheetFocus(2, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(2).Caption))
            End If

            'デフォルトゲートウェイが有効か
            If String.IsNullOrEmpty(serverSetting.DefaultGateway.Replace(".", "")) = False Then
                Dim defaultGateWay As String = String.Empty
                defaultGateWay = serverSetting.DefaultGateway
                ip = Nothing
                If System.Net.IPAddress.TryParse(defaultGateWay, ip) = False Then
                    SetSheetFocus(3, i, Me.shtServerSetting)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(3).Caption))
                End If
            End If

            ''IPアドレスの値の精査
            If StringUtility.CheckValidIpAddress(serverSetting.IPAddress) = False Then
                SetSheetFocus(1, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(218))
            End If

            ''サブネットマスクの精査
            If StringUtility.CheckValidSubnetMask(serverSetting.SubnetMask) = False Then
                ' Column 2 is the subnet mask. The mask already parsed above, so this failure
                ' comes from the value rule in CheckValidSubnetMask.
                SetSheetFocus(2, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(2).Caption))
            End If

            ''デフォルトゲートウェイの精査
            If String.IsNullOrEmpty(serverSetting.DefaultGateway.Replace(".", "")) = False _
                AndAlso StringUtility.CheckValidDefaultGateway(serverSetting.IPAddress, serverSetting.SubnetMask, serverSetting.DefaultGateway) = False Then
                SetSheetFocus(3, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(3).Caption))
            End If

            ''プライベートアドレスの精査
            If StringUtility.CheckPrivateSegmentAddress(serverSetting.IPAddress) Then
                SetSheetFocus(1, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(266))
            End If

        Next
    End Sub


    ''' <summary>
    ''' マルチリモコン連動内容のチェックを行います。
    ''' </summary>
    Private Sub CheckMultiRemote()
        ' Each step throws on its first error, so a later step runs only after every earlier one
        ' has passed. The outdoor and indoor checks also rely on the gateway settings that were
        ' checked before them.
        CheckMultiRemoteSystemSettings()
        CheckMultiRemoteServerSettings()
        CheckMultiRemoteOutdoorSettings()
        CheckMultiRemoteIndoorSettings()

        '内外連結台帳シート用：シリアルサイクル№のないデータに一意の整理番号を設定する
        SettingUtility.NumberingObjectSerialNo(Me.Settings, Parameter.EquipmentEntity)
    End Sub

    ''' <summary>
    ''' マルチリモコン連動内容のシステム設定チェックを行います。
    ''' </summary>
    Private Sub CheckMultiRemoteSystemSettings()

        ' These are the same system-sheet rules as at the start of CheckChillerRemote, with the
        ' same focus cells and the same messages.
        Dim SystemSheet As New SystemSheets(Me.shtSystem, Me.Settings)
        SystemSheet.Check()
        ''システム設定の除外文字
        If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, Me.Settings.SystemSetting.BuildingName, Me.Settings.SystemType) Then
            SetSheetFocus(0, 0, Me.shtSystem)
            Throw New System.ApplicationException(Me.MessageManager.GetMessage(208, Me.shtSystem.RowHeaders(0).Caption))
        End If
        'システムローカルIDの利用可能文字
        If (Me.Settings.SystemSetting.LocalID.Contains("_")) = True Then
            SetSheetFocus(0, 75, Me.shtSystem)
            Throw New System.ApplicationException(Me.MessageManager.GetMessage(2002, Me.shtSystem.RowHeaders(0).Caption))
        End If
    End Sub


    ''' <summary>
    ''' Runs the same per-gateway rules as CheckChillerRemote, in the same order and with the same
    ''' cells and messages. The two loops must be changed together if both remote types are to
    ''' validate gateways alike.
    ''' </summary>
    Private Sub CheckMultiRemoteServerSettings()
        '入力チェック
        Dim serverSheet As New ServerSheets(Me.shtServerSetting, Me.Settings)
        ' As in the chiller check, the sheet-level check runs before any gateway row is read.
        serverSheet.Check()


        ' Gateway i is on row i of the server sheet (GatawayServerSettings(i - 1)). With a count
        ' of 0 the loop does not run.
        For i = 1 To Me.Settings.SystemSetting.GatewayCount
            ' An entry outside GatawayServerSettings would fail here, before any rule is tested,
            ' so GatewayCount must match the collection.
            Dim serverSetting = Me.Settings.GatawayServerSettings(i - 1)
            ''サーバ名の除外文字
            If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, serverSetting.Name, Me.Settings.SystemType) Then
                SetSheetFocus(0, i, Me.shtServerSetting)
                Throw New System.ApplicationException(String.Format(Me.MessageManager.GetMessage(208, Me.MessageManager.GetMessage(289, Me.MessageManager.GetMessage(237))), Me.shtServerSetting.RowHeaders(0, i).Caption))
            End If

            'IPアドレスが有効か
            Dim ipAddress As String = String.Empty
            ipAddress = serverSetting.IPAddress
            Dim ip As System.Net.IPAddress = Nothing
            ' Parsing comes first so that text which is not an address at all is reported before
            ' the value rules further down.
            If System.Net.IPAddress.TryParse(ipAddress, ip) = False Then
                SetSheetFocus(1, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(1).Caption))
            End If

            'サブネットマスクが有効か
            Dim subnetMask As String = String.Empty
            subnetMask = serverSetting.SubnetMask
            ip = Nothing
            If System.Net.IPAddress.TryParse(subnetMask, ip) = False Then
                SetSheetFocus(2, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(2).Caption))
            End If

            'デフォルトゲートウェイが有効か
            If String.IsNullOrEmpty(serverSetting.DefaultGateway.Replace(".", "")) = False Then
                Dim defaultGateWay As String = String.Empty
                defaultGateWay = serverSetting.DefaultGateway
                ip = Nothing
                If System.Net.IPAddress.TryParse(defaultGateWay, ip) = False Then
                    SetSheetFocus(3, i, Me.shtServerSetting)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(3).Caption))
                End If
            End If

            ''IPアドレスの値の精査
            If StringUtility.CheckValidIpAddress(serverSetting.IPAddress) = False Then
                SetSheetFocus(1, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(218))
            End If

            ''サブネットマスクの精査
            If StringUtility.CheckValidSubnetMask(serverSetting.SubnetMask) = False Then
                SetSheetFocus(2, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(2).Caption))
            End If

            ''デフォルトゲートウェイの精査
            If String.IsNullOrEmpty(serverSetting.DefaultGateway.Replace(".", "")) = False _
                AndAlso StringUtility.CheckValidDefaultGateway(serverSetting.IPAddress, serverSetting.SubnetMask, serverSetting.DefaultGateway) = False Then
                SetSheetFocus(3, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(209, String.Format("{0} {1}", Me.shtServerSetting.RowHeaders(0, i).Caption, Me.MessageManager.GetMessage(259)), Me.shtServerSetting.ColumnHeaders(3).Caption))
            End If

            ''プライベートアドレスの精査
            If StringUtility.CheckPrivateSegmentAddress(serverSetting.IPAddress) Then
                SetSheetFocus(1, i, Me.shtServerSetting)
                Throw New System.ApplicationException(Me.MessageManager.GetMessage(266))
            End If
        Next
    End Sub

    ''' <summary>
    ''' マルチリモコン連動内容の外部接続機器設定チェックを行います。
    ''' </summary>
    Private Sub CheckMultiRemoteOutdoorSettings()
        '外部接続機器シートのチェックを行います
        Dim outdoorSheet As New OutdoorSheets(Me.shtOutdoor, Me.Settings)
        ' Missing serial numbers are filled in before Check runs, so Check sees rows that are
        ' already numbered.
        outdoorSheet.NumberingSerialNoMissing()
        outdoorSheet.Check()

        ' The limit depends on the server selected in cmbServer. For example, with a limit of 10,
        ' an eleventh outdoor setting raises message 248 quoting 10.
        If Me.Settings.OutdoorSettings.Count > outdoorSheet.MaxParentUnit(Me.cmbServer.SelectedIndex) Then
            SetSheetFocus(1, 0, Me.shtOutdoor)
            Throw New ApplicationException(Me.MessageManager.GetMessage(248, outdoorSheet.MaxParentUnit(Me.cmbServer.SelectedIndex)))
        End If

        ' The custom sheet is filled before the combined row count below is taken from both
        ' sheets.
        Dim customSheet As New CustomSheets(Me.shtCustom, Me.Settings, Parameter.EquipmentEntity)
        customSheet.SetValue()

        ' The count is taken from sheet rows, not from Settings collections. For example, 40
        ' outdoor rows plus 15 custom rows is 55, which exceeds a maximum of 50 and raises message
        ' 2003.
        If (shtOutdoor.MaxRows + shtCustom.MaxRows) > Me.SystemDefault.MaximumAllOutdoorCount Then
            SetSheetFocus(1, 0, Me.shtOutdoor)
            Throw New ApplicationException(Me.MessageManager.GetMessage(2003, Me.SystemDefault.MaximumAllOutdoorCount))
        End If

        'projectindoor:室内関連チェック
        '室内設定未定で外部は可

        For row As Integer = 0 To Me.shtOutdoor.MaxRows - 1

            If TypeOf Me.shtOutdoor.Rows(row).Tag Is OutdoorSetting Then
                Dim outdoor = DirectCast(Me.shtOutdoor.Rows(row).Tag, OutdoorSetting)

                '外部接続機器の伝送路系統の入力チェックをおこないます

                ''室外は必ず伝送路が1以上であること
                If outdoor.InterfaceNo = 0 Then
                    SetSheetFocus(1, row, Me.shtOutdoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(214, Me.shtOutdoor.ColumnHeaders(1).Caption, row + 1))
                End If

                ''室外は必ずライン番号が1以上であること
                If outdoor.LineAddress = 0 Then
                    ' A line address of 0 is likewise unset. Focus goes to column 2 with message
                    ' 229.
                    SetSheetFocus(2, row, Me.shtOutdoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(229))
                End If

                ''室外名（Unit Name）の除外文字
                If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, outdoor.UnitName, Me.Settings.SystemType) Then
                    SetSheetFocus(5, row, Me.shtOutdoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(208, String.Format("{0} {1}{2}", Me.shtOutdoor.ColumnHeaders(5).Caption, Me.shtOutdoor.CornerHeaders(0, 0).Caption, row + 1)))
                End If

                ' The capacity is looked up by unit type and capacity number. If no matching entry
                ' exists in the equipment data, message 284 is raised on column 4.
                If Parameter.EquipmentEntity.GetOutdoorCapacity(outdoor.UnitType, outdoor.CapacityNo) Is Nothing Then
                    SetSheetFocus(4, row, Me.shtOutdoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(284))
                End If


                '外部接続機器に接続する必要がある室内機が存在しない場合エラー
                Dim IndoorList = Me.Settings.ZoneSetting.GetConnectedIndoorList(outdoor, False)
                If IndoorList.Count = 0 Then
                    SetSheetFocus(2, row, Me.shtOutdoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(293))
                End If

                '室内機がすべて子機ならエラーとする。
                Dim isNotExistParent As Boolean = True
                For Each indoor In IndoorList
                    '外部がマルチなら室内もマルチ
                    If outdoor.IsMulti AndAlso indoor.IsMulti = False Then
                        SetSheetFocus(2, row, Me.shtOutdoor)
                        Throw New System.ApplicationException(Me.MessageManager.GetMessage(297))
                    End If
                    'Ｓ＆Ｕ用　ビル用マルチシステムの室内機は同一の外部機器に接続される事を条件とする為修正
                    If indoor.IsParent Then
                        isNotExistParent = False
                    End If
                Next
                If isNotExistParent Then
                    SetSheetFocus(2, row, Me.shtOutdoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(244))
                End If


                ' Each pair is compared by reference against every other outdoor setting, so a
                ' duplicate is seen from both rows. The row reached first in sheet order is the
                ' one reported.
                For Each relation As OutdoorSetting In Me.Settings.OutdoorSettings
                    If relation Is outdoor Then
                        Continue For
                    End If
                    'projectindoor:外部側制約チェック
                    'チェック概要
                    ' *外部機器設定シートにおける、各外部機器設定間で、下記の重複する情報を持つものがあればエラーとする
                    ' *重複チェックするセル列
                    '   1:伝送路
                    '   2:サーバー(手動の場合のみ)  -＞　サーバーの概念は引き継がれますか？その場合可能性が出てきそうです。
                    '   3:ライン番号
                    '   4:ローカルシリアルNo
                    If relation.Server = outdoor.Server Then
                        If relation.InterfaceNo = outdoor.InterfaceNo Then
                            If relation.LineAddress = outdoor.LineAddress Then
                                SetSheetFocus(1, row, Me.shtOutdoor)
                                Throw New System.ApplicationException(Me.MessageManager.GetMessage(234))
                            End If
                        End If
                        If relation.LocalSerialNo = outdoor.LocalSerialNo Then
                            SetSheetFocus(9, row, Me.shtOutdoor)
                            Throw New System.ApplicationException(Me.MessageManager.GetMessage(292))
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' マルチリモコン連動内容の室内機設定チェックを行います。
    ''' </summary>
    Private Sub CheckMultiRemoteIndoorSettings()
        ' The configured indoor count must equal the number of indoor units exactly. For example,
        ' with 100 configured, 101 actual units raise message 220 and 98 raise message 221.
        Dim list = Me.Settings.ZoneSetting.GetIndoorList()
        Dim count As Integer = list.Count

        '室内機台数が設定されていない、または設定台数が実働よりも少ない場合はエラー
        If Me.Settings.SystemSetting.IndoorUnitCount < count Then
            SetSheetFocus(0, 6, Me.shtSystem)
            Throw New System.ApplicationException(Me.MessageManager.GetMessage(220))
        End If
        '2014/04/16 Start
        '150台対応
        'システム設定で設定している室内台数より外部設定で設定している室内台数が少ない場合はエラー
        If Me.Settings.SystemSetting.IndoorUnitCount > count Then
            SetSheetFocus(0, 6, Me.shtSystem)
            Throw New System.ApplicationException(Me.MessageManager.GetMessage(221))
        End If
        '2014/04/16 End

        Dim server As ServerSetting
        ' The per-server and per-interface limits below are applied to the server at index 1 of
        ' ServerSettings only.
        server = Me.Settings.ServerSettings(1)
        ' 各伝送線系統当たりの室内機最大台数を超過した場合
        '※マルチシステムの場合、1つの室内機が親機として、外部機器に伝送線接続されている各子機の場合は除く
        ''ゲートウェイ単位の制約
        Dim MaxIndoor As Integer = 0
        MaxIndoor = ConstUtility.GetMaxIndoor(Me.Settings)
        ' The limit comes from ConstUtility and depends on Settings. Going over it switches to the
        ' indoor tab and raises message 249 with the limit and the master name.
        If Me.Settings.ZoneSetting.GetIndoorListToServer(server.No).Count > MaxIndoor Then
            Me.tabSetting.SelectTab(Me.IndoorTabPage)
            Throw New System.ApplicationException(Me.MessageManager.GetMessage(249, MaxIndoor, server.MasterName))
        End If

        Dim NetInterface As RelayInterface
        ''伝送路単位の制約
        For index1 As Integer = 0 To server.TcsNetCount - 1
            NetInterface = server.TcsNetInterface(index1)
            If Me.Settings.ZoneSetting.GetindoorListToInterface(server.No, NetInterface.InterfaceNo).Count > 64 Then
                Me.tabSetting.SelectTab(Me.IndoorTabPage)
                Throw New System.ApplicationException(String.Format(Me.MessageManager.GetMessage(250), server.MasterName, NetInterface.InterfaceNo))
            End If
        Next

        '●室内設定で入力されていない項目があります
        '　→以下のいずれかの＜入力チェック＞がNGの場合、エラー
        '　　･指定された外部機器に接続できる機種であること

        Dim isConfirmedTaioku As Boolean = False
        ''ゾーン数分回る
        For Each zone As ZoneComposite In Me.Settings.ZoneSetting.GetZoneList
            If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, zone.Name, Me.Settings.SystemType) Then
                SetZoneFocus(zone)
                Me.tabSetting.SelectTab(Me.IndoorTabPage)
                Throw New System.ApplicationException(String.Format(Me.MessageManager.GetMessage(213), zone.Name))
            End If

            '室内機数分カウント
            Dim indoorlist = zone.GetIndoorList(False)
            Dim countIndoorList = Me.Settings.ZoneSetting.GetIndoorList

            ' row is the position in this zone's list. SetZoneFocus runs before each SetSheetFocus
            ' so that the indoor sheet shows this zone when the row is applied.
            For row As Integer = 0 To indoorlist.Count - 1
                Dim oIndoorSetting As IndoorSetting = indoorlist(row)

                '室内設定の入力規則をチェックする
                '入力規則違反があった場合はエラー
                If oIndoorSetting.InterfaceNo = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(1, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(1).Caption, row + 1))
                End If

                If oIndoorSetting.LineAddress = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(3, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(3).Caption, row + 1))
                End If

                '型番に値が設定されていない場合エラー
                If oIndoorSetting.ModelNo = 0 Then
                    SetZoneFocus(zone)
                    SetSheetFocus(4, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(4).Caption, row + 1))
                End If

                ''機種名（Model Name）に値がない場合はエラー
                If String.IsNullOrEmpty(oIndoorSetting.ModelName) = True Then
                    SetZoneFocus(zone)
                    SetSheetFocus(7, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(7).Caption, row + 1))
                End If

                If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, oIndoorSetting.ModelName, Me.Settings.SystemType) Then
                    SetZoneFocus(zone)
                    SetSheetFocus(7, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(208, Me.shtIndoor.ColumnHeaders(7).Caption))
                End If

                ''名称（Unit Name）に値がない場合はエラー
                If String.IsNullOrEmpty(oIndoorSetting.UnitName) Then
                    SetZoneFocus(zone)
                    SetSheetFocus(8, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(8).Caption, row + 1))
                End If

                If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, oIndoorSetting.UnitName, Me.Settings.SystemType) Then
                    SetZoneFocus(zone)
                    SetSheetFocus(8, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(208, Me.shtIndoor.ColumnHeaders(8).Caption))
                End If

                '外部接続機器に接続できる機種であること
                If oIndoorSetting.IsMulti Then
                    Dim outdoor As OutdoorSetting
                    outdoor = Me.Settings.OutdoorSettings.GetConnectedOutdoorSetting(oIndoorSetting)

                    If outdoor Is Nothing Then
                        SetZoneFocus(zone)
                        SetSheetFocus(1, row, Me.shtIndoor)
                        Throw New System.ApplicationException(Me.MessageManager.GetMessage(219))
                    End If

                    Dim indoorCapacity = Parameter.EquipmentEntity.GetIndoorCapacity(oIndoorSetting.ModelType, oIndoorSetting.CapacityNo)
                    ' The unit can connect when the indoor capacity's UnitType contains every bit
                    ' of the outdoor UnitType. With indoor 6 (0110) and outdoor 4 (0100), 6 And 4
                    ' = 4, so it passes. With outdoor 8 (1000), 6 And 8 = 0, so it fails. A
                    ' missing capacity counts as connectable here and is then caught at the
                    ' capacity check below.
                    Dim isConnect As Boolean = indoorCapacity Is Nothing OrElse (indoorCapacity.UnitType And outdoor.UnitType) = outdoor.UnitType
                    If isConnect = False Then
                        SetZoneFocus(zone)
                        SetSheetFocus(7, row, Me.shtIndoor)
                        Dim model = Parameter.EquipmentEntity.GetIndoorModel(oIndoorSetting.ModelType)
                        Dim oModel = Parameter.EquipmentEntity.GetOutdoorModel(outdoor.UnitType)
                        ' Model names are used when they are found, and the numeric type is used
                        ' otherwise, so message 241 can always be built.
                        Throw New System.ApplicationException(Me.MessageManager.GetMessage(241, If(oModel Is Nothing, outdoor.UnitType.ToString(), oModel.Name), outdoor.ModelName, If(model Is Nothing, oIndoorSetting.ModelType.ToString(), model.Name), oIndoorSetting.ModelName))
                    End If
                End If

                ' This capacity check applies to every indoor unit, multi or not, and raises
                ' message 284 on column 7.
                If Parameter.EquipmentEntity.GetIndoorCapacity(oIndoorSetting.ModelType, oIndoorSetting.CapacityNo) Is Nothing Then
                    SetZoneFocus(zone)
                    SetSheetFocus(7, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(284))
                End If

                ''ファミリーコードのチェック
                Dim FamilyCount As Integer = 1


                For Each indoor In countIndoorList
                    If indoor Is oIndoorSetting Then
                        Continue For
                    End If
                    '室外機設定シートにおける、各室外機設定間で、下記の重複する情報を持つものがあればエラーとする
                    '(ただし、既にエラーチェックで発生しているエラーについては判定対象としない)
                    '　＜同一待遇機接続アドレス＞
                    '　　重複チェックするセル列
                    '　　　１ サーバー
                    '　　　２ 伝送路№
                    '　　　３ ライン番号
                    '●室外機設定の入力規則のうち、
                    '　＜同一待遇機接続アドレス＞
                    '　　・各室外機設定間同士で重複する情報があること

                    If Me.Settings.OptionSetting.CentralAddresCheck Then
                        If oIndoorSetting.Server = indoor.Server Then
                            If oIndoorSetting.InterfaceNo = indoor.InterfaceNo Then
                                If oIndoorSetting.IsParent AndAlso indoor.IsParent Then
                                    If oIndoorSetting.CentralAddress > 0 AndAlso indoor.CentralAddress > 0 Then
                                        If oIndoorSetting.CentralAddress = indoor.CentralAddress Then
                                            SetZoneFocus(zone)
                                            SetSheetFocus(2, row, Me.shtIndoor)
                                            Throw New System.ApplicationException(Me.MessageManager.GetMessage(278))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    '●室内機設定の入力規則のうち、
                    '　＜室内側制約条件＞
                    '　　・すべてのゾーンにおいて以下の重複する情報を持つものがないこと
                    '　　　("ゾーン","機種名","室内アドレス"列)
                    '　　　シート画面上において、ゾーン列が固定で重複している事もあるので、
                    '　　　エラーとする
                    '重複チェックするセル列
                    '　重複確認情報
                    '　　1 サーバー
                    '　　2 伝送路№
                    '　　3 ライン番号
                    '　項目
                    '　　4 型番
                    '●室内機設定の入力規則のうち、
                    '　＜室内側制約条件＞
                    '　　・ゾーン内の以下の重複する情報をもつ親機設定がないこと
                    '　　　("サーバー","伝送路","ライン番号" )
                    '　　・ゾーン内の以下の重複する情報を持つ子機設定からなる組が2組以上あればエラーとする
                    '　　　("サーバー","伝送路","ライン番号"の組(2セット)")
                    If oIndoorSetting.Server = indoor.Server Then
                        If oIndoorSetting.InterfaceNo = indoor.InterfaceNo Then
                            If oIndoorSetting.LineAddress = indoor.LineAddress Then
                                If oIndoorSetting.ModelNo = indoor.ModelNo Then
                                    SetZoneFocus(zone)
                                    SetSheetFocus(4, row, Me.shtIndoor)
                                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(235))
                                End If
                                'Add -St Ⅰ-1.カスタムスイッチ設定対応
                                If ((oIndoorSetting.IsMulti = True AndAlso indoor.IsCustom = True) OrElse (oIndoorSetting.IsCustom = True AndAlso indoor.IsMulti = True)) Then
                                    SetZoneFocus(zone)
                                    SetSheetFocus(1, row, Me.shtIndoor)
                                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(281))
                                End If
                                'Add -E Ⅰ-1.カスタムスイッチ設定対応
                            End If
                        End If
                    End If

                    '●ファミリーコードの入力規則のうち、
                    '　＜ファミリーコードの制約条件＞
                    '　　・ファミリーコードを１とする室内機設定の台数が規定台数を超えない事
                    '　　　同一ゾーン内の　全てのサーバーの全ての伝送路の中で必要となる
                    'ファミリーコードの検証を行う
                    If oIndoorSetting.IsParent Then
                        If oIndoorSetting.ModelID = indoor.ParentID Then
                            FamilyCount += 1
                        End If
                    End If

                    ' Once one unit's family group differs in size from its full group, the flag
                    ' stays set. Further GetFamilyGroup lookups are then skipped for the rest of
                    ' the run.
                    If Not isConfirmedTaioku Then
                        If Me.Settings.ZoneSetting.GetFamilyGroup(indoor).Count <> Me.Settings.ZoneSetting.GetFamilyGroupAll(indoor).Count Then
                            isConfirmedTaioku = True
                        End If
                    End If
                Next

                'ファミリーコードの入力規則のうち、
                ' 　＜接続台数の上限＞   
                '　　・ゾーン内でファミリーコードに対し、接続台数が超えていれば、エラー
                If FamilyCount > ConstUtility.GetMaxFamily Then
                    SetZoneFocus(zone)
                    SetSheetFocus(6, row, Me.shtIndoor)
                    Throw New System.ApplicationException(Me.MessageManager.GetMessage(246))
                End If
            Next

            ' Any answer other than OK throws OperationCanceledException rather than
            ' ApplicationException, so a caller can tell a user cancel apart from a validation
            ' error.
            If isConfirmedTaioku Then
                If Me.MessageManager.Show(279, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK Then
                    Throw New OperationCanceledException
                End If
            End If


            ''一意の整理番号を設定する
            For row As Integer = 0 To indoorlist.Count - 1
                Dim oIndoorSetting As IndoorSetting = indoorlist(row)

                If oIndoorSetting.LocalSerialNo = 0 Then
                    Continue For
                End If

                For Each indoor In countIndoorList
                    If oIndoorSetting.Equals(indoor) Then
                        Continue For
                    End If
                    If indoor.LocalSerialNo = 0 Then Continue For

                    '親機同士の場合　ローカル整理番号＆サイクル整理番号がすべて合致するもの
                    If oIndoorSetting.IsParent AndAlso indoor.IsParent Then
                        If oIndoorSetting.LocalSerialNo = indoor.LocalSerialNo Then
                            SetZoneFocus(zone)
                            SetSheetFocus(24, row, Me.shtIndoor)
                            Throw New System.ApplicationException(Me.MessageManager.GetMessage(294))
                        End If
                    End If
                Next
            Next


            '内外連結台帳シート用：シリアルサイクル№のないデータに一意の整理番号を設定する
            Dim indoorSheet As New IndoorSheets(Me.shtIndoor, Me.Settings, Nothing)
            indoorSheet.NumberingSerialNoMissing()

            'シリアルサイクル番号＆ローカル整理番号がすべて合致するもの
            For row As Integer = 0 To indoorlist.Count - 1

                Dim oIndoorSetting As IndoorSetting = indoorlist(row)

                For Each indoor In countIndoorList
                    If indoor Is oIndoorSetting Then
                        Continue For
                    End If

                    '親機同士の場合 整理番号すべてが合致するもの
                    If oIndoorSetting.Server = indoor.Server AndAlso _
                        oIndoorSetting.InterfaceNo = indoor.InterfaceNo AndAlso _
                        oIndoorSetting.LineAddress = indoor.LineAddress Then
                        If oIndoorSetting.IsParent AndAlso indoor.IsParent Then
                            If oIndoorSetting.LocalSerialNo = indoor.LocalSerialNo Then
                                SetZoneFocus(zone)
                                SetSheetFocus(24, row, Me.shtIndoor)
                                Throw New System.ApplicationException(Me.MessageManager.GetMessage(294))
                            End If
                        End If
                    End If

                    ''ローカル整理番号がすべて合致するもの
                    If oIndoorSetting.IsParent AndAlso indoor.IsParent Then
                        If oIndoorSetting.LocalSerialNo = indoor.LocalSerialNo Then
                            SetZoneFocus(zone)
                            SetSheetFocus(24, row, Me.shtIndoor)
                            Throw New System.ApplicationException(Me.MessageManager.GetMessage(290))
                        End If
                    End If
                Next
            Next
        Next
    End Sub

End Class

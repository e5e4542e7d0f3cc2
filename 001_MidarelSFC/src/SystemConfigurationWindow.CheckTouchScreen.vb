' Validates the configuration held in Me.Settings by walking the system, server, interface,
' outdoor, indoor, zone-name, level and digital I/O data in a fixed order. When a check fails, the
' code first moves the cursor to the offending sheet cell or tab. It then throws an
' ApplicationException carrying a MessageManager text, so only the first problem found is
' reported. Numbering passes that write missing numbers into the settings are mixed in with the
' checks, and the checks placed after a numbering pass see the numbers it assigned. A family-group
' confirmation dialog can also end the run with OperationCanceledException.
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.Checker
Imports Midarel.SFC.Utility
Imports PSC.Framework.UI.Forms
Imports Midarel.Entity
Imports Midarel.SFC.Reports
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Extender

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

    ''' <summary>
    ''' Returns normally only when every check passes. The first failure throws, so every later
    ''' check and numbering step is skipped. SetSheetFocus takes the column first and the row
    ''' second, as the matching ColumnHeaders indexes in the messages show. It is always called
    ''' before the throw, so the user lands on the cell the message names.
    ''' </summary>
    Private Sub CheckTouchScreen()

        ' システムタブのチェック
        Call New SystemSheets(Me.shtSystem, Me.Settings).Check()

        ' システムタブの文字列チェック
        If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, Me.Settings.SystemSetting.BuildingName, Me.Settings.SystemType) Then
            ' A building-name error always points at row 0, column 0 of the system sheet, and the
            ' message uses that row's header caption.
            Me.SetSheetFocus(0, 0, Me.shtSystem)
            Throw New ApplicationException(Me.MessageManager.GetMessage(208, Me.shtSystem.RowHeaders(0).Caption))
        End If

        ' 温度ガイド文字列の値チェック
        If SystemDefault.AllowSettingGraph Then
            ' The test uses <=, so a maximum equal to the minimum is also rejected: minimum 20
            ' with maximum 20 fails. The check runs only when SystemDefault.AllowSettingGraph is
            ' set, and the message names the captions of system rows 32 and 33.
            If Me.Settings.SystemSetting.TemperatureGraphDisplayMaximum <= Me.Settings.SystemSetting.TemperatureGraphDisplayMinimum Then
                Throw New ApplicationException(Me.MessageManager.GetMessage(906, Me.shtSystem.RowHeaders(32).Caption, Me.shtSystem.RowHeaders(33).Caption))
            End If
        End If

        ' 連絡先の文字列チェック
        For index As Integer = 0 To Me.Settings.SystemSetting.Contacts.Length - 1
            If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, Me.Settings.SystemSetting.Contacts(index), Me.Settings.SystemType) Then
                ' Contact rows begin at system-sheet row 76. Contact index 2 is focused at row 78
                ' and reported to the user as contact 3 through message 212.
                Me.SetSheetFocus(0, 76 + index, Me.shtSystem)
                Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(212), index + 1))
            End If
        Next

        ' サーバータブのチェック
        Call New ServerSheets(Me.shtServerSetting, Me.Settings).Check()

        ' インターフェース・アドレスタブのチェック
        Call New AddressSheets(Me.shtInterfaceAddress, Me.Settings).Check()

        ' ゲートウェイ用サーバーの名称チェック
        For gatawayindex As Integer = 0 To Me.Settings.GatawayServerSettings.Length - 1
            ' Each gateway server sits on server-sheet row gatawayindex + 1. Column 0 holds the
            ' name, 1 the IP address, 2 the subnet mask and 3 the default gateway, matching the
            ' ColumnHeaders captions used in the messages below.
            Dim ss As ServerSetting = Me.Settings.GatawayServerSettings(gatawayindex)
            If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, ss.Name, Me.Settings.SystemType) Then
                ' The name message is built by nesting: text 237 is passed into 289, that result
                ' into 208, and the whole is formatted with the caption of the server's row
                ' header.
                Me.SetSheetFocus(0, gatawayindex + 1, Me.shtServerSetting)
                Throw New ApplicationException( _
                    String.Format( _
                    Me.MessageManager.GetMessage(208, _
                    Me.MessageManager.GetMessage(289, Me.MessageManager.GetMessage(237))), _
                        Me.shtServerSetting.RowHeaders(0, gatawayindex + 1).Caption))
            End If

            ' IPの文字列チェック
            Dim targetValue As String = ss.IPAddress
            Dim ipAddress As System.Net.IPAddress = Nothing
            ' The IP address is mandatory. Unlike the mask and gateway below, it is parsed even
            ' when blank, so an empty value fails here with message 209 at column 1.
            If Not System.Net.IPAddress.TryParse(targetValue, ipAddress) Then
                Me.SetSheetFocus(1, gatawayindex + 1, Me.shtServerSetting)
                Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), _
                        Me.shtServerSetting.RowHeaders(0, gatawayindex + 1).Caption, _
                        Me.shtServerSetting.ColumnHeaders(1).Caption))
            End If

            ' サブネットマスク
            If Not String.IsNullOrEmpty(ss.SubnetMask.Replace(".", "")) Then
                ' A mask counts as unset when removing every dot leaves nothing. Both an empty
                ' string and "..." therefore skip the format and range checks, while any other
                ' text must parse as an address.
                targetValue = ss.SubnetMask
                ipAddress = Nothing
                If Not System.Net.IPAddress.TryParse(targetValue, ipAddress) Then
                    Me.SetSheetFocus(2, gatawayindex + 1, Me.shtServerSetting)
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), _
                            Me.shtServerSetting.RowHeaders(0, gatawayindex + 1).Caption, _
                            Me.shtServerSetting.ColumnHeaders(2).Caption))
                End If
            End If

            ' デフォルトゲートウェイ
            If Not String.IsNullOrEmpty(ss.DefaultGateway.Replace(".", "")) Then
                ' The default gateway follows the same blank rule as the mask. It is focused at
                ' column 3 when it does not parse.
                targetValue = ss.DefaultGateway
                ipAddress = Nothing
                If Not System.Net.IPAddress.TryParse(targetValue, ipAddress) Then
                    Me.SetSheetFocus(3, gatawayindex + 1, Me.shtServerSetting)
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), _
                            Me.shtServerSetting.RowHeaders(0, gatawayindex + 1).Caption, _
                            Me.shtServerSetting.ColumnHeaders(3).Caption))
                End If
            End If

            ' サブネットマスクの範囲チェック
            If Not String.IsNullOrEmpty(ss.SubnetMask.Replace(".", "")) Then
                ' Range checks run only after all three format checks have passed. By then the IP
                ' and any non-blank mask or gateway are known to parse.
                If Not StringUtility.CheckValidSubnetMask(ss.SubnetMask) Then
                    Me.SetSheetFocus(2, gatawayindex + 1, Me.shtServerSetting)
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), _
                            Me.shtServerSetting.RowHeaders(0, gatawayindex + 1).Caption, _
                            Me.shtServerSetting.ColumnHeaders(2).Caption))
                End If
            End If

            ' デフォルトゲートウェイの範囲チェック
            If Not String.IsNullOrEmpty(ss.DefaultGateway.Replace(".", "")) Then
                ' The gateway range check also receives this server's IP address and mask, so the
                ' gateway is judged against that server's own address. It runs whenever the
                ' gateway is set, even when the mask was left blank.
                If Not StringUtility.CheckValidDefaultGateway(ss.IPAddress, ss.SubnetMask, ss.DefaultGateway) Then
                    Me.SetSheetFocus(3, gatawayindex + 1, Me.shtServerSetting)
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), _
                            Me.shtServerSetting.RowHeaders(0, gatawayindex + 1).Caption, _
                            Me.shtServerSetting.ColumnHeaders(3).Caption))
                End If
            End If

            ' IPオクテットの先頭が192,168,0の場合はエラー
            If System.Net.IPAddress.Parse(ss.IPAddress).ToString().StartsWith("192.168.0") Then
                Me.SetSheetFocus(1, gatawayindex + 1, Me.shtServerSetting)
                Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), _
                        Me.shtServerSetting.RowHeaders(0, gatawayindex + 1).Caption, _
                        Me.shtServerSetting.ColumnHeaders(1).Caption))
            End If
        Next

        ' ４ライン制御タイプまたは６ライン制御タイプでタッチパネル有の場合は以下のエラーチェック
        If SettingUtility.IsTouchScreenCT(Me.Settings) Then
            ' The controller entry is fixed at server-sheet row 9. Its checks repeat the
            ' gateway-server rules for name, IP, mask and gateway, without the 192.168.0 prefix
            ' rejection. The block runs only when SettingUtility.IsTouchScreenCT returns True.
            Dim targetRow As Integer = 9
            Dim serverSetting As ServerSetting = Me.Settings.ControllerSetting

            ' サーバーの名称チェック
            If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, serverSetting.Name, Me.Settings.SystemType) Then
                Me.SetSheetFocus(0, targetRow, Me.shtServerSetting)
                Throw New ApplicationException( _
                        String.Format( _
                        Me.MessageManager.GetMessage(208, _
                        Me.MessageManager.GetMessage(289, _
                        Me.MessageManager.GetMessage(237))), Me.shtServerSetting.RowHeaders(0, targetRow).Caption))
            End If

            ' IPの文字列チェック
            Dim targetValue As String = serverSetting.IPAddress
            Dim ipAddress As System.Net.IPAddress = Nothing
            ' As for the gateway servers, the controller's IP must parse even when blank. Its mask
            ' and gateway are skipped when they hold nothing but dots.
            If Not System.Net.IPAddress.TryParse(targetValue, ipAddress) Then
                Me.SetSheetFocus(1, targetRow, Me.shtServerSetting)
                Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), Me.shtServerSetting.RowHeaders(0, targetRow).Caption, Me.shtServerSetting.ColumnHeaders(1).Caption))
            End If

            ' サブネットマスク
            If Not String.IsNullOrEmpty(serverSetting.SubnetMask.Replace(".", "")) Then
                targetValue = serverSetting.SubnetMask
                ipAddress = Nothing
                If Not System.Net.IPAddress.TryParse(targetValue, ipAddress) Then
                    Me.SetSheetFocus(2, targetRow, Me.shtServerSetting)
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), Me.shtServerSetting.RowHeaders(0, targetRow).Caption, Me.shtServerSetting.ColumnHeaders(2).Caption))
                End If
            End If

            ' デフォルトゲートウェイ
            If Not String.IsNullOrEmpty(serverSetting.DefaultGateway.Replace(".", "")) Then
                targetValue = serverSetting.DefaultGateway
                ipAddress = Nothing
                If Not System.Net.IPAddress.TryParse(targetValue, ipAddress) Then
                    Me.SetSheetFocus(3, targetRow, Me.shtServerSetting)
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), Me.shtServerSetting.RowHeaders(0, targetRow).Caption, Me.shtServerSetting.ColumnHeaders(3).Caption))
                End If
            End If

            ' サブネットマスクの範囲チェック
            If Not String.IsNullOrEmpty(serverSetting.SubnetMask.Replace(".", "")) Then
                If Not StringUtility.CheckValidSubnetMask(serverSetting.SubnetMask) Then
                    Me.SetSheetFocus(2, targetRow, Me.shtServerSetting)
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), _
                            Me.shtServerSetting.RowHeaders(0, targetRow).Caption, _
                            Me.shtServerSetting.ColumnHeaders(2).Caption))
                End If
            End If

            ' デフォルトゲートウェイの範囲チェック
            If Not String.IsNullOrEmpty(serverSetting.DefaultGateway.Replace(".", "")) Then
                If Not StringUtility.CheckValidDefaultGateway(serverSetting.IPAddress, serverSetting.SubnetMask, serverSetting.DefaultGateway) Then
                    Me.SetSheetFocus(3, targetRow, Me.shtServerSetting)
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(209), _
                            Me.shtServerSetting.RowHeaders(0, targetRow).Caption, _
                            Me.shtServerSetting.ColumnHeaders(3).Caption))
                End If
            End If
        End If
        ' When SettingUtility.HasNoFunctionChannel reports True, message 2001 is raised before the
        ' channel limits are tested, and no sheet focus is moved.
        If SettingUtility.HasNoFunctionChannel(Me.Settings) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(2001))
        End If
        ' Only these three I/O functions have a channel limit. For each one, the channels are
        ' gathered and those assigned to that function are counted.
        Dim checkFunctionList() As IOFunctions = {IOFunctions.Line, IOFunctions.Address, IOFunctions.TestRun}
        Dim chMax As Integer
        For funcIndex As Integer = 0 To checkFunctionList.Length - 1
            Dim targetFunction As IOFunctions = checkFunctionList(funcIndex)
            ' A fresh list for each function keeps counts from adding up across the three passes.
            ' For a system type not named below, the list stays empty, the count is 0 and the
            ' limit cannot be exceeded.
            Dim dioList As New List(Of Channel)

            ' 処理対象のチャンネルを取得
            Select Case Me.Settings.SystemType
                Case SystemTypes.Intelligent
                    ' Japanese intelligent systems take channels from the controller's built-in
                    ' I/O and every I/O kit. Other countries take them from the DigitalIOInterface
                    ' of each intelligent server instead.
                    If Me.Settings.CountryType = CountryTypes.Japanese Then
                        ' 和文版の場合は本体と拡張入出力機器からチャンネル情報を作成する
                        For Each ioInterface As RelayInterface In Me.Settings.ControllerBuildInSetting.IOInterface
                            dioList.AddRange(ioInterface.Channels)
                        Next
                        For Each ioKit As IOKitInterface In Me.Settings.IOKitSettings
                            dioList.AddRange(ioKit.Channels)
                        Next
                    Else
                        ' 欧文版の場合は、各サーバの居住者用タッチパネル入出力インターフェースからチャンネル情報を取得する
                        For Each iServerSetting As ServerSetting In Me.Settings.IntelligentServerSettings
                            For Each iRIntrface As RelayInterface In iServerSetting.DigitalIOInterface
                                dioList.AddRange(iRIntrface.Channels)
                            Next
                        Next
                    End If
                ' Four- and six-line types combine three sources: the built-in I/O, the I/O kits
                ' and the controller's own DigitalIOInterface.
                Case SystemTypes.FourLineControlType, SystemTypes.SixLineControlType
                    ' ４ラインまたは６ラインの制御タイプの場合は本体と拡張入出力機器と居住者タッチパネル入出力から、それぞれチャンネル情報を作成
                    For Each ioInterface As RelayInterface In Me.Settings.ControllerBuildInSetting.IOInterface
                        dioList.AddRange(ioInterface.Channels)
                    Next
                    For Each ioKit As IOKitInterface In Me.Settings.IOKitSettings
                        dioList.AddRange(ioKit.Channels)
                    Next
                    For Each io1Interface As RelayInterface In Me.Settings.ControllerSetting.DigitalIOInterface
                        dioList.AddRange(io1Interface.Channels)
                    Next
            End Select

            ' 処理対象の機能の数を数える
            Dim chCount As Integer = 0
            For Each dio As Channel In dioList
                If dio.IOFunction = targetFunction Then
                    chCount += 1
                End If
            Next
            ' All three functions share the limit of 64, so 65 Line channels fail while 64 pass.
            Select Case targetFunction
                Case IOFunctions.Line
                    chMax = 64
                Case IOFunctions.Address
                    chMax = 64
                Case IOFunctions.TestRun
                    chMax = 64
            End Select
            ' The error focuses the top-left cell of the DIO interface sheet. Message 271 is
            ' formatted with the function's own label and the limit: Address with 70 channels
            ' reports label 240 and 64.
            If chCount > chMax Then
                ' エラーメッセージの設定
                Me.SetSheetFocus(0, 0, Me.shtInterfaceSettingDio)
                Dim errorMessage As String = String.Empty
                Select Case targetFunction
                    Case IOFunctions.Line
                        errorMessage = Me.MessageManager.GetMessage(239)
                    Case IOFunctions.Address
                        errorMessage = Me.MessageManager.GetMessage(240)
                    Case IOFunctions.TestRun
                        errorMessage = Me.MessageManager.GetMessage(243)
                End Select
                Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(271), errorMessage, chMax))
            End If
        Next

        ' インターフェース積算のパルスタブの計量器Noを採番
        Dim pulseSheets As New PulseSheets(Me.shtInterfaceSettingPulse, Me.Settings)
        ' Meter numbers are assigned, using the index selected in cmbServer, before PulseChecker
        ' runs, so its input check sees numbered rows.
        pulseSheets.NumberingPowerMeterNo(Me.cmbServer.SelectedIndex)
        ' インターフェース積算のパルスタブの入力チェック
        Dim pulseChecker As New PulseChecker(Me.shtInterfaceSettingPulse, Me.Settings)
        pulseChecker.InputCheck()

        ' 室外機シートの採番とチェックを行う
        Dim sheets As New OutdoorSheets(Me.shtOutdoor, Me.Settings)
        ' Missing outdoor serial numbers are filled before the interface-count and sheet checks.
        ' This also happens before the duplicate-serial comparison of LocalSerialNo further below.
        sheets.NumberingSerialNoMissingTsc()
        ' 掛け持ちグループ内の室外機インターフェースが一致しない項目をチェック
        sheets.CheckInterfaceCount()
        Call sheets.Check()

        ' ツインユニットの最大数
        Dim maxTwin As Integer = 0
        ' The twin limit is 24 per unit of TcsNetCount. Intelligent systems add 24 times each
        ' server's count, so servers with 2 and 3 give 120. Four- and six-line types use the
        ' controller's count alone. For any other system type the limit stays 0.
        Select Case Me.Settings.SystemType
            Case SystemTypes.Intelligent
                For Each server As ServerSetting In Me.Settings.IntelligentServerSettings
                    maxTwin += 24 * server.TcsNetCount
                Next
            Case SystemTypes.FourLineControlType, SystemTypes.SixLineControlType
                maxTwin = 24 * Me.Settings.ControllerSetting.TcsNetCount
        End Select

        Dim currentTwin As Integer = 0
        ' Only outdoor units that are both multi and parent count as twins, so non-parent multi
        ' units add nothing to the total.
        For Each Setting As OutdoorSetting In Me.Settings.OutdoorSettings
            If Setting.IsMulti AndAlso Setting.IsParent Then
                currentTwin += 1
            End If
        Next
        If currentTwin > maxTwin Then
            Me.SetSheetFocus(0, 0, Me.shtOutdoor)
            Throw New ApplicationException(Me.MessageManager.GetMessage(288, maxTwin))
        End If

        ' currentTwin is not reset: the sizes of the five lists from GetOtherList(0) to
        ' GetOtherList(4) are added to the twin count, and the 512 limit applies to that combined
        ' total. 100 twins plus 420 listed units gives 520 and fails with message 248.
        Dim targetList As List(Of OutdoorSetting)
        For index As Integer = 0 To 4
            targetList = Me.Settings.ZoneSetting.GetOtherList(index)
            currentTwin += targetList.Count
        Next

        If currentTwin > 512 Then
            Me.SetSheetFocus(0, 0, Me.shtOutdoor)
            Throw New ApplicationException(Me.MessageManager.GetMessage(248, 512))
        End If

        ' 室外機シートの設定行のエラーチェック
        For index As Integer = 0 To Me.shtOutdoor.MaxRows - 1
            ' Only rows tagged with an OutdoorSetting are checked, and untagged rows are skipped
            ' without error. index is the sheet row used for focus.
            If TypeOf Me.shtOutdoor.Rows(index).Tag Is OutdoorSetting Then
                ' 画面に表示されている室外機設定タブのデータ取得
                Dim data As OutdoorSetting = DirectCast(Me.shtOutdoor.Rows(index).Tag, OutdoorSetting)

                ' インターフェースが未入力の場合エラー処理
                If data.InterfaceNo = 0 Then
                    ' 空欄が一つでもある場合エラーメッセージを表示して処理を中断する
                    Me.SetSheetFocus(1, index, Me.shtOutdoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(233))
                End If

                ' アドレスが未入力の場合エラー処理
                If data.LineAddress = 0 Then
                    ' アドレスが未設定の場合
                    Me.SetSheetFocus(2, index, Me.shtOutdoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(229))
                End If

                ' ユニット名称の文字列チェック
                If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, data.UnitName, Me.Settings.SystemType) Then
                    Me.SetSheetFocus(5, index, Me.shtOutdoor)
                    ' The unit-name message joins column 5's caption with the corner header
                    ' caption and the 1-based row, so row index 3 is reported as number 4.
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(208), String.Format("{0} {1}{2}", Me.shtOutdoor.ColumnHeaders(5).Caption, Me.shtOutdoor.CornerHeaders(0, 0).Caption, index + 1)))
                End If

                ' 機種の容量が入力されていない場合エラーで条件を満たしていない場合
                If Parameter.EquipmentEntity.GetOutdoorCapacity(CInt(data.UnitType), data.CapacityNo) Is Nothing Then
                    ' 機種列にカーソルを移動
                    Me.SetSheetFocus(4, index, Me.shtOutdoor)
                    ' Fails whenever GetOutdoorCapacity returns Nothing for the pair of unit type
                    ' and capacity number, and moves the cursor to column 4.
                    Throw New ApplicationException(Me.MessageManager.GetMessage(284))
                End If

                ' 紐付け室内機が一台もない場合エラー
                Dim connectedIndoorList As List(Of IndoorSetting) = Me.Settings.ZoneSetting.GetConnectedIndoorList(data, False)
                ' An outdoor unit with no connected indoor unit fails here, before the twin and
                ' parent rules are tested against the connected list.
                If connectedIndoorList.Count = 0 Then
                    ' 室外機アドレスにカーソルを移動
                    Me.SetSheetFocus(2, index, Me.shtOutdoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(293))
                End If

                ' Starts True and is cleared by the first connected indoor unit that is a parent,
                ' so the list must hold at least one parent. A multi outdoor unit also rejects the
                ' first connected indoor unit that is not multi.
                Dim isParentMissing As Boolean = True
                For Each indoorSetting As IndoorSetting In connectedIndoorList
                    ' ツインの室外機に紐づく室内機にツイン以外が含まれていた場合エラー
                    If data.IsMulti AndAlso Not indoorSetting.IsMulti Then
                        ' アドレス列にカーソルを移動
                        Me.SetSheetFocus(2, index, Me.shtOutdoor)
                        Throw New ApplicationException(Me.MessageManager.GetMessage(297))
                    End If
                    If indoorSetting.IsParent Then
                        isParentMissing = False
                    End If
                Next

                If isParentMissing Then
                    ' インライン増設の場合に最低一台の親機が必要なエラー
                    Me.SetSheetFocus(2, index, Me.shtOutdoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(244))
                End If

                ' インターフェース・アドレスが重複する物がある場合にエラー
                For Each setting As OutdoorSetting In Me.Settings.OutdoorSettings
                    ' Other settings are compared by reference. An address duplicate needs the
                    ' same server, interface and line address. A serial duplicate needs only equal
                    ' LocalSerialNo, with no exception made for 0.
                    If setting IsNot data Then
                        If setting.Server = data.Server AndAlso setting.InterfaceNo = data.InterfaceNo AndAlso setting.LineAddress = data.LineAddress Then
                            ' 重複した行にカーソルを移動
                            Me.SetSheetFocus(0, index, Me.shtOutdoor)
                            Throw New ApplicationException(Me.MessageManager.GetMessage(234))
                        End If
                        ' シリアルNOが重複する場合にエラー
                        If setting.LocalSerialNo = data.LocalSerialNo Then
                            Me.SetSheetFocus(9, index, Me.shtOutdoor)
                            Throw New ApplicationException(Me.MessageManager.GetMessage(292))
                        End If
                    End If

                Next

            End If
        Next

        ' 室内機数のチェック
        If Not SystemDefault.HideNumberOfIndoor Then
            ' The count declared on the system sheet must equal the number of indoor units
            ' actually configured. Too few declared gives message 220 and too many gives 221, both
            ' focused at system row 6. The block is skipped when SystemDefault.HideNumberOfIndoor
            ' is set.
            Dim indoorCount As Integer = Me.Settings.ZoneSetting.GetIndoorList().Count
            If Me.Settings.SystemSetting.IndoorUnitCount < indoorCount Then
                Me.SetSheetFocus(0, 6, Me.shtSystem)
                Throw New ApplicationException(Me.MessageManager.GetMessage(220))
            ElseIf Me.Settings.SystemSetting.IndoorUnitCount > indoorCount Then
                Me.SetSheetFocus(0, 6, Me.shtSystem)
                Throw New ApplicationException(Me.MessageManager.GetMessage(221))
            End If
            For Each server As ServerSetting In Me.Settings.ServerSettings
                ' Each server may hold at most ConstUtility.GetMaxIndoor units. Each of its first
                ' TcsNetCount interfaces may hold at most 64, so 65 units on one interface fail
                ' with message 298.
                If Me.Settings.ZoneSetting.GetIndoorListToServer(server.No).Count > ConstUtility.GetMaxIndoor(Me.Settings) Then
                    Me.tabSetting.SelectTab(Me.IndoorTabPage)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(249, ConstUtility.GetMaxIndoor(Me.Settings), server.MasterName))
                End If
                For interfaceIndex As Integer = 0 To server.TcsNetCount - 1
                    Dim iface As RelayInterface = server.TcsNetInterface(interfaceIndex)
                    If Me.Settings.ZoneSetting.GetindoorListToInterface(server.No, iface.InterfaceNo).Count > 64 Then
                        Me.tabSetting.SelectTab(Me.IndoorTabPage)
                        Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(298), 64, server.MasterName, iface.InterfaceNo))
                    End If
                Next
            Next
        End If

        ' 室内機シートのチェックを行う
        Dim familyConfirmed As Boolean = False
        ' familyConfirmed records that some indoor unit needs the family-group confirmation.
        ' familyAsked records that the prompt has already been shown. Together they limit the
        ' dialog to one showing per run.
        Dim familyAsked As Boolean = False
        For Each zoneComposite As ZoneComposite In Me.Settings.ZoneSetting.GetZoneList
            If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, zoneComposite.Name, Me.Settings.SystemType) Then
                ' Zone errors select the zone with SetZoneFocus and switch to the indoor tab
                ' before throwing.
                Me.SetZoneFocus(zoneComposite)
                Me.tabSetting.SelectTab(Me.IndoorTabPage)
                Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(213), zoneComposite.Name))
            End If
            ' indoorList holds only this zone's units, and its positions are the indoor-sheet rows
            ' used for focus. allIndoorList spans every zone and is the set searched for
            ' duplicates.
            Dim indoorList As List(Of IndoorSetting) = zoneComposite.GetIndoorList(False)
            Dim allIndoorList As List(Of IndoorSetting) = Me.Settings.ZoneSetting.GetIndoorList()
            For indoorIndex As Integer = 0 To indoorList.Count - 1
                Dim indoor As IndoorSetting = indoorList(indoorIndex)
                ' Required fields are tested in this order: interface (column 1), line address
                ' (3), model number (4), model name (7), unit name (8), then area (11), tenant
                ' (10) and floor (9). Message 214 names the column and the 1-based row.
                If indoor.InterfaceNo = 0 Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(1, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(1).Caption, indoorIndex + 1))
                End If
                If indoor.LineAddress = 0 Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(3, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(3).Caption, indoorIndex + 1))
                End If
                If indoor.ModelNo = 0 Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(4, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(4).Caption, indoorIndex + 1))
                End If
                If String.IsNullOrEmpty(indoor.ModelName) Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(7, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(7).Caption, indoorIndex + 1))
                End If
                If String.IsNullOrEmpty(indoor.UnitName) Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(8, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(8).Caption, indoorIndex + 1))
                End If
                If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, indoor.UnitName, Me.Settings.SystemType) Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(8, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(208, Me.shtIndoor.ColumnHeaders(8).Caption))
                End If
                If indoor.AreaNo = 0 Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(11, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(11).Caption, indoorIndex + 1))
                End If
                If indoor.TenantNo = 0 Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(10, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(10).Caption, indoorIndex + 1))
                End If
                If indoor.FloorNo = 0 Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(9, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(214, Me.shtIndoor.ColumnHeaders(9).Caption, indoorIndex + 1))
                End If
                ' Twin checks run only for multi indoor units, and only when SimpleSettingMode is
                ' Disable. A multi unit with no connected outdoor setting fails with message 219.
                If indoor.IsMulti AndAlso Me.Settings.SystemSetting.SimpleSettingMode = Permissions.Disable Then
                    Dim connectedOutdoor As OutdoorSetting = Me.Settings.OutdoorSettings.GetConnectedOutdoorSetting(indoor)
                    Dim indoorCapacity As Midarel.Entity.Capacity = Parameter.EquipmentEntity.GetIndoorCapacity(CType(indoor.ModelType, Integer), indoor.CapacityNo)
                    If connectedOutdoor Is Nothing Then
                        Me.SetZoneFocus(zoneComposite)
                        Me.SetSheetFocus(1, indoorIndex, Me.shtIndoor)
                        Throw New ApplicationException(Me.MessageManager.GetMessage(219))
                    ElseIf indoorCapacity IsNot Nothing AndAlso (indoorCapacity.UnitType And connectedOutdoor.UnitType) <> connectedOutdoor.UnitType Then
                        ' The indoor capacity's UnitType must contain every bit of the outdoor
                        ' UnitType. With outdoor 4 and indoor 6, 6 And 4 is 4 and passes, while
                        ' indoor 2 gives 0 and fails. A Nothing capacity skips this test.
                        Me.SetZoneFocus(zoneComposite)
                        Me.SetSheetFocus(7, indoorIndex, Me.shtIndoor)
                        ' When a model lookup returns Nothing, the message falls back to the
                        ' numeric type's ToString text in place of a model name.
                        Dim indoorModelInfo As IndoorModel = Parameter.EquipmentEntity.GetIndoorModel(CType(indoor.ModelType, Integer))
                        Dim outdoorModelInfo As OutdoorModel = Parameter.EquipmentEntity.GetOutdoorModel(CType(connectedOutdoor.UnitType, Integer))
                        Throw New ApplicationException(Me.MessageManager.GetMessage(241,
                                                                                    If(outdoorModelInfo Is Nothing, connectedOutdoor.UnitType.ToString(), outdoorModelInfo.Name),
                                                                                    connectedOutdoor.ModelName,
                                                                                    If(indoorModelInfo Is Nothing, indoor.ModelType.ToString(), indoorModelInfo.Name),
                                                                                    indoor.ModelName))
                    End If
                End If

                ' 室内機種の容量が入力されていない場合エラーで条件を満たしていない場合
                If Parameter.EquipmentEntity.GetIndoorCapacity(CInt(indoor.ModelType), indoor.CapacityNo) Is Nothing Then
                    ' 機種列にカーソルを移動
                    Me.SetZoneFocus(zoneComposite)
                    ' This capacity test runs for every indoor unit, not only multi units, and
                    ' moves the cursor to model-name column 7.
                    Me.SetSheetFocus(7, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(284))
                End If

                ' 家族判定
                Dim family As Integer = 1
                ' family starts at 1 for the unit itself. It gains one for each other unit whose
                ' ParentID equals this unit's ModelID, but only when this unit is a parent. A
                ' parent with three such units gives 4, tested against ConstUtility.GetMaxFamily
                ' after the loop.
                For Each allIndoor As IndoorSetting In allIndoorList

                    If allIndoor IsNot indoor Then

                        ' A central-address clash applies only when
                        ' OptionSetting.CentralAddresCheck is on and both units are parents on the
                        ' same server and interface. A CentralAddress of 0 on either side never
                        ' counts as a clash.
                        If Me.Settings.OptionSetting.CentralAddresCheck _
                             AndAlso indoor.Server = allIndoor.Server _
                            AndAlso indoor.InterfaceNo = allIndoor.InterfaceNo _
                            AndAlso indoor.IsParent _
                            AndAlso allIndoor.IsParent _
                            AndAlso indoor.CentralAddress > 0 _
                            AndAlso allIndoor.CentralAddress > 0 _
                            AndAlso indoor.CentralAddress = allIndoor.CentralAddress Then
                            Me.SetZoneFocus(zoneComposite)
                            Me.SetSheetFocus(2, indoorIndex, Me.shtIndoor)
                            Throw New ApplicationException(Me.MessageManager.GetMessage(278))
                        End If

                        ' Two units sharing server, interface and line address fail when they
                        ' share ModelNo (235), or when one is multi and the other custom (281).
                        ' Other pairs with different models may share the address.
                        If indoor.Server = allIndoor.Server AndAlso indoor.InterfaceNo = allIndoor.InterfaceNo AndAlso indoor.LineAddress = allIndoor.LineAddress Then
                            If indoor.ModelNo = allIndoor.ModelNo Then
                                Me.SetZoneFocus(zoneComposite)
                                Me.SetSheetFocus(4, indoorIndex, Me.shtIndoor)
                                Throw New ApplicationException(Me.MessageManager.GetMessage(235))
                            Else
                                If (indoor.IsMulti AndAlso allIndoor.IsCustom) _
                                     OrElse (indoor.IsCustom AndAlso allIndoor.IsMulti) Then
                                    Me.SetZoneFocus(zoneComposite)
                                    Me.SetSheetFocus(1, indoorIndex, Me.shtIndoor)
                                    Throw New ApplicationException(Me.MessageManager.GetMessage(281))
                                End If
                            End If
                        End If
                        If indoor.IsParent AndAlso indoor.ModelID = allIndoor.ParentID Then
                            family += 1
                        End If
                        ' Once this flag is set it is never cleared. The OK/Cancel
                        ' confirmation is then asked once, at the end of this zone.
                        ' Cancel raises OperationCanceledException, a
                        ' different type from the ApplicationException used for validation
                        ' errors.
                        If Not familyConfirmed AndAlso Me.Settings.ZoneSetting.GetFamilyGroup(allIndoor).Count <> Me.Settings.ZoneSetting.GetFamilyGroupAll(allIndoor).Count Then
                            familyConfirmed = True
                        End If
                    End If
                Next


                ' Tested only after every other unit has been compared, so the family count is
                ' complete.
                If family > ConstUtility.GetMaxFamily() Then
                    Me.SetZoneFocus(zoneComposite)
                    Me.SetSheetFocus(0, indoorIndex, Me.shtIndoor)
                    Throw New ApplicationException(Me.MessageManager.GetMessage(246))
                End If
            Next

            ' 家族グループの設定に確認が必要な場合は確認メッセージを表示する
            If familyConfirmed AndAlso Not familyAsked _
                    AndAlso Me.MessageManager.Show(279, MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) <> Windows.Forms.DialogResult.OK Then
                ' 中断を選択された場合は処理を中断する
                Throw New OperationCanceledException()
            End If
            ' familyConfirmed is never reset, so familyAsked stays True from the first prompt
            ' onward and later zones skip the dialog.
            familyAsked = familyConfirmed

            ' 室内機シリアルNOの入力チェック
            For index As Integer = 0 To indoorList.Count - 1
                ' Before numbering, units with serial 0 on either side are left out, so only
                ' entered serials of parent units are compared across all zones.
                If indoorList(index).LocalSerialNo = 0 Then
                    Continue For
                End If
                ' それぞれの室内機シリアルNoが同じものが存在しないかチェック
                For Each iSetting In allIndoorList
                    If Not indoorList(index).Equals(iSetting) AndAlso iSetting.LocalSerialNo <> 0 _
                        AndAlso indoorList(index).IsParent AndAlso iSetting.IsParent _
                        AndAlso indoorList(index).LocalSerialNo = iSetting.LocalSerialNo Then
                        Me.SetZoneFocus(zoneComposite)
                        Me.SetSheetFocus(24, index, Me.shtIndoor)
                        Throw New ApplicationException(Me.MessageManager.GetMessage(294))
                    End If
                Next
            Next

            ' SNo.が空欄の室内機に採番する
            Call New IndoorSheets(Me.shtIndoor, Me.Settings, Nothing).NumberingSerialNoMissing()

            ' 室内機シリアルNoを採番した後にチェック処理を行う
            ' ゾーンに存在する室内機を列挙
            For index As Integer = 0 To indoorList.Count - 1
                ' 全室内機との重複チェックを行う
                For Each iSetting In allIndoorList
                    ' After numbering, serial 0 is no longer excluded. The first test (same
                    ' server, interface and line address, both parents, equal serials) gives 294.
                    ' The second (any two parents with equal serials) gives 290. Every pair
                    ' matching the first also matches the second, so the first only decides which
                    ' message appears.
                    If indoorList(index) IsNot iSetting Then
                        ' 先頭の処理と内容が異なる部分があるので注意が必要
                        ' SNo.重複エラーの場合
                        If indoorList(index).Server = iSetting.Server _
                            AndAlso indoorList(index).InterfaceNo = iSetting.InterfaceNo _
                            AndAlso indoorList(index).LineAddress = iSetting.LineAddress _
                            AndAlso indoorList(index).IsParent AndAlso iSetting.IsParent _
                            AndAlso indoorList(index).LocalSerialNo = iSetting.LocalSerialNo Then
                            Me.SetZoneFocus(zoneComposite)
                            Me.SetSheetFocus(24, index, Me.shtIndoor)
                            Throw New ApplicationException(Me.MessageManager.GetMessage(294))
                        End If
                        If indoorList(index).IsParent AndAlso iSetting.IsParent _
                        AndAlso indoorList(index).LocalSerialNo = iSetting.LocalSerialNo Then
                            Me.SetZoneFocus(zoneComposite)
                            Me.SetSheetFocus(24, index, Me.shtIndoor)
                            Throw New ApplicationException(Me.MessageManager.GetMessage(290))
                        End If
                    End If
                Next
            Next
        Next

        ' カスタムマイコンNOの採番
        If Not SettingUtility.CheckTouchScreenNewVersion(Me.Settings) Then
            ' Custom serial numbers are filled only when SettingUtility.CheckTouchScreenNewVersion
            ' returns False.
            Call New CustomSheets(Me.shtCustom, Me.Settings, Parameter.EquipmentEntity).NumberingSerialNoMissing()
        End If

        ' フロア名称設定のチェック
        CheckZoneNameSetting(Me.Settings.ZoneNameSetting.FloorNames, ZoneNameItems.Floor)

        ' 報告書専用テナント名称設定のチェック
        CheckZoneNameSetting(Me.Settings.ZoneNameSetting.MonthlyReportTenants, ZoneNameItems.MonthlyReportTenant)

        ' テナント名称設定のチェック
        CheckZoneNameSetting(Me.Settings.ZoneNameSetting.TenantNames, ZoneNameItems.Tenant)

        ' 区域名称設定のチェック
        CheckZoneNameSetting(Me.Settings.ZoneNameSetting.AreaNames, ZoneNameItems.Area)

        ' レベル設定の名称チェック
        For index As Integer = 0 To Me.Settings.LevelSetting.Levels.Length - 1
            ' Level-name errors report the 1-based level number with message 213 and move no
            ' focus.
            Dim setting As LevelEntity = Me.Settings.LevelSetting.Items(index)
            If StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, setting.Name, Me.Settings.SystemType) Then
                Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(213), index + 1))
            End If
        Next

        ' デジタル入力機器タブのNoを採番する
        Dim equSheet As New DigitalIOEquipmentSheets(Me.shtDigitalIOEquipment, Me.Settings)
        ' Equipment numbers are assigned before DigitalIOEquipmentChecker.InputCheck runs, so it
        ' sees numbered rows. This is the last step, reached only when every earlier check passed.
        equSheet.NumberingEquipmentNumber()
        Dim equChecker As New DigitalIOEquipmentChecker(Me.shtDigitalIOEquipment, Me.Settings)
        equChecker.InputCheck()
    End Sub

End Class

' Adjusts the configuration window's setting sheets and tab pages to the current Settings, mainly
' Settings.SystemType, with ServerType, CountryType and the detail setting mode also consulted.
' Each method reads the shared Settings object and the window's sheet controls. Most work is
' handed to per-sheet helper objects (SystemSheets, IndoorSheets, DemandIndoorSheets,
' ControlLinkSheets and so on), each built over one sheet plus Settings and then told to set
' limits, editors or values. Some methods depend on each other's results: ChangeDisplayHeader may
' rename LevelSetting.Levels(0), which ChangeZoneNameTagCaption then reads. ChangeInputLimitValue
' finishes by calling ChangeInputLimitValueBACnet, whose limit replaces one it just set.
Imports PSC.Framework.UI.Forms.Control
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.Utility
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.Entity
Imports PSC.Framework.Globalization.Localizer
Imports Midarel.SFC.Table
Imports Midarel.SFC.UI.Forms.Control.Demand

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region "表示/変更の変更"

    ''' <summary>
    '''  個別設定フォルダの項目名称を変更します。
    ''' </summary>
    Private Sub ChangeDisplayHeader()
        ' The server name is fetched once up front, even though only the CM, NT, SC, BSC and
        ' CB-prefixed branches below use it.
        Dim serverName As String = SettingUtility.GetSystemName(Settings.SystemType, MessageManager)

        ' First pass sets captions that depend on the system type. SystemTypes.None returns from
        ' the whole method, so it also skips the shared caption updates after this Select. A type
        ' with no Case here skips this pass only and still reaches the shared updates.
        Select Case Settings.SystemType
            Case SystemTypes.CityMulti
                ' This renames zone level 0 in Settings itself, not just a sheet caption, so
                ' ChangeZoneNameTagCaption picks up the new name if it runs after this method.
                Settings.LevelSetting.Levels(0).Name = MessageManager.GetMessage(IndoorMaxUnitToServer)
                shtOutdoor.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)
                shtIndoor.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)
            Case SystemTypes.Mr2
                ' For Mr2 the level rename or outdoor demand caption depends on ServerType, but
                ' the outdoor and indoor priority captions after this inner Select are set for
                ' every Mr2 server type.
                Select Case Settings.ServerType
                    Case ServerTypes.R2
                        Settings.LevelSetting.Levels(0).Name = MessageManager.GetMessage(IndoorMaxUnitToServer)

                    Case ServerTypes.CM
                        DemandOutdoorSheet.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)
                        shtSystem.RowHeaders(29).Caption = shtSystem.RowHeaders(OutdoorMaxMultiCopySecretMode).Caption  ' システムのタブの室内機管理上限に「個別設定」のキプロス対応の項目と同じ名前を設定
                End Select

                shtOutdoor.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)
                shtIndoor.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)

            Case SystemTypes.CM, SystemTypes.NT
                ' CM, NT, SC and BSC run identical statements in three separate Case blocks: the
                ' server caption at row ServerDisplayRowCM and the interface address caption at
                ' row 430.
                shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption = serverName
                shtInterfaceAddress.RowHeaders(0, 430).Caption = serverName

            Case SystemTypes.SC
                shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption = serverName
                shtInterfaceAddress.RowHeaders(0, 430).Caption = serverName

            Case SystemTypes.BSC
                shtServerSetting.RowHeaders(0, ServerDisplayRowCM).Caption = serverName
                shtInterfaceAddress.RowHeaders(0, 430).Caption = serverName

            Case SystemTypes.CBSC
                ' CBSC uses fixed row 1 on the server sheet rather than ServerDisplayRowCM, and it
                ' labels interface rows 16 and 206 instead of 430.
                shtServerSetting.RowHeaders(0, 1).Caption = serverName

                '各入力部の高さを合わせる為に、インターフェース設定のAC0、AC1、デマンドの入力部の開始番号を
                'BACの標準である0から後述のインターフェースアドレスの変更前と同じ16に変更する
                shtInterfaceAddress.RowHeaders.Merge(New Range(0, 16, 1, InterfaceAddressEndRowBAC))

                'BAC標準であるインターフェース設定AC0、AC1、デマンドの入力部の開始番号を
                'BAC標準0に設定していた番号を16に変更し、システム名に突き当たるように上に持ち上げる
                shtInterfaceAddress.RowHeaders(0, 16).Caption = serverName

                ' CBSC labels both row 16 (after the merge above) and row 206 with the server
                ' name.
                shtInterfaceAddress.RowHeaders(0, 206).Caption = serverName

                'DIO設定の機器識別と機器種類の幅を狭くする
                Dim curWidth As Integer
                ' Widths are reduced relative to their current value, not set to fixed sizes. For
                ' example, a column 200 wide becomes 140, and one 150 wide becomes 110.
                curWidth = shtInterfaceSettingDio.Columns(0).Width
                shtInterfaceSettingDio.Columns(0).Width = curWidth - 60
                curWidth = shtInterfaceSettingDio.Columns(1).Width
                shtInterfaceSettingDio.Columns(1).Width = curWidth - 40

                shtOutdoor.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)
                shtIndoor.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)

            Case SystemTypes.CBNT
                ' CBNT only relabels the server sheet row and changes none of the interface or
                ' individual-setting captions.
                shtServerSetting.RowHeaders(0, 1).Caption = serverName

            Case SystemTypes.CBBSC
                shtServerSetting.RowHeaders(0, 1).Caption = serverName
                shtInterfaceAddress.RowHeaders(0, 206).Caption = serverName ' BSCのラベルを変更する

                '個別設定のデマンド優先表示変更
                shtOutdoor.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)
                shtIndoor.ColumnHeaders(1, 0).Caption = MessageManager.GetMessage(MessageContents.DemandDisplayPriority)

            Case SystemTypes.None
                Return

        End Select

        ' MidarelNoColumnHeader is used as a format message that wraps another localized message
        ' passed as its argument. The same pattern is used for the server sheet column headers
        ' below.
        shtSystem.RowHeaders(0, 3).Caption = MessageManager.GetMessage(MessageContents.MidarelNoColumnHeader, MessageManager.GetMessage(MessageContents.CentralController)) '制御コントローラ設定項目名称変更
        shtSystem.RowHeaders(0, 16).Caption = MessageManager.GetMessage(MessageContents.EnergyMeterInfoTitle) '電力計設定項目名称

        ' The register caption on row 4 is set only for CM, NT, SC and BSC; the other types keep
        ' whatever caption row 4 already has.
        Select Case Settings.SystemType
            Case SystemTypes.CM, SystemTypes.NT, SystemTypes.SC, SystemTypes.BSC
                shtSystem.RowHeaders(0, 4).Caption = MessageManager.GetMessage(MessageContents.UseMelansRegister)  'RegisterNo.-> 非表示
        End Select

        ' CityMulti shows a combined "server type / central controller" corner caption and a
        ' controller-number header in column 6. Every other type gets the plain server type and
        ' the LCN number.
        If Settings.SystemType = SystemTypes.CityMulti Then
            shtServerSetting.CornerHeaders(0, 0).Caption =
                String.Format("{0} / {1}", MessageManager.GetMessage(MessageContents.ServerType), _
                              MessageManager.GetMessage(MessageContents.CentralController))
            shtServerSetting.ColumnHeaders(6, 0).Caption =
                MessageManager.GetMessage(MessageContents.MidarelNoColumnHeader,
                                          MessageManager.GetMessage(MessageContents.ControllerNumber))
        Else
            shtServerSetting.CornerHeaders(0, 0).Caption = MessageManager.GetMessage(MessageContents.ServerType)
            shtServerSetting.ColumnHeaders(6, 0).Caption =
                MessageManager.GetMessage(MessageContents.MidarelNoColumnHeader,
                                          MessageManager.GetMessage(MessageContents.LcnNumber))

            ' This runs after the LCN caption above and overwrites it, so for touch-screen setups
            ' column 6 ends up showing the controller number, even on non-CityMulti systems.
            If SettingUtility.IsTouchScreenCT(Settings) Then    'CM
                shtServerSetting.ColumnHeaders(6, 0).Caption =
                MessageManager.GetMessage(MessageContents.MidarelNoColumnHeader,
                                          MessageManager.GetMessage(MessageContents.ControllerNumber))
            End If

        End If

        ' Columns 4 and 5 of the server sheet get the same captions whatever the system type is.
        shtServerSetting.ColumnHeaders(4, 0).Caption =
            MessageManager.GetMessage(MessageContents.MidarelNoColumnHeader, MessageManager.GetMessage(MessageContents.DemandSig))
        shtServerSetting.ColumnHeaders(5, 0).Caption =
            MessageManager.GetMessage(MessageContents.MidarelNoColumnHeader,
                                      MessageManager.GetMessage(MessageContents.OwnerDeviceName))

        If Settings.SystemType = SystemTypes.CityMulti Then
            shtInterfaceAddress.CornerHeaders(0, 0).Caption =
                String.Format("{0} / {1}", MessageManager.GetMessage(MessageContents.ServerType), _
                              MessageManager.GetMessage(MessageContents.CentralController))
        Else
            shtInterfaceAddress.CornerHeaders(0, 0).Caption = MessageManager.GetMessage(MessageContents.ServerType)
        End If

        ' Merges corner header cells 0 and 1 of row 0 into one template-styled range, so the
        ' caption set just above covers both columns.
        shtInterfaceAddress.CornerHeaders.Merge(New Range(0, 0, 1, 0, RangeStyle.Template))

        'インターフェースアドレスのコーナーの部分の機器名称を変更
        shtInterfaceAddress.CornerHeaders(2, 0).Caption = MessageManager.GetMessage(MessageContents.EquipmentSigOutTitle)

        'インターフェースアドレスのデマンド信号を追加
        If Settings.SystemType = SystemTypes.Mr2 Then
            ' Row 172 is the first row of the 172–202 range whose limit ChangeInputLimitValue sets
            ' to 8 for Mr2.
            shtInterfaceAddress.RowHeaders(2, 172).Caption = MessageManager.GetMessage(MessageContents.LcnNumber)

        ElseIf Settings.SystemType = SystemTypes.CM OrElse Settings.SystemType = SystemTypes.NT _
                OrElse Settings.SystemType = SystemTypes.SC OrElse Settings.SystemType = SystemTypes.BSC Then   '施工現場を追加する必要がないシステムに変更(タッチパネル含む)
            ' Row 430 gets this extra column-2 caption only for CM, NT, SC and BSC, the same types
            ' whose row 430 caption was set to the server name in the first Select.
            shtInterfaceAddress.RowHeaders(2, 430).Caption = MessageManager.GetMessage(MessageContents.Filed)

        End If

    End Sub

    '入力制限変更
    Private Sub ChangeInputLimitValue()
        ' With no system type, no input limits are changed at all, including the CBSC-specific
        ' ones.
        If Settings.SystemType = SystemTypes.None Then
            Return
        End If

        ' The SystemSheets helper is created and used in one statement, because nothing else here
        ' needs it.
        Call New SystemSheets(shtSystem, Settings).ChangeInputLimitValue()   'ロードじゃなくても発生
        Dim serverSheet As New ServerSheets(shtServerSetting, Settings)

        ' Server sheet limits depend on both country and system type. Japan with CityMulti gets
        ' one cell (6, 9) limited to 31. AnotherCountry with CityMulti gets cells 5 and 6 on rows
        ' 10 through 13 limited to 4, which is eight calls in total. Any other combination leaves
        ' the server sheet limits unchanged.
        If Settings.CountryType = CountryTypes.Japan AndAlso Settings.SystemType = SystemTypes.CityMulti Then
            serverSheet.SetMaxValue(6, 9, 31)
        ElseIf Settings.CountryType = CountryTypes.AnotherCountry AndAlso Settings.SystemType = SystemTypes.CityMulti Then
            Dim row As Integer
            For row = 10 To 13
                serverSheet.SetMaxValue(5, row, 4)  'Servertype
                serverSheet.SetMaxValue(6, row, 4)  'CF番号
            Next
        End If

        Dim addressSheet As New AddressSheets(shtInterfaceAddress, Settings)
        If Settings.SystemType = SystemTypes.Mr2 Then
            Dim rowIndex As Integer
            ' The loop covers 31 rows, 172 to 202 inclusive, each with index 0 limited to 8.
            For rowIndex = 172 To 202   'DM入出力1～31
                addressSheet.SetMaxValue(0, rowIndex, 8)
            Next
        End If

        ' The plain maximum indoor count from ConstUtility is applied to indoor sheet entries 6
        ' and 24. The IndoorSheets helper is given Nothing as its third argument, unlike
        ' InitializeDetailSettings, which passes the zone setting.
        Dim maxIndoor As Integer = ConstUtility.GetMaxIndoor(Settings)
        Dim indoorSettingSheet As New IndoorSheets(shtIndoor, Settings, Nothing)
        indoorSettingSheet.SetMaxValue(6, maxIndoor)
        indoorSettingSheet.SetMaxValue(24, maxIndoor)

        ' This must stay after the entry 6 limit above. For CBSC it sets entry 6 again and
        ' replaces the value just set, while entry 24 keeps the unmultiplied maximum.
        ChangeInputLimitValueBACnet()   'BACnetの場合

    End Sub

    'BACnetの場合
    Private Sub ChangeInputLimitValueBACnet()
        ' Only CBSC gets the extra adjustment; every other type keeps the limits set by the
        ' caller.
        If Settings.SystemType <> SystemTypes.CBSC Then
            Return
        End If
        Dim maxIndoor As Integer = ConstUtility.GetMaxIndoor(Settings)
        If Settings.BACnetSetting.IndoorCountType = IndoorCountTypes.AirConditionerGroup Then
            ' When indoor units are counted by air conditioner group, the limit is scaled by the
            ' per-group maximum. For example, if GetMaxIndoor gave 50 and GetMaxFamily gave 16,
            ' entry 6 would accept up to 800.
            maxIndoor = maxIndoor * ConstUtility.GetMaxFamily()
        End If
        Dim indoorSettingSheet As New IndoorSheets(shtIndoor, Settings, Nothing)
        indoorSettingSheet.SetMaxValue(6, maxIndoor)

    End Sub

#Region "デマンドシート"

    ''' <summary>
    ''' デマンドシートの状態を変更します。
    ''' </summary>
    Private Sub ChangeDemandSheet()
        ' Both demand sheets are opened for a batch operation, and the Finally block ends the
        ' operation on both even if an exception is thrown while they are being set up.
        Try
            Me.DemandIndoorSheet.BeginOperation()
            Me.DemandOutdoorSheet.BeginOperation()

            '各シート制御クラスを生成
            Dim indoorDemand As New DemandIndoorSheets(Me.DemandIndoorSheet, Me.Settings)
            ' The order below is kept for both sheets: alarm columns first, then cell editors
            ' built from the combo box items, then the values.
            Dim outdoorDemand As New DemandOutdoorSheets(Me.DemandOutdoorSheet, Me.Settings)

            'デマンドシートの設定アラーム列を設定
            indoorDemand.SetDemandAlarmColumn()
            outdoorDemand.SetDemandAlarmColumn()

            '室内コンボボックスのリストを取得
            Dim indoorComboboxItemList As New List(Of ResourceItem)
            ' Each list starts out empty. If a combo box's DataSource is not a List(Of
            ' ResourceItem), for example when it is Nothing, its sheet editor is built from an
            ' empty list rather than failing.
            Dim outdoorComboboxItemList As New List(Of ResourceItem)
            If TypeOf DemandIndoorComboBox.DataSource Is List(Of ResourceItem) Then
                indoorComboboxItemList = DirectCast(DemandIndoorComboBox.DataSource, List(Of ResourceItem))
            End If

            '室外コンボボックスのリストを取得
            If TypeOf DemandOutdoorComboBox.DataSource Is List(Of ResourceItem) Then
                outdoorComboboxItemList = DirectCast(DemandOutdoorComboBox.DataSource, List(Of ResourceItem))
            End If

            'デマンドシートのコンボボックス情報を更新
            indoorDemand.SetDemandSheetEditer(indoorComboboxItemList)
            outdoorDemand.SetDemandSheetEditer(outdoorComboboxItemList)

            'デマンドシートの値を更新
            indoorDemand.SetValue()
            outdoorDemand.SetValue()

        Finally
            Me.DemandIndoorSheet.EndOperation()
            Me.DemandOutdoorSheet.EndOperation()
        End Try

    End Sub

#End Region

#Region "制御通信シート"
    ''' <summary>
    '''  制御通信シート(連動設定、機器設定、優先設定、通信パートナー、外部デバイス)の入力制限を変更します。
    ''' </summary>
    Private Sub ChangeControlCommunicationSheets()

        'システムがBACnet以外の場合は何もしない
        If Settings.SystemType <> SystemTypes.CBSC Then
            ' Every step below, including attaching the header click handlers, happens only for
            ' CBSC.
            Return
        End If

        '連動設定シートの制約設定
        Dim linkSheets As New ControlLinkSheets(Me.ControlLinkSheet, Settings)
        ' Each control sheet helper fills its sheet from Settings before the related handler is
        ' attached and the delete button state is set for that sheet.
        linkSheets.SetValue()
        ' The corner header and the column headers of the link sheet get separate click handlers,
        ' while the partner and foreign device sheets listen only to row header clicks.
        AddHandler Me.ControlLinkSheet.CornerHeaders.HeaderClick, New ClickEventHandler(AddressOf Me.ControlLinkSheet_NoHeaderClick)
        AddHandler Me.ControlLinkSheet.ColumnHeaders.HeaderClick, New ClickEventHandler(AddressOf Me.ControlLinkSheet_HeaderClick)
        ChangeControlCommunicationEnabled(Me.ControlLinkDeleteButton, Me.ControlLinkSheet)

        '機器設定シートの制約設定
        Dim objectSheets As New ControlObjectSheets(Me.ControlObjectSheet, Settings)
        objectSheets.SetValue()
        '優先設定シートの制約設定
        Dim prioritySheets As New ControlPrioritySheets(Me.ControlPrioritySheet, Settings)
        prioritySheets.SetValue()
        '通信パートナーシートシートの制約設定
        Dim partnerSheets As New ControlPartnerSheets(Me.ControlPartnerSheet, Settings)
        partnerSheets.SetValue()

        '通信パートナーの行ヘッダーの選択状況が変更した時イベントを追加
        AddHandler Me.ControlPartnerSheet.RowHeaders.HeaderClick, AddressOf Me.ControlPartnerSheet_SelectChanged
        ChangeControlCommunicationEnabled(Me.ControlPartnerDeleteButton, Me.ControlPartnerSheet)

        '外部デバイスシートの制約設定
        Dim foreignSheets As New ControlForeignDeviceSheets(Me.ControlForeignDeviceSheet, Settings)
        foreignSheets.SetValue()

        '外部デバイスの行ヘッダーの選択状況が変更した時イベントを追加
        AddHandler Me.ControlForeignDeviceSheet.RowHeaders.HeaderClick, AddressOf Me.ControlForeignDeviceSheet_SelectChanged
        ChangeControlCommunicationEnabled(Me.ControlForeignDeviceDeleteButton, Me.ControlForeignDeviceSheet)

    End Sub

    ''' <summary>
    '''  制御通信シート(個別機器)の入力制限を変更します。
    ''' </summary>
    Private Sub ChangeControlIndoorSheets()
        ' Runs only for CBSC and only while _isChangeControlIndoor is set. The flag is cleared on
        ' the last line, so the next call does nothing until something sets it again. An exception
        ' before that line leaves the flag set, so the work is repeated on the next call.
        If Settings.SystemType <> SystemTypes.CBSC OrElse Not _isChangeControlIndoor Then
            Return
        End If

        ' Each individual control sheet is opened for its own batch operation. Its columns are set
        ' up before the cell editors, and the editors before the values, and the Finally block
        ' closes the sheet even if one of these steps fails.
        For Each sheet As SettingSheet In Me.ControlIndoorSheets
            Try
                sheet.BeginOperation()
                Dim controlIndoor As New ControlIndoorSheets(sheet, Settings)
                controlIndoor.SetControlColumns()
                controlIndoor.SetAllCellEditer()
                controlIndoor.SetValue()
            Finally
                sheet.EndOperation()
            End Try
        Next
        Try
            Me.ControlModeSheet.BeginOperation()

            Dim modeSheets As New ControlModeSheets(Me.ControlModeSheet, Settings)

            modeSheets.SetValue()

        Finally
            Me.ControlModeSheet.EndOperation()
        End Try
        _isChangeControlIndoor = False
    End Sub

#End Region

    ''' <summary>
    '''  インターフェース設定シート(パルス、DIO)の表示を更新します。
    ''' </summary>
    Private Sub ChangeInterfaceSheetsVisible()
        'shtInterfaceSettingPulse、shtInterfaceSettingDioどちらか、もしくは両方が表示されていれば登録する
        '本体内蔵IOを使う場合は BuiltInIoChannelSheet も登録する（3 枚目）
        Dim sheetList As New List(Of SettingSheet)

        ' A sheet is added to the list as soon as one of its rows is visible. A sheet whose rows
        ' are all hidden, or which has no rows, is left out. The list order is always pulse, then
        ' DIO, then the built-in I/O sheet, and that order decides which panel each sheet goes
        ' into.
        Dim i As Integer
        For i = 0 To shtInterfaceSettingPulse.MaxRows - 1
            If Not shtInterfaceSettingPulse.Rows(i).Hidden Then
                sheetList.Add(shtInterfaceSettingPulse)
                Exit For
            End If
        Next
        For i = 0 To shtInterfaceSettingDio.MaxRows - 1
            If Not shtInterfaceSettingDio.Rows(i).Hidden Then
                sheetList.Add(shtInterfaceSettingDio)
                Exit For
            End If

        Next
        ' The built-in I/O sheet is added only when the controller's built-in I/O is permitted and
        ' the sheet has at least one row.
        If Settings.SystemSetting.ControllerBuiltInIO = Permissions.Permit AndAlso BuiltInIoChannelSheet.MaxRows > 0 Then
            sheetList.Add(BuiltInIoChannelSheet)
        End If

        'リストに追加されていれば一画面に表示する
        '表示の更新
        Me.FlowLayoutPanel3.Controls.Clear()
        ' The panel is cleared and both split containers are hidden before the _isRun check. So
        ' while _isRun is set, the interface area is left empty, whatever sheets are visible.
        Me.InterfaceSettingSplitContainer1.Visible = False
        Me.InterfaceSettingSplitContainer2.Visible = False
        If _isRun Then
            Return
        End If
        ' The layout follows the sheet count. With one sheet, the sheet goes straight into the
        ' flow panel. With two, they go into the two halves of the first split container. With
        ' three, the second split container is nested in the right half of the first. For example,
        ' if the pulse sheet is fully hidden and built-in I/O is permitted, DIO goes on the left
        ' and built-in I/O on the right.
        Select Case sheetList.Count
            Case 0
                Return
            Case 1
                Me.FlowLayoutPanel3.Controls.Add(sheetList(0))
            Case 2
                Me.InterfaceSettingSplitContainer1.Visible = True
                Me.FlowLayoutPanel3.Controls.Add(Me.InterfaceSettingSplitContainer1)

                Me.InterfaceSettingSplitContainer1.Panel1.Controls.Clear()
                Me.InterfaceSettingSplitContainer1.Panel1.Controls.Add(sheetList(0))
                Me.InterfaceSettingSplitContainer1.Panel2.Controls.Clear()
                Me.InterfaceSettingSplitContainer1.Panel2.Controls.Add(sheetList(1))

            Case 3
                Me.InterfaceSettingSplitContainer1.Visible = True
                Me.FlowLayoutPanel3.Controls.Add(Me.InterfaceSettingSplitContainer1)
                Me.InterfaceSettingSplitContainer2.Visible = True
                ' The second container replaces whatever the right half of the first container
                ' held, so its Visible flag, cleared above, is set again only in this case.
                Me.InterfaceSettingSplitContainer1.Panel2.Controls.Clear()
                Me.InterfaceSettingSplitContainer1.Panel2.Controls.Add(Me.InterfaceSettingSplitContainer2)

                Me.InterfaceSettingSplitContainer1.Panel1.Controls.Clear()
                Me.InterfaceSettingSplitContainer1.Panel1.Controls.Add(sheetList(0))
                Me.InterfaceSettingSplitContainer2.Panel1.Controls.Clear()
                Me.InterfaceSettingSplitContainer2.Panel1.Controls.Add(sheetList(1))
                Me.InterfaceSettingSplitContainer2.Panel2.Controls.Clear()
                Me.InterfaceSettingSplitContainer2.Panel2.Controls.Add(sheetList(2))
        End Select
    End Sub

    Private Sub ChangeZoneNameTagCaption()

        ' The three level names are read by fixed index, so LevelSetting.Levels must hold at least
        ' three entries.
        Dim caption1 As String = Settings.LevelSetting.Levels(0).Name
        Dim caption2 As String = Settings.LevelSetting.Levels(1).Name
        Dim caption3 As String = Settings.LevelSetting.Levels(2).Name

        Dim indoorComboboxItemList As New List(Of ResourceItem)
        Dim comboBoxItemList As New List(Of ResourceItem)
        ' Combo items are renamed in place according to their Value. Value 0 takes level 0's name,
        ' 2 takes level 1's and 3 takes level 2's. Any other value, such as 1, keeps its text. If
        ' the DataSource is not a List(Of ResourceItem), a new empty list is assigned.
        If TypeOf Me.cmbZoneName.DataSource Is List(Of ResourceItem) Then
            indoorComboboxItemList = DirectCast(Me.cmbZoneName.DataSource, List(Of ResourceItem))
        End If
        For Each item As ResourceItem In indoorComboboxItemList
            Select Case Convert.ToInt32(item.Value)
                Case 0
                    item.Content = caption1
                Case 2
                    item.Content = caption2
                Case 3
                    item.Content = caption3
            End Select
            comboBoxItemList.Add(item)
        Next

        ' A new list object holding the same items is assigned, rather than the list already bound
        ' to the combo box.
        Me.cmbZoneName.DataSource = comboBoxItemList

        ' 室内機シートのヘッダーに適用
        Dim columnIndex As Integer = If(SystemDefault.DisplayGroupNameHeader, 1, 0)
        Me.shtIndoor.ColumnHeaders(9, columnIndex).Caption = MessageManager.GetMessage(MessageContents.AirConditionerCaption1, caption1)
        Me.shtIndoor.ColumnHeaders(10, columnIndex).Caption = MessageManager.GetMessage(MessageContents.AirConditionerCaption1, caption2)
        Me.shtIndoor.ColumnHeaders(11, 0).Caption = MessageManager.GetMessage(MessageContents.AirConditionerCaption1, caption3)

        ' デジタル入出力機器シートのヘッダーに適用
        Me.shtDigitalIOEquipment.ColumnHeaders(5).Caption = MessageManager.GetMessage(MessageContents.AirConditionerCaption1, caption1)
        Me.shtDigitalIOEquipment.ColumnHeaders(6).Caption = MessageManager.GetMessage(MessageContents.AirConditionerCaption1, caption2)
        Me.shtDigitalIOEquipment.ColumnHeaders(7).Caption = MessageManager.GetMessage(MessageContents.AirConditionerCaption1, caption3)

        ' デマンドシートのヘッダーに適用
        Me.DemandIndoorSheet.ColumnHeaders(1, 0).Caption = caption1
        Me.DemandIndoorSheet.ColumnHeaders(2, 0).Caption = caption2
        Me.DemandIndoorSheet.ColumnHeaders(3, 0).Caption = caption3

    End Sub

#End Region

#Region "個別設定"

    ''' <summary>
    '''  個別設定のタブの表示・非表示を設定します。
    ''' </summary>
    Private Sub ChangeVisibleDetailSettings()

        '実行モードによって個別設定の表示タイプが変わる
        'デフォルトの場合は全て表示、指定の場合設定によって表示可変
        If Not SystemDefault.DetailSettingMode Then
            ' When the detail setting mode is off, every tab and row stays as it is, so they all
            ' stay shown.
            Return
        End If

        ' Layout of both tab controls is suspended while pages are removed and reinserted, and the
        ' Finally block resumes it even if a step fails.
        Try
            Me.tabSetting.SuspendLayout()
            Me.ControlCommunicationTabControl.SuspendLayout()

            ' All five sections are shown together or hidden together, depending only on whether
            ' the system setting's mode is Detail.
            Dim visible As Boolean = Settings.SystemSetting.DetailSettingMode = SettingModeType.Detail

            'システムタブの表示・非表示を切り替える
            ChangeVisibleSystemTabPage(visible)

            '制御通信のタブの表示・非表示を切り替える
            ChangeVisibleControlObjectTabPage(visible)

            '制御設定(個別機器)タブの表示・非表示を切り替える
            ChangeVisibleControlIndoorTabPage(visible)

            '室外機タブの表示・非表示を切り替える
            ChangeVisibleOutdoorTabPage(visible)
            '室内機タブの表示・非表示を切り替える
            ChangeVisibleIndoorTabPage(visible)

        Finally
            Me.tabSetting.ResumeLayout()
            Me.ControlCommunicationTabControl.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    '''  システムタブの個別設定項目の有効・表示を切り替えます。
    ''' </summary>
    Private Sub ChangeVisibleSystemTabPage(ByVal enabled As Boolean)
        Try
            shtSystem.BeginOperation()
            ' Cell (0, 44) and row 71 are the same two positions that InitializeDetailSettings
            ' resets to default values.
            shtSystem(0, 44).Enabled = enabled
            shtSystem.Rows(71).Hidden = Not enabled
        Finally
            shtSystem.EndOperation()
        End Try
    End Sub

    ''' <summary>
    '''  制御通信の機器設定タブの表示・非表示を切り替えます。
    ''' </summary>
    Private Sub ChangeVisibleControlObjectTabPage(ByVal visible As Boolean)
        If visible Then
            ' When the object page is missing, the tab control is cleared and rebuilt with exactly
            ' the object page and the foreign device page, in that order. Hiding removes only the
            ' object page, so the foreign device page stays visible.
            If Not Me.ControlCommunicationTabControl.TabPages.Contains(Me.ControlObjectTabPage) Then
                Me.ControlCommunicationTabControl.TabPages.Clear()
                Me.ControlCommunicationTabControl.TabPages.Add(Me.ControlObjectTabPage)
                Me.ControlCommunicationTabControl.TabPages.Add(Me.ControlForeignDeviceTabPage)
            End If
        Else
            Me.ControlCommunicationTabControl.TabPages.Remove(Me.ControlObjectTabPage)
        End If
    End Sub

    ''' <summary>
    '''  制御設定(個別機器)タブの表示・非表示を切り替えます。
    ''' </summary>
    Private Sub ChangeVisibleControlIndoorTabPage(ByVal visible As Boolean)
        If visible Then
            ' When shown, the individual control page is added at the end of the main tabs if it
            ' is missing. Its inner tab control is rebuilt to hold only the mode page whenever
            ' that page is missing or other pages are present.
            If Not Me.tabSetting.TabPages.Contains(Me.ControlIndoorTabPage) Then
                Me.tabSetting.TabPages.Add(Me.ControlIndoorTabPage)
            End If
            If Not Me.ControlIndoorTabControl.TabPages.Contains(Me.ControlModeTabPage) OrElse Me.ControlIndoorTabControl.TabPages.Count > 1 Then
                Me.ControlIndoorTabControl.TabPages.Clear()
                Me.ControlIndoorTabControl.TabPages.Add(Me.ControlModeTabPage)
            End If
        Else
            Me.tabSetting.Controls.Remove(Me.ControlIndoorTabPage)
        End If
    End Sub

    ''' <summary>
    '''  室外機タブの表示・非表示を切り替えます。
    ''' </summary>
    Private Sub ChangeVisibleOutdoorTabPage(ByVal visible As Boolean)
        If visible Then
            If Not Me.tabSetting.TabPages.Contains(Me.OutdoorTabPage) Then
                ' The outdoor page goes right after the server page. If the server page is absent,
                ' IndexOf returns -1 and the outdoor page is inserted at position 0.
                Me.tabSetting.TabPages.Insert(Me.tabSetting.TabPages.IndexOf(Me.ServerTabPage) + 1, Me.OutdoorTabPage)
                Me.OperationOutdoorToolStripMenuItem.Visible = True
                ' The menu item is put back in the Operation drop-down only if it was taken out,
                ' and the Operation menu is enabled once it has any items. Hiding the page only
                ' sets the item to invisible and leaves it in the drop-down.
                If Not Me.OperationToolStripMenuItem.DropDownItems.Contains(Me.OperationOutdoorToolStripMenuItem) Then
                    Me.OperationToolStripMenuItem.DropDownItems.Add(Me.OperationOutdoorToolStripMenuItem)
                    Me.OperationToolStripMenuItem.Enabled = Me.OperationToolStripMenuItem.DropDownItems.Count > 0
                End If
            End If
        Else
            Me.tabSetting.Controls.Remove(Me.OutdoorTabPage)
            Me.OperationOutdoorToolStripMenuItem.Visible = False
        End If
    End Sub

    ''' <summary>
    '''  室内機タブの表示・非表示を切り替えます。
    ''' </summary>
    Private Sub ChangeVisibleIndoorTabPage(ByVal visible As Boolean)
        If visible Then
            If Not Me.tabSetting.TabPages.Contains(Me.IndoorTabPage) Then
                ' The indoor page goes right after the outdoor page. If the outdoor page was
                ' removed, IndexOf returns -1 and the indoor page becomes the first tab.
                Me.tabSetting.TabPages.Insert(Me.tabSetting.TabPages.IndexOf(Me.OutdoorTabPage) + 1, Me.IndoorTabPage)
                Me.OperationIndoorToolStripMenuItem.Visible = True
                If Not Me.OperationToolStripMenuItem.DropDownItems.Contains(Me.OperationIndoorToolStripMenuItem) Then
                    Me.OperationToolStripMenuItem.DropDownItems.Add(Me.OperationIndoorToolStripMenuItem)
                    Me.OperationToolStripMenuItem.Enabled = Me.OperationToolStripMenuItem.DropDownItems.Count > 0
                End If
                ' The Other page, if present, is moved so that it always sits right after the
                ' indoor page.
                If Me.tabSetting.TabPages.Contains(Me.OtherTabPage) Then
                    Me.tabSetting.TabPages.Remove(Me.OtherTabPage)
                    Me.tabSetting.TabPages.Insert(Me.tabSetting.TabPages.IndexOf(Me.IndoorTabPage) + 1, Me.OtherTabPage)
                End If
            End If
        Else
            Me.tabSetting.Controls.Remove(Me.IndoorTabPage)
            Me.OperationIndoorToolStripMenuItem.Visible = False
        End If
    End Sub

#Region "初期化"

    ''' <summary>
    ''' 個別設定シートの見出しなどの初期化を行います。
    ''' </summary>
    Private Sub InitializeDetailSettings()

        If Not SystemDefault.DetailSettingMode Then
            Return
        End If

        ' A newly constructed Settings object supplies the default values for rows 44 and 71, so
        ' these rows show the defaults rather than the current values.
        Dim singleSetting As New Settings()

        'システムシート
        shtSystem.SetValue(0, 44, singleSetting.SystemSetting.EventPriority)
        shtSystem.SetValue(0, 71, singleSetting.SystemSetting.EnabledWindVelocity5Speed)

        '室外機コピー・一括設定シートの初期化
        Settings.OutdoorSettings.Clear()

        '室内機コピー・一括設定シートの初期化
        Settings.ZoneSetting.Children.Clear()
        Dim indoorSettingSheet As New IndoorSheets(shtIndoor, Settings, Settings.ZoneSetting)
        indoorSettingSheet.SetValue()

        '室外機コピー・一括設定シートの再描画
        Dim outdoorSheet As New OutdoorSheets(shtOutdoor, Settings)
        outdoorSheet.SetValue()

        '制御コントローラ制御モード
        Dim modeSheets As New ControlModeSheets(Me.ControlModeSheet, Settings)
        modeSheets.SetValue()

        '制御コントローラー関連
        Dim objectSheets As New ControlObjectSheets(Me.ControlObjectSheet, Settings)
        objectSheets.InitializeAllSettings()

    End Sub

#End Region

    Private Function FixSheetValue() As Boolean
        ' Only the first sheet found in edit state is taken out of edit state; later sheets keep
        ' theirs. The return value is the EditState property read back right after it was set to
        ' False.
        For Each sheet As SettingSheet In Me.SettingSheets
            If sheet.EditState Then
                sheet.EditState = False
                Return sheet.EditState
            End If
        Next
        Return False
    End Function
#End Region
End Class

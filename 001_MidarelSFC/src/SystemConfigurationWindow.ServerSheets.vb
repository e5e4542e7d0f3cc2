' Handles edits on the server configuration sheets of the system configuration window: server
' network settings and interface counts, IO kit channel counts, interface addresses and digital IO
' functions, plus header refreshes when the server tab changes. Each sheet has a ValueChanging
' handler that validates or asks for confirmation and can reject the edit through e.Cancel. Each
' also has a ValueChanged handler that writes the accepted cell value into the object held in the
' row's Tag and sets IsEdited. After a write, shared refresh methods such as NumberingInterfaceNo,
' ChangeInterfaceVisible, ChangeInterfaceItem and ChangeChannelItem are called so the other sheets
' follow the change. The _isRun flag and Settings.SystemType decide how much of this runs, and how
' a row index maps onto servers, blocks and channels.
Imports GrapeCity.Win.ElTabelleSheet
Imports PSC.Framework.Collections
Imports PSC.Framework.UI.Forms.Control
Imports Midarel.Entity
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.Utility

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow


#Region "フィールド"

#End Region

#Region "変数"

#End Region

#Region "プロパティ"

#End Region

#Region "イベント処理(タブコントローラ)"

    ''' <summary>
    ''' 選択されたタブが切り替わったときに発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tabServer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabServer.SelectedIndexChanged
        ' The current cursor is saved here so the Finally block can restore it whether the refresh
        ' succeeds or throws.
        Dim currentCursor As System.Windows.Forms.Cursor = Windows.Forms.Cursor.Current

        Try
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            ' Select Case True runs only the first case whose condition holds, so only the newly
            ' selected tab's sheet is refreshed; any other tab does nothing.
            Select Case True

                Case tabServer.SelectedTab.Equals(Me.InterfaceAddressTabPage)

                    ' BeginOperation and EndOperation bracket the header updates, and the inner
                    ' Finally guarantees EndOperation runs even if a caption lookup throws.
                    Try
                        shtInterfaceAddress.BeginOperation()

                        ' Only the Cmi system type relabels the address sheet headers; for every
                        ' other type the sheet is left as it is.
                        Select Case Settings.SystemType

                            Case SystemTypes.Cmi

                                For i As Integer = 0 To Settings.ServerSettings.Count - 1
                                    Dim setting As ServerSetting = Settings.ServerSettings(i)

                                    ' In Cmi each server occupies 16 rows, so server 1 starts at
                                    ' row 16. Header column 0 shows the master name and column 1
                                    ' shows the server name.
                                    shtInterfaceAddress.RowHeaders(0, i * 16).Caption = setting.MasterName

                                    ' With no user name, the caption falls back to a title message
                                    ' whose id is offset by the server number, e.g. server No 2
                                    ' reads the message at Title_TitleForServerTabPage + 2.
                                    If String.IsNullOrEmpty(setting.Name) Then
                                        shtInterfaceAddress.RowHeaders(1, i * 16).Caption = MessageManager.GetMessage(MessageId.Title_TitleForServerTabPage + setting.No)
                                    Else
                                        shtInterfaceAddress.RowHeaders(1, i * 16).Caption = setting.Name
                                    End If
                                Next
                        End Select
                    Finally
                        shtInterfaceAddress.EndOperation()
                    End Try

                Case tabServer.SelectedTab.Equals(Me.InterfaceSettingTabPage)

                    ' Both the DIO and the pulse sheet are rebuilt from Settings each time the tab
                    ' opens, using the gateway currently held in _selectedGatawayNo.
                    Dim dioSheet As New DigitalIOSheets(shtInterfaceSettingDio, Settings)
                    dioSheet.SetName()
                    dioSheet.SetHeader(_selectedGatawayNo)

                    Dim pulseSheet As New PulseSheets(shtInterfaceSettingPulse, Settings)
                    pulseSheet.SetName()
                    pulseSheet.SetHeader(_selectedGatawayNo)

            End Select

        Catch ex As Exception
            ' Errors from either tab refresh are reported to the user rather than propagated, and
            ' the cursor is still restored afterwards.
            ShowException(ex)
        Finally
            System.Windows.Forms.Cursor.Current = currentCursor
        End Try
    End Sub

#End Region

#Region "イベント処理(サーバ設定シート)"

    ''' <summary>
    ''' セルの値が変更される直前に発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtServerSetting_ValueChanging(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs)

        ' Every handler on this sheet returns at once while Reentrant is False, so nothing is
        ' validated or prompted in that state.
        If shtServerSetting.Reentrant = False Then Exit Sub

        Select Case e.Position.Column

            Case ServerSettingColumns.IpAddress

                '実行中、タッチパネルの場合はチェックしない
                If _isRun = True OrElse SettingUtility.IsTouchScreen(Settings) Then Exit Sub

                ' Underscores are stripped before comparing, so a value made only of underscores
                ' and dots, e.g. "___.___.___.___", becomes "..." and then empty below, which
                ' skips the duplicate check.
                Dim ipaddress As String = shtServerSetting.ActiveCell.Text.Replace("_", String.Empty)
                If String.IsNullOrEmpty(ipaddress.Replace(".", String.Empty)) Then Exit Sub

                'IPアドレスの重複チェック
                For i As Integer = 0 To Settings.ServerSettings.Count - 1

                    '処理中の行か？
                    Select Case Settings.SystemType
                        ' The row being edited must be excluded from the duplicate search, and the
                        ' row-to-server offset depends on the system type: Tc/Tcs subtract 9 (row
                        ' 10 skips server 1), the Cm family subtracts ServerDisplayRowCM, and Cmi,
                        ' Tsx and Tsc use the row directly.
                        Case SystemTypes.Tc, SystemTypes.Tcs
                            If i = e.Position.Row - 9 Then Continue For
                        Case SystemTypes.Cm, SystemTypes.Cms, SystemTypes.Cmh, SystemTypes.Cmx
                            If i = e.Position.Row - ServerDisplayRowCM Then Continue For
                        Case SystemTypes.Cmi, SystemTypes.Tsx
                            If i = e.Position.Row Then Continue For
                        Case SystemTypes.Tsc
                            If i = e.Position.Row Then Continue For
                    End Select

                    ' Any other server already holding the same address shows the error and
                    ' cancels the edit; the loop does not stop at the first match.
                    If String.Equals(ipaddress, Settings.ServerSettings(i).IPAddress) Then

                        MessageManager.Show(MessageId.Error_AlreadySettingIpAddress, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                    End If
                Next
                ' A cancelled edit must not reach SetChangedIpAddress, which receives the event
                ' and the IsEdited flag.
                If e.Cancel Then Exit Sub

                Dim sSheet As New ServerSheets(shtServerSetting, Settings)
                sSheet.SetChangedIpAddress(e, ServerSettingColumns.IpAddress.ToString, IsEdited)

            ' Subnet mask and default gateway skip the duplicate search but are still passed to
            ' SetChangedIpAddress outside run mode, with the column's enum name as the key.
            Case ServerSettingColumns.SubnetMask, _
                 ServerSettingColumns.DefaultGateway

                If _isRun = True Then Exit Sub

                Dim sSheet As New ServerSheets(shtServerSetting, Settings)
                sSheet.SetChangedIpAddress(e, CType(e.Position.Column, ServerSettingColumns).ToString, IsEdited)

            Case ServerSettingColumns.TcsnetCount, _
                 ServerSettingColumns.DigitalIOCount, _
                 ServerSettingColumns.ModbusCount

                ' Only a decrease asks for confirmation, e.g. 3 to 1 prompts while 1 to 3 passes;
                ' the prompt appears in run mode too. A Nothing old value converts to 0 under
                ' CInt, so a first entry never prompts.
                If CInt(e.OldValue) > CInt(e.Value) AndAlso _
                    MessageManager.Show(MessageId.Message_Saving, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                    e.Cancel = True
                End If

        End Select
    End Sub

    ''' <summary>
    ''' セルの値が変更されたときに発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtServerSetting_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)

        ' From here the row's Tag is trusted to be the ServerSetting bound to that row; each
        ' column writes one field of it.
        If shtServerSetting.Reentrant = False Then Exit Sub

        IsEdited = True

        Dim setting As ServerSetting = DirectCast(shtServerSetting.Rows(e.Position.Row).Tag, ServerSetting)

        Select Case e.Position.Column

            Case ServerSettingColumns.Name

                setting.Name = CStr(shtServerSetting.GetValue(e.Position))

            Case ServerSettingColumns.IpAddress

                ' The address, mask and gateway are stored with underscores removed, matching the
                ' form the duplicate check above compares against.
                setting.IPAddress = shtServerSetting.GetText(e.Position).Replace("_", String.Empty)

            Case ServerSettingColumns.SubnetMask

                setting.SubnetMask = shtServerSetting.GetText(e.Position).Replace("_", String.Empty)

            Case ServerSettingColumns.DefaultGateway

                setting.DefaultGateway = shtServerSetting.GetText(e.Position).Replace("_", String.Empty)

            Case ServerSettingColumns.TcsnetCount

                ' Interface numbering is redone before the new count is written to the setting,
                ' and the visibility and item refreshes run only after the write.
                NumberingInterfaceNo()

                setting.TcsNetCount = CType(shtServerSetting.GetValue(e.Position), Integer)

                ChangeInterfaceVisible()
                ChangeInterfaceItem()

            Case ServerSettingColumns.DigitalIOCount

                'インターフェースシート-No 設定
                NumberingInterfaceNo()

                ' Unlike the TCS-net count, a DIO count change also refreshes channel items and
                ' the interface sheets' visibility, and flags indoor control for update through
                ' _isChangeControlIndoor.
                setting.DigitalIOCount = CType(shtServerSetting.GetValue(e.Position), Integer)

                ChangeInterfaceVisible()
                ChangeInterfaceItem()
                ChangeChannelItem()

                ChangeInterfaceSheetsVisible()

                _isChangeControlIndoor = True


            Case ServerSettingColumns.ModbusCount

                'インターフェースシート-No 設定
                NumberingInterfaceNo()

                ' The Modbus count column is stored in the setting's PulseCount field.
                setting.PulseCount = CType(shtServerSetting.GetValue(e.Position), Integer)

                ChangeInterfaceVisible()
                ChangeInterfaceItem()
                ChangeChannelItem()

                ChangeInterfaceSheetsVisible()

        End Select
    End Sub

#End Region

#Region "イベント処理(IOKit設定シート)"

    ''' <summary>
    ''' セルの値が変更される直前に発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtIOKitSetting_ValueChanging(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs)

        If shtIOKitSetting.Reentrant = False Then Exit Sub

        ' The row index of this IO kit edit is used to read the Tag of the server setting sheet;
        ' the result is not used further below.
        Dim svr As ServerSetting = DirectCast(shtServerSetting.Rows(e.Position.Row).Tag, ServerSetting)

        Select Case e.Position.Column

            Case IOKitSettingColumns.NumOfUsedChannels

                'Runモード中の場合
                If _isRun = True Then Exit Sub

                '確認メッセージを出す
                If MessageManager.Show(MessageId.Message_Saving, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then _
                    e.Cancel = True

        End Select
    End Sub

    ''' <summary>
    ''' セルの値が変更された後に発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtIOKitSetting_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)

        If shtIOKitSetting.Reentrant = False Then Exit Sub

        IsEdited = True

        Dim iokit As IOKitInterface = DirectCast(shtIOKitSetting.Rows(e.Position.Row).Tag, IOKitInterface)

        Select Case e.Position.Column

            Case IOKitSettingColumns.NumOfUsedChannels

                Dim channelCount As Integer = CInt(shtIOKitSetting.GetValue(e.Position))
                ' The numeric cell value is cast directly into IOKitChannelCountTypes, so the list
                ' values in this column must match that enum's values.
                iokit.ChannelCountType = CType(channelCount, IOKitChannelCountTypes)

                ' A hidden IO kit row still stores its new count, but the other sheets are only
                ' refreshed when the row is visible.
                If shtIOKitSetting.Rows(e.Position.Row).Hidden = False Then

                    '全てのシートの表示を更新する
                    ChangeInterfaceVisible()
                    ChangeInterfaceItem()
                    ChangeChannelItem()
                End If

        End Select
    End Sub

#End Region

#Region "イベント処理(インターフェースアドレス設定シート)"

    ''' <summary>
    ''' セルの値が変更される直前に発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtInterfaceAddress_ValueChanging(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs)
        ' CType turns a Nothing value into 0, so clearing the cell falls into the zero case below
        ' and is never checked for duplicates.
        Dim address As Integer = CType(e.Value, Integer)

        Select Case address
            Case 0 'ゼロの場合、何もチェックを行わない。
            Case Else

                '新しいアドレスは既存のアドレスと重複しているか？
                Dim error_check As AddressSheets = New AddressSheets(shtInterfaceAddress, Me.Settings)
                ' CheckSameAddress receives the edited row together with the new address; a True
                ' result shows the duplicate error and rejects the edit.
                If error_check.CheckSameAddress(e.Position.Row, address) = True Then

                    'エラー
                    MessageManager.Show(MessageId.Message_Error_SameAddress, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    e.Cancel = True
                End If

        End Select
    End Sub

    ''' <summary>
    ''' セルの値が変更されたときに発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtInterfaceAddress_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)

        Try

            ' Only rows whose Tag is a RelayInterface are editable data; any other row, such as a
            ' header row, is ignored without setting IsEdited.
            If Not TypeOf shtInterfaceAddress.Rows(e.Position.Row).Tag Is RelayInterface Then Exit Sub

            IsEdited = True
            Dim relay As RelayInterface = DirectCast(shtInterfaceAddress.Rows(e.Position.Row).Tag, RelayInterface)

            Select Case e.Position.Column
                Case 0 'インターフェースアドレス

                    ' The old interface number is kept before being overwritten so the outdoor and
                    ' indoor sheets can replace references to it with the new number further down.
                    Dim currentInterfaceNo As Integer = relay.InterfaceNo
                    relay.InterfaceNo = CType(shtInterfaceAddress.GetValue(e.Position), Integer)

                    '非表示の場合は処理を抜ける
                    If shtInterfaceAddress.Rows(e.Position.Row).Hidden = True Then Exit Sub

                    ' Renumbering is skipped in run mode, but the DIO and pulse names and headers
                    ' below are refreshed in both modes.
                    If _isRun = False Then
                        'インターフェースシート-No 設定
                        NumberingInterfaceNo()
                    End If

                    'インターフェース設定シートのNo、ヘッダーを更新
                    Dim dioSheet As New DigitalIOSheets(shtInterfaceSettingDio, Settings)
                    dioSheet.SetName()
                    dioSheet.SetHeader(_selectedGatawayNo)

                    Dim pulseSheet As New PulseSheets(shtInterfaceSettingPulse, Settings)
                    pulseSheet.SetName()
                    pulseSheet.SetHeader(_selectedGatawayNo)

                    'Runモード中の場合
                    If _isRun = True Then Exit Sub

                    'ここからはIsRunが「False」の場合のみ

                    Select Case Settings.SystemType

                        Case SystemTypes.Tc, SystemTypes.Tcs, SystemTypes.Tch

                            ' For Tc, Tcs and Tch, only rows from TouchScreenDisplayStartRow up to
                            ' 205 are handled; within them, rows up to RelayInterfaceEndRowTsc
                            ' remap interface numbers and later rows update the indoor DIO
                            ' address.
                            If e.Position.Row < TouchScreenDisplayStartRow OrElse _
                                e.Position.Row >= 206 Then Exit Sub

                            Select Case e.Position.Row

                                Case TouchScreenDisplayStartRow To RelayInterfaceEndRowTsc
                                    Dim oSheet As New OutdoorSheets(shtOutdoor, Settings)
                                    oSheet.ChangeInterfaceValue(currentInterfaceNo, relay.InterfaceNo)

                                    Dim iSheet As New IndoorSheets(shtIndoor, Settings, Nothing)
                                    iSheet.ChangeInterfaceValue(currentInterfaceNo, relay.InterfaceNo)

                                    ChangeInterfaceItem()

                                Case Else
                                    Dim iSheet As New IndoorSheets(shtIndoor, Settings, Nothing)
                                    iSheet.ChangeDioAddress(relay)

                                    ChangeChannelItem()
                            End Select
                        Case SystemTypes.Cm, SystemTypes.Cms, SystemTypes.Cmh, SystemTypes.Cmx
                            Select Case e.Position.Row
                                ' In the Cm family only rows 430 through InterfaceAddressEndRowCm
                                ' affect channels; an edit elsewhere only gets the common refresh
                                ' done above.
                                Case 430 To InterfaceAddressEndRowCm
                                    ChangeChannelItem()
                            End Select

                        Case SystemTypes.Cmi
                            ' Each 16-row group is one block, lowered by one when an integration
                            ' server is available. E.g. row 40 gives 40 \ 16 = 2, then block 1,
                            ' and 40 Mod 16 = 8 picks the indoor channel case.
                            Dim blockNo As Integer = e.Position.Row \ 16
                            If Settings.SystemSetting.IntegrationServer <> Permissions.UnAvailability Then
                                blockNo -= 1
                            End If
                            Select Case e.Position.Row Mod 16
                                Case 8 To 11
                                    ' A channel belongs to a block by integer division by 32, e.g.
                                    ' channel 40 gives 40 \ 32 = 1; indoor door lock and fire
                                    ' alarm channels in the edited block are reset to 0 when
                                    ' offsets 8 to 11 of a group change.
                                    For Each indoor As IndoorSetting In Settings.ZoneSetting.GetIndoorList
                                        If indoor.DoorLockChannel \ 32 = blockNo Then
                                            indoor.DoorLockChannel = 0
                                        End If
                                        If indoor.FireAlarmChannel \ 32 = blockNo Then
                                            indoor.FireAlarmChannel = 0
                                        End If
                                    Next

                                    ChangeChannelItem()
                                Case 12 To 15
                                    ' Offsets 12 to 15 of a group reset outdoor and indoor power
                                    ' meter channels in the edited block to 0, using the same
                                    ' division by 32.
                                    For Each outdoor As OutdoorSetting In Settings.OutdoorSettings
                                        If outdoor.PowerMeterChannel \ 32 = blockNo Then
                                            outdoor.PowerMeterChannel = 0
                                        End If
                                    Next
                                    For Each indoor As IndoorSetting In Settings.ZoneSetting.GetIndoorList
                                        If indoor.PowerMeterChannel \ 32 = blockNo Then
                                            indoor.PowerMeterChannel = 0
                                        End If
                                    Next

                                    ChangeChannelItem()
                                ' Offsets 0 to 7 of a Cmi group only refresh interface items and
                                ' leave channel assignments untouched.
                                Case Else
                                    ChangeInterfaceItem()
                            End Select
                        Case SystemTypes.Tsx
                            If Settings.ServerType = ServerTypes.MultiCopySecret Then
                                '室外機マルチコピーシークレットモードの場合
                                Select Case (e.Position.Row - 206) Mod OutdoorMaxMultiCopySecretMode
                                    ' Offsets 0 to 11 remap outdoor and indoor references to the
                                    ' interface number and refresh interface items; offsets 20 to
                                    ' 23 refresh channels; other offsets change nothing further.
                                    Case 0 To 11
                                        Dim oSheet As New OutdoorSheets(shtOutdoor, Settings)
                                        oSheet.ChangeInterfaceValue(currentInterfaceNo, relay.InterfaceNo)

                                        Dim iSheet As New IndoorSheets(shtIndoor, Settings, Nothing)
                                        iSheet.ChangeInterfaceValue(currentInterfaceNo, relay.InterfaceNo)

                                        ChangeInterfaceItem()
                                    Case 20 To 23
                                        ChangeChannelItem()
                                End Select
                            Else
                                ' Without the multi-copy secret server type, Tsx uses 16-row
                                ' groups: offsets 0 to 7 remap interface numbers, 8 to 11 refresh
                                ' channels, and 12 to 15 do nothing further.
                                Select Case e.Position.Row Mod 16
                                    Case 0 To 7
                                        Dim oSheet As New OutdoorSheets(shtOutdoor, Settings)
                                        oSheet.ChangeInterfaceValue(currentInterfaceNo, relay.InterfaceNo)

                                        Dim iSheet As New IndoorSheets(shtIndoor, Settings, Nothing)
                                        iSheet.ChangeInterfaceValue(currentInterfaceNo, relay.InterfaceNo)

                                        ChangeInterfaceItem()
                                    Case 8 To 11
                                        ChangeChannelItem()
                                End Select
                            End If

                            ' Every Tsx edit outside run mode flags the indoor control data for
                            ' update, whatever row was changed.
                            _isChangeControlIndoor = True

                        Case SystemTypes.Tsc
                            ' Tsc uses the same offset from row 206 as the multi-copy secret mode,
                            ' but only offsets 0 to 11 have an effect.
                            Select Case (e.Position.Row - 206) Mod OutdoorMaxMultiCopySecretMode
                                Case 0 To 11
                                    Dim oSheet As New OutdoorSheets(shtOutdoor, Settings)
                                    oSheet.ChangeInterfaceValue(currentInterfaceNo, relay.InterfaceNo)

                                    Dim iSheet As New IndoorSheets(shtIndoor, Settings, Nothing)
                                    iSheet.ChangeInterfaceValue(currentInterfaceNo, relay.InterfaceNo)

                                    ChangeInterfaceItem()
                                Case Else
                            End Select
                    End Select

            End Select

        Catch ex As Exception

            ' Errors from any of these updates are shown to the user; the changes made before the
            ' failure stay in place.
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "イベント処理(インターフェース設定シート)"

    ''' <summary>
    ''' セルの値が変更される直前に発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtInterfaceSettingDio_ValueChanging(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs)

        Try
            'このシートにキーインでの入力項目はない。
            If shtInterfaceSettingDio.Reentrant = False OrElse e.OldValue Is Nothing Then Exit Sub

            ' Only the IO function column is checked; edits to the other columns pass unchecked.
            Select Case e.Position.Column

                Case DigitalIOSettingColumns.IOFunction

                    'IOインターフェース機能がDIの場合、
                    'IOインターフェース機能をDOに変更したのが、
                    'Fault信号出力かを取り出します。

                    Dim oldFunction As IOFunctions = DirectCast(e.OldValue, IOFunctions)
                    Dim newFunction As IOFunctions = DirectCast(e.Value, IOFunctions)

                    Dim ioSheet As New DigitalIOSheets(shtInterfaceSettingDio, Settings)

                    ' OUT and IN rows are told apart by the row header caption, and IndexOf must
                    ' be greater than 0, so a caption that starts with the text returns 0 and does
                    ' not count as a match.
                    If shtInterfaceSettingDio.RowHeaders(1, e.Position.Row).Caption.IndexOf("OUT", StringComparison.OrdinalIgnoreCase) > 0 AndAlso _
                        newFunction = IOFunctions.FaultSignalOutput Then
                        'OUTがFAULTに変わる場合

                        If ioSheet.CheckFaultSignalOutput Then
                            ' Setting another fault output while CheckFaultSignalOutput reports
                            ' True asks for confirmation, and declining cancels the edit.
                            If MessageManager.Show(MessageId.Message_FaultOutput, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                                e.Cancel = True
                            End If
                        End If

                    ElseIf shtInterfaceSettingDio.RowHeaders(1, e.Position.Row).Caption.IndexOf("OUT", StringComparison.OrdinalIgnoreCase) > 0 AndAlso _
                        newFunction = IOFunctions.System_Alarm_Output Then
                        'OUTがSystem Alarm Outputに変わる場合

                        If ioSheet.CheckSystemAlarmOutput Then
                            ' A system alarm output is rejected outright when
                            ' CheckSystemAlarmOutput reports True; the user is informed but gets
                            ' no choice to proceed.
                            MessageManager.Show(MessageId.Info_BoundSystemAlarmOutput, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                        End If

                    ElseIf shtInterfaceSettingDio.RowHeaders(1, e.Position.Row).Caption.IndexOf("IN", StringComparison.OrdinalIgnoreCase) > 0 AndAlso _
                        oldFunction <> IOFunctions.None Then
                        'IN→IN

                        If ioSheet.CheckUsedIoFunction(e.Position.Row, oldFunction) Then
                            ' On an IN row, moving away from a function other than None asks for
                            ' confirmation only when CheckUsedIoFunction finds the old function in
                            ' use for this row.
                            If MessageManager.Show(MessageId.Message_Saving, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                                e.Cancel = True
                            End If
                        End If
                    End If

                    ' The combined external device check runs only when no earlier branch
                    ' cancelled, so one edit can show at most two confirmations.
                    If e.Cancel = False AndAlso _
                        shtInterfaceSettingDio.RowHeaders(1, e.Position.Row).Caption.IndexOf("OUT", StringComparison.OrdinalIgnoreCase) > 0 Then
                        'OUT時

                        If oldFunction = IOFunctions.CombinedExternalDevice Then
                            'CombinedExternalDeviceから変更された場合

                            If ioSheet.CheckUsedIoFunction(e.Position.Row, IOFunctions.CombinedExternalDevice) Then
                                ' Leaving CombinedExternalDevice confirms when that function is
                                ' still in use for the row; entering it confirms when
                                ' CheckCombineExternalDevice reports True for the row.
                                If MessageManager.Show(MessageId.Message_Saving, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                                    e.Cancel = True
                                End If
                            End If

                        ElseIf newFunction = IOFunctions.CombinedExternalDevice Then
                            'CombinedExternalDeviceに変更される場合

                            If ioSheet.CheckCombineExternalDevice(e.Position.Row) Then
                                If MessageManager.Show(MessageId.Message_Saving, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                                    e.Cancel = True
                                End If
                            End If

                        End If
                    End If


            End Select

        Catch ex As Exception
            ' An unexpected error is shown but does not set e.Cancel, so the edit itself is not
            ' rejected by the error.
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' セルの値が変更されたときに発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtInterfaceSettingDio_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)


        Try

            ' IsEdited is set before the Tag check, so a change on a row without a Channel still
            ' marks the window as edited.
            IsEdited = True

            Dim dioSetting As Channel = TryCast(shtInterfaceSettingDio.Rows(e.Position.Row).Tag, Channel)

            If dioSetting Is Nothing Then Exit Sub

            Select Case e.Position.Column

                Case DigitalIOSettingColumns.IOFunction

                    ' The previous function is read before the new one is stored so the Schedule
                    ' and CombinedExternalDevice transitions below can compare both values.
                    Dim oldFunction As IOFunctions = dioSetting.IOFunction
                    Dim newFunction As Integer = CType(shtInterfaceSettingDio.GetValue(e.Position), Integer)

                    dioSetting.IOFunction = CType(newFunction, IOFunctions)

                    Dim ioSheet As New DigitalIOSheets(shtInterfaceSettingDio, Settings)

                    If _isRun = False Then
                        '変更前がScheduleの場合
                        '変更後がScheduleの場合
                        If dioSetting.IOFunction = IOFunctions.Schedule OrElse oldFunction = IOFunctions.Schedule Then

                            ChangeDemandSheet()
                        End If
                    End If


                    ' Leaving CombinedExternalDevice outside run mode releases the combined device
                    ' on the sheet and removes this channel's indoor DIO setting, using the zone
                    ' composite from the selected zone tree node.
                    If _isRun = False AndAlso oldFunction = IOFunctions.CombinedExternalDevice Then
                        'Runモードでない場合
                        '変更前が Combined External Device の場合

                        '変更後が CommBusy、III Communication Error、Parameter Mismatch Error、None の場合
                        '一蓮托生である IIF アドレスを削除する

                        ioSheet.ChangeCombineExternalDevice(e.Position.Row, True)

                        Dim composite As ZoneComposite = CType(Me.ZoneTreeView.SelectedNode.Tag, ZoneComposite)
                        Dim iSheet As New IndoorSheets(shtIndoor, Settings, composite)

                        iSheet.DeleteDioIndoorSetting(dioSetting)

                    End If

                    ' Entering CombinedExternalDevice is applied on the sheet in run mode as well,
                    ' with False as the second argument instead of True.
                    If dioSetting.IOFunction = IOFunctions.CombinedExternalDevice Then
                        'Runモード中も

                        ioSheet.ChangeCombineExternalDevice(e.Position.Row, False)

                    End If


                    ' Here OUT rows are detected from the channel's Name rather than the header
                    ' caption. The adjacent column shows the general signal title for a fault
                    ' output, and "-" for any other function.
                    If dioSetting.Name.IndexOf("OUT", StringComparison.OrdinalIgnoreCase) > 0 Then

                        '信号名が OUT の場合

                        If dioSetting.IOFunction = IOFunctions.FaultSignalOutput Then
                            shtInterfaceSettingDio.SetValue(e.Position.Column + 1, e.Position.Row, MessageManager.GetMessage(MessageId.Title_GeneralSignalOfServerList))
                        Else
                            shtInterfaceSettingDio.SetValue(e.Position.Column + 1, e.Position.Row, "-")
                        End If
                    End If

                    ' The column enabling, the built-in pulse enabling, the channel items and the
                    ' tab visibility all follow the stored function, so they must run after the
                    ' assignment above.
                    ioSheet.ChangeEnableColumns(e.Position.Row, dioSetting.IOFunction)

                    ChangeBuildInIOEnablePulse(e.Position.Row, dioSetting.IOFunction, ioSheet)

                    ChangeChannelItem()
                    ChangeTabPageVisible()

                    _isChangeControlIndoor = True

                Case DigitalIOSettingColumns.LogicInput

                    ' Signal logic is ignored on OUT channels; the cell value changes but the
                    ' channel keeps its previous SignalLogic.
                    If dioSetting.Name.IndexOf("OUT", StringComparison.OrdinalIgnoreCase) > 0 Then
                        Exit Sub
                    End If

                    Dim newLogic As Integer = CType(shtInterfaceSettingDio.GetValue(e.Position), Integer)

                    dioSetting.SignalLogic = CType(newLogic, SignalLogics)

                Case DigitalIOSettingColumns.GeneralInput

                    ' The general input value goes through Convert.ToInt32 and is stored in
                    ' GeneralSignal as a SignalLogics value.
                    Dim newGeneral As Int32 = Convert.ToInt32(shtInterfaceSettingDio.GetValue(e.Position))

                    dioSetting.GeneralSignal = CType(newGeneral, SignalLogics)
            End Select

        Catch ex As Exception
            ' Errors are shown here, and any fields already written to the channel before the
            ' failure keep their new values.
            ShowException(ex)
        End Try

    End Sub

#End Region


End Class

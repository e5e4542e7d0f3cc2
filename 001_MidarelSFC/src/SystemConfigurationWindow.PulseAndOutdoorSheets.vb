' Handles edits on the pulse interface sheet, the built-in IO channel sheet, the server selector
' and the outdoor unit sheet of the system configuration window. ValueChanging handlers validate a
' proposed cell value and reject it by setting e.Cancel. ValueChanged handlers mark the window
' edited and copy the committed value into the entity behind the row: a Channel or an
' OutdoorSetting. The pulse and outdoor handlers do nothing while the sheet's Reentrant flag is
' False. EnterEdit, CellNotify and ValueChanged share _oldActiveCellValue as the last accepted
' text, so text over a byte limit can be rolled back. The server selector sets _selectedGatawayNo,
' which the pulse ValueChanged later uses to find the server whose channels it edits.
Option Strict On
Imports Midarel.SFC.Appearance
Imports GrapeCity.Win.ElTabelleSheet
Imports PSC.Framework
Imports PSC.Framework.Common
Imports PSC.Framework.UI.Forms
Imports Midarel.Entity
Imports Midarel.SFC.I18N
Imports Midarel.SFC.Sheets
Partial Public Class SystemConfigurationWindow
    Inherits Midarel.SFC.BaseWindow

    ''' <summary>
    ''' Validates pulse sheet edits before they commit: column 0 is the IO function and column 2 is
    ''' the display name. When there is no old value, all checks are skipped, so a cell's first
    ''' value is never checked here.
    ''' </summary>
    Private Sub shtInterfaceSettingPulse_ValueChanging(sender As Object, e As ValueChangingEventArgs)
        ' 再入を許可してない場合はすぐに抜ける
        If shtInterfaceSettingPulse.Reentrant = False OrElse e.OldValue Is Nothing Then
            Return
        End If
        Select Case e.Position.Column
            Case 0
                ' Moving away from NotUsed is always allowed. For any other function,
                ' CheckUsedIoFunction decides whether the row's current function is in use; if it
                ' is, the user must confirm with message 201.
                Dim oldIoFunction As IOFunctions = CType(e.OldValue, IOFunctions)
                '未使用チェックでエラーがない場合チェックを行わない
                If oldIoFunction = IOFunctions.NotUsed Then
                    Return
                Else
                    Dim SheetManager As PulseSheets = New PulseSheets(Me.shtInterfaceSettingPulse, Settings)
                    ' OK on the confirmation lets the change through. Cancel falls out of the If
                    ' block to the cancel below. An unused function returns at once.
                    If (SheetManager.CheckUsedIoFunction(e.Position.Row, oldIoFunction)) Then
                        If MessageManager.Show(201, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                            Return
                        End If
                    Else
                        Return
                    End If
                End If
                ' Reached only when the user chose Cancel on message 201, so the old IO function
                ' stays.
                e.Cancel = True
            Case 2
                ' An empty name is accepted as is. A name made only of whitespace is rejected with
                ' message 238, which names the column header. Any other name must be unique across
                ' rows.
                Dim value As String = Convert.ToString(e.Value)
                If String.IsNullOrEmpty(value) Then
                ElseIf String.IsNullOrEmpty(value.Trim()) Then
                    ShowMessage(238, MessageBoxIcon.Exclamation, _
                            Me.shtInterfaceSettingPulse.ColumnHeaders(e.Position.Column, 1).Caption)
                    e.Cancel = True
                    Return
                Else
                    ' Compares the untrimmed name with column 2 of every other row, ignoring case.
                    ' For example, "Meter A" is rejected when another row holds "meter a", but
                    ' "Meter A " is not, because of the trailing space.
                    For row As Integer = 0 To Me.shtInterfaceSettingPulse.MaxRows - 1
                        If row <> e.Position.Row Then
                            Dim settingName As String = shtInterfaceSettingPulse.GetText(2, row)
                            If String.Equals(value, settingName, StringComparison.InvariantCultureIgnoreCase) Then
                                ShowMessage(905, MessageBoxIcon.Exclamation, Me.shtInterfaceSettingPulse.ColumnHeaders(e.Position.Column, 1).Caption)
                                e.Cancel = True
                                Exit For
                            End If
                        End If
                    Next
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Writes a committed pulse sheet value into the matching Channel of the selected server's
    ''' settings.
    ''' </summary>
    Private Sub shtInterfaceSettingPulse_ValueChanged(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)
        ' 再入を許可してない場合はすぐに抜ける
        If Not shtInterfaceSettingPulse.Reentrant Then
            Return
        End If
        IsEdited = True
        Dim serverSetting As ServerSetting = New ServerSetting()
        ' Picks the server setting that owns the channels. DC chooses by country:
        ' ControllerSetting for China, otherwise the intelligent server at _selectedGatawayNo.
        ' LOSSNAY uses ServerSettings at _selectedGatawayNo. The PAC, VRF and ERV cases, and any
        ' type not listed, keep the newly created ServerSetting.
        Select Case Me.Settings.SystemType
            Case SystemTypes.DC
                If Me.Settings.CountryType = CountryTypes.CHINA Then
                    serverSetting = Me.Settings.ControllerSetting
                Else
                    serverSetting = Me.Settings.IntelligentServerSettings(_selectedGatawayNo)
                End If
            Case SystemTypes.MiniDc
                serverSetting = Me.Settings.ControllerSetting
            Case SystemTypes.Esc
                serverSetting = Me.Settings.ControllerSetting
            Case SystemTypes.FloorStandingCommercial
                serverSetting = Me.Settings.CompliantSetting
            Case SystemTypes.WallMountedCommercial
                serverSetting = Me.Settings.CompliantSetting
            Case SystemTypes.CeilingSuspendedCassette
                serverSetting = Me.Settings.CompliantSetting
            Case SystemTypes.DuctConcealed
                serverSetting = Me.Settings.CompliantSetting
            Case SystemTypes.LOSSNAY
                serverSetting = Me.Settings.ServerSettings(Me._selectedGatawayNo)
            Case SystemTypes.FloorStandingPac
            Case SystemTypes.LargeFloorStandingPac
            Case SystemTypes.VrfController
            Case SystemTypes.ErvController
        End Select
        '行から 対象サーバの接続モジュールNo
        Dim indoorNo As Integer = e.Position.Row \ 8
        '行から 対象サーバの接続モジュールNoの入出力No
        Dim ioNo As Integer = e.Position.Row Mod 8

        ' Each server module takes eight consecutive rows. Row 19 gives indoorNo 2 (19 \ 8) and
        ' ioNo 3 (19 Mod 8), and GetChannel resolves the Channel from these.
        Dim pulseSheetManager As PulseSheets = New PulseSheets(Me.shtInterfaceSettingPulse, Me.Settings)
        Dim channel As Channel = pulseSheetManager.GetChannel(serverSetting, indoorNo, ioNo)
        ' 列毎に変更した値を実体にセットする
        Select Case e.Position.Column
            ' When the function stops being Pulse, the row's serial number is set to 0, its pulse
            ' constant to Nothing and its name to "", and the constant and name cells are
            ' disabled. Choosing Pulse enables them again. In both cases the built-in IO and
            ' channel items are refreshed afterwards.
            Case 0
                Dim value As Integer = CInt(Me.shtInterfaceSettingPulse.GetValue(e.Position))
                channel.IOFunction = CType(value, IOFunctions)
                If channel.IOFunction <> IOFunctions.Pulse Then
                    '不適格な値の場合、初期化する
                    Me.shtInterfaceSettingPulse.SetValue(3, e.Position.Row, 0)
                    Me.shtInterfaceSettingPulse.SetValue(1, e.Position.Row, Nothing)
                    Me.shtInterfaceSettingPulse.SetValue(2, e.Position.Row, "")
                    Me.shtInterfaceSettingPulse(1, e.Position.Row).Enabled = False
                    Me.shtInterfaceSettingPulse(2, e.Position.Row).Enabled = False
                Else
                    Me.shtInterfaceSettingPulse(1, e.Position.Row).Enabled = True
                    Me.shtInterfaceSettingPulse(2, e.Position.Row).Enabled = True
                End If
                ChangeBuildInIOEnableDio(e.Position.Row, channel.IOFunction, pulseSheetManager)
                ChangeChannelItem()
            Case 1
                ' A constant cleared by the KeyDown handler reads back as Nothing, and CDbl turns
                ' that into 0.
                channel.PulseConstants = CDbl(Me.shtInterfaceSettingPulse.GetValue(e.Position))
            Case 2
                channel.DisplayName = CStr(Me.shtInterfaceSettingPulse.GetValue(e.Position))
            Case 3
                channel.SerialNo = CInt(Me.shtInterfaceSettingPulse.GetValue(e.Position))
        End Select

        ' Clears the rollback baseline so the next edit starts from the text captured by
        ' EnterEdit.
        _oldActiveCellValue = String.Empty

    End Sub

    ''' <summary>
    ''' Captures the cell text when editing starts. This is the first baseline that CellNotify
    ''' restores when an edit goes over the length limit.
    ''' </summary>
    Private Sub shtInterfaceSettingPulse_EnterEdit(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.EnterEditEventArgs) Handles shtInterfaceSettingPulse.EnterEdit
        Try
            Me._oldActiveCellValue = Me.shtInterfaceSettingPulse.ActiveCell.Text
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enforces the display name limit in UTF-8 bytes, not characters, on each value change
    ''' notification while typing.
    ''' </summary>
    Private Sub shtInterfaceSettingPulse_CellNotify(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles shtInterfaceSettingPulse.CellNotify
        Try
            '''value changed event triggering source!!!
            If e.Name <> CellNotifyEvents.ValueChanged Then
                Return
            End If

            Select Case e.Position.Column
                Case 2
                    ' For example, with MaxLength 10, "あいう" is 9 bytes and is kept. Typing "え"
                    ' makes 12 bytes, so the text goes back to "あいう". A MaxLength of 0 or less
                    ' turns the check off.
                    Dim textLength = System.Text.Encoding.UTF8.GetByteCount(Me.shtInterfaceSettingPulse.ActiveCell.Text)
                    ' The cast requires column 2's editor to be a TextEditor.
                    Dim editor As GrapeCity.Win.ElTabelleSheet.Editors.TextEditor = CType(Me.shtInterfaceSettingPulse.ActiveCell.Editor,  _
                                                                GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)
                    If editor.MaxLength > 0 AndAlso editor.MaxLength < textLength Then
                        Dim selectionStart As Integer = editor.SelectionStart
                        Me.shtInterfaceSettingPulse.ActiveCell.Text = Me._oldActiveCellValue
                        ' Moving the caret back by one assumes the rejected edit put a single
                        ' character before the caret.
                        editor.SelectionStart = selectionStart - 1
                    Else
                        ' Each accepted keystroke becomes the new rollback baseline.
                        Me._oldActiveCellValue = Me.shtInterfaceSettingPulse.ActiveCell.Text
                    End If
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on a real row (index 0 or more), in the constant column, on a row whose function
    ''' is Pulse.
    ''' </summary>
    Private Sub shtInterfaceSettingPulse_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles shtInterfaceSettingPulse.KeyDown
        If Me.shtInterfaceSettingPulse.ActivePosition.Row >= 0 Then
            '補正係数列の場合 DELまたはBACKSPACEキーが有効
            If Me.shtInterfaceSettingPulse.ActivePosition.Column = 1 AndAlso _
                    Convert.ToInt32(Me.shtInterfaceSettingPulse(0, Me.shtInterfaceSettingPulse.ActivePosition.Row).Value) = IOFunctions.Pulse Then
                Select Case e.KeyCode
                    Case System.Windows.Forms.Keys.Back, System.Windows.Forms.Keys.Delete
                        ' On a Pulse row, Delete and Backspace clear the editable pulse
                        ' constant.
                        Me.shtInterfaceSettingPulse.SetValue(1, Me.shtInterfaceSettingPulse.ActivePosition.Row, Nothing)
                        ' Marks the key handled so the sheet does not also process Delete or
                        ' Backspace.
                        e.Handled = True
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes built-in IO edits into the Channel stored in the row's Tag: column 0 sets the IO
    ''' function and column 1 the signal logic. There is no Reentrant check, so every value change
    ''' marks the window edited.
    ''' </summary>
    Private Sub BuiltInIoChannelSheet_ValueChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)
        IsEdited = True
        Dim channel As Channel = CType(Me.BuiltInIoChannelSheet.Rows(e.Position.Row).Tag, Channel)

        Select Case e.Position.Column
            Case 0
                Dim value As Integer = Convert.ToInt32(Me.BuiltInIoChannelSheet.GetValue(e.Position))
                channel.IOFunction = CType(value, IOFunctions)
            Case 1
                Dim value As Integer = Convert.ToInt32(Me.BuiltInIoChannelSheet.GetValue(e.Position))
                channel.SignalLogic = CType(value, SignalLogics)
        End Select
    End Sub

    ''' <summary>
    ''' Maps the combo index to a gateway number. LOSSNAY with an integrated server, and HrcFresh,
    ''' are offset by one (index 0 gives gateway 1). All other cases use the index as is. Both
    ''' sheets are then reloaded for that gateway.
    ''' </summary>
    Private Sub cmbServer_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbServer.SelectedIndexChanged
        Try
            Select Case Me.Settings.SystemType
                Case SystemTypes.LOSSNAY
                    'LOSSNAY3Dのサーバー設定が統合の場合
                    If Me.Settings.SystemSetting.IntegrationServer <> Permissions.No Then
                        _selectedGatawayNo = Me.cmbServer.SelectedIndex + 1
                    Else
                        _selectedGatawayNo = Me.cmbServer.SelectedIndex
                    End If
                Case SystemTypes.HrcFresh
                    _selectedGatawayNo = cmbServer.SelectedIndex + 1
                Case Else
                    _selectedGatawayNo = Me.cmbServer.SelectedIndex
            End Select

            Dim dioSheetManager As DigitalIOSheets = New DigitalIOSheets(Me.shtInterfaceSettingDio, Me.Settings)
            Dim PulseSheetManager As PulseSheets = New PulseSheets(Me.shtInterfaceSettingPulse, Me.Settings)
            ' Values, hidden interfaces and headers are refreshed inside a sheet update bracket.
            ' Finally ends the update on both managers even when a step throws. The exception then
            ' reaches the outer handler and is shown.
            Try
                dioSheetManager.BeginSheetUpdate()
                dioSheetManager.SetValue(Me._selectedGatawayNo)
                dioSheetManager.ChangeInterfaceHidden(Me._selectedGatawayNo)
                dioSheetManager.SetHeader(Me._selectedGatawayNo)
                PulseSheetManager.BeginSheetUpdate()
                PulseSheetManager.SetValue(Me._selectedGatawayNo)
                PulseSheetManager.ChangeInterfaceHidden(Me._selectedGatawayNo)
                PulseSheetManager.SetHeader(Me._selectedGatawayNo)
            Finally
                If dioSheetManager IsNot Nothing Then
                    dioSheetManager.EndSheetUpdate()
                End If
                If PulseSheetManager IsNot Nothing Then
                    PulseSheetManager.EndSheetUpdate()
                End If
            End Try
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#Region " シート(屋外機情報設定) "

    ''' <summary>
    ''' Refreshes which outdoor menu commands are enabled whenever a block is selected.
    ''' </summary>
    Private Sub shtOutdoor_BlockSelected(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.BlockSelectedEventArgs) Handles shtOutdoor.BlockSelected
        Try
            '編集可能状態の設定
            ChangeOutdoorMenuEnabled()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Besides refreshing the menus, a click on column 3 of a row tagged with an OutdoorSetting
    ''' opens the model selection dialog, preset with the system context and the row's current unit
    ''' type and capacity.
    ''' </summary>
    Private Sub shtOutdoor_CellClick(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles shtOutdoor.CellClick
        Try
            '編集可能状態の設定
            ChangeOutdoorMenuEnabled()
            If e.Column <> 3 _
                OrElse Not TypeOf Me.shtOutdoor.Rows(e.Row).Tag Is OutdoorSetting Then
                Return
            End If
            Dim setting As OutdoorSetting = CType(Me.shtOutdoor.Rows(e.Row).Tag, OutdoorSetting)

            Using formModelSelect As OutdoorModelSelectDialog = New OutdoorModelSelectDialog()
                formModelSelect.SystemType = Me.Settings.SystemType
                formModelSelect.SystemModelNo = Me.Settings.SystemModelNo
                formModelSelect.CountryType = Me.Settings.CountryType

                formModelSelect.SelectedUnitType = setting.UnitType
                formModelSelect.SelectedCapacityNo = setting.CapacityNo
                formModelSelect.Parameter = Me.Parameter
                '' 屋外機選択ダイアログを表示する
                If formModelSelect.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                    Return
                End If
                ' The column 3 branch of ValueChanged reads UnitType and CapacityNo from this
                ' OutdoorSetting, so they are updated before the model name goes into the cell.
                setting.UnitType = formModelSelect.SelectedUnitType
                setting.CapacityNo = formModelSelect.SelectedCapacityNo
            End Using
            ' Looks up the capacity model after the dialog is disposed, and shows its Name in the
            ' model cell.
            Dim capaModel As OutdoorCapacity = Me.Parameter.EquipmentEntity.GetOutdoorCapacity(CInt(setting.UnitType), setting.CapacityNo)

            Me.shtOutdoor(3, e.Row).Value = capaModel.Name
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same UTF-8 byte limit and rollback as the pulse sheet to the unit name in column
    ''' 5. It acts only on rows tagged with an OutdoorSetting.
    ''' </summary>
    Private Sub shtOutdoor_CellNotify(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles shtOutdoor.CellNotify
        If e.Name = CellNotifyEvents.ValueChanged _
                AndAlso TypeOf Me.shtOutdoor.Rows(e.Position.Row).Tag Is OutdoorSetting Then
            Select Case e.Position.Column
                Case 5
                    Dim textLength = System.Text.Encoding.UTF8.GetByteCount(Me.shtOutdoor.ActiveCell.Text)
                    Dim editor As GrapeCity.Win.ElTabelleSheet.Editors.TextEditor = CType(Me.shtOutdoor.ActiveCell.Editor,  _
                                                                GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)
                    If editor.MaxLength > 0 AndAlso editor.MaxLength < textLength Then
                        Dim selectionStart As Integer = editor.SelectionStart
                        Me.shtOutdoor.ActiveCell.Text = Me._oldActiveCellValue
                        editor.SelectionStart = selectionStart - 1
                        Return
                    Else
                        Me._oldActiveCellValue = Me.shtOutdoor.ActiveCell.Text
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows a hand cursor over cells of column 3, the column that opens the model dialog on click.
    ''' Outside the cell area the cursor is left as it was.
    ''' </summary>
    Private Sub shtOutdoor_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles shtOutdoor.MouseMove
        Try
            Dim hitRange As Range = New Range()
            If Me.shtOutdoor.HitTest(New System.Drawing.Point(e.X, e.Y), hitRange) = SheetArea.Cell Then
                If hitRange.LeftColumn = 3 Then
                    Me.shtOutdoor.CrossCursor = System.Windows.Forms.Cursors.Hand
                Else
                    Me.shtOutdoor.CrossCursor = Nothing
                End If
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates outdoor sheet edits: interface number (column 1), unit name (column 5) and outdoor
    ''' number (column 9). Rows without an OutdoorSetting tag are not checked.
    ''' </summary>
    Private Sub shtOutdoor_ValueChanging(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs) Handles shtOutdoor.ValueChanging
        Try
            ' 再入を許可してない場合はすぐに抜ける
            If Not Me.shtOutdoor.Reentrant _
                OrElse Not TypeOf Me.shtOutdoor.Rows(e.Position.Row).Tag Is OutdoorSetting Then
                Return
            End If
            Dim outdoor As OutdoorSetting = CType(Me.shtOutdoor.Rows(e.Position.Row).Tag, OutdoorSetting)
            Select Case e.Position.Column
                ' No check is made while _isRun is set or the sheet reports IsRunning.
                Case 1
                    '起動中は変更できない。
                    If _isRun Then
                        Return
                    End If
                    If shtOutdoor.IsRunning Then
                        Return
                    End If
                    ' If the editor gives no value, the typed text is parsed. Unparsable text or 0
                    ' skips the check. Otherwise the parsed number is stored in e.Value so the
                    ' checked number is the one committed.
                    If e.Value Is Nothing Then
                        Dim s As String = Me.shtOutdoor.ActiveCell.Text
                        Dim value As Integer = 0
                        Integer.TryParse(s, value)
                        If value = 0 Then
                            Return
                        End If
                        e.Value = value
                    End If
                    Dim msg As String = String.Empty
                    ' Chooses the text, 273 for the DC, Esc and HRC group and 272 otherwise, that
                    ' is inserted into the limit messages below.
                    Select Case Me.Settings.SystemType
                        Case SystemTypes.DC, SystemTypes.MiniDc, SystemTypes.Esc, SystemTypes.HrcFresh, SystemTypes.HrcVam
                            'DC・Esc・MiniDC系
                            msg = MessageManager.GetMessage(273)
                        Case Else
                            msg = MessageManager.GetMessage(272)
                    End Select

                    '使用チェックによりリストから同一のリモコンが既に存在するかをチェック
                    Dim ModeNoCount As Integer = Me.Settings.OutdoorSettings.GetOutdoorListToInterface(outdoor.Server, Convert.ToInt32(e.Value)).Count
                    '24以上の場合エラーメッセージを表示し、リモコンを追加できない
                    If ModeNoCount >= 24 Then
                        ShowMessage(274, MessageBoxIcon.Exclamation, msg, 24)
                        e.Cancel = True
                        Return
                        '16以上24未満の場合警告メッセージを表示する
                    ElseIf ModeNoCount >= 16 Then
                        If (MessageBox.Show(MessageManager.GetMessage(283, msg, 16, 17), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then
                            e.Cancel = True
                            Return
                        End If
                    End If
                ' Empty unit names are allowed. A name made only of whitespace is rejected with
                ' message 238 and the column caption. Unlike pulse names, no duplicate check is
                ' made.
                Case 5
                    If e.Value Is Nothing Then
                        Return
                    End If
                    If String.IsNullOrEmpty(e.Value.ToString()) Then
                        Return
                    End If
                    If String.IsNullOrEmpty(e.Value.ToString().Trim()) Then
                        ShowMessage(238, MessageBoxIcon.Exclamation, _
                            Me.shtOutdoor.ColumnHeaders(e.Position.Column).Caption)
                        e.Cancel = True
                        Return
                    End If
                Case 9
                    ' Convert.ToInt32 gives 0 for a missing value. An outdoor number that
                    ' CheckOutdoorNo flags is refused with message 211, which shows the number.
                    Dim id As Integer = Convert.ToInt32(e.Value)
                    Dim sheet As OutdoorSheets = New OutdoorSheets(shtOutdoor, Settings)
                    If sheet.CheckOutdoorNo(id) Then
                        ShowMessage(211, MessageBoxIcon.Exclamation, id)
                        e.Cancel = True
                    End If
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    '列毎に変更した値を実体にセットする
    Private Sub shtOutdoor_ValueChanged(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)
        '再入許可時のみ動作
        If Not Me.shtOutdoor.Reentrant Then
            Return
        End If
        '対象データがデータの場合のみ動作
        If Not (TypeOf Me.shtOutdoor.Rows(e.Position.Row).Tag Is OutdoorSetting) Then
            Return
        End If
        ' Past the guards, the committed cell is copied into the row's OutdoorSetting. Most
        ' columns also pass the new value to the row's child units through
        ' ChangeChildrenUnitValue, keyed by the column index.
        Me.IsEdited = True
        Dim outdoorSheet As OutdoorSheets = New OutdoorSheets(Me.shtOutdoor, Me.Settings)
        Dim outdoor As OutdoorSetting = CType(Me.shtOutdoor.Rows(e.Position.Row).Tag, OutdoorSetting)
        Select Case e.Position.Column
            ' A server change refreshes the row's interface items and renumbers model IDs. For
            ' LOSSNAY it also renumbers serial numbers.
            Case 0
                outdoor.Server = CInt(Me.shtOutdoor.GetValue(e.Position))
                ChangeChildrenUnitValue(e.Position.Column, e.Position.Row, outdoor.Server)
                outdoorSheet.ChangeInterfaceItem(e.Position.Row)
                outdoorSheet.NumberingModelID()
                If Settings.SystemType = SystemTypes.LOSSNAY Then
                    outdoorSheet.NumberingSerialNo()
                End If
            Case 1
                ' A value of 0 may mean the number was typed, not picked, so the cell text is
                ' parsed. For example, the text "7" gives InterfaceNo 7, and text that cannot be
                ' parsed gives 0.
                Dim value As Integer = CInt(Me.shtOutdoor.GetValue(e.Position))
                If value = 0 Then
                    Dim str As String = Me.shtOutdoor.GetText(e.Position)
                    Dim num As Integer = 0
                    If Integer.TryParse(str, num) Then
                        outdoor.InterfaceNo = Integer.Parse(str)
                    Else
                        outdoor.InterfaceNo = 0
                    End If
                Else
                    outdoor.InterfaceNo = value
                End If
                ChangeControlMode(outdoor)
                ChangeChildrenUnitValue(e.Position.Column, e.Position.Row, outdoor.InterfaceNo)
            Case 2
                outdoor.LineAddress = CInt(Me.shtOutdoor.GetValue(e.Position))
                ChangeControlMode(outdoor)
                ChangeChildrenUnitValue(e.Position.Column, e.Position.Row, outdoor.LineAddress)
            Case 3
                ' The capacity comes from the UnitType and CapacityNo set by the model dialog. If
                ' none is found, the handler stops before the combined model or any dependent cell
                ' changes.
                Dim newCapaModel As OutdoorCapacity = Me.Parameter.EquipmentEntity.GetOutdoorCapacity(CInt(outdoor.UnitType), outdoor.CapacityNo)
                If newCapaModel Is Nothing Then
                    Return
                End If
                outdoor.CombinatedModel = CStr(Me.shtOutdoor.GetValue(e.Position))
                ' 合成モデルNoに0を代入し値を確定する
                Me.shtOutdoor.SetValue(10, e.Position.Row, 0)
                ' Column 4 gets the first combined model when the capacity has any, otherwise the
                ' capacity name, and column 6 is set to 1. The combination list is then rebuilt
                ' for the row.
                If newCapaModel.CombinedModel.Count <> 0 Then
                    Me.shtOutdoor.SetValue(4, e.Position.Row, newCapaModel.CombinedModel(0))
                Else
                    Me.shtOutdoor.SetValue(4, e.Position.Row, newCapaModel.Name)
                End If
                Me.shtOutdoor.SetValue(6, e.Position.Row, 1)
                ChangeControlMode(outdoor)
                ' 合成コンボリストの初期化
                outdoorSheet.InsertCombinatedModel(e.Position.Row, newCapaModel)
            Case 4
                outdoor.ModelName = CStr(Me.shtOutdoor.GetValue(e.Position))
            Case 5
                outdoor.UnitName = Me.shtOutdoor.GetText(e.Position)
                ChangeChildrenUnitValue(e.Position.Column, e.Position.Row, outdoor.UnitName)
            Case 6
                outdoor.ModelNo = CInt(Me.shtOutdoor.GetValue(e.Position))
            Case 7
                outdoor.PowerMeterChannel = CInt(Me.shtOutdoor.GetValue(e.Position))
                ' The power meter IO number is derived from the channel and written to column 12.
                ' The children then get the channel value.
                Dim powerMeterIoNo As Integer = GetPowerMeterIoNo(outdoor.PowerMeterChannel)
                Me.shtOutdoor.SetValue(12, e.Position.Row, powerMeterIoNo)
                ChangeChildrenUnitValue(e.Position.Column, e.Position.Row, outdoor.PowerMeterChannel)
            Case 8
                Dim value As Permissions = CType(CInt(Me.shtOutdoor.GetValue(e.Position)), Permissions)
                outdoor.FileWrite = value
                ChangeChildrenUnitValue(e.Position.Column, e.Position.Row, outdoor.FileWrite)
            Case 9
                Dim value As Integer = CInt(Me.shtOutdoor.GetValue(e.Position))
                outdoor.LocalSerialNo = value
                ChangeChildrenUnitValue(e.Position.Column, e.Position.Row, outdoor.LocalSerialNo)
            Case 10
                outdoor.ParentID = CInt(Me.shtOutdoor.GetValue(e.Position))
            Case 11
                ' Children are updated through column index 10, the ParentID column, with the new
                ' ID before the unit's own No changes.
                Dim newID As Integer = CInt(Me.shtOutdoor.GetValue(e.Position))
                ChangeChildrenUnitValue(10, e.Position.Row, newID)
                outdoor.No = CInt(Me.shtOutdoor.GetValue(e.Position))
            Case 12
                Dim value As Integer = CInt(Me.shtOutdoor.GetValue(e.Position))
                ChangeChildrenUnitValue(e.Position.Column, e.Position.Row, value)
        End Select
        ' Clears the rollback baseline so the next edit starts from the EnterEdit capture.
        _oldActiveCellValue = String.Empty
    End Sub
    ''' <summary>
    ''' Captures the baseline text for the outdoor CellNotify rollback. _oldActiveCellValue is
    ''' shared with the pulse sheet handlers.
    ''' </summary>
    Private Sub shtOutdoor_EnterEdit(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.EnterEditEventArgs) Handles shtOutdoor.EnterEdit
        Try
            Me._oldActiveCellValue = Me.shtOutdoor.ActiveCell.Text
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub
#End Region
End Class

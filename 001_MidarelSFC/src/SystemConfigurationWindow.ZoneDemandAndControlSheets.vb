' Handles the grid and button events for the zone-name, demand-peak and control-setting tabs of
' the system configuration window. Each handler builds a short-lived Sheets helper around the
' affected grid and the shared Settings object, passes the work to it, then marks the window
' edited through IsEdited. Validation follows one pattern: ValueChanging handlers let the helper
' throw ApplicationException, which is shown and cancels the edit, while ValueChanged handlers
' hand the accepted value on. For the zone-name sheet, EnterEdit, CellNotify and ValueChanged
' share _oldActiveCellValue to roll back names that exceed the editor's byte limit. Every handler
' catches its own exceptions and reports them through ShowException.
Imports Midarel.Entity
Imports PSC.Framework.Attribute

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region "フィールド"

#End Region

#Region "画面項目への設定値表示等のメソッド"

#Region "ゾーン設定画面"

    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub shtZoneNameSetting_ValueChanged(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) _
    Handles shtZoneNameSetting.ValueChanged
        ' Writes one edited cell of the zone-name sheet into the ZoneNameEntity held in that row's
        ' Tag, choosing by column: 0 number, 1 name, 2 tally classification, 3 monthly report
        ' tenant number, 4 list display flag.
        Try
            ' When the sheet's Reentrant is False nothing is recorded, not even IsEdited.
            If Not shtZoneNameSetting.Reentrant Then
                Return
            End If
            Me.IsEdited = True

            ' Every row's Tag is expected to hold a ZoneNameEntity, and the column cases below
            ' write into that object.
            Dim entity As ZoneNameEntity = shtZoneNameSetting.Rows(e.Position.Row).Tag

            Select Case e.Position.Column
                Case 0
                    '区分ごとのゾーンNoを保持
                    Dim numbers As New Dictionary(Of Integer, Integer)
                    ' The keys are the numbers as they stand before this edit, because the edited
                    ' row's entity is only updated afterwards. If two rows share a number, Add
                    ' throws, and the catch shows the error before any change is applied.
                    For rowIndex As Integer = 0 To shtZoneNameSetting.MaxRows - 1
                        Dim tempEntity As ZoneNameEntity = shtZoneNameSetting.Rows(rowIndex).Tag
                        numbers.Add(tempEntity.No, tempEntity.No)
                    Next

                    Dim oldNo As Integer = entity.No
                    ' CInt throws on a non-numeric cell value, and the exception reaches the catch
                    ' before entity.No is touched.
                    Dim newNo As Integer = CInt(shtZoneNameSetting.GetValue(e.Position))
                    entity.No = newNo

                    'マップ内の値を更新
                    numbers(oldNo) = newNo

                    'ゾーンが選択中の項目のNoを変更する
                    Dim items As ZoneNameItems = cmbZoneName.SelectedIndex
                    ' Only these four item kinds get renumbered from the map; any other selection
                    ' skips this step.
                    Select Case items
                        Case ZoneNameItems.AirConditionerTable, ZoneNameItems.ElectricityTally, ZoneNameItems.GasTally
                            ChangeZoneNameItem(items, numbers)
                        Case ZoneNameItems.MonthlyReport
                            ' The monthly report kind uses its own helper, with the same map,
                            ' instead of the ChangeZoneNameItem overload.
                            Dim zns As New Sheets.ZoneNameSheets(shtZoneNameSetting, Settings, items)
                            zns.ChangeMonthlyReportTenantNo(numbers)
                    End Select

                Case 1
                    ' A name edit is the only case that refreshes the tree display, and it does so
                    ' after the entity already holds the new name.
                    entity.Name = shtZoneNameSetting.GetValue(e.Position)
                    '名称の場合ツリーの表示を変える。
                    UpdateTreeDisplay()
                Case 3
                    entity.MonthlyReportTenantNo = shtZoneNameSetting.GetValue(e.Position)
                Case 4
                    entity.ListDisplayValidity = shtZoneNameSetting.GetValue(e.Position)
                Case 2
                    ' The cell value is cast to TallyClassifications. The order of the cases in
                    ' this Select has no effect on which one runs.
                    entity.TallyClassification = CType(shtZoneNameSetting.GetValue(e.Position), TallyClassifications)
            End Select

            ' This runs after whichever column was edited, including column 0, where the overload
            ' that takes the number map has already run.
            ChangeZoneNameItem()

            ' Clearing the saved text ends this edit's byte-limit baseline, and the next EnterEdit
            ' captures a fresh one.
            _oldActiveCellValue = String.Empty

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 編集開始時の処理を行う
    ''' </summary>
    ''' <remarks>変更前の値を保持しておく</remarks>
    Private Sub shtZoneNameSetting_EnterEdit(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.EnterEditEventArgs) _
    Handles shtZoneNameSetting.EnterEdit
        Try
            ' Captures the text before editing begins, so CellNotify has a value to restore when
            ' the name grows past its byte limit.
            _oldActiveCellValue = shtZoneNameSetting.ActiveCell.Text
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 更新対象のセルの値を変更
    ''' </summary>
    Private Sub shtZoneNameSetting_CellNotify(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
    Handles shtZoneNameSetting.CellNotify
        Try
            ' Only value-change notifications are handled; every other notification kind passes
            ' through untouched.
            If e.Name <> GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.ValueChanged Then
                Return
            End If

            Select Case e.Position.Column
                Case 1

                    'バイト数を取得
                    Dim byteCount As Integer = System.Text.Encoding.UTF8.GetByteCount(shtZoneNameSetting.ActiveCell.Text)

                    'エディタの取得
                    Dim te As GrapeCity.Win.ElTabelleSheet.Editors.TextEditor = _
                        CType(shtZoneNameSetting.ActiveCell.Editor, GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)

                    'バイト数をチェックする。
                    'セル定義最大長が0より大きい　かつ　セル定義最大長がバイト数より小さい場合
                    If te.MaxLength > 0 AndAlso te.MaxLength < byteCount Then

                        'キャレットの位置を保持した上で、変更前のテキストを再設定
                        Dim caretPoint As Integer = te.SelectionStart
                        ' Restoring the last accepted text undoes only the latest change, because
                        ' _oldActiveCellValue is refreshed after every accepted one.
                        shtZoneNameSetting.ActiveCell.Text = _oldActiveCellValue
                        ' Moves the caret back one place, to where it was before the rejected
                        ' character: a character typed at position 4 puts the caret back at 3.
                        te.SelectionStart = caretPoint - 1

                    Else

                        ' The accepted text becomes the rollback point for the next notification.
                        _oldActiveCellValue = shtZoneNameSetting.ActiveCell.Text

                    End If
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ゾーン名称コンボボックスの値が変更された場合の処理
    ''' </summary>
    Private Sub cmbZoneName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbZoneName.SelectedIndexChanged
        Try
            ' The helper is built for the item kind chosen in the combo, and the combo index
            ' doubles as the ZoneNameItems value.
            Dim zns As New Sheets.ZoneNameSheets(shtZoneNameSetting, Settings, _
                                                CType(cmbZoneName.SelectedIndex, ZoneNameItems))
            ' The sheet is refilled for the new item kind before menu enabling is refreshed, so
            ' the menus follow the new content.
            zns.SetValue()
            'メニュー有効・無効設定
            ChangeZoneMenuEnabled()
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

#End Region

#Region "需要ピーク設定画面"

    ''' <summary>
    ''' 室内機指定登録ボタンがクリックされた場合の処理
    ''' </summary>
    Private Sub DemandIndoorSetupActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemandIndoorSetupActionButton.Click
        Try
            ' IsEdited is set before the helper runs, so the window counts as edited even if the
            ' call below throws.
            Me.IsEdited = True
            Dim indoorIsSetupSheet As New Sheets.DemandIndoorSheets(DemandIndoorSheet, Settings)
            ' The combo's selected value is passed as the demand alarm setting. A null
            ' SelectedValue converts to 0 rather than throwing.
            indoorIsSetupSheet.ChangeDemandAlarmSetting(Convert.ToInt32(DemandIndoorComboBox.SelectedValue))
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 室内機指定解除ボタンがクリックされた場合の処理
    ''' </summary>
    Private Sub DemandIndoorReleaseActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemandIndoorReleaseActionButton.Click
        Try
            Me.IsEdited = True
            'Noに-1をセットする
            Dim indoorIsSetupSheet As New Sheets.DemandIndoorSheets(DemandIndoorSheet, Settings)
            ' Release uses the same method as the setup button, with -1 in place of a combo value.
            indoorIsSetupSheet.ChangeDemandAlarmSetting(-1)
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' シートのへッダー数字上クリック時にシート内の並び換えを行う
    ''' </summary>
    Private Sub DemandIndoorSheet_NoHeaderClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs)
        Try
            Dim indoorSheet As New Sheets.DemandIndoorSheets(DemandIndoorSheet, Settings)
            ' Clicking the row-number header sorts by column 0.
            indoorSheet.Sort(0)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' シート内ヘッダークリック時にシート内の並び換えを行う
    ''' </summary>
    Private Sub DemandIndoorSheet_HeaderClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs)
        Try

            ' Only columns 0 to 4 can be sorted; clicks on column 5 or later are ignored.
            If e.Column >= 5 Then
                Return
            End If

            Dim indoorSheet As New Sheets.DemandIndoorSheets(DemandIndoorSheet, Settings)
            indoorSheet.Sort(e.Column)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 室外機指定登録ボタンがクリックされた場合の処理
    ''' </summary>
    Private Sub DemandOutdoorSetupActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemandOutdoorSetupActionButton.Click
        Try
            Me.IsEdited = True
            Dim outdoorIsSetupSheet As New Sheets.DemandOutdoorSheets(DemandOutdoorSheet, Settings)
            ' Mirrors the indoor setup button on the outdoor sheet, with the same null-to-0
            ' conversion of the combo value.
            outdoorIsSetupSheet.ChangeDemandAlarmSetting(Convert.ToInt32(DemandOutdoorComboBox.SelectedValue))
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 室外機指定解除ボタンがクリックされた場合の処理
    ''' </summary>
    Private Sub DemandOutdoorReleaseActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemandOutdoorReleaseActionButton.Click
        Try
            Me.IsEdited = True
            Dim outdoorIsSetupSheet As New Sheets.DemandOutdoorSheets(DemandOutdoorSheet, Settings)
            ' Passes -1 through the setup method, as the indoor release button does.
            outdoorIsSetupSheet.ChangeDemandAlarmSetting(-1)
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

#End Region

#Region "操作－冷媒管制機器設定画面"

    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlLinkSheet_ValueChanging(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs) _
    Handles ControlLinkSheet.ValueChanging
        ' Validates an edit before it is committed. Each step either throws ApplicationException,
        ' which the catch shows and turns into e.Cancel, or returns with e.Cancel set, so later
        ' steps run only for values that were accepted.
        Try
            If Not ControlLinkSheet.Reentrant Then
                Return
            End If
            Dim controlLinkSheets As New Sheets.ControlLinkSheets(ControlLinkSheet, Settings)
            ' CheckChangingValue runs first, so the confirmation below is only asked about values
            ' that passed it. Because AndAlso short-circuits, the dialog appears only when
            ' CheckUsedIoFunction returns True.
            controlLinkSheets.CheckChangingValue(e)

            '新しい値で機能が使用されているかをチェックする。
            If controlLinkSheets.CheckUsedIoFunction(e) _
                AndAlso MessageManager.Show(MessageConstants.SFC00201, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                'はい以外したら、設定取り消し
                e.Cancel = True
                ' Returning here also skips the IP address update below.
                Return
            End If

            If e.Position.Column = ControlLinkSettingColumns.IPアドレス Then
                ' For the IP address column the helper receives the column's Value attribute as a
                ' string, whereas the partner and foreign-device handlers pass the enum name.
                controlLinkSheets.SetChangedIpAddress(e, ValueAttribute.GetValueAttribute(ControlLinkSettingColumns.IPアドレス).ToString, Me.IsEdited)
            End If

        Catch ex As ApplicationException
            ShowApplicationException(ex)
            ' Cancelling keeps the old cell value after a rejected edit.
            e.Cancel = True
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlLinkSheet_ValueChanged(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) _
    Handles ControlLinkSheet.ValueChanged
        Try
            If Not ControlLinkSheet.Reentrant Then
                Return
            End If
            Dim controlLinkSheets As New Sheets.ControlLinkSheets(ControlLinkSheet, Settings)
            ' Hands the committed cell position to the helper before the flags are set.
            controlLinkSheets.GetChangedValue(e.Position)

            Select Case e.Position.Column
                Case ControlLinkSettingColumns.室内機入力NO1, ControlLinkSettingColumns.室内機入力NO2
                    ' Edits to either indoor input column set _isChangeControlIndoor; a completed
                    ' deletion sets it as well.
                    _isChangeControlIndoor = True
            End Select
            Me.IsEdited = True
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' リストを追加する
    ''' </summary>
    Private Sub ControlLinkAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ControlLinkAddButton.Click
        Try
            Dim controlLinkSheets As New Sheets.ControlLinkSheets(ControlLinkSheet, Settings)

            ' CheckAdd refuses by throwing ApplicationException, which is shown and stops the
            ' handler before Add, so no row is added and IsEdited stays unchanged.
            controlLinkSheets.CheckAdd()
            controlLinkSheets.Add()

            ' Adding changes the rows, so the delete button's enabled state is evaluated again.
            ChangeControlCommunicationEnabled(ControlLinkDeleteButton, ControlLinkSheet)
            Me.IsEdited = True
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 削除ボタンが押された時の処理
    ''' </summary>
    ''' <remarks>削除処理を行います。
    ''' 削除処理は以下の通りです。
    ''' 有効データの取得　－－＞　データシートのインスタンス化　</remarks>
    Private Sub ControlLinkDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ControlLinkDeleteButton.Click
        ' Saved before the Try so the Finally block can restore it however the handler exits.
        Dim curentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        Try
            ' With no selected rows there is nothing to delete, and no dialog is shown.
            If ControlLinkSheet.GetSelectedRows.Length < 1 Then
                Return
            End If

            '削除してよいかのダイアログを表示　→　いいえだったら、処理中断
            If MessageManager.Show(MessageConstants.SFC00286, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) _
            <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            ' The wait cursor is set only after the user confirms. The Finally restores it even
            ' when the second confirmation is declined.
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim controlLinkSheets As New Sheets.ControlLinkSheets(ControlLinkSheet, Settings)
            ' When CheckRemove returns True, a second confirmation with the same message used for
            ' in-use functions during editing must be accepted; declining keeps every row.
            If controlLinkSheets.CheckRemove Then
                If MessageManager.Show(MessageConstants.SFC00201, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) _
                <> Windows.Forms.DialogResult.OK Then
                    Return
                End If
            End If

            controlLinkSheets.Remove()
            ChangeControlCommunicationEnabled(ControlLinkDeleteButton, ControlLinkSheet)
            ' A completed deletion sets _isChangeControlIndoor, whatever values the removed rows
            ' held.
            _isChangeControlIndoor = True
            Me.IsEdited = True

        Catch ex As Exception
            ' Unlike Add, this handler has no separate ApplicationException branch, so every
            ' failure is shown through ShowException.
            ShowException(ex)
        Finally
            Windows.Forms.Cursor.Current = curentCursor
        End Try
    End Sub

    ''' <summary>
    ''' クリック時に削除可能かどうかを制御する
    ''' </summary>
    Private Sub ControlLinkSheet_SelectChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles ControlLinkSheet.BlockSelected, ControlLinkSheet.CellClick
        Try
            ' Runs on both block selection and cell click, so the delete button follows the
            ' current selection.
            ChangeControlCommunicationEnabled(ControlLinkDeleteButton, ControlLinkSheet)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' シートのへッダー数字上クリック時にシート内の並び換えを行う
    ''' </summary>
    Private Sub ControlLinkSheet_NoHeaderClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs)
        Try
            Dim controlInfoSheets As New Sheets.ControlLinkSheets(ControlLinkSheet, Settings)
            ' Clicking the row-number header sorts by column 0.
            controlInfoSheets.Sort(0)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' シート内ヘッダークリック時にシート内の並び換えを行う
    ''' </summary>
    Private Sub ControlLinkSheet_HeaderClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs)
        Try
            Dim controlInfoSheets As New Sheets.ControlLinkSheets(ControlLinkSheet, Settings)
            ' Unlike the demand indoor sheet, every header column is passed to Sort without a
            ' range check.
            controlInfoSheets.Sort(e.Column)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "操作－制御体系設定画面"
    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlObjectSheet_ValueChanging(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs) _
    Handles ControlObjectSheet.ValueChanging
        ' The control-object sheet only validates here; the committed value is handed over in
        ' ValueChanged.
        Try
            If Not ControlObjectSheet.Reentrant Then
                Return
            End If
            Dim controlSheets As New Sheets.ControlObjectSheets(ControlObjectSheet, Settings)
            ' A value rejected by this check is shown and the edit is cancelled.
            controlSheets.CheckChangingValue(e)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
            e.Cancel = True
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlObjectSheet_ValueChanged(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) _
    Handles ControlObjectSheet.ValueChanged
        Try
            If Not ControlObjectSheet.Reentrant Then
                Return
            End If
            ' IsEdited is set before the helper is called, so a failure in GetChangedValue still
            ' leaves the window marked edited.
            Me.IsEdited = True
            Dim controlObjectSheets As New Sheets.ControlObjectSheets(ControlObjectSheet, Settings)
            controlObjectSheets.GetChangedValue(e.Position)

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "操作－優先設定画面"

    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlPrioritySheet_ValueChanged(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) _
    Handles ControlPrioritySheet.ValueChanged
        ' The priority sheet has no ValueChanging handler, so every committed value goes straight
        ' to the helper.
        Try
            If Not ControlPrioritySheet.Reentrant Then
                Return
            End If
            Me.IsEdited = True
            Dim controlPriorityHelper As New Sheets.ControlPrioritySheets(ControlPrioritySheet, Settings)
            controlPriorityHelper.GetChangedValue(e.Position)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "操作－パートナー設定画面"
    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlPartnerSheet_ValueChanging(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs) _
    Handles ControlPartnerSheet.ValueChanging
        Try
            If Not ControlPartnerSheet.Reentrant Then
                Return
            End If
            Dim controlPartnerSheets As New Sheets.ControlPartnerSheets(ControlPartnerSheet, Settings)

            controlPartnerSheets.CheckChangingValue(e)
            ' After validation, SetChangedIpAddress runs for an edit in any column and always
            ' names the IP address column. The control-link handler, by contrast, calls it only
            ' for that column.
            controlPartnerSheets.SetChangedIpAddress(e, ControlPartnerSettingColumns.IPアドレス.ToString, Me.IsEdited)

        Catch ex As ApplicationException
            ShowApplicationException(ex)
            e.Cancel = True
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlPartnerSheet_ValueChanged(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) _
    Handles ControlPartnerSheet.ValueChanged
        Try
            If Not ControlPartnerSheet.Reentrant Then
                Return
            End If
            Me.IsEdited = True
            Dim partnerSheets As New Sheets.ControlPartnerSheets(ControlPartnerSheet, Settings)
            partnerSheets.GetChangedValue(e.Position)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' リストを追加する
    ''' </summary>
    Private Sub ControlPartnerAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ControlPartnerAddButton.Click
        Try
            Dim partnerSheets As New Sheets.ControlPartnerSheets(ControlPartnerSheet, Settings)

            ' Same order as the control-link add: CheckAdd can throw to refuse, and Add runs only
            ' when it did not.
            partnerSheets.CheckAdd()
            partnerSheets.Add()

            ChangeControlCommunicationEnabled(ControlPartnerDeleteButton, ControlPartnerSheet)
            Me.IsEdited = True
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 削除ボタンが押された時の処理
    ''' </summary>
    ''' <remarks>削除処理を行います。
    ''' 削除処理は以下の通りです。
    ''' 有効データの取得　－－＞　データシートのインスタンス化　</remarks>
    Private Sub ControlPartnerDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ControlPartnerDeleteButton.Click
        Dim curentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        Try
            If ControlPartnerSheet.GetSelectedRows.Length < 1 Then
                Return
            End If

            '削除してよいかのダイアログを表示　→　いいえだったら、処理中断
            If MessageManager.Show(MessageConstants.SFC00286, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) _
            <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim partnerSheets As New Sheets.ControlPartnerSheets(ControlPartnerSheet, Settings)
            ' Partner rows are removed after the single confirmation. There is no CheckRemove
            ' step, and _isChangeControlIndoor is left unchanged.
            partnerSheets.Remove()
            ChangeControlCommunicationEnabled(ControlPartnerDeleteButton, ControlPartnerSheet)

            Me.IsEdited = True

        Catch ex As Exception
            ShowException(ex)
        Finally
            Windows.Forms.Cursor.Current = curentCursor
        End Try
    End Sub

    ''' <summary>
    ''' クリック時に削除可能かどうかを制御する
    ''' </summary>
    Private Sub ControlPartnerSheet_SelectChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles ControlPartnerSheet.CellClick, ControlPartnerSheet.BlockSelected
        Try
            ' Same delete-button refresh as on the control-link sheet.
            ChangeControlCommunicationEnabled(ControlPartnerDeleteButton, ControlPartnerSheet)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "操作－他機連携設定画面"
    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlForeignDeviceSheet_ValueChanging(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs) _
    Handles ControlForeignDeviceSheet.ValueChanging
        Try
            If Not ControlForeignDeviceSheet.Reentrant Then
                Return
            End If
            Dim controlInfoSheets As New Sheets.ControlForeignDeviceSheets(ControlForeignDeviceSheet, Settings)
            controlInfoSheets.CheckChangingValue(e)

            ' Only the system number and IP address columns trigger the address update. The
            ' column's own enum name is passed, so both columns share one update routine.
            Select Case CType(e.Position.Column, ControlForeignDeviceSettingColumns)
                Case ControlForeignDeviceSettingColumns.システムNo, ControlForeignDeviceSettingColumns.IPアドレス
                    controlInfoSheets.SetChangedIpAddress(e, CType(e.Position.Column, ControlForeignDeviceSettingColumns).ToString, Me.IsEdited)
            End Select

        Catch ex As ApplicationException
            ShowApplicationException(ex)
            e.Cancel = True
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 値変更時の処理を行う
    ''' </summary>
    Private Sub ControlForeignDeviceSheet_ValueChanged(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) _
    Handles ControlForeignDeviceSheet.ValueChanged
        Try
            If Not ControlForeignDeviceSheet.Reentrant Then
                Return
            End If

            Me.IsEdited = True
            Dim controlInfoSheets As New Sheets.ControlForeignDeviceSheets(ControlForeignDeviceSheet, Settings)
            controlInfoSheets.GetChangedValue(e.Position)

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' リストを追加する
    ''' </summary>
    Private Sub ControlForeignDeviceAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ControlForeignDeviceAddButton.Click
        Try
            Dim foreignDeviceSheets As New Sheets.ControlForeignDeviceSheets(ControlForeignDeviceSheet, Settings)

            ' CheckAdd throws to refuse before Add runs.
            foreignDeviceSheets.CheckAdd()
            foreignDeviceSheets.Add()

            ChangeControlCommunicationEnabled(ControlForeignDeviceDeleteButton, ControlForeignDeviceSheet)
            Me.IsEdited = True
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 削除ボタンが押された時の処理
    ''' </summary>
    ''' <remarks>削除処理を行います。
    ''' 削除処理は以下の通りです。
    ''' 有効データの取得　－－＞　データシートのインスタンス化　</remarks>
    Private Sub ControlForeignDeviceDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ControlForeignDeviceDeleteButton.Click
        Dim curentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        Try
            If ControlForeignDeviceSheet.GetSelectedRows.Length < 1 Then
                Return
            End If

            '削除してよいかのダイアログを表示　→　いいえだったら、処理中断
            If MessageManager.Show(MessageConstants.SFC00286, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) _
            <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim foreignDeviceSheets As New Sheets.ControlForeignDeviceSheets(ControlForeignDeviceSheet, Settings)
            ' As on the partner sheet, removal needs only the first confirmation.
            foreignDeviceSheets.Remove()
            ChangeControlCommunicationEnabled(ControlForeignDeviceDeleteButton, ControlForeignDeviceSheet)

            Me.IsEdited = True

        Catch ex As Exception
            ShowException(ex)
        Finally
            Windows.Forms.Cursor.Current = curentCursor
        End Try
    End Sub

    ''' <summary>
    ''' 値選択時に削除可能かどうかを制御する
    ''' </summary>
    Private Sub ControlForeignDeviceSheet_SelectChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles ControlForeignDeviceSheet.CellClick, _
                                         ControlForeignDeviceSheet.BlockSelected, _
                                         ControlForeignDeviceSheet.LeaveEdit
        Try
            ' Also runs on LeaveEdit, so the delete button is checked again when an edit ends.
            ChangeControlCommunicationEnabled(ControlForeignDeviceDeleteButton, ControlForeignDeviceSheet)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' キーを押し上げたときに、削除可能かどうかを制御する
    ''' </summary>
    Private Sub ControlForeignDeviceSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles ControlForeignDeviceSheet.KeyUp
        Try
            ' The delete button is checked again only for key releases that the sheet's
            ' CheckPossibilityReleseSelection accepts.
            If ControlForeignDeviceSheet.CheckPossibilityReleseSelection(e) Then
                ChangeControlCommunicationEnabled(ControlForeignDeviceDeleteButton, ControlForeignDeviceSheet)
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#End Region

End Class

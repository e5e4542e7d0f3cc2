' Handles editing on the outdoor and indoor unit sheets of the system configuration window, and
' copies each accepted cell value into the OutdoorSetting or IndoorSetting object held in that
' row's Tag. An indoor edit passes through stages: CellNotify filters the text as it is typed,
' ValueChanging checks a pending value and may cancel it, and ValueChanged stores the value and
' then has IndoorSheets or OutdoorSheets renumber IDs and refresh dependent cells. Both indoor
' value handlers read the sheet's Reentrant flag and return at once while it is False, so a write
' made with the flag cleared skips both checking and write-back. A click on indoor column 7 opens
' a model selection dialog, and Ctrl+V on the outdoor sheet looks the pasted model up in the
' equipment catalogue.
Imports System.ComponentModel
Imports GrapeCity.Win.ElTabelleSheet
Imports PSC.Framework
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.UI.Forms.ElTabelle
Imports PSC.Framework.Util
Imports Midarel.Entity
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.UI.Forms.Dialog
Imports Midarel.SFC.Utility

''' <summary> システム構成情報ウィンドウ </summary>
Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region " Field & Constant "

#End Region

#Region " Edit "

    ''' <summary> 室外機シートでキーが押された ※機種の形式が登録されていた場合、機種名と容量の登録をする </summary>
    Private Sub shtOutdoor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shtOutdoor.KeyDown
        Try
            ' Returns when there is no active row, so the Tag lookup below never receives a
            ' negative index.
            Dim row As Integer = Me.shtOutdoor.ActivePosition.Row
            If row < 0 Then Return
            Select Case e.KeyCode
                Case Keys.V
                    ' Only Ctrl+V is intercepted; a plain V keystroke falls through to normal
                    ' typing.
                    If e.Control = False Then Return
                    ' 機種の形式の列以外貼り付けできない
                    If Me.shtOutdoor.ActivePosition.Column <> 3 Then Return
                    If Me.shtOutdoor.ActiveCell.Enabled = False Then Return
                    ' Marking the key handled stops the sheet's own paste before the lookup runs,
                    ' so when the clipboard text is not a known connectable model, nothing is
                    ' pasted at all.
                    e.Handled = True
                    ' DirectCast assumes the active outdoor row carries an OutdoorSetting; any
                    ' failure is reported through ShowException at the end of the handler.
                    Dim outdoor = DirectCast(shtOutdoor.Rows(Me.shtOutdoor.ActivePosition.Row).Tag, OutdoorSetting)
                    ' キャッシュ Key:機種の形式、Value:室外機の容量情報
                    Dim setting As New OutdoorSetting With {.CombinatedModel = Clipboard.GetText()}
                    ' This Static local keeps its dictionary between key presses for the life of
                    ' this window instance, so a model text found once is not searched again. Only
                    ' connectable models are added, so a rejected or unknown text is scanned again
                    ' on every paste.
                    Static cache As New Dictionary(Of String, OutdoorSetting)
                    Dim isFind = False
                    If cache.ContainsKey(setting.CombinatedModel) Then
                        setting = cache.Item(setting.CombinatedModel)
                        isFind = True
                    Else
                        ' Searches every capacity of every outdoor model for a name equal to the
                        ' clipboard text, using an ordinal comparison: "abc" does not match "ABC",
                        ' and stray spaces prevent a match.
                        For Each dicOutdoor As OutdoorModel In Parameter.EquipmentEntity.Outdoor
                            For Each capacity As OutdoorCapacity In dicOutdoor.Capacity
                                If capacity.Name.Equals(setting.CombinatedModel, StringComparison.Ordinal) Then
                                    ' 接続可能な機種か調べる
                                    If SystemDefault.ConnectableOutdoorUnit.Contains(capacity.UnitType) = False Then  ' 接続不可能な機種
                                        Return
                                    End If
                                    ' 接続可能機種
                                    setting.ModelName = capacity.Name
                                    setting.CapacityNo = capacity.No
                                    setting.UnitType = capacity.UnitType
                                    cache.Add(setting.CombinatedModel, setting)
                                    isFind = True
                                    ' Exit For leaves only the inner capacity loop; the isFind
                                    ' check below is what stops the outer model loop.
                                    Exit For
                                End If
                            Next
                            If isFind Then Exit For
                        Next
                    End If
                    ' 機種名と容量を入れて、セットする処理
                    If isFind Then
                        outdoor.UnitType = setting.UnitType    ' これ無いと後でUnitTypeが入らない可能性がある
                        outdoor.CapacityNo = setting.CapacityNo
                        ' The cell receives the pasted text rather than setting.ModelName; the two
                        ' are equal because a match required the capacity Name to equal that text.
                        Me.shtOutdoor.SetValue(Me.shtOutdoor.ActivePosition, setting.CombinatedModel)
                    End If
            End Select
        Catch ex As Exception
            ' Any exception in the handler is shown to the user instead of escaping the event.
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary> 室内機シートのブロックが選択された </summary>
    Private Sub shtIndoor_BlockSelected(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.BlockSelectedEventArgs) Handles shtIndoor.BlockSelected
        Try
            ' Re-evaluates which indoor menu commands are enabled whenever the selected block
            ' changes; a cell click makes the same call.
            Me.ChangeIndoorMenuEnabled()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary> 室内機シートのセルがクリックされた </summary>
    Private Sub shtIndoor_CellClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles shtIndoor.CellClick
        Try
            Me.ChangeIndoorMenuEnabled()
            ' Only the model name column (7) reacts to a click; other columns just refresh the
            ' menu state.
            Select Case e.Column
                Case 7  ' 機種名
                    ' 室内機小ダイアログを開く
                    Using dialog As New IndoorModelSelectDialog
                        ' The dialog is seeded with the row's current UnitType, ModelType and
                        ' CapacityNo and with the system-wide settings, so it opens on the
                        ' existing selection.
                        Dim indoor = DirectCast(Me.shtIndoor.Rows(e.Row).Tag, IndoorSetting)
                        dialog.Parameter = Me.Parameter
                        dialog.SystemType = Me.Settings.SystemType
                        dialog.SystemModelNo = Me.Settings.SystemModelNo
                        dialog.SimpleSettingMode = Me.Settings.SystemSetting.SimpleSettingMode     ' SimpleSettingMOdeを入れてあげる
                        dialog.UnitType = indoor.UnitType
                        dialog.ModelType = indoor.ModelType
                        dialog.CapacityNo = indoor.CapacityNo
                        dialog.DioDictionary = SettingUtility.MakeDioInformation(Me.Settings)   'DIO設定に無い機種を排除するために渡す
                        ' Cancelling the dialog leaves the row untouched.
                        If dialog.ShowDialog(Me) <> DialogResult.OK Then
                            Return
                        End If
                        ' Both flags are computed before the dialog's values are copied into the
                        ' setting, so they describe the unit as it was; the checks below compare
                        ' that with its state after the change.
                        Dim isGeneralPurposeScreen = indoor.IsCustom = False AndAlso indoor.IsGeneric = False
                        Dim isGeneralPurposeScreen16 = indoor.ModelType = ModelTypes.PlPrM
                        indoor.UnitType = dialog.UnitType
                        indoor.ModelType = dialog.ModelType
                        indoor.CapacityNo = dialog.CapacityNo
                        'コントロールインターフェースの表示を変更
                        '(室内機の種類が汎用か専用の時(or)既存製品の時)

                        If isGeneralPurposeScreen Then
                            ' Example: a unit that was neither custom nor generic and is now
                            ' custom or generic gets column 23 reset to 0; any other transition
                            ' leaves that column alone.
                            If indoor.IsCustom OrElse indoor.IsGeneric Then                     '「機種」→「CI」or「汎用」
                                '室外機No.を初期化
                                Me.shtIndoor.SetValue(23, e.Row, 0)
                            End If

                        End If

                        ' Likewise, a unit that was PlPrM and now has another model type gets
                        ' column 4 reset to 0.
                        If isGeneralPurposeScreen16 Then
                            If indoor.ModelType <> ModelTypes.PlPrM Then
                                '機種No.を初期化
                                Me.shtIndoor.SetValue(4, e.Row, 0)
                            End If
                        End If
                        'COOL_HEAT制御の設定
                        If Me.Settings.SystemType = SystemTypes.CoolHeatControl Then
                            ' For cool/heat control systems, the control-link mode is rebuilt for
                            ' the new model from the temperature unit and server type, and
                            ' ChangeControlMode then reapplies it.
                            indoor.ControlLink.Mode = SettingUtility.InitializeControlModeEntity(indoor, Me.Settings.SystemSetting.TemperatureUnit, Me.Settings.ServerType)
                            SettingUtility.ChangeControlMode(Me.Settings, indoor)
                        End If
                        ' The capacity is looked up by the new model type and capacity number; if
                        ' none is found, the cell text stays as it was, even though the setting
                        ' already holds the new values.
                        Dim capacity = Me.Parameter.EquipmentEntity.GetIndoorCapacity(indoor.ModelType, indoor.CapacityNo)
                        If capacity Is Nothing = False Then
                            Me.shtIndoor.ActiveCell.Value = capacity.Name
                        End If
                    End Using
            End Select
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>入力値をバイト数で制限</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shtIndoor_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles shtIndoor.CellNotify

        ' Only TextChanged notifications are handled, so these limits act on the text while it is
        ' being typed.
        Select Case e.Name
            Case CellNotifyEvents.TextChanged   '制限をかけたいイベント
                ' Rows without an IndoorSetting Tag are ignored.
                If TypeOf Me.shtIndoor.Rows(e.Position.Row).Tag Is IndoorSetting = False Then Return

                Select Case e.Position.Column
                    Case 1 '接続NO 制限: 数値のみ

                        ' Keeps the interface number column numeric while typing: text that parses
                        ' as an integer is written back as that number (e.g. "12" becomes 12), and
                        ' anything else, such as "12a", is replaced by 0.
                        Dim tmpValue As String = Me.shtIndoor.ActiveCell.Text
                        Dim num As Integer = 0

                        If Integer.TryParse(tmpValue, num) Then
                            Me.shtIndoor.SetValue(e.Position, Integer.Parse(tmpValue))

                        Else
                            Me.shtIndoor.SetValue(e.Position, 0)

                        End If

                    Case 8 '名称　制限:バイト数

                        '入力後のバイト数を取得
                        Dim oldByteCount As Integer = System.Text.Encoding.UTF8.GetByteCount(Me.shtIndoor.ActiveCell.Text)

                        ' CType assumes the name column's editor is a TextEditor.
                        Dim ActiveCellEditor = CType(Me.shtIndoor.ActiveCell.Editor, GrapeCity.Win.ElTabelleSheet.Editors.TextEditor)

                        'バイト数がMaxLengthを超えていれば戻す
                        If ActiveCellEditor.MaxLength > 0 AndAlso ActiveCellEditor.MaxLength < oldByteCount Then

                            ' On overflow the text reverts to the last accepted value held in
                            ' _oldActiveCellValue. The caret moves one position left of where it
                            ' was, undoing the advance from the rejected keystroke; at position 0
                            ' it stays put.
                            Dim nowselectionStartPos = ActiveCellEditor.SelectionStart
                            Me.shtIndoor.ActiveCell.Text = _oldActiveCellValue
                            If nowselectionStartPos > 0 Then
                                ActiveCellEditor.SelectionStart = nowselectionStartPos - 1
                            End If

                        Else '入力可能なら、値を保持する
                            ' Each accepted text becomes the revert point for the next keystroke;
                            ' ValueChanged clears it once a value is committed, so a new edit
                            ' starts with no earlier text to revert to.
                            _oldActiveCellValue = Me.shtIndoor.ActiveCell.Text

                        End If
                End Select
        End Select
    End Sub


    ''' <summary> 室内機シートのマウスカーソルが移動された </summary>
    Private Sub shtIndoor_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles shtIndoor.MouseMove
        Try
            Dim range As Range
            ' HitTest reports which sheet area lies under the mouse and fills range with the cell
            ' there; outside the cells area the cursor is not changed.
            Select Case Me.shtIndoor.HitTest(New Point(e.X, e.Y), range)
                Case SheetArea.CellsArea
                    ' The hand cursor marks the model name column, where a click opens the
                    ' selection dialog; every other cell restores the default cursor.
                    If range.LeftColumn = 7 Then  ' 機種名
                        Me.shtIndoor.CrossCursor = Cursors.Hand
                    Else
                        Me.shtIndoor.CrossCursor = Nothing
                    End If
            End Select
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary> 室内機シートの値が変更されようとしている </summary>
    Private Sub shtIndoor_ValueChanging(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangingEventArgs)

        Try
            ' Writes made while Reentrant is False, such as the column 24 reset below, skip every
            ' check here.
            If Me.shtIndoor.Reentrant = False Then Return
            If TypeOf Me.shtIndoor.Rows(e.Position.Row).Tag Is IndoorSetting = False Then Return
            Dim indoor = DirectCast(Me.shtIndoor.Rows(e.Position.Row).Tag, IndoorSetting)
            Select Case e.Position.Column
                Case 7    ' 機種名
                    ' Example: in a simple system, a standard unit with line address 30 is lowered
                    ' to 28, and the line address column's upper limit becomes 28; custom, generic
                    ' and PlPr units allow up to 31.
                    If Me.Settings.SystemType = SystemTypes.Simple Then
                        '簡易設定の場合は、最大値を設定できるようにする
                        Dim maxValue As Decimal = 0
                        If indoor.IsCustom OrElse indoor.IsGeneric OrElse indoor.UnitType = UnitTypes.PlPr Then
                            maxValue = 31
                        Else
                            maxValue = 28
                        End If

                        If indoor.LineAddress > maxValue Then
                            Me.shtIndoor.SetValue(3, e.Position.Row, maxValue)
                        End If
                        'ラインアドレスの最大値を変更する
                        Dim sheets = New IndoorSheets(Me.shtIndoor, Me.Settings, Nothing)
                        sheets.SetMaxValue(3, e.Position.Row, maxValue)
                    End If
                    ' Besides disabling column 6, this resets any parent already chosen to 0, so a
                    ' custom or generic unit does not keep an earlier link.
                    If indoor.IsCustom OrElse indoor.IsGeneric Then     '汎用・CIの場合、LossNayを設定できないようにする。
                        CType(Me.shtIndoor, Sheet)(6, e.Position.Row).Enabled = False
                        Me.shtIndoor.SetValue(6, e.Position.Row, 0)
                    Else
                        'LossNayを設定できるようにする。
                        CType(Me.shtIndoor, Sheet)(6, e.Position.Row).Enabled = True
                    End If
                Case 6   ' LOSSNAY PARENT
                    ' While _isRun is set, the parent value is accepted without any of the checks
                    ' below.
                    If Me._isRun Then Return
                    Dim LoessnayID As Integer = CInt(e.Value)
                    ' A value of 0 clears the parent. For a cool/heat control system whose server
                    ' type is none of the five listed, the handler returns before the local serial
                    ' number reset; every other system goes on to that reset.
                    If LoessnayID = 0 Then      ' Noneに移ってもらう
                        ' クールヒート制御以外、または特定のサーバー種別であればNONEに設定可能とする
                        If Me.Settings.SystemType = SystemTypes.CoolHeatControl AndAlso
                           Me.Settings.ServerType <> ServerTypes.ColdHeat1000 AndAlso
                           Me.Settings.ServerType <> ServerTypes.ColdHeatG AndAlso
                           Me.Settings.ServerType <> ServerTypes.MType1000 AndAlso
                           Me.Settings.ServerType <> ServerTypes.MTypeG AndAlso
                           Me.Settings.ServerType <> ServerTypes.CM Then
                            Return
                        End If
                        ' NONE
                        If e.OldValue Is Nothing = False Then       ' NONEから上書きしたばあいはOKとする
                            ' Example: changing the parent from 3 to 0 resets the setting's
                            ' LocalSerialNo and column 24 to 0; changing from an empty cell or
                            ' from 0 leaves them untouched.
                            If Convert.ToInt32(e.OldValue) > 0 Then
                                indoor.LocalSerialNo = 0        ' ローカルNo.は0
                                Try
                                    ' Clearing Reentrant makes this handler and ValueChanged
                                    ' return at once for the column 24 write, which is why
                                    ' LocalSerialNo is assigned directly on the setting above.
                                    ' Finally restores the flag even if SetValue throws.
                                    Me.shtIndoor.Reentrant = False
                                    Me.shtIndoor.SetValue(24, e.Position.Row, 0)
                                Finally
                                    Me.shtIndoor.Reentrant = True
                                End Try
                            End If
                        End If
                        Return
                    End If

                    ' A unit cannot name itself as its LOSSNAY parent; message 252 is shown and
                    ' the edit is cancelled.
                    If indoor.ModelID = LoessnayID Then
                        MessageBox.Show(Me, MyBase.MessageManager.GetMessage(252, indoor.ModelID), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Return
                    End If

                    Dim isMatchParentLossnayFlag = False   ' 該当ロスナイが見つかればTrue
                    Dim isLossnayFind = False           ' ロスナイがいたかどうか
                    ' One pass over the zone's indoor units answers two questions: does some child
                    ' already point at this unit as its parent (isLossnayFind), and does a parent
                    ' unit exist on the same server with the requested ID that is neither custom
                    ' nor generic (isMatchParentLossnayFlag).
                    For Each elm In Me.Settings.ZoneSetting.GetIndoorList
                        If elm.IsParent = False Then
                            If elm.ParentID = indoor.ModelID Then
                                isLossnayFind = True
                            End If
                        Else
                            If indoor.Server = elm.Server AndAlso
                                elm.ModelID = LoessnayID AndAlso
                                elm.IsCustom = False AndAlso
                                elm.IsGeneric = False Then

                                isMatchParentLossnayFlag = True
                            End If

                            ' The loop stops early only once both facts are known and the current
                            ' element is a parent; otherwise it runs to the end.
                            If isLossnayFind Then
                                If isMatchParentLossnayFlag Then
                                    Exit For
                                End If
                            End If
                        End If
                    Next

                    ' Without a qualifying parent, the edit is cancelled and message 251 names the
                    ' requested ID.
                    If isMatchParentLossnayFlag = False Then       ' 該当ロスナイが見つからない
                        MessageBox.Show(Me, MyBase.MessageManager.GetMessage(251, LoessnayID), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Return
                    End If
                    ' 該当ロスナイが存在し、どれかに親子関係が存在した場合
                    If isLossnayFind AndAlso MyBase.MessageManager.Show(210, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                        e.Cancel = True
                        Return
                    End If

                Case 8    ' 名称
                    ' An empty name is allowed; only a name made entirely of whitespace, e.g. "
                    ' ", is rejected with message 238, which names the column header.
                    If e.Value Is Nothing Then
                        Return
                    End If
                    If String.IsNullOrEmpty(e.Value.ToString) Then
                        Return
                    End If
                    If String.IsNullOrEmpty(e.Value.ToString.Trim()) Then
                        Me.ShowMessage(238, MessageBoxIcon.Exclamation, Me.shtIndoor.ColumnHeaders(e.Position.Column).Caption)
                        e.Cancel = True
                    End If
            End Select
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary> 室内機シートの値が変更された </summary>
    Private Sub shtIndoor_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)

        Try
            ' This is the same Reentrant guard as in ValueChanging: writes made with the flag
            ' cleared are not copied into the setting and do not mark the window edited.
            If Me.shtIndoor.Reentrant = False Then Return
            If TypeOf Me.shtIndoor.Rows(e.Position.Row).Tag Is IndoorSetting = False Then Return
            ' IsEdited is set before the column dispatch, so any committed value on an indoor row
            ' flags the window as edited, even in a column with no case below.
            Me.IsEdited = True
            Dim setting = DirectCast(Me.shtIndoor.Rows(e.Position.Row).Tag, IndoorSetting)
            Select Case e.Position.Column
                Case 0
                    ' The parent is cleared because ValueChanging only accepts a parent on the
                    ' same server. The handler then refreshes the interface and outdoor cells and
                    ' renumbers model IDs across all indoor units.
                    setting.Server = CInt(Me.shtIndoor.GetValue(e.Position))
                    If String.IsNullOrEmpty(Me.shtIndoor.GetText(6, e.Position.Row)) = False Then
                        Me.shtIndoor.SetValue(6, e.Position.Row, 0)     ' サーバー番号が変更されたら連系元をクリアする
                    End If
                    ' This requires a selected zone node whose Tag is a ZoneComposite; otherwise
                    ' the cast fails and the error is shown through ShowException.
                    Dim zone = DirectCast(Me.ZoneTreeView.SelectedNode.Tag, ZoneComposite)
                    Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, zone)
                    sheets.ChangeInterfaceItem(e.Position.Row)
                    sheets.ChangeOutdoorItem(e.Position.Row)         ' シートが再描画される
                    sheets.NumberingModelID()    ' 室内機すべて(1000面共通)モデルID再採番

                    If Me.Settings.SystemType = SystemTypes.Simple Then
                        sheets.NumberingSerialNo()  ' シリアルNo.の採番
                    End If

                    ' For custom or generic units, the outdoor model IDs are renumbered as well.
                    If setting.IsCustom OrElse setting.IsGeneric Then
                        Dim outdoorSheets As New OutdoorSheets(Me.shtOutdoor, Me.Settings)
                        outdoorSheets.NumberingModelID()                         ' 室外機モデルID再採
                    End If
                Case 1
                    Dim inno As Integer = CInt(Me.shtIndoor.GetValue(e.Position))
                    ' When the value reads as 0, the cell text is parsed again, and any
                    ' non-integer text stores 0.
                    If inno = 0 Then

                        '数値以外の文字列の場合、初期値に0をセットする
                        Dim tmpValue As String = Me.shtIndoor.GetText(e.Position)
                        Dim num As Integer = 0

                        If Integer.TryParse(tmpValue, num) Then
                            setting.InterfaceNo = Integer.Parse(tmpValue)
                        Else
                            setting.InterfaceNo = 0
                        End If
                    Else
                        setting.InterfaceNo = inno
                    End If

                    Dim zone = DirectCast(Me.ZoneTreeView.SelectedNode.Tag, ZoneComposite)
                    Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, zone)
                    sheets.ChangeOutdoorItem(e.Position.Row)         ' シートが再描画される
                    ' While _isRun is set, the control-mode update is skipped; the line address
                    ' case below follows the same rule.
                    If Me._isRun = False Then
                        ' 追加中でない場合
                        ' OPC連絡先設定の変更
                        SettingUtility.ChangeControlMode(Me.Settings, setting)
                    End If

                Case 2
                    setting.CentralAddress = CInt(Me.shtIndoor.GetValue(e.Position))
                    Me.SetLinkChildrenValue(setting)
                Case 3
                    setting.LineAddress = CInt(Me.shtIndoor.GetValue(e.Position))
                    Dim zone = DirectCast(Me.ZoneTreeView.SelectedNode.Tag, ZoneComposite)
                    Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, zone)
                    sheets.ChangeOutdoorItem(e.Position.Row)         ' シートが再描画される

                    If Me._isRun = False Then
                        ' 追加中でない場合
                        ' OPC連絡先設定の変更
                        SettingUtility.ChangeControlMode(Me.Settings, setting)
                    End If
                Case 4
                    setting.ModelNo = CInt(Me.shtIndoor.GetValue(e.Position))
                Case 5
                    setting.ModelID = CInt(Me.shtIndoor.GetValue(e.Position))
                    ' The row header caption mirrors the model ID, and the tree is refreshed to
                    ' show the change.
                    Me.shtIndoor.RowHeaders(0, e.Position.Row).Caption = setting.ModelID.ToString()
                    Me.UpdateTreeDisplay()
                Case 6
                    ' The previous ParentID is kept so that ChangeIdToParent receives both the old
                    ' and the new parent.
                    Dim pid = setting.ParentID
                    setting.ParentID = CInt(Me.shtIndoor.GetValue(e.Position))
                    Dim zone = DirectCast(Me.ZoneTreeView.SelectedNode.Tag, ZoneComposite)
                    Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, zone)
                    sheets.ChangeIdToParent(setting, pid)
                    sheets.ChangeChildExistParent(setting)
                    sheets.ChangeChildrenValue(setting)
                    sheets.ChangeCellEnabled(e.Position.Row)
                    Me.UpdateTreeDisplay()
                Case 7 ' 機種名
                    setting.ModelName = CStr(Me.shtIndoor.GetValue(e.Position))
                    Dim zone = DirectCast(Me.ZoneTreeView.SelectedNode.Tag, ZoneComposite)
                    Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, zone)
                    sheets.NumberingModelID()    ' 室内機すべて(1000面共通)モデルID再採番

                    '汎用インターフェースのセルの有効・無効を切り替える
                    Me.shtIndoor.CellPosition = New Position(21, e.Position.Row)
                    ' Columns 21 and 22 are editable only for the Mr and PlPrM model types.
                    If setting.ModelType = ModelTypes.Mr Or setting.ModelType = ModelTypes.PlPrM Then
                        Me.shtIndoor.CellEnabled = True
                    Else
                        Me.shtIndoor.CellEnabled = False
                    End If

                    Me.shtIndoor.CellPosition = New Position(22, e.Position.Row)
                    If setting.ModelType = ModelTypes.Mr Or setting.ModelType = ModelTypes.PlPrM Then
                        Me.shtIndoor.CellEnabled = True
                    Else
                        Me.shtIndoor.CellEnabled = False
                    End If

                    ' For other model types, both cells are emptied and their display format is
                    ' switched. For Mr and PlPrM, a stored value of 0 is written back into the
                    ' cell as 0.
                    If setting.ModelType <> ModelTypes.Mr AndAlso
                       setting.ModelType <> ModelTypes.PlPrM Then
                        'DI/DO試験運転表示形式が関係ない場所になるため、空白に設定する。(Disabledを送る)
                        Me.shtIndoor.SetValue(21, e.Position.Row, Nothing)
                        Me.shtIndoor.SetValue(22, e.Position.Row, Nothing)
                        sheets.ChangeGeneralPurposeDisplayFormat(21, e.Position.Row, True)
                        sheets.ChangeGeneralPurposeDisplayFormat(22, e.Position.Row, True)
                    Else

                        sheets.ChangeGeneralPurposeDisplayFormat(21, e.Position.Row, False)
                        sheets.ChangeGeneralPurposeDisplayFormat(22, e.Position.Row, False)

                        If setting.GeneralPurposeInterfaceIndoor = 0.0 Then
                            '値が0なら、0をセットする。
                            Me.shtIndoor.SetValue(21, e.Position.Row, 0)
                        End If

                        If setting.GeneralPurposeInterfaceOutdoor = 0.0 Then
                            Me.shtIndoor.SetValue(22, e.Position.Row, 0)
                        End If

                    End If

                    '室外機採番処理
                    Dim outdoorSheets As New OutdoorSheets(Me.shtOutdoor, Me.Settings)
                    outdoorSheets.NumberingModelID()                         ' 室外機モデルID再採

                    sheets.ChangeInputRange(e.Position.Row)
                    sheets.ChangeDioIndoorSetting(e.Position.Row)

                Case 8    ' 名称
                    setting.UnitName = CStr(Me.shtIndoor.GetValue(e.Position))
                    Me.UpdateTreeDisplay()

                Case 10
                    setting.TenantNo = CInt(Me.shtIndoor.GetValue(e.Position))
                    Me.SetLinkChildrenValue(setting)
                    Me.UpdateTreeDisplay()
                Case 11
                    setting.AreaNo = CInt(Me.shtIndoor.GetValue(e.Position))
                    Me.SetLinkChildrenValue(setting)
                    Me.UpdateTreeDisplay()
                Case 9
                    setting.FloorNo = CInt(Me.shtIndoor.GetValue(e.Position))
                    Me.SetLinkChildrenValue(setting)
                    Me.UpdateTreeDisplay()
                Case 12
                    setting.DoorLockChannel = CInt(Me.shtIndoor.GetValue(e.Position))
                    Me.SetLinkChildrenValue(setting)
                Case 13
                    setting.FireAlarmChannel = CInt(Me.shtIndoor.GetValue(e.Position))
                    Me.SetLinkChildrenValue(setting)
                Case 14, 15, 16, 17, 18
                    ' Columns 14 to 18 share one path: the column index is cast to
                    ' IndoorSettingColumns, and that member's name is used as the property to set
                    ' on the setting. Those enum names must therefore match IndoorSetting
                    ' properties.
                    ReflectionUtils.SetPropertyValue(CType(e.Position.Column, IndoorSettingColumns).ToString, setting, CInt(Me.shtIndoor.GetValue(e.Position)))
                Case 19
                    setting.PowerMeterChannel = CInt(Me.shtIndoor.GetValue(e.Position))
                    ' The IO number derived from the power meter channel is shown in column 25.
                    Dim ioNo = Me.GetPowerMeterIoNo(setting.PowerMeterChannel)

                    Me.shtIndoor.SetValue(25, e.Position.Row, ioNo)
                    Me.SetLinkChildrenValue(setting)
                Case 20
                    Dim writeable = CInt(Me.shtIndoor.GetValue(e.Position))
                    ' The integer cell value is cast directly to the Permissions enum.
                    setting.FileWrite = CType(writeable, Permissions)
                Case 21
                    setting.GeneralPurposeInterfaceIndoor = Convert.ToDouble(Me.shtIndoor.GetValue(e.Position))
                Case 22
                    setting.GeneralPurposeInterfaceOutdoor = Convert.ToDouble(Me.shtIndoor.GetValue(e.Position))

                Case 23

                    '室内機情報.室外機Noを変更するため、設定する。
                    setting.OutdoorUnitNo = CInt(Me.shtIndoor.GetValue(e.Position))


                Case 24
                    setting.LocalSerialNo = CInt(Me.shtIndoor.GetValue(e.Position))
                    Me.SetLinkChildrenValue(setting)

            End Select
            ' Clears the revert point used by CellNotify, so the next edit's byte limit check
            ' starts fresh.
            Me._oldActiveCellValue = String.Empty '入力完了したら初期化する
            Me._isChangeControlIndoor = True    ' 室内機情報が変更された（シミュレーション時、装置の再初期化をするか判断用）
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#End Region

End Class

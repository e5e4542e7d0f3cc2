' Handles user input for the indoor-unit grid, the zone tree, the custom-indoor grid and the
' zone-name grid of the system configuration window. Each indoor grid row carries its
' IndoorSetting in the row Tag, and each tree node carries its ZoneComposite or ZoneComponent in
' the node Tag. Edits write straight into those Tag objects and then set IsEdited to mark the
' window as changed. KeyDown and KeyUp keep _ctrlPress current, and FillingData reads it to decide
' whether a drag fill copies combo values. Selecting a zone node fills the indoor grid through
' ShowIndoorSetting, and dragging grid rows onto another zone node moves their IndoorSetting
' objects between zones.
Option Strict On
Option Explicit On
Option Infer Off

Imports Midarel.Common.Util
Imports Midarel.Entity
Imports Midarel.SFC.Utility
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.UI.Forms.Control
Imports PSC.Framework.UI.Forms.Control
Imports GrapeCity.Win.ElTabelleSheet

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region " Window Constant "
#End Region

#Region "Private Field "
#End Region

#Region " Controls "

#End Region

#Region " Indoor Sheet Event "
    ''' <summary>
    ''' Tracks the Ctrl key and handles Delete/Backspace on column 2 and Ctrl+V on column 7 of the
    ''' indoor grid.
    ''' </summary>
    Private Sub shtIndoor_KeyDown(sender As Object, e As KeyEventArgs) Handles shtIndoor.KeyDown
        Try
            ' Pressing Ctrl only records the flag, which FillingData reads and KeyUp clears, so a
            ' lone Ctrl press does nothing else here.
            If e.KeyCode = Keys.ControlKey Then
                _ctrlPress = True
                Exit Sub
            End If

            ' A negative row means no cell is active, so there is nothing to clear or paste into.
            If shtIndoor.ActivePosition.Row < 0 Then
                Exit Sub
            End If

            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    '削除の場合

                    If shtIndoor.ActivePosition.Column <> 2 Then
                        Exit Sub
                    End If

                    '編集モードなら事前に値保持側へ'null'を設定する必要がある
                    If shtIndoor.EditState Then
                        shtIndoor.ActiveCell.Value = Nothing
                    End If
                    '値をクリアする
                    shtIndoor.SetValue(2, shtIndoor.ActivePosition.Row, Nothing)


                    ' Marks the key as consumed, so the grid does not run its own delete handling
                    ' after the clear.
                    e.Handled = True
                Case Keys.V
                    'ペーストの場合
                    If Not e.Control Then
                        Exit Sub
                    End If
                    ' Paste is handled only in column 7, the model-name column.
                    If shtIndoor.ActivePosition.Column <> 7 Then
                        Exit Sub
                    End If

                    ' Set before the lookup, so the grid's own paste is blocked even when the
                    ' clipboard text matches no model, and the cell then keeps its old value.
                    e.Handled = True

                    ' indoor is the live setting bound to the row, while setting is a scratch
                    ' object that holds the looked-up types until they pass every check.
                    Dim indoor As IndoorSetting = CType(shtIndoor.Rows(shtIndoor.ActivePosition.Row).Tag, IndoorSetting)
                    Dim setting As New IndoorSetting
                    setting.ModelName = Clipboard.GetText

                    ' A Static local lives for the whole instance and is keyed by the exact
                    ' clipboard text. Only names that resolved to a connectable unit type are
                    ' cached, so names that fail the unit-type check are searched again on each
                    ' paste.
                    Static names As New Dictionary(Of String, IndoorSetting)
                    Dim matched As Boolean = False

                    If names.ContainsKey(setting.ModelName) Then
                        setting = names(setting.ModelName)
                        matched = True
                    Else
                        For Each model As IndoorModel In Parameter.EquipmentEntity.Indoor
                            For Each capacity As IndoorCapacity In model.Capacity
                                ' The name comparison is ordinal and case-sensitive. The first
                                ' capacity with a matching name ends the whole search, even if no
                                ' unit type was assigned for it.
                                If capacity.Name.Equals(setting.ModelName, StringComparison.Ordinal) Then
                                    For Each utType As UnitTypes In [Enum].GetValues(GetType(UnitTypes))
                                        ' A flag test picks the first connectable enum value whose
                                        ' bits are all set in capacity.UnitType. For example,
                                        ' capacity bits 0110 and utType 0100 give 0110 And 0100 =
                                        ' 0100, which equals utType, so it matches.
                                        If SystemDefault.ConnectableIndoorUnit.Contains(utType) AndAlso (capacity.UnitType And utType) = utType Then
                                            ' A model that is not connectable leaves ModelType
                                            ' Undefined. matched is still set to True, but the
                                            ' check before the write-back then rejects the paste.
                                            If Not SystemDefault.ConnectableIndoorModel.Contains(CType(model.No, ModelTypes)) Then
                                                Exit For
                                            End If
                                            setting.ModelType = CType(model.No, ModelTypes)
                                            setting.CapacityNo = capacity.No
                                            setting.UnitType = utType
                                            names.Add(setting.ModelName, setting)
                                            Exit For
                                        End If
                                    Next
                                    matched = True
                                    Exit For
                                End If
                            Next
                            If matched Then
                                Exit For
                            End If
                        Next
                    End If

                    ' A Dio model of this unit type is valid only if its name matches an
                    ' indoor-unit channel on a digital IO relay. Its CapacityNo then becomes that
                    ' channel's interface unique number.
                    If setting.UnitType = CType(IndoorMaxUnitToServer, UnitTypes) AndAlso setting.ModelType = ModelTypes.Dio Then

                        Dim matchedDio As Boolean = False

                        For relayIndex As Integer = 0 To Settings.ControllerSetting.DigitalIOCount - 1 Step 1
                            Dim relay As RelayInterface = Settings.ControllerSetting.DigitalIOInterface(relayIndex)
                            Dim chs() As Channel = relay.GetChannelList(IOFunctions.IndoorUnit)
                            For Each ch As Channel In chs
                                If ch.Name = setting.ModelName Then
                                    ' The index is taken within the relay's full Channels array,
                                    ' not within the filtered chs list, so it matches the
                                    ' channel's real position on the relay.
                                    Dim idx As Integer = Array.IndexOf(relay.Channels, ch)
                                    setting.CapacityNo = Settings.GetInterfaceUniqueNo(0, relayIndex, idx, IFFunctions.Dio)
                                    matchedDio = True
                                    Exit For
                                End If
                            Next
                            If matchedDio Then
                                Exit For
                            End If
                        Next

                        ' The paste is refused if the channel is not found, or if any indoor unit
                        ' in the zone settings already holds a Dio entry with the same CapacityNo.
                        ' This keeps one Dio channel from being given to two units.
                        If matchedDio Then
                            For Each indr As IndoorSetting In Settings.ZoneSetting.GetIndoorList
                                If indr.ModelType = ModelTypes.Dio AndAlso indr.CapacityNo = setting.CapacityNo Then
                                    matched = False
                                    Exit For
                                End If
                            Next
                        Else
                            matched = False
                        End If
                    End If

                    ' The row is changed only when lookup and checks passed and both the unit type
                    ' and the model type are defined.
                    If matched AndAlso setting.UnitType <> UnitTypes.Undefined AndAlso setting.ModelType <> ModelTypes.Undefined Then
                        ' Both flags read the old state, so they must be taken before the three
                        ' assignments below change what IsCustom, IsGeneric and ModelType return.
                        Dim catchey As Boolean = Not (indoor.IsCustom OrElse indoor.IsGeneric)
                        Dim f As Boolean = indoor.ModelType = ModelTypes.Dio
                        indoor.UnitType = setting.UnitType
                        indoor.ModelType = setting.ModelType
                        indoor.CapacityNo = setting.CapacityNo
                        ' Column 23 is reset to 0 when a standard model becomes custom or generic.
                        If catchey Then
                            If indoor.IsCustom OrElse indoor.IsGeneric Then
                                shtIndoor.SetValue(23, shtIndoor.ActivePosition.Row, 0)
                            End If
                        End If
                        ' Column 4 is reset to 0 when a row changes from Dio to any other model
                        ' type.
                        If f AndAlso indoor.ModelType <> ModelTypes.Dio Then
                            shtIndoor.SetValue(4, shtIndoor.ActivePosition.Row, 0)
                        End If

                        '2015/09/25 追加　システムモードは冷暖混合で制御モードの初期化が必要
                        If Settings.SystemType = SystemTypes.ACP_Heat Then
                            ' The control mode is built from the row's new types, so this must run
                            ' after UnitType, ModelType and CapacityNo are assigned.
                            indoor.ControlLink.Mode = SettingUtility.InitializeControlModeEntity(indoor, Settings.SystemSetting.TemperatureUnit, Settings.ServerType)
                            SettingUtility.ChangeControlMode(Settings, indoor)
                        End If

                        ' The cell text is written last, after the row's Tag already holds the
                        ' matching types.
                        shtIndoor.SetValue(shtIndoor.ActivePosition, setting.ModelName)
                    End If

            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the flag set by KeyDown, so Ctrl-only fill copying stops once Ctrl is released.
    ''' </summary>
    Private Sub shtIndoor_KeyUp(sender As Object, e As KeyEventArgs) Handles shtIndoor.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            _ctrlPress = False
        End If
    End Sub

    ''' <summary>
    ''' Handles drag fills on the indoor grid: model copies in column 7, name fills in column 8, and
    ''' combo value copies in other columns while Ctrl is held.
    ''' </summary>
    Private Sub shtIndoor_FillingData(sender As Object, e As FillingDataEventArgs) Handles shtIndoor.FillingData
        Try
            If Not shtIndoor.Reentrant Then
                Exit Sub
            End If
            Select Case e.OriginalRange.LeftColumn
                Case 7
                    ' The source setting comes from the top row of the original range, and its
                    ' types are copied into every other row of the fill.
                    Dim indoor As IndoorSetting = CType(shtIndoor.Rows(e.OriginalRange.TopRow).Tag, IndoorSetting)

                    'Full Blockを行選択した場合はコピーしたユニット形式が
                    '現在の全種別の室内ユニットの台数を超える可能性があり、
                    'そのとき現在の全種別の室内ユニット分しかコピーしないという仕様なので、
                    'Full Block選択での ペーストコピーは室内ユニットに対して行わない。
                    If indoor.ModelType = ModelTypes.Dio OrElse indoor.ModelType = ModelTypes.Undefined Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' f is true when the source is a standard model. Target rows that were custom
                    ' or generic before the copy then get column 23 reset to 0.
                    Dim f As Boolean = Not (indoor.IsCustom OrElse indoor.IsGeneric)

                    ' BeginOperation and EndOperation bracket the batch with IsRunning set. The
                    ' Finally block restores both even if a row throws.
                    shtIndoor.BeginOperation()
                    Try
                        shtIndoor.IsRunning = True
                        e.ActionType = ActionType.EqualCopyCell
                        For r As Integer = e.CurrentRange.TopRow To e.CurrentRange.BottomRow Step 1
                            ' The source row is skipped. For example, filling from row 3 down to
                            ' row 6 rewrites rows 4, 5 and 6 only.
                            If e.OriginalRange.Position.Row <> r Then
                                Dim typeCode As IndoorSetting = CType(shtIndoor.Rows(r).Tag, IndoorSetting)
                                Dim targetCustom As Boolean = typeCode.IsCustom OrElse typeCode.IsGeneric
                                typeCode.UnitType = indoor.UnitType
                                typeCode.ModelType = indoor.ModelType
                                typeCode.CapacityNo = indoor.CapacityNo
                                If f Then
                                    If targetCustom Then
                                        shtIndoor.SetValue(23, r, 0)
                                    End If
                                End If
                                '2015/09/25 追加　システムモードは冷暖混合で制御モードの初期化が必要
                                If Settings.SystemType = SystemTypes.ACP_Heat Then
                                    ' As with paste, the control mode is rebuilt only after the
                                    ' target's types have been overwritten.
                                    typeCode.ControlLink.Mode = SettingUtility.InitializeControlModeEntity(typeCode, Settings.SystemSetting.TemperatureUnit, Settings.ServerType)
                                    SettingUtility.ChangeControlMode(Settings, typeCode)
                                End If
                                shtIndoor.SetValue(e.CurrentRange.LeftColumn, r, indoor.ModelName)
                            End If
                        Next
                    Finally
                        shtIndoor.IsRunning = False
                        shtIndoor.EndOperation()
                    End Try
                Case 8
                    ' Name column fills are handed to FillName with the same event arguments.
                    FillName(shtIndoor, e)
                Case Else
                    ' Without Ctrl, or for columns without a SuperiorComboEditor, the fill is not
                    ' handled here.
                    If _ctrlPress Then
                        If TypeOf shtIndoor.Columns(e.OriginalRange.LeftColumn).Editor Is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor Then
                            ' The value is read once from the source position and written
                            ' unchanged to every other row of the range.
                            Dim value As Object = shtIndoor.GetValue(e.OriginalRange.Position)
                            shtIndoor.BeginOperation()
                            Try
                                shtIndoor.IsRunning = True
                                e.ActionType = ActionType.EqualCopyCell
                                For r As Integer = e.CurrentRange.TopRow To e.CurrentRange.BottomRow Step 1
                                    If e.OriginalRange.Position.Row <> r Then
                                        shtIndoor.SetValue(e.CurrentRange.LeftColumn, r, value)
                                    End If
                                Next
                            Finally
                                shtIndoor.IsRunning = False
                                shtIndoor.EndOperation()
                            End Try
                        End If
                    End If
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the indoor grid by column 5 through a temporary IndoorSheets wrapper built on the
    ''' current Settings.
    ''' </summary>
    Private Sub shtIndoor_NoHeaderClick(sender As Object, e As ClickEventArgs)
        Try
            Dim sheet As New IndoorSheets(shtIndoor, Settings, Nothing)
            sheet.Sort(5)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts by whichever header column was clicked, using the same wrapper as the no-header case.
    ''' </summary>
    Private Sub shtIndoor_HeaderClick(sender As Object, e As ClickEventArgs)
        Try
            Dim sheet As New IndoorSheets(shtIndoor, Settings, Nothing)
            sheet.Sort(e.Column)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Stores the cell's displayed Text, not its Value, so later comparisons with it are
    ''' text-based.
    ''' </summary>
    Private Sub shtIndoor_EnterEdit(sender As Object, e As EnterEditEventArgs) Handles shtIndoor.EnterEdit
        Try
            ''編集モードに入った時の現在の値を保持する
            _oldActiveCellValue = shtIndoor.ActiveCell.Text
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " Indoor Unit Type Tree Control "

    ''' <summary>
    ''' Updates menu and toolbar state for the selected zone node and loads its indoor units into
    ''' the grid.
    ''' </summary>
    Private Sub ZoneTreeView_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles ZoneTreeView.AfterSelect
        Dim cur As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Nodes above EnableLevel can gain child zones, while only nodes at EnableLevel allow
            ' indoor-unit create, copy, multi-copy and delete.
            Dim isTree As Boolean = e.Node.Level <> (CType(Settings.LevelSetting.EnableLevel, Integer))
            OperationIndoorZoneAddToolStripMenuItem.Enabled = isTree
            tsbZoneAdd.Enabled = isTree
            ZoneAppendToolStripMenuItem.Enabled = isTree


            OperationIndoorNewToolStripMenuItem.Enabled = Not isTree
            OperationIndoorCopyToolStripMenuItem.Enabled = Not isTree
            OperationIndoorMultiCopyToolStripMenuItem.Enabled = Not isTree
            OperationIndoorDeleteToolStripMenuItem.Enabled = Not isTree

            ' Renaming and deleting are turned off for the root node.
            Dim notTop As Boolean = e.Node.Parent IsNot Nothing
            OperationIndoorZoneEditToolStripMenuItem.Enabled = notTop
            tsbZoneEdit.Enabled = notTop
            ZoneChangeToolStripMenuItem.Enabled = notTop

            OperationIndoorZoneDeleteToolStripMenuItem.Enabled = notTop
            tsbZoneDelete.Enabled = notTop
            ZoneDeleteToolStripMenuItem.Enabled = notTop

            'Indoor Unit Sheet
            If TypeOf ZoneTreeView.SelectedNode.Tag Is ZoneComposite Then
                ' _isRun stays True while the grid is refilled and the indoor menus are
                ' recomputed, and is cleared afterward.
                _isRun = True
                ShowIndoorSetting(CType(ZoneTreeView.SelectedNode.Tag, ZoneComposite))
                ChangeIndoorMenuEnabled()
                _isRun = False
            End If

        Catch ex As Exception
            ShowException(ex)
        Finally
            ' The cursor saved on entry is restored even when loading the zone throws.
            Cursor.Current = cur
        End Try
    End Sub

    ''' <summary>
    ''' Left and right clicks both select the node, so context-menu commands and AfterSelect's menu
    ''' state apply to the node under the mouse.
    ''' </summary>
    Private Sub ZoneTreeView_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles ZoneTreeView.NodeMouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Left OrElse e.Button = System.Windows.Forms.MouseButtons.Right Then
            If e.Node IsNot ZoneTreeView.SelectedNode Then
                ZoneTreeView.SelectedNode = e.Node
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left double-click toggles expansion and then starts a rename, which
    ''' ZoneChangeToolStripMenuItem_Click allows only for non-root nodes.
    ''' </summary>
    Private Sub ZoneTreeView_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles ZoneTreeView.NodeMouseDoubleClick
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Try
                If Not e.Node.IsExpanded Then
                    e.Node.Expand()
                Else
                    e.Node.Collapse()
                End If

                ZoneChangeToolStripMenuItem_Click(sender, e)

            Catch ex As Exception
                ShowException(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only DragDropRangeItem data is accepted, with a Copy effect; any other data leaves the
    ''' effect unchanged.
    ''' </summary>
    Private Sub ZoneTreeView_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ZoneTreeView.DragEnter
        If e.Data.GetDataPresent(GetType(DragDropRangeItem)) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Moves the indoor units in the dragged grid rows from the selected zone to the zone node they
    ''' are dropped on.
    ''' </summary>
    Private Sub ZoneTreeView_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ZoneTreeView.DragDrop
        Try
            If Not e.Data.GetDataPresent(GetType(PSC.Framework.UI.Forms.Control.DragDropRangeItem)) Then
                Exit Sub
            End If

            ' Drop coordinates are in screen space, so the control's screen origin is subtracted.
            ' For example, a tree origin at (100,200) and a drop at (130,260) give client point
            ' (30,60).
            Dim scrn As Point = ZoneTreeView.PointToScreen(New Point(0, 0))
            If ZoneTreeView.GetNodeAt(e.X - scrn.X, e.Y - scrn.Y) Is Nothing Then
                Exit Sub
            End If

            Dim dropNode As TreeNode = ZoneTreeView.GetNodeAt(e.X - scrn.X, e.Y - scrn.Y)
            If ZoneTreeView.SelectedNode.Equals(dropNode) Then
                'ドラッグ&ドロップ先がドラッグ元と同一ノードであれば以降の処理を行わない
                Exit Sub
            End If

            ' Units can be dropped only on nodes at EnableLevel, and both nodes must hold
            ' ZoneComposite tags.
            If dropNode.Level <> Settings.LevelSetting.EnableLevel Then
                Exit Sub
            End If

            If Not (TypeOf ZoneTreeView.SelectedNode.Tag Is ZoneComposite) Then
                Exit Sub
            End If

            If Not (TypeOf dropNode.Tag Is ZoneComposite) Then
                Exit Sub
            End If

            Dim srcZone As ZoneComposite = CType(ZoneTreeView.SelectedNode.Tag, ZoneComposite)
            Dim dstZone As ZoneComposite = CType(dropNode.Tag, ZoneComposite)

            Dim dragItem As DragDropRangeItem = CType(e.Data.GetData(GetType(DragDropRangeItem)), DragDropRangeItem)

            ' The ranges are sorted using dragItem itself as the comparer before the rows are
            ' walked.
            Array.Sort(dragItem.Range, dragItem)

            Dim ptr As Integer = 0

            For Each rng As Range In dragItem.Range
                For r As Integer = rng.TopRow To rng.BottomRow Step 1
                    ' 制御空間に存在しない可能性があるのでSrcからインスタンスを取得する
                    Dim srcIndoor As ZoneComponent = CType(shtIndoor.Rows(r).Tag, IndoorSetting)
                    ' A row is moved only if its setting is still a child of the source zone, so
                    ' stale or foreign rows are skipped.
                    If srcZone.Children.Contains(srcIndoor) Then
                        dstZone.Add(srcIndoor)
                        srcZone.Remove(srcIndoor)
                    End If
                    ''カウントアップ
                    ptr += 1
                Next r
            Next rng
            ''変更をマーク
            Me.IsEdited = True
            ' Ｄ＆Ｄ元を再表示する
            ShowIndoorSetting(srcZone)
        Catch ex As Exception
            ' After the move the source zone is redisplayed, so the moved rows disappear from the
            ' grid.
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no node is selected; otherwise appends a zone through AppendZone.
    ''' </summary>
    Private Sub ZoneAppendToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZoneAppendToolStripMenuItem.Click
        Try
            If ZoneTreeView.SelectedNode Is Nothing Then
                Exit Sub
            End If
            AppendZone()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The root node cannot be renamed. LabelEdit is switched on only here and is switched off
    ''' again in AfterLabelEdit.
    ''' </summary>
    Private Sub ZoneChangeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneChangeToolStripMenuItem.Click
        If ZoneTreeView.SelectedNode IsNot Nothing AndAlso ZoneTreeView.SelectedNode.Parent IsNot Nothing Then ''TreeNode Change
            ZoneTreeView.LabelEdit = True
            If Not ZoneTreeView.SelectedNode.IsEditing Then
                ZoneTreeView.SelectedNode.BeginEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates a renamed zone label and writes accepted names into the node's ZoneComponent.
    ''' </summary>
    Private Sub ZoneTreeView_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles ZoneTreeView.AfterLabelEdit
        ' A Nothing label means the edit ended with no change, so only label editing is switched
        ' off.
        If e.Label Is Nothing Then
            ZoneTreeView.LabelEdit = False
            Exit Sub
        End If
        If e.Label.Length > 0 Then
            If Not StringUtils.HasExclusionCharacter(e.Label) Then
                ' Up to 32 characters are accepted. A 33-character name shows message 231 and
                ' reopens the editor.
                If e.Label.Length > 32 Then
                    MessageManager.Show(231, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.CancelEdit = True
                    e.Node.BeginEdit()
                Else
                    e.Node.EndEdit(False)
                    ' Only a non-empty name of 32 characters or fewer without excluded characters
                    ' reaches the Tag and marks the window as edited.
                    CType(e.Node.Tag, ZoneComponent).Name = e.Label
                    IsEdited = True
                End If
            Else
                MessageBox.Show(String.Format(MessageManager.GetMessage(303), e.Label), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.CancelEdit = True
                e.Node.BeginEdit()
            End If
        Else
            ' An empty label is cancelled, so the node keeps its previous name.
            e.CancelEdit = True
        End If

        ZoneTreeView.LabelEdit = False
    End Sub

    ''' <summary>
    ''' Removes the selected zone through RemoveZone and shows any exception instead of letting it
    ''' escape.
    ''' </summary>
    Private Sub ZoneDeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZoneDeleteToolStripMenuItem.Click
        Try
            RemoveZone()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region " Custom Indoor Event "
    ''' <summary>
    ''' Any value change on a row bound to an IndoorSetting marks the window as edited, but only
    ''' column 4 is written back, as FileWrite permissions.
    ''' </summary>
    Private Sub shtCustom_ValueChanged(sender As Object, e As ValueChangedEventArgs)
        If TypeOf shtCustom.Rows(e.Position.Row).Tag Is IndoorSetting Then
            Me.IsEdited = True
            Dim indoor As IndoorSetting = CType(shtCustom.Rows(e.Position.Row).Tag, IndoorSetting)
            Select Case e.Position.Column
                Case 4
                    indoor.FileWrite = CType(shtCustom.GetValue(e.Position), Permissions)
            End Select
        End If
    End Sub

#End Region

#Region " Zone Name Setting Event "
    ''' <summary>
    ''' ゾーン選択グリッド行クリック
    ''' </summary>
    Private Sub shtZoneNameSetting_CellClick(sender As Object, e As ClickEventArgs) Handles shtZoneNameSetting.CellClick
        ' A click in column 0 selects the whole row using a 1-based range string. For example,
        ' e.Row 0 gives "1:1".
        Try
            If e.Column = 0 Then
                shtZoneNameSetting.UIReSelection(New Range(String.Format("{0}:{0}", e.Row + 1)))
            End If

            ' Zone menus are recomputed after every cell click, whether or not the row selection
            ' changed.
            ChangeZoneMenuEnabled()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ゾーン選択グリッドブロック選択
    ''' </summary>
    Private Sub shtZoneNameSetting_BlockSelected(sender As Object, e As BlockSelectedEventArgs) Handles shtZoneNameSetting.BlockSelected
        ' Applies the grid's Control plus RowSelectBlock key action, then refreshes the zone menus
        ' for the new selection.
        Try
            shtZoneNameSetting.KeyAction(KeyAction.Control Or KeyAction.RowSelectBlock)
            ChangeZoneMenuEnabled()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a new zone name in column 1 before the grid accepts it, cancelling whitespace-only
    ''' and duplicate names.
    ''' </summary>
    Private Sub shtZoneNameSetting_ValueChanging(ByVal sender As Object, ByVal e As ValueChangingEventArgs) Handles shtZoneNameSetting.ValueChanging
        Try
            If Not shtZoneNameSetting.Reentrant Then
                Exit Sub
            End If

            Select Case e.Position.Column
                Case 1
                    Dim str As String = Convert.ToString(e.Value)
                    ' Null or empty input is let through without a message.
                    If String.IsNullOrEmpty(str) Then
                        Exit Sub
                    End If

                    ' A name made only of spaces is rejected with message 238, which shows the
                    ' column caption.
                    If String.IsNullOrEmpty(str.Trim()) Then
                        ShowMessage(238, MessageBoxIcon.Exclamation, shtZoneNameSetting.ColumnHeaders(e.Position.Column).Caption)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Every other row is compared case-insensitively without trimming. "Zone A"
                    ' and "zone a" clash, but "Zone A " and "Zone A" do not.
                    For c As Integer = 0 To shtZoneNameSetting.MaxRows - 1 Step 1
                        If c <> e.Position.Row Then
                            Dim value As String = shtZoneNameSetting.GetText(1, c)
                            If String.Equals(str, value, StringComparison.InvariantCultureIgnoreCase) Then
                                MessageManager.Show(277, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    Next
            End Select

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

End Class

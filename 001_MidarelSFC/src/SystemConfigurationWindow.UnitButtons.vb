' Toolbar click handlers that edit the indoor-unit grid (shtIndoor) and the outdoor-unit grid
' (shtOutdoor) of the system configuration window. Each handler wraps its grid in a
' Sheets.IndoorSheets or Sheets.OutdoorSheets helper built from Settings. Most indoor actions also
' pass the ZoneComposite on the selected ZoneTreeView node, and the outdoor limit checks use the
' server chosen in cmbServer. A handler checks the unit limits, asks for confirmation where
' needed, runs the sheet operation and then refreshes the menu state (ChangeIndoorMenuEnabled or
' ChangeOutdoorMenuEnabled), often the tree display, and IsEdited. The handlers share one pattern:
' save the cursor, catch ApplicationException for ShowApplicationException and other exceptions
' for ShowException, and restore the cursor (and reset _isRun where it is used) in Finally.
Imports GrapeCity.Win.ElTabelleSheet

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

    '運転中フラグ
    '室内设定变更标示
#Region "室内机sheet"

    ''' <summary>
    ''' 複写修正
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbIndoorMultiCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbIndoorMultiCopy.Click
        ' Every handler here saves the current cursor first and restores it in Finally, so the
        ' wait cursor is undone on an early Exit Sub and on exceptions alike.
        Dim oldCursor As Cursor = Cursor.Current

        Try
            Cursor.Current = Cursors.WaitCursor
            If Me.ZoneTreeView.SelectedNode Is Nothing Then Exit Sub

            ' Copying needs a zone on the selected tree node; when the node's Tag holds anything
            ' else, the handler does nothing.
            If TypeOf Me.ZoneTreeView.SelectedNode.Tag Is Midarel.Entity.ZoneComposite Then

                ' max is the allowed indoor count for the system type, unitCount is the count
                ' compared against it, and maxUnitKind is the label text later passed into the
                ' per-interface limit message.
                Dim max As Integer = 0
                Dim unitCount As Integer = 0
                Dim maxUnitKind As String = String.Empty
                ' Each case picks the limit and the count; most cases use the row count of
                ' shtIndoor, while EP_Set counts through GetIndoorCount over all indoor settings
                ' when the BACnet count type is MAX.
                Select Case Settings.SystemType
                        '各社共通使用可能台数(128)室内機台数
                    Case SystemTypes.CITYMULTI_INTNET _
                        , SystemTypes.OC_Set _
                        , SystemTypes.Hitachi_Set
                        max = Utility.ConstUtility.GetMaxIndoor(Settings)
                        unitCount = shtIndoor.MaxRows
                        maxUnitKind = Me.MessageManager.GetMessage(MessageContants.IndoorUnitFamily)

                        '当社ビル用マルチ
                    Case SystemTypes.BM_Set, SystemTypes.Outdoor_PURY, _
                        SystemTypes.LOSSNAY_System, SystemTypes.LOSSNAY_Centralized_Control_Set
                        max = 128
                        unitCount = shtIndoor.MaxRows
                        maxUnitKind = Me.MessageManager.GetMessage(MessageContants.MaxIndoorCount)

                        ' システム用エアコン設定
                    Case SystemTypes.EP_Set
                        max = Utility.ConstUtility.GetMaxIndoor(Settings)
                        maxUnitKind = Me.MessageManager.GetMessage(MessageContants.IndoorUnitFamily)
                        If Me.Settings.BACnetSetting.IndoorCountType = IndoorCountTypes.MAX Then
                            unitCount = Utility.SettingUtility.GetIndoorCount(Me.Settings, Me.Settings.ZoneSetting.GetIndoorList)
                        Else
                            unitCount = shtIndoor.MaxRows
                        End If
                        ' EP_Set also has a second bound, GetMaxIndoor with True, checked against
                        ' the raw row count, so a copy is refused when either bound is reached.
                        If shtIndoor.MaxRows >= Utility.ConstUtility.GetMaxIndoor(Settings, True) Then
                            Throw New ApplicationException(MessageManager.GetMessage(MessageContants.IndoorCountOverflow))
                        End If

                        '空調設定
                    Case SystemTypes.Connect_SetTypeControl
                        max = Utility.ConstUtility.GetMaxIndoor(Settings)
                        unitCount = shtIndoor.MaxRows
                        maxUnitKind = Me.MessageManager.GetMessage(MessageContants.IndoorUnitFamily)

                        '上記以外
                    Case Else
                        max = OutdoorMaxUnit '室外機は2048台しか設定できない
                        unitCount = shtIndoor.MaxRows
                        maxUnitKind = Me.MessageManager.GetMessage(MessageContants.MaxIndoorCount)
                End Select

                Dim zone As Midarel.Entity.ZoneComposite = CType(Me.ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)

                ' The helper wraps shtIndoor, Settings and the selected zone; the same instance
                ' checks the lengths and performs the copy below.
                Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, zone)

                ' Refuses the copy once the count has already reached the limit, e.g. 128 rows for
                ' a BM_Set system.
                If unitCount >= max Then
                    Throw New ApplicationException(Me.MessageManager.GetMessage(MessageContants.IndoorCountOverflow))
                End If
                sheet.CheckIncrementStringLength(Const_CharacterMaxCount.ModelID)

                Using dlg As New UnitCopyDialog
                    ' The per-interface count is taken from the indoor setting behind the active
                    ' row: GetIndoorCount over the indoor settings that share its Server and
                    ' InterfaceNo.
                    Dim indoorTag As Midarel.Entity.IndoorSetting = CType(Me.shtIndoor.Rows(Me.shtIndoor.ActivePosition.Row).Tag, Midarel.Entity.IndoorSetting)
                    Dim interfaceUnitCount As Integer = Utility.SettingUtility.GetIndoorCount(Me.Settings, Me.Settings.ZoneSetting.GetindoorListToInterface(indoorTag.Server, indoorTag.InterfaceNo))
                    ' An interface that already has 64 units takes no more; message 275 is
                    ' formatted with maxUnitKind and 64.
                    If interfaceUnitCount >= 64 Then
                        Throw New ApplicationException(Me.MessageManager.GetMessage(275, _
                                                                                    maxUnitKind, 64))
                    End If
                    dlg.NowUnitCount = interfaceUnitCount '現在のインターフェース台数をセットする
                    ' removeUnitCount is how far the 64 ceiling exceeds what the interface and the
                    ' whole system can still take, clamped at 0. Example: interface 60, max 128
                    ' and unitCount 126 give 64-60-2 = 2, so MaxUnitCount is 62; interface 10, max
                    ' 128 and unitCount 20 give -54, which is clamped to 0, so MaxUnitCount stays
                    ' 64.
                    Dim removeUnitCount As Integer = 64 - interfaceUnitCount - (max - unitCount) '64台からあと設定できる台数を減じた台数とは
                    If removeUnitCount < 0 Then
                        removeUnitCount = 0
                    End If
                    dlg.MaxUnitCount = 64 - removeUnitCount

                    If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                    ' The model ID of the active row is the starting value for the per-copy
                    ' increment check.
                    Dim modelId As String = Me.shtIndoor(Const_SettingFile.ModelID, Me.shtIndoor.ActivePosition.Row).Text
                    Dim isOK As Boolean = True
                    'モデル名が数字で終わる場合のみ複写で増分する
                    '2008/10/14 増分情報がある場合に1つめのチェックに入らないとIncrementStringメソッドは使ってはいけない
                    Dim copyUnitCount As Integer = dlg.CopyUnitCount
                    ' Only when the model ID ends in a digit is each copy checked: the ID is
                    ' incremented once per copy, and the first check of CheckIncrementStringLength
                    ' that fails cuts the count to the copies that passed. Example: 5 copies
                    ' requested with the third check failing gives copyUnitCount 2 and isOK False.
                    ' With a non-numeric last character the loop is skipped and the dialog's count
                    ' is used as is.
                    If Not String.IsNullOrEmpty(modelId) AndAlso PSC.Framework.Util.NumberUtils.IsNumeric(modelId.Substring(modelId.Length - 1, 1)) Then
                        For i As Integer = 1 To dlg.CopyUnitCount
                            If sheet.CheckIncrementStringLength(Const_CharacterMaxCount.ModelID, modelId) Then
                                modelId = Common.Util.StringUtils.IncrementString(modelId)
                            Else
                                isOK = False
                                copyUnitCount = i - 1
                                Exit For
                            End If
                        Next
                    End If
                    ' When the count ends at 0, nothing is copied and IsEdited keeps its value.
                    If copyUnitCount > 0 Then
                        sheet.Copy(copyUnitCount)
                        Me.IsEdited = True
                    End If
                    ' The menu state and the tree are refreshed even when no copy was made.
                    ChangeIndoorMenuEnabled()

                    '2009/02/16 表示の切り替えを追加
                    UpdateTreeDisplay()
                    ' The truncation message is raised only after the partial copy and the
                    ' refresh, so the rows already copied stay in the sheet.
                    If isOK = False Then
                        Throw New ApplicationException(MessageManager.GetMessage(MessageContants.OperationAfterFirstItemIncrement))
                    End If
                End Using
            End If

        Catch ex As ApplicationException
            ' ApplicationException carries the limit and validation messages raised above; any
            ' other exception goes to ShowException.
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
        End Try

    End Sub

    ''' <summary>
    ''' 删除室内信息
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbIndoorDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbIndoorDelete.Click
        Dim oldCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor

            If Me.ZoneTreeView.SelectedNode Is Nothing Then Exit Sub

            ' Starts with the plain delete prompt and switches to ExistsChildIndoor when a
            ' selected parent unit still has children.
            Dim messageId As Integer = MessageContants.DeleteIndoor
            Dim selectedRows As Range() = CType(Me.shtIndoor, PSC.Framework.UI.Forms.Control.AbstractSheet).GetSelectedRows
            Dim _indoorList As List(Of Midarel.Entity.IndoorSetting) = Settings.ZoneSetting.GetIndoorList()
            ' For each selected range, every row whose IndoorSetting is a parent is matched
            ' against the full indoor list, where a child is any setting whose ParentID equals the
            ' parent's ModelID. The inner Exit For leaves only the child scan, and the outer loop
            ' stops after the range in which a child was found.
            For Each _range As Range In selectedRows
                Dim _hasChild As Boolean = False
                For rowIndex As Integer = _range.TopRow To _range.BottomRow
                    Dim _indoorSetting As Midarel.Entity.IndoorSetting = CType(Me.shtIndoor.Rows(rowIndex).Tag, Midarel.Entity.IndoorSetting)
                    If _indoorSetting.IsParent = True Then
                        For child As Integer = 0 To _indoorList.Count - 1 Step 1
                            If _indoorList(child).ParentID = _indoorSetting.ModelID Then
                                messageId = MessageContants.ExistsChildIndoor
                                _hasChild = True
                                Exit For
                            End If
                        Next
                    End If
                Next
                If _hasChild Then
                    Exit For
                End If
            Next
            ' The confirmation comes before the node type is checked, so on a non-zone node the
            ' user can confirm and nothing is removed.
            If Me.MessageManager.Show(messageId, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            If TypeOf Me.ZoneTreeView.SelectedNode.Tag Is Midarel.Entity.ZoneComposite Then

                Dim zone As Midarel.Entity.ZoneComposite = CType(Me.ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)
                Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, zone)

                ' Removes the selected rows through the helper bound to the selected zone.
                sheet.Remove()

                Dim outdoorSheet As New Sheets.OutdoorSheets(shtOutdoor, Settings)
                ' After the indoor removal, NumberingModelID runs on a new OutdoorSheets wrapper
                ' over shtOutdoor.
                outdoorSheet.NumberingModelID()

                ChangeIndoorMenuEnabled()
                '2009/02/16 表示の切り替えを追加
                UpdateTreeDisplay()
                ' Among the handlers here, only this delete sets _isChangeControlIndoor.
                _isChangeControlIndoor = True
                Me.IsEdited = True
            End If

        Catch ex As Exception
            ' This handler has only the general catch, so an ApplicationException is shown through
            ' ShowException rather than ShowApplicationException.
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
        End Try
    End Sub

    ''' <summary>
    ''' 程式追加
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbIndoorInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbIndoorInsert.Click
        Dim oldCursor As Cursor = Cursor.Current

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The insert target and the limit depend on the system type; the shared and BM/LOSSNAY
            ' cases insert through a helper bound to the whole ZoneSetting rather than the
            ' selected node, and they need no tree selection.
            Select Case Me.Settings.SystemType
                '各社共通
                Case SystemTypes.CITYMULTI_INTNET, _
                    SystemTypes.OC_Set, _
                    SystemTypes.Hitachi_Set
                    ' Insert is allowed while the row count is below GetMaxIndoor; at the limit it
                    ' throws IndoorCountOverflow.
                    If Me.shtIndoor.MaxRows < Utility.ConstUtility.GetMaxIndoor(Me.Settings) Then
                        Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, Me.Settings.ZoneSetting)
                        sheet.Insert()
                    Else
                        Throw New ApplicationException(Me.MessageManager.GetMessage(MessageContants.IndoorCountOverflow))
                    End If
                    '当社ビル用マルチ、全熱交換器
                Case SystemTypes.BM_Set, _
                    SystemTypes.Outdoor_PURY, _
                    SystemTypes.LOSSNAY_System, _
                    SystemTypes.LOSSNAY_Centralized_Control_Set
                    ' Fixed limit of 128 rows: 127 rows still allow one more insert, and 128
                    ' throws.
                    If Me.shtIndoor.MaxRows < 128 Then
                        Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, Me.Settings.ZoneSetting)
                        sheet.Insert()
                    Else
                        Throw New ApplicationException(Me.MessageManager.GetMessage(MessageContants.IndoorCountOverflow))
                    End If

                Case SystemTypes.Water_Source_VRF

                    ' Water_Source_VRF inserts into the selected zone with no count check; without
                    ' a selected node the handler exits before the refresh steps.
                    If Me.ZoneTreeView.SelectedNode Is Nothing Then Exit Sub

                    If TypeOf Me.ZoneTreeView.SelectedNode.Tag Is Midarel.Entity.ZoneComposite Then

                        Dim zone As Midarel.Entity.ZoneComposite = CType(Me.ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)
                        Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, zone)

                        sheet.Insert()
                    End If

                Case SystemTypes.EP_Set '2010/02/16 追加
                    Dim _count As Integer = 0
                    If Me.Settings.BACnetSetting.IndoorCountType = IndoorCountTypes.MAX Then
                        _count = Utility.SettingUtility.GetIndoorCount(Me.Settings, Me.Settings.ZoneSetting.GetIndoorList)
                    Else
                        _count = Me.shtIndoor.MaxRows
                    End If
                    ' Both bounds must hold: the counted total (or the row count) below
                    ' GetMaxIndoor, and the row count below GetMaxIndoor with True; failing either
                    ' throws.
                    If _count < Utility.ConstUtility.GetMaxIndoor(Me.Settings) AndAlso _
                        Me.shtIndoor.MaxRows < Utility.ConstUtility.GetMaxIndoor(Me.Settings, True) Then
                        Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, Me.Settings.ZoneSetting)
                        sheet.Insert()
                    Else
                        Throw New ApplicationException(Me.MessageManager.GetMessage(MessageContants.IndoorCountOverflow))
                    End If
                Case SystemTypes.Connect_SetTypeControl
                    If Me.shtIndoor.MaxRows < Utility.ConstUtility.GetMaxIndoor(Me.Settings) Then
                        Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, Me.Settings.ZoneSetting)
                        sheet.Insert()
                    Else
                        Throw New ApplicationException(Me.MessageManager.GetMessage(MessageContants.IndoorCountOverflow))
                    End If
            End Select

            ' These run after every case; for a system type not listed above nothing is inserted,
            ' yet the menu, the tree and IsEdited are still updated.
            ChangeIndoorMenuEnabled()
            '2009/02/16 表示の切り替えを追加
            UpdateTreeDisplay()
            Me.IsEdited = True
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
        End Try
    End Sub
    ''' <summary>
    ''' 程式上移动
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub IndoorUpToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndoorUpToolStripButton.Click
        Dim oldCursor As Cursor = Cursor.Current

        Try
            Cursor.Current = Cursors.WaitCursor

            If Me.ZoneTreeView.SelectedNode Is Nothing Then Exit Sub

            If TypeOf Me.ZoneTreeView.SelectedNode.Tag Is Midarel.Entity.ZoneComposite Then

                Dim targetRow As SheetRow = Me.shtIndoor.Rows(Me.shtIndoor.ActivePosition.Row)
                Dim zone As Midarel.Entity.ZoneComposite = CType(Me.ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)
                Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, zone)

                ' _isRun is True only while the row moves, and Finally resets it as well, so an
                ' exception from Up cannot leave it set.
                _isRun = True
                sheet.Up()
                _isRun = False
                Me.IsEdited = True
            End If

        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
            _isRun = False
        End Try

    End Sub

    ''' <summary>
    ''' 程式下移动
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub IndoorDownToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndoorDownToolStripButton.Click
        Dim oldCursor As Cursor = Cursor.Current

        Try
            Cursor.Current = Cursors.WaitCursor

            If Me.ZoneTreeView.SelectedNode Is Nothing Then Exit Sub

            If TypeOf Me.ZoneTreeView.SelectedNode.Tag Is Midarel.Entity.ZoneComposite Then

                Dim targetRow As SheetRow = Me.shtIndoor.Rows(Me.shtIndoor.ActivePosition.Row)
                Dim zone As Midarel.Entity.ZoneComposite = CType(Me.ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)
                Dim sheet As New Sheets.IndoorSheets(Me.shtIndoor, Me.Settings, zone)

                ' Same guard as the upward move: Finally clears _isRun if Down throws.
                _isRun = True
                sheet.Down()
                _isRun = False
                Me.IsEdited = True
            End If

        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
            _isRun = False
        End Try
    End Sub

    ''' <summary>
    ''' 系统编号清空
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub IndoorClearToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndoorClearToolStripButton.Click
        Dim oldCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor

            If Me.ZoneTreeView.SelectedNode Is Nothing Then Exit Sub
            ' The prompt comes before the Tag check, so confirming on a non-zone node ends without
            ' clearing anything.
            If Me.MessageManager.Show(MessageContants.ClearSerialNo, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            If Not TypeOf Me.ZoneTreeView.SelectedNode.Tag Is Midarel.Entity.ZoneComposite Then
                Exit Sub
            End If

            Dim zone As Midarel.Entity.ZoneComposite = CType(Me.ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)
            Dim indoorSheet As New Sheets.IndoorSheets(shtIndoor, Settings, zone)
            ' Serial numbers are cleared through the helper bound to the selected zone, and only
            ' then is the window marked edited.
            indoorSheet.ClearSerialNo()

            Me.IsEdited = True
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
        End Try
    End Sub

#End Region

#Region "室外机 sheetのメニュークリック,ボタンクリック関数"

    ''' <summary>
    ''' 新規
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbOutdoorNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbOutdoorNew.Click
        Dim oldCursor As Cursor = Cursor.Current
        Try
            Dim sheet As New Sheets.OutdoorSheets(Me.shtOutdoor, Me.Settings)
            ' The outdoor limit check uses the server chosen in cmbServer and runs before the wait
            ' cursor; an ApplicationException from it stops the add and is shown by
            ' ShowApplicationException.
            sheet.CheckMaxOutdoor(Me.cmbServer.SelectedIndex)

            '更新系かどうか調べてをセットする
            Cursor.Current = Cursors.WaitCursor

            ' After Add, ChangeOutdoorMenuEnabled is called and the window is marked edited.
            sheet.Add()
            ChangeOutdoorMenuEnabled()
            Me.IsEdited = True

        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
        End Try
    End Sub

    ''' <summary>
    ''' 複写
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbOutdoorCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbOutdoorCopy.Click
        Dim oldCursor As Cursor = Cursor.Current
        Try
            Dim sheet As New Sheets.OutdoorSheets(Me.shtOutdoor, Me.Settings)
            ' CheckCopy returns a message for the selected server; a non-empty one becomes a
            ' Yes/No question where anything but Yes cancels, and an empty one lets the copy
            ' proceed without asking.
            Dim message As String = sheet.CheckCopy(Me.cmbServer.SelectedIndex)
            If Not String.IsNullOrEmpty(message) Then
                If MessageBox.Show(message, Me.Text, MessageBoxButtons.YesNo, _
                                          MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            '2008/04/04
            _isRun = True

            ' A single copy runs with _isRun True, and Finally also clears the flag if Copy
            ' throws.
            sheet.Copy(1)
            ChangeOutdoorMenuEnabled()

            '2008/04/04
            _isRun = False

            Me.IsEdited = True

        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor

            '2008/04/04
            _isRun = False
        End Try
    End Sub

    ''' <summary>
    ''' 多重copy
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbOutdoorMultiCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbOutdoorMultiCopy.Click
        Dim oldCursor As Cursor = Cursor.Current

        Try
            Dim sheet As New Sheets.OutdoorSheets(Me.shtOutdoor, Me.Settings)
            ' The selection, the server's outdoor limit and the serial number length are all
            ' checked before any dialog is shown.
            sheet.CheckRangeInFamily() ''一グループのチェック
            sheet.CheckMaxOutdoor(Me.cmbServer.SelectedIndex)

            sheet.CheckIncrementStringLength(Const_CharacterMaxCount.UnitSerialNo)

            '500台制限に合わせエラーメッセージを変更
            Dim maxUnitKind As String = String.Empty
            ' maxUnitKind only chooses the label used in messages 274 and Over16UnitMessage below;
            ' it does not change any limit.
            Select Case Settings.SystemType
                Case SystemTypes.CITYMULTI_INTNET
                    maxUnitKind = Me.MessageManager.GetMessage(MessageContants.IndoorUnitFamily)

                Case SystemTypes.OC_Set, SystemTypes.Hitachi_Set
                    maxUnitKind = Me.MessageManager.GetMessage(MessageContants.IndoorUnitFamily)

                Case SystemTypes.BM_Set, SystemTypes.Outdoor_PURY, SystemTypes.LOSSNAY_System, SystemTypes.LOSSNAY_Centralized_Control_Set
                    maxUnitKind = Me.MessageManager.GetMessage(MessageContants.MaxIndoorCount)

                Case SystemTypes.EP_Set '2010/02/16 追加
                    maxUnitKind = Me.MessageManager.GetMessage(MessageContants.IndoorUnitFamily)
                Case SystemTypes.Connect_SetTypeControl
                    maxUnitKind = Me.MessageManager.GetMessage(MessageContants.IndoorUnitFamily)
                Case Else
                    maxUnitKind = Me.MessageManager.GetMessage(MessageContants.MaxIndoorCount)

            End Select

            Using dlg As New UnitCopyDialog
                ' The per-interface count is the number of outdoor settings with the same Server
                ' and InterfaceNo as the active row's setting; 24 or more refuses the copy through
                ' message 274.
                Dim outdoorTag As Midarel.Entity.OutdoorSetting = CType(Me.shtOutdoor.Rows(Me.shtOutdoor.ActivePosition.Row).Tag, Midarel.Entity.OutdoorSetting)
                Dim interfaceunitCount As Integer = Me.Settings.OutdoorSettings.GetOutdoorListToInterface(outdoorTag.Server, outdoorTag.InterfaceNo).Count
                If interfaceunitCount >= 24 Then
                    Throw New ApplicationException(Me.MessageManager.GetMessage(274, _
                                                                                maxUnitKind, 24))
                End If

                dlg.NowUnitCount = interfaceunitCount '現在のインターフェース台数をセットする

                ' Same clamp as the indoor copy, with 24 as the ceiling and with MaxParentUnit for
                ' the selected server minus the current outdoor count as the system-wide room.
                ' Example: interface 20, MaxParentUnit 50 and 48 outdoor settings give 24-20-2 =
                ' 2, so MaxUnitCount is 22.
                Dim removeUnitCount As Integer = 24 - interfaceunitCount - _
                                        (sheet.MaxParentUnit(Me.cmbServer.SelectedIndex) - Me.Settings.OutdoorSettings.Count) '24台からあと設定できる台数を減じた台数とは

                If removeUnitCount < 0 Then
                    removeUnitCount = 0
                End If
                dlg.MaxUnitCount = 24 - removeUnitCount
                If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                ' A zero count from the dialog ends the handler here, before the 16-unit question.
                If dlg.CopyUnitCount = 0 Then
                    Exit Sub
                End If

                Dim copyCount As Integer = dlg.CopyUnitCount

                ' Going past 16 units on one interface asks first, and declining cuts the count to
                ' what fits in 16. Example: 10 units on the interface and 8 requested make 18, and
                ' No reduces copyCount to 6; with 16 or more already present the result is 0 or
                ' below and the handler exits. Yes keeps the full count.
                If interfaceunitCount + copyCount > 16 Then
                    If MessageBox.Show(MessageManager.GetMessage(MessageContants.Over16UnitMessage, maxUnitKind, _
                                                16, _
                                                17), Me.Text, MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        copyCount = 16 - interfaceunitCount
                        If copyCount <= 0 Then
                            Exit Sub
                        End If
                    End If

                End If
                ' The increment check matches the indoor copy, but it reads the serial number
                ' column and starts from a count the 16-unit answer may already have cut.
                Dim modelId As String = Me.shtOutdoor(Const_SettingFile.UnitSerialNo, Me.shtOutdoor.ActivePosition.Row).Text
                Dim isOK As Boolean = True
                If Not String.IsNullOrEmpty(modelId) AndAlso PSC.Framework.Util.NumberUtils.IsNumeric(modelId.Substring(modelId.Length - 1, 1)) Then
                    For i As Integer = 1 To copyCount

                        If sheet.CheckIncrementStringLength(Const_CharacterMaxCount.UnitSerialNo, modelId) Then
                            modelId = Common.Util.StringUtils.IncrementString(modelId)
                        Else
                            isOK = False
                            copyCount = i - 1
                            Exit For
                        End If
                    Next
                End If

                ' _isRun is set only around the actual copy, and the Finally block resets it as
                ' well.
                If copyCount > 0 Then
                    Cursor.Current = Cursors.WaitCursor

                    '2008/04/04
                    _isRun = True
                    sheet.Copy(copyCount)
                    '2008/04/04
                    _isRun = False
                    Me.IsEdited = True
                End If

                ChangeOutdoorMenuEnabled()

                ' Raised after the partial copy and the menu update, so the rows already copied
                ' remain.
                If isOK = False Then
                    Throw New ApplicationException(Me.MessageManager.GetMessage(MessageContants.OperationAfterFirstItemIncrement))
                End If
            End Using

        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
            _isRun = False
        End Try

    End Sub

    ''' <summary>
    ''' 删除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbOutdoorDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbOutdoorDelete.Click
        Dim oldCursor As Cursor = Cursor.Current
        Try
            ' Nothing happens without a selected row.
            If Me.shtOutdoor.GetSelectedRows.Length < 1 Then
                Exit Sub
            End If

            '更新系かどうか調べてをセットする
            Cursor.Current = Cursors.WaitCursor

            Dim sheet As New Sheets.OutdoorSheets(Me.shtOutdoor, Me.Settings)
            ' The selection check runs before the confirmation, so a failing check ends the
            ' handler without asking.
            sheet.CheckRangeInFamily() ''一グループのチェック

            If Me.MessageManager.Show(MessageContants.UnitDeleteConfirm, _
                         MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> _
                         Windows.Forms.DialogResult.OK Then Exit Sub

            sheet.Remove()
            ChangeOutdoorMenuEnabled()
            ' Besides the menu update, ChangeOutdoorItem runs after removal; no other outdoor
            ' handler here calls it.
            Me.ChangeOutdoorItem()
            Me.IsEdited = True
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor

        End Try
    End Sub

    ''' <summary>
    ''' 插入
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbOutdoorInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbOutdoorInsert.Click
        Dim oldCursor As Cursor = Cursor.Current
        Try

            Dim sheet As New Sheets.OutdoorSheets(Me.shtOutdoor, Me.Settings)

            ' An insert happens only when the active row holds an OutdoorSetting; otherwise
            ' CheckRangeInFamily is called and the handler returns without inserting.
            If TypeOf Me.shtOutdoor.Rows(Me.shtOutdoor.ActivePosition.Row).Tag IsNot Midarel.Entity.OutdoorSetting Then
                sheet.CheckRangeInFamily() ''一グループのチェック
                Exit Sub
            End If

            ' The limit check for the selected server comes before the wait cursor and the insert.
            sheet.CheckMaxOutdoor(Me.cmbServer.SelectedIndex)

            '更新系かどうか調べてをセットする
            Cursor.Current = Cursors.WaitCursor

            sheet.Insert()
            ChangeOutdoorMenuEnabled()
            Me.IsEdited = True
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Cursor.Current = oldCursor
        End Try
    End Sub

#End Region
End Class

' Configures one window of the settings editor around its grids and tab pages. When IsSecretMode
' is set, it reveals extra columns, tabs and menu items and raises the numeric limits of three
' column editors. It keeps built-in IO rows consistent between the pulse sheet and the DIO sheet,
' and it adds or removes zones in the tree and the Settings model. It also moves focus to a given
' sheet or zone by selecting the tab pages or tree node that hold it, and fills the server combo
' box. Sheet wrapper objects are created fresh around the grid controls on each call, and _isRun
' and _selectedGatawayNo are shared across calls.
Imports Midarel.SFC.UI.Forms
Imports Midarel.Common
Imports Midarel.SFC.Common
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.Manager
Imports Midarel.SFC.Utility
Imports Midarel.Entity
Imports GrapeCity.Win.ElTabelleSheet

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region "機能"
    ''' <summary>
    ''' シークレットモード時の表示に切り替えます。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeSecretModeVisible()

        ' When IsSecretMode is False nothing is touched. The method only reveals and enables, and
        ' it guards every tab and menu insertion with a Contains check, so repeated calls do not
        ' duplicate pages or items.
        If IsSecretMode Then
            ' Try/Finally pairs each BeginUpdate and SuspendLayout with EndUpdate and
            ' ResumeLayout, so the sheets and tab controls resume drawing even if a step below
            ' throws. The pulse sheet, ControlIndoorTabControl and the menus are changed without
            ' such suspension.
            Try
                shtSystem.BeginUpdate()
                shtOutdoor.BeginUpdate()
                shtIndoor.BeginUpdate()
                shtZoneNameSetting.BeginUpdate()
                tabSetting.SuspendLayout()
                tabServer.SuspendLayout()
                ControlCommunicationTabControl.SuspendLayout()

                'シークレットモードの時に表示する列を表示する
                shtOutdoor.Columns(9).Hidden = False
                shtIndoor.Columns(23).Hidden = False

                ' Further columns hidden in normal mode: column 3 of the pulse interface sheet,
                ' column 12 of the outdoor sheet and column 25 of the indoor sheet.
                shtInterfaceSettingPulse.Columns(3).Hidden = False
                shtOutdoor.Columns(12).Hidden = False
                shtIndoor.Columns(25).Hidden = False

                ' These three editors are read from their columns, have MaxValue adjusted by
                ' system type, and are then assigned back to the same columns.
                Dim pulsePerCount As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor
                Dim serialNo As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor
                Dim except As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor

                'その他タブが無い場合、室内機タブの後ろに追加する
                If Not tabSetting.TabPages.Contains(OtherTabPage) Then

                    ' The Other tab is only inserted when the Indoor tab exists; otherwise it
                    ' stays absent here and may be placed later in the FMC branch.
                    If tabSetting.TabPages.Contains(IndoorTabPage) Then

                        ' For example, with Indoor at index 3 the Other tab is inserted at index
                        ' 4, directly after it.
                        Dim index As Integer = tabSetting.TabPages.IndexOf(IndoorTabPage)

                        tabSetting.TabPages.Insert(index + 1, OtherTabPage)

                    End If

                End If

                '----------------------------------------------------------------------
                ' システム名称設定の行ヘッダーを隠し、列を表示する
                '----------------------------------------------------------------------
                shtZoneNameSetting.RowHeaders.Visible = False
                ' Column 0 is shown in place of the hidden row header, so the first column carries
                ' the row identification.
                shtZoneNameSetting.Columns(0).Hidden = False

                '室外機の列を入力可能なセルに設定し直す。
                shtOutdoor.Columns(9).Lock = False

                '室内機の列を有効に設定し直す。
                shtIndoor.Columns(24).Enabled = True

                ' DirectCast throws InvalidCastException if a column editor is not a NumberEditor;
                ' nothing here catches it, so it propagates after the Finally block runs.
                pulsePerCount = DirectCast(shtInterfaceSettingPulse.Columns(3).Editor, GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)
                serialNo = DirectCast(shtOutdoor.Columns(9).Editor, GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)
                except = DirectCast(shtIndoor.Columns(24).Editor, GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor)

                '----------------------------------------------------------------------
                'インタフェース設定（パルス）のパルス数最大
                '室内機（コントローラ識別子）のユニット番号最大
                '室外機のユニット番号最大
                '----------------------------------------------------------------------
                Select Case Settings.SystemType
                    ' AE-200 family types take both limits from ConstUtility, which computes them
                    ' from the current Settings.
                    Case SystemTypes.AE_200, SystemTypes.STANDARD_AE_200, SystemTypes.INTELLIGENT_AE_200
                        pulsePerCount.MaxValue = CDec(ConstUtility.GetMaxInterfacePowerMeter(Settings))
                        except.MaxValue = CDec(ConstUtility.GetMaxIndoor(Settings))
                    ' Hotel and TCS-H types use fixed limits of 32 pulses and 128 for the indoor
                    ' column.
                    Case SystemTypes.HOTEL, SystemTypes.STANDARD_TCS_H, SystemTypes.GATEWAY_TCS_H, SystemTypes.INTELLIGENT_TCS_H
                        pulsePerCount.MaxValue = CDec(32)
                        except.MaxValue = CDec(128)
                    Case SystemTypes.FMC
                        pulsePerCount.MaxValue = CDec(32)
                        except.MaxValue = CDec(ConstUtility.GetMaxIndoor(Settings))
                    Case SystemTypes.ATW
                        pulsePerCount.MaxValue = CDec(32)
                        except.MaxValue = CDec(ConstUtility.GetMaxIndoor(Settings))
                    ' Any system type not listed above falls back to 32 and 256.
                    Case Else
                        pulsePerCount.MaxValue = CDec(32)
                        except.MaxValue = CDec(256)
                End Select
                ' The outdoor serial number limit is computed by OutdoorSheets from SystemDefault
                ' for every system type, independent of the Select Case above.
                serialNo.MaxValue = CDec(New OutdoorSheets(shtOutdoor, Settings).MaxSerialNo(SystemDefault))

                shtInterfaceSettingPulse.Columns(3).Editor = pulsePerCount
                shtOutdoor.Columns(9).Editor = serialNo
                shtIndoor.Columns(24).Editor = except

                ' SystemSheets wraps shtSystem and decides which setting rows to reveal from the
                ' mode flag.
                Dim systemSheet As New SystemSheets(shtSystem, Settings)

                systemSheet.ChangeSettingHidden(IsSecretMode)

                ' FMC only: enables the Tool menu and the BACnet settings item, and lets
                ' ControlObjectSheets reveal its object columns.
                If Settings.SystemType = SystemTypes.FMC Then
                    ToolToolStripMenuItem.Enabled = True
                    ToolBACnetSettingToolStripMenuItem.Available = True
                    Dim objectSheet As New ControlObjectSheets(ControlObjectSheet, Settings)
                    objectSheet.ChangeObjectHidden(IsSecretMode)

                    If Settings.ServerType = ServerTypes.LANTALIA_LINK_FOR_FMC OrElse _
                        Settings.ServerType = ServerTypes.LANTALIA_LINK_FOR_FMC_SHOW_RELAY OrElse _
                        Settings.ServerType = ServerTypes.LANTALIA_LINK_FOR_FMC_FOREIGN_CONTROLLER Then


                        '監視制御を表示
                        If Not tabSetting.TabPages.Contains(ControlIndoorTabPage) Then
                            ' If ControlCommunicationTabPage were absent, IndexOf gives -1 and the
                            ' page would be inserted at index 0, at the front.
                            tabSetting.TabPages.Insert(tabSetting.TabPages.IndexOf(ControlCommunicationTabPage) + 1, ControlIndoorTabPage)
                        End If

                        '監視制御（室内）のタブが無い場合追加して順番を設定
                        If Not ControlIndoorTabControl.TabPages.Contains(ControlDemandTabPage) AndAlso _
                           Not ControlIndoorTabControl.TabPages.Contains(ControlFireAlarmTabPage) AndAlso _
                           Not ControlIndoorTabControl.TabPages.Contains(ControlPowerOutageTabPage) AndAlso _
                           Not ControlIndoorTabControl.TabPages.Contains(ControlSecurityTabPage) AndAlso _
                           Not ControlIndoorTabControl.TabPages.Contains(ControlPrivatePowerGenerationTabPage) AndAlso _
                           Not ControlIndoorTabControl.TabPages.Contains(ControlGeneralTabPage) Then
                            ' The collection is cleared and rebuilt only when none of the six
                            ' tested pages is present. Clearing first means ControlModeTabPage,
                            ' which the condition does not test, ends up exactly once and in last
                            ' position.
                            ControlIndoorTabControl.TabPages.Clear()
                            ControlIndoorTabControl.TabPages.Add(ControlDemandTabPage)
                            ControlIndoorTabControl.TabPages.Add(ControlFireAlarmTabPage)
                            ControlIndoorTabControl.TabPages.Add(ControlPowerOutageTabPage)
                            ControlIndoorTabControl.TabPages.Add(ControlSecurityTabPage)
                            ControlIndoorTabControl.TabPages.Add(ControlPrivatePowerGenerationTabPage)
                            ControlIndoorTabControl.TabPages.Add(ControlGeneralTabPage)
                            ControlIndoorTabControl.TabPages.Add(ControlModeTabPage)
                        End If

                        ' Guarantees the Object page is at index 0, which keeps Insert(1, ...)
                        ' below valid.
                        If Not ControlCommunicationTabControl.TabPages.Contains(ControlObjectTabPage) Then
                            ControlCommunicationTabControl.TabPages.Insert(0, ControlObjectTabPage)
                        End If

                        '伝送 無い場合追加して順番を設定
                        If Not ControlCommunicationTabControl.TabPages.Contains(ControlLinkTabPage) AndAlso _
                            Not ControlCommunicationTabControl.TabPages.Contains(ControlPriorityTabPage) AndAlso _
                            Not ControlCommunicationTabControl.TabPages.Contains(ControlPartnerTabPage) Then

                            ' While the communication tab is on screen, existing pages are kept
                            ' and the missing ones are inserted around them; otherwise the whole
                            ' collection is rebuilt. Trace: [Object, ForeignDevice] becomes
                            ' [Object, Partner, ForeignDevice], then [Object, Priority, Partner,
                            ' ForeignDevice], then [Link, Object, Priority, Partner,
                            ' ForeignDevice]. That is the same order the Else branch builds.
                            If tabSetting.SelectedTab.Equals(ControlCommunicationTabPage) Then
                                ControlCommunicationTabControl.TabPages.Insert(1, ControlPartnerTabPage)
                                ControlCommunicationTabControl.TabPages.Insert(1, ControlPriorityTabPage)
                                ControlCommunicationTabControl.TabPages.Insert(0, ControlLinkTabPage)
                            Else
                                ControlCommunicationTabControl.TabPages.Clear()
                                ControlCommunicationTabControl.TabPages.Add(ControlLinkTabPage)
                                ControlCommunicationTabControl.TabPages.Add(ControlObjectTabPage)
                                ControlCommunicationTabControl.TabPages.Add(ControlPriorityTabPage)
                                ControlCommunicationTabControl.TabPages.Add(ControlPartnerTabPage)
                                ControlCommunicationTabControl.TabPages.Add(ControlForeignDeviceTabPage)

                            End If

                        End If

                        ' The Outdoor tab goes right after the Server tab, and its Operation menu
                        ' item is re-added if missing. Enabled is recomputed after the Add, so the
                        ' count is at least 1 here.
                        If Not tabSetting.TabPages.Contains(OutdoorTabPage) Then
                            tabSetting.TabPages.Insert(tabSetting.TabPages.IndexOf(ServerTabPage) + 1, OutdoorTabPage)
                            OperationOutdoorToolStripMenuItem.Visible = True
                            If Not OperationToolStripMenuItem.DropDownItems.Contains(OperationOutdoorToolStripMenuItem) Then
                                OperationToolStripMenuItem.DropDownItems.Add(OperationOutdoorToolStripMenuItem)
                                OperationToolStripMenuItem.Enabled = OperationToolStripMenuItem.DropDownItems.Count > 0
                            End If
                        End If

                        If Not tabSetting.TabPages.Contains(IndoorTabPage) Then
                            tabSetting.TabPages.Insert(tabSetting.TabPages.IndexOf(OutdoorTabPage) + 1, IndoorTabPage)
                            OperationIndoorToolStripMenuItem.Visible = True
                            If Not OperationToolStripMenuItem.DropDownItems.Contains(OperationIndoorToolStripMenuItem) Then
                                OperationToolStripMenuItem.DropDownItems.Add(OperationIndoorToolStripMenuItem)
                                OperationToolStripMenuItem.Enabled = OperationToolStripMenuItem.DropDownItems.Count > 0
                            End If

                            'その他タブを室内機タブの後ろに移動する
                            tabSetting.TabPages.Remove(OtherTabPage)
                            tabSetting.TabPages.Insert(tabSetting.TabPages.IndexOf(IndoorTabPage) + 1, OtherTabPage)
                        End If

                        ' The interface address and interface setting pages are appended to the
                        ' end of the server tab control if they are missing.
                        If Not tabServer.TabPages.Contains(InterfaceAddressTabPage) Then
                            tabServer.TabPages.Add(InterfaceAddressTabPage)
                        End If
                        If Not tabServer.TabPages.Contains(InterfaceSettingTabPage) Then
                            tabServer.TabPages.Add(InterfaceSettingTabPage)
                        End If

                        shtServerSetting.Columns(5).Hidden = False

                        Dim addressSheet As New AddressSheets(shtInterfaceAddress, Settings)
                        ' AddressSheets reveals the relay-related part of the interface address
                        ' sheet according to the mode flag.
                        addressSheet.ChangeRelayHidden(IsSecretMode)
                        If Settings.ServerType = ServerTypes.LANTALIA_LINK_FOR_FMC_FOREIGN_CONTROLLER Then

                            ' Only the foreign-controller server type shows the all-file output
                            ' menu item.
                            FileAllFileOutputToolStripMenuItem.Visible = True
                        End If
                    End If
                End If

                ' This block depends on SystemDefault rather than the system type. It adds the
                ' LantaliaLink item and its separator to the Operation menu once each, then makes
                ' them available.
                If SystemDefault.LantaliaLinkSettingAvailable Then
                    If Not OperationToolStripMenuItem.DropDownItems.Contains(OperationLantaliaLinkToolStripMenuItem) Then
                        OperationToolStripMenuItem.DropDownItems.Add(OperationLantaliaLinkToolStripMenuItem)
                    End If
                    If Not OperationToolStripMenuItem.DropDownItems.Contains(OperationToolStripSeparator2) Then
                        OperationToolStripMenuItem.DropDownItems.Add(OperationToolStripSeparator2)
                    End If
                    OperationToolStripMenuItem.Enabled = True
                    OperationLantaliaLinkToolStripMenuItem.Available = True
                    OperationToolStripSeparator2.Available = True
                End If
            Finally
                ' Runs on both success and exception, releasing the update and layout suspension
                ' started at the top.
                shtSystem.EndUpdate()
                shtOutdoor.EndUpdate()
                shtIndoor.EndUpdate()
                shtZoneNameSetting.EndUpdate()
                tabSetting.ResumeLayout()
                tabServer.ResumeLayout()
                ControlCommunicationTabControl.ResumeLayout()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' 選択した室外機の制御モードを変える
    ''' </summary>
    ''' <param name="targetOutdoor"></param>
    ''' <remarks></remarks>
    Private Sub ChangeControlMode(targetOutdoor As OutdoorSetting)
        ' Skipped while _isRun is set, so changes made programmatically (for example during
        ' NumberingInterfaceNo) do not change control modes.
        If Not _isRun Then

            ' SettingUtility applies the mode change to Settings for this outdoor unit.
            ' _isChangeControlIndoor is then set to record that indoor control data changed; this
            ' method never clears it.
            SettingUtility.ChangeControlMode(Settings, targetOutdoor)

            _isChangeControlIndoor = True
        End If
    End Sub

    ''' <summary>
    ''' 本体内蔵IOのDIO設定画面を更新する
    ''' </summary>
    ''' <param name="row">行index</param>
    ''' <param name="newFunction">新しい機能</param>
    ''' <param name="pulseSheet">パルス設定シートオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub ChangeBuildInIOEnableDio(row As Integer, newFunction As IOFunctions, pulseSheet As PulseSheets)

        ' Built-in IO exists only for INTELLIGENT_AE_200; for every other system type the DIO
        ' sheet is left untouched.
        If Settings.SystemType <> SystemTypes.INTELLIGENT_AE_200 Then
            '対象システム以外では何もしない
            Exit Sub
        End If

        If Not pulseSheet.CheckBuiltInIOInputRowTsc128(row) Then
            '本体内蔵IO関連の行ではなければ何もしない
            Exit Sub
        End If

        ' The caption in row-header column 2 of the pulse sheet holds the IO number, for example
        ' "5" gives 5. Int32.Parse throws FormatException if the caption is not numeric.
        Dim headerText As String = shtInterfaceSettingPulse.RowHeaders(2, row).Caption
        Dim convertPulseNo As Integer = Int32.Parse(headerText)
        Dim dioSheets As New DigitalIOSheets(shtInterfaceSettingDio, Settings)
        ' The flag is True only when the pulse row's function was set to None. DigitalIOSheets
        ' applies it to the DIO row with the same number, so the two sheets stay in step.
        dioSheets.ChangeBuildInIOEnable(newFunction = IOFunctions.None, convertPulseNo)

    End Sub

    ''' <summary>
    ''' 本体内蔵IOのパルス設定画面を更新する
    ''' </summary>
    ''' <param name="row">行index</param>
    ''' <param name="newFunction">新しい機能</param>
    ''' <param name="dioSheets">DIO設定シートオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub ChangeBuildInIOEnablePulse(row As Integer, newFunction As IOFunctions, dioSheets As DigitalIOSheets)

        ' This is the mirror of ChangeBuildInIOEnableDio, running from the DIO sheet toward the
        ' pulse sheet, and it is also limited to INTELLIGENT_AE_200.
        If Settings.SystemType <> SystemTypes.INTELLIGENT_AE_200 Then
            '対象システム以外では何もしない
            Exit Sub
        End If

        If Not dioSheets.CheckBuiltInIOInputRowTsc128(row) Then
            '本体内蔵IO関連の行ではなければ何もしない
            Exit Sub
        End If

        ' On the DIO sheet the IO number is in row-header column 3, not column 2 as on the pulse
        ' sheet.
        Dim headerText As String = shtInterfaceSettingDio.RowHeaders(3, row).Caption
        Dim convertPulseNo As Integer = Int32.Parse(headerText)
        Dim pulseSheet As New PulseSheets(shtInterfaceSettingPulse, Settings)
        pulseSheet.ChangeBuildInIOEnable(newFunction = IOFunctions.None, convertPulseNo)

    End Sub
#End Region

    ''' <summary>
    ''' Renumbers the interface addresses while _isRun is raised, so handlers gated on _isRun ignore
    ''' the rewrite. The previous value is restored rather than False, so an enclosing operation
    ''' that had already set _isRun keeps it set.
    ''' </summary>
    Private Sub NumberingInterfaceNo()
        Dim preStatus As Boolean = _isRun
        _isRun = True

        'インターフェースアドレスの採番
        Dim addressSheet As New AddressSheets(shtInterfaceAddress, Settings)
        addressSheet.NumberingAddressData()

        _isRun = preStatus
    End Sub

#Region "ゾーン表示制御"


    ''' <summary>
    ''' Adds a child zone under the selected tree node and starts renaming it. Other system types
    ''' ignore the call.
    ''' </summary>
    Public Sub AppendZone()
        Select Case Settings.SystemType
            Case SystemTypes.TAE_200
                'TAE-200のみゾーンの追加/削除可能。

                If TypeOf ZoneTreeView.SelectedNode.Tag Is ZoneComposite Then
                    ' The label comes from the level definition indexed by the selected node's
                    ' depth. For example, the root node has Level 0, so its new child is named
                    ' after Levels(0). Levels must have an entry at that index.
                    Dim newNode As New TreeNode(Settings.LevelSetting.Levels(ZoneTreeView.SelectedNode.Level).Name)
                    Dim addItem As New ZoneComposite(newNode.Text)
                    newNode.Tag = addItem

                    '親要素にコレクション要素を追加
                    DirectCast(ZoneTreeView.SelectedNode.Tag, ZoneComposite).Add(addItem)

                    '親ノードに子ノードを追加
                    ZoneTreeView.SelectedNode.Nodes.Add(newNode)

                    '親ノードを開く
                    ZoneTreeView.SelectedNode.Expand()
                    ' Selecting the new node and enabling LabelEdit before BeginEdit lets the user
                    ' type the zone name at once. The IsEditing check avoids starting a second
                    ' edit.
                    ZoneTreeView.SelectedNode = newNode
                    ZoneTreeView.LabelEdit = True
                    ' Shows the indoor sheet for the new, still empty zone and marks the window as
                    ' edited.
                    ShowIndoorSetting(addItem)
                    IsEdited = True

                    If Not newNode.IsEditing Then
                        newNode.BeginEdit()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only TAE_200 supports removal. A node without a parent (a root) can never be removed, and
    ''' the user must confirm with OK.
    ''' </summary>
    Private Sub RemoveZone()
        Select Case Settings.SystemType
            Case SystemTypes.TAE_200

                'TAE-200のみゾーンの追加/削除可能。
                If ZoneTreeView.SelectedNode IsNot Nothing _
                    AndAlso ZoneTreeView.SelectedNode.Parent IsNot Nothing Then


                    ' Message 204 is formatted with the node text as its single argument.
                    If MessageBox.Show(String.Format(MessageManager.GetMessage(204), ZoneTreeView.SelectedNode.Text), Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

                        ' Both the node and its parent must carry ZoneComposite tags; otherwise
                        ' the confirmation has no effect.
                        If TypeOf ZoneTreeView.SelectedNode.Parent.Tag Is ZoneComposite AndAlso _
                            TypeOf ZoneTreeView.SelectedNode.Tag Is ZoneComposite Then

                            '親ノード
                            Dim parentZone As ZoneComposite = DirectCast(ZoneTreeView.SelectedNode.Parent.Tag, ZoneComposite)

                            '削除対象ノード
                            Dim item As ZoneComposite = DirectCast(ZoneTreeView.SelectedNode.Tag, ZoneComposite)

                            ' The model is updated before the tree. After removal, model IDs and
                            ' serial numbers under the parent and outdoor model IDs are renumbered
                            ' so the remaining entries stay consecutive.
                            parentZone.Remove(item)

                            Dim indoorSheet As New IndoorSheets(shtIndoor, Settings, parentZone)
                            indoorSheet.NumberingModelID()
                            If Settings.SystemType = SystemTypes.TAE_200 Then

                                indoorSheet.NumberingSerialNo()
                            End If
                            Dim outdoorSheet As New OutdoorSheets(shtOutdoor, Settings)
                            outdoorSheet.NumberingModelID()
                            ' The tree node is removed only after the data changes, and the indoor
                            ' sheet then shows the parent zone.
                            ZoneTreeView.SelectedNode.Remove()
                            ShowIndoorSetting(parentZone)
                            IsEdited = True
                        End If
                    End If
                End If
        End Select
    End Sub


    ''' <summary>
    ''' 配下の室内機設定を表示する。
    ''' </summary>
    ''' <param name="composite"></param>
    ''' <remarks></remarks>
    Private Sub ShowIndoorSetting(composite As ZoneComposite)

        ' The outdoor sheet wrapper is put in its running state for the duration of the indoor
        ' refill and taken out again afterwards.
        Dim outdoorSheet As New OutdoorSheets(shtOutdoor, Settings)
        outdoorSheet.ChangeRunning(True)

        Dim indoorSheet As New IndoorSheets(shtIndoor, Settings, composite)
        indoorSheet.SetValue()

        outdoorSheet.ChangeRunning(False)

        ' Outdoor model IDs are renumbered only if the zone has indoor units; a newly added empty
        ' zone skips this.
        If composite.GetIndoorList().Count > 0 Then
            outdoorSheet.NumberingModelID()
        End If
    End Sub

#End Region

#Region "シートタブ操作"

    ''' <summary>
    ''' Convenience overload that wraps column and row into a Position.
    ''' </summary>
    Public Sub SetSheetFocus(column As Integer, row As Integer, sheets As UI.Forms.Control.SettingSheet)
        SetSheetFocus(New Position(column, row), sheets)
    End Sub

    ''' <summary>
    ''' Select Case True runs the first branch whose sheet equals the argument. It selects the outer
    ''' tab page, then any inner tab page, and finally sets the active cell. If no branch matches,
    ''' only ActivePosition is set.
    ''' </summary>
    Public Sub SetSheetFocus(position As GrapeCity.Win.ElTabelleSheet.Position, sheets As UI.Forms.Control.SettingSheet)

        Try

            Select Case True
                Case shtSystem.Equals(sheets)
                    tabSetting.SelectTab(SystemTabPage)
                Case shtServerSetting.Equals(sheets)
                    tabSetting.SelectTab(ServerTabPage)
                    tabServer.SelectTab(ServerSettingTabPage)
                Case shtInterfaceAddress.Equals(sheets)
                    tabSetting.SelectTab(ServerTabPage)
                    tabServer.SelectTab(InterfaceAddressTabPage)
                Case shtInterfaceSettingDio.Equals(sheets), _
                    shtInterfaceSettingPulse.Equals(sheets), _
                    BuiltInIoChannelSheet.Equals(sheets)
                    tabSetting.SelectTab(ServerTabPage)
                    tabServer.SelectTab(InterfaceSettingTabPage)
                Case shtZoneNameSetting.Equals(sheets)
                    tabSetting.SelectTab(ZoneTabPage)
                Case shtOutdoor.Equals(sheets)
                    tabSetting.SelectTab(OutdoorTabPage)
                Case shtIndoor.Equals(sheets)
                    tabSetting.SelectTab(IndoorTabPage)
                Case shtCustom.Equals(sheets)
                    tabSetting.SelectTab(OtherTabPage)
                Case DemandIndoorSheet.Equals(sheets)
                    tabSetting.SelectTab(DemandTabPage)
                    DemandTabControl.SelectTab(DemandIndoorTabPage)
                Case DemandOutdoorSheet.Equals(sheets)
                    tabSetting.SelectTab(DemandTabPage)
                    DemandTabControl.SelectTab(DemandOutdoorTabPage)
                Case ControlLinkSheet.Equals(sheets), _
                    ControlObjectSheet.Equals(sheets), _
                    ControlPrioritySheet.Equals(sheets), _
                    ControlPartnerSheet.Equals(sheets), _
                    ControlForeignDeviceSheet.Equals(sheets)
                    tabSetting.SelectTab(ControlCommunicationTabPage)
                    ' For the control sheets the inner tab page is the sheet's Parent, which must
                    ' be a TabPage; an InvalidCastException here is not caught.
                    ControlCommunicationTabControl.SelectTab(DirectCast(sheets.Parent, System.Windows.Forms.TabPage))

                Case ControlDemandSheet.Equals(sheets), _
                    ControlFireAlarmSheet.Equals(sheets), _
                    ControlPowerOutageSheet.Equals(sheets), _
                    ControlSecuritySheet.Equals(sheets), _
                    ControlPrivatePowerGenerationSheet.Equals(sheets), _
                    ControlGeneralSheet.Equals(sheets), _
                    ControlModeSheet.Equals(sheets)
                    tabSetting.SelectTab(ControlIndoorTabPage)
                    ControlIndoorTabControl.SelectTab(DirectCast(sheets.Parent, System.Windows.Forms.TabPage))
                Case shtDigitalIOEquipment.Equals(sheets)
                    tabSetting.SelectTab(DigitalIOEquipmentTabPage)
            End Select
            sheets.ActivePosition = position

        Catch ex As ArgumentOutOfRangeException
            ' ArgumentOutOfRangeException derives from ArgumentException, so it must be caught
            ' first. Both are only traced and swallowed, and the focus request is abandoned.
            Trace.Write(ex)
        Catch ex As ArgumentException
            Trace.Write(ex)
        End Try
    End Sub
#End Region

    Public Sub SetZoneFocus(indoor As IndoorSetting)
        ' Resolves the zone that holds the indoor unit; a Nothing result is handled by the
        ' overload below.
        SetZoneFocus(Settings.ZoneSetting.GetZone(indoor))
    End Sub

    Public Sub SetZoneFocus(zone As ZoneComposite)
        ' Starts the search at the first root node, so the tree must have at least one node.
        SetZoneFocus(zone, ZoneTreeView.Nodes(0))
    End Sub

    ''' <summary>
    ''' Depth-first search that selects the node whose Tag is the same object as the zone, compared
    ''' by reference. Callers further up keep iterating after a match, so if several nodes carried
    ''' the same zone, the last one visited would end up selected.
    ''' </summary>
    Public Sub SetZoneFocus(zone As ZoneComposite, node As TreeNode)
        If zone Is Nothing Then
            Exit Sub
        End If

        If node.Tag Is zone Then
            ZoneTreeView.SelectedNode = node
            Exit Sub
        End If
        For Each child As TreeNode In node.Nodes
            SetZoneFocus(zone, child)
        Next
    End Sub

#Region "ゾーン名称＆サーバー/IPアドレス"
    ''' <summary>
    ''' ゾーン名称を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGroupName()

        ' DefineManager writes the zone names into Settings, and the tag captions are then
        ' refreshed to show them.
        Dim manager As New DefineManager
        manager.SetZoneName(Settings, True)

        ChangeZoneNameTagCaption()
    End Sub

    ''' <summary>
    ''' サーバー一覧をコンボボックスに追加
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetServerCombobox()

        ' Rebuilt from scratch on each call. _selectedGatawayNo is 1-based, and 0 also selects the
        ' first item.
        cmbServer.Items.Clear()

        Select Case Settings.SystemType

            Case SystemTypes.AE_200, SystemTypes.STANDARD_AE_200, SystemTypes.INTELLIGENT_AE_200

                ' US AE_200 lists one entry per gateway and is enabled only when there is more
                ' than one gateway.
                If Settings.CountryType = CountryTypes.USA AndAlso Settings.SystemType = SystemTypes.AE_200 Then
                    For i As Integer = 0 To Settings.SystemSetting.GatewayCount - 1
                        cmbServer.Items.Add(Settings.IntelligentServerSettings(i).MasterName)
                    Next
                    cmbServer.SelectedIndex = 0
                    cmbServer.Enabled = Settings.SystemSetting.GatewayCount > 1
                Else
                    ' Other AE-200 types show two fixed entries, enabled only when at least one IO
                    ' kit is configured.
                    cmbServer.Items.Add(MessageManager.GetMessage(260))
                    cmbServer.Items.Add(MessageManager.GetMessage(254))
                    cmbServer.SelectedIndex = 0
                    cmbServer.Enabled = Settings.SystemSetting.IOKitCount > 0
                End If

            Case SystemTypes.HOTEL, SystemTypes.STANDARD_TCS_H, SystemTypes.GATEWAY_TCS_H, SystemTypes.INTELLIGENT_TCS_H

                ' Hotel and TCS-H have a single fixed entry, so the gateway number is reset to 0,
                ' the combo box is disabled and its panel hidden.
                cmbServer.Items.Add(MessageManager.GetMessage(255))
                _selectedGatawayNo = 0
                cmbServer.SelectedIndex = 0
                cmbServer.Enabled = False

                ServerFlowLayoutPanel.Visible = False


            Case SystemTypes.TAE_200

                ' Without an integration server, TAE_200 offers only the web server entry.
                If Settings.SystemSetting.IntegrationServer <> Permissions.PERMISSION Then
                    cmbServer.Items.Add(Settings.WebServerSetting.MasterName)
                    _selectedGatawayNo = 0
                Else
                    For i As Integer = 0 To Settings.SystemSetting.GatewayCount - 1
                        cmbServer.Items.Add(Settings.GatawayServerSettings(i).MasterName)
                    Next
                    ' A stored number beyond the list is reset to 1. For example, with 3 gateways
                    ' a stored 5 becomes 1 and selects index 0, while a stored 3 is kept and
                    ' selects index 2.
                    If cmbServer.Items.Count < _selectedGatawayNo Then
                        _selectedGatawayNo = 1
                    End If
                End If
                If cmbServer.Items.Count <> 0 Then
                    If _selectedGatawayNo > 0 Then
                        cmbServer.SelectedIndex = _selectedGatawayNo - 1
                    Else
                        cmbServer.SelectedIndex = _selectedGatawayNo
                    End If
                End If
                cmbServer.Enabled = cmbServer.Items.Count > 1

            Case SystemTypes.FMC

                For i As Integer = 0 To Settings.SystemSetting.GatewayCount - 1
                    cmbServer.Items.Add(Settings.GatawayServerSettings(i).MasterName)
                Next
                If cmbServer.Items.Count < _selectedGatawayNo Then
                    _selectedGatawayNo = 1
                End If
                If cmbServer.Items.Count <> 0 Then
                    If _selectedGatawayNo > 0 Then
                        cmbServer.SelectedIndex = _selectedGatawayNo - 1
                    Else
                        cmbServer.SelectedIndex = _selectedGatawayNo
                    End If
                End If
                ' For FMC the panel is shown only when more than one gateway can be chosen.
                cmbServer.Enabled = cmbServer.Items.Count > 1
                ServerFlowLayoutPanel.Visible = cmbServer.Enabled
        End Select
    End Sub
#End Region


End Class

' Backs the indoor-control, operating-mode and digital I/O equipment parts of the system settings
' window, plus its load and close steps. The indoor-control tabs share one pair of set and release
' buttons: they move onto whichever tab is selected, and a click applies a level to that tab's
' sheet through Sheets.ControlIndoorSheets. Mode-sheet events go to Sheets.ControlModeSheets.
' Equipment-sheet edits are limited by UTF-8 byte length, Ctrl-fill copied down a column, checked
' for equipment number, and written into the DigitalIOEquipmentSetting kept in each row's Tag. The
' shared fields _oldActiveCellValue and _ctrlPress carry state between these handlers, and
' IsEdited records that something changed.
#Region " Imports "

Imports PSC.Framework.UI
Imports valriviaEntity = PSC.Framework.Entity
Imports Entity = Midarel.Entity
Imports GrapeCity.Win.ElTabelleSheet.Extenders
Imports GrapeCity.Win.ElTabelleSheet

#End Region

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region " Variables "

#End Region

#Region " Properties "

#End Region

#Region " 按鈕事件 "

    ''' <summary>
    ''' Moves the one shared pair of set/release buttons onto the top panel of the selected tab and
    ''' right-aligns them there. Example: release.Left 200 and setup.Right 190 give a gap of 10;
    ''' with a panel 500 wide and buttons 80 wide, release.Left becomes 420 and setup.Left becomes
    ''' 420 - 80 - 10 = 330.
    ''' </summary>
    Private Sub ControlTabControl_Selected(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlIndoorTabControl.Selected
        Try
            ' With no tab selected there is no panel to place the buttons on.
            If Me.ControlIndoorTabControl.SelectedTab Is Nothing Then
                Exit Sub
            End If

            Dim dbls As System.Windows.Forms.Panel = Nothing
            Dim buttonGap As Integer
            ' Select Case True takes the first branch whose comparison is true; the general tab
            ' maps to the external-device top panel.
            Select Case True
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlDemandTabPage)
                    dbls = Me.ControlDemandTopPanel
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlFireAlarmTabPage)
                    dbls = Me.ControlFireAlarmTopPanel
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlPowerOutageTabPage)
                    dbls = Me.ControlPowerOutageTopPanel
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlSecurityTabPage)
                    dbls = Me.ControlSecurityTopPanel
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlPrivatePowerGenerationTabPage)
                    dbls = Me.ControlPrivatePowerGenerationTopPanel
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlGeneralTabPage)
                    dbls = Me.ControlExternalDeviceTopPanel
                ' On any other tab the buttons stay where they are.
                Case Else
                    Exit Sub
            End Select

            Me.ControlSetupActionButton.Parent = dbls
            Me.ControlReleaseActionButton.Parent = dbls

            ' The gap is measured from the buttons' current positions before either is moved, so
            ' the spacing between them is kept after realignment.
            buttonGap = Me.ControlReleaseActionButton.Left - Me.ControlSetupActionButton.Right

            Me.ControlReleaseActionButton.Left = dbls.Width - Me.ControlReleaseActionButton.Width
            Me.ControlSetupActionButton.Left = Me.ControlReleaseActionButton.Left - Me.ControlSetupActionButton.Width - _
                                               buttonGap
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ControlSetupActionButton 按鈕選中
    ''' </summary>
    Private Sub ControlSetupActionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlSetupActionButton.Click
        ' Marks the settings as edited and applies level d to the sheet of the selected tab; every
        ' tab uses 1 except the demand tab, which takes its level from the combo box.
        Try
            Me.IsEdited = True

            Dim dbls As SFC.UI.Forms.Control.SettingSheet = Nothing
            Dim d As Integer = 1

            Select Case True
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlDemandTabPage)
                    dbls = Me.ControlDemandSheet
                    ' Convert.ToInt32 turns a Nothing SelectedValue into 0, which would apply the
                    ' same value that the release button uses.
                    d = Convert.ToInt32(Me.ControlLevelComboBox.SelectedValue)
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlFireAlarmTabPage)
                    dbls = Me.ControlFireAlarmSheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlPowerOutageTabPage)
                    dbls = Me.ControlPowerOutageSheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlSecurityTabPage)
                    dbls = Me.ControlSecuritySheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlPrivatePowerGenerationTabPage)
                    dbls = Me.ControlPrivatePowerGenerationSheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlGeneralTabPage)
                    dbls = Me.ControlGeneralSheet
                Case Else
                    Exit Sub
            End Select

            ' A new helper wraps the chosen sheet and Settings on each click, so no state carries
            ' over between clicks.
            Dim dblPlan As New Sheets.ControlIndoorSheets(dbls, Me.Settings)
            dblPlan.ChangeControlSetting(d)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ControlReleaseActionButton 按鈕選中
    ''' </summary>
    Private Sub ControlReleaseActionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlReleaseActionButton.Click
        ' Same tab-to-sheet mapping as the set button, but it always applies 0 rather than a
        ' level.
        Try
            Me.IsEdited = True

            Dim dbls As SFC.UI.Forms.Control.SettingSheet = Nothing

            Select Case True
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlDemandTabPage)
                    dbls = Me.ControlDemandSheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlFireAlarmTabPage)
                    dbls = Me.ControlFireAlarmSheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlPowerOutageTabPage)
                    dbls = Me.ControlPowerOutageSheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlSecurityTabPage)
                    dbls = Me.ControlSecuritySheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlPrivatePowerGenerationTabPage)
                    dbls = Me.ControlPrivatePowerGenerationSheet
                Case Me.ControlIndoorTabControl.SelectedTab.Equals(Me.ControlGeneralTabPage)
                    dbls = Me.ControlGeneralSheet
                Case Else
                    Exit Sub
            End Select

            Dim dblPlan As New Sheets.ControlIndoorSheets(dbls, Me.Settings)
            dblPlan.ChangeControlSetting(0)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#End Region

#Region " 運行模式變更 "

    Private Sub ControlModeSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles ControlModeSheet.CellNotify
        Try
            ' Only the Fix notification is acted on; it has the mode helper fix up the sheet's
            ' check boxes, and other notifications are ignored.
            Select Case e.Name
                Case CellNotifyEvents.Fix
                    Dim dblPlan As New Sheets.ControlModeSheets(Me.ControlModeSheet, Me.Settings)
                    dblPlan.FixedCheckBox()
            End Select
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub ControlModeSheet_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles ControlModeSheet.ValueChanged
        Try
            ' When the sheet's Reentrant flag is off, the change is ignored, so IsEdited is not
            ' set and GetChangedValue is not called.
            If Not Me.ControlModeSheet.Reentrant Then
                Exit Sub
            End If

            Me.IsEdited = True
            Dim dblPlan As New Sheets.ControlModeSheets(Me.ControlModeSheet, Me.Settings)
            dblPlan.GetChangedValue(e.Position)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#End Region

#Region " 設定檔資料設置 "

#Region " 設備 "

    Private Sub shtDigitalIOEquipment_BlockSelected(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.BlockSelectedEventArgs) Handles shtDigitalIOEquipment.BlockSelected
        Try
            ' Block selection and cell click both refresh the enabled state of the equipment menu,
            ' so it follows whatever is currently selected.
            Me.ChangeDigitalIOEquipmentMenuEnabled()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub shtDigitalIOEquipment_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles shtDigitalIOEquipment.CellClick
        Try
            Me.ChangeDigitalIOEquipmentMenuEnabled()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 輸入控制
    ''' </summary>
    Private Sub shtDigitalIOEquipment_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles shtDigitalIOEquipment.CellNotify
        ' Column 4 limits the text by UTF-8 byte count rather than by character count. Example:
        ' with MaxLength 10, text of four 3-byte characters is 12 bytes, which exceeds 10, so the
        ' text reverts to _oldActiveCellValue. A MaxLength of 0 or less means no limit here.
        Try
            Select Case e.Name
                Case CellNotifyEvents.TextChanged
                    Select Case e.Position.Column
                        Case 4
                            Dim dblCount As Integer = System.Text.Encoding.UTF8.GetByteCount(Me.shtDigitalIOEquipment.ActiveCell.Text)

                            Dim dblTail As Editors.TextEditor = CType(Me.shtDigitalIOEquipment.ActiveCell.Editor, Editors.TextEditor)
                            If dblTail.MaxLength > 0 AndAlso dblTail.MaxLength < dblCount Then
                                Dim dblStart As Integer = dblTail.SelectionStart
                                Me.shtDigitalIOEquipment.ActiveCell.Text = Me._oldActiveCellValue
                                ' After the revert, the caret is put one position before where it
                                ' stood with the rejected input.
                                dblTail.SelectionStart = dblStart - 1
                            Else
                                ' Accepted text becomes the fallback for the next rejected
                                ' keystroke.
                                Me._oldActiveCellValue = Me.shtDigitalIOEquipment.ActiveCell.Text
                            End If
                    End Select
            End Select
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub shtDigitalIOEquipment_EnterEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.EnterEditEventArgs) Handles shtDigitalIOEquipment.EnterEdit
        Try
            ' Seeds the fallback when editing starts, so the first rejected keystroke restores the
            ' text that was there before the edit.
            Me._oldActiveCellValue = Me.shtDigitalIOEquipment.ActiveCell.Text
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub shtDigitalIOEquipment_FillingData(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.FillingDataEventArgs) Handles shtDigitalIOEquipment.FillingData
        ' dblBegun records whether BeginOperation ran, so the Finally block only resets IsRunning
        ' and calls EndOperation in that case.
        Dim dblBegun As Boolean = False
        Try
            If Not Me.shtDigitalIOEquipment.Reentrant Then
                Exit Sub
            End If
            Select Case e.OriginalRange.LeftColumn
                ' The name column is filled by FillName; every other column copies only while Ctrl
                ' is held and only when the column uses a SuperiorComboEditor.
                Case 4
                    Me.FillName(shtDigitalIOEquipment, e)
                Case Else
                    If Not Me._ctrlPress Then
                        Exit Sub
                    End If
                    If Not TypeOf Me.shtDigitalIOEquipment.Columns(e.OriginalRange.LeftColumn).Editor Is Editors.SuperiorComboEditor Then
                        Exit Sub
                    End If

                    Dim dblValue As Object
                    ' The value of the cell the fill started from is read once and then copied to
                    ' the other rows.
                    dblValue = Me.shtDigitalIOEquipment.GetValue(e.OriginalRange.Position)

                    Me.shtDigitalIOEquipment.BeginOperation()
                    dblBegun = True
                    Me.shtDigitalIOEquipment.IsRunning = True

                    e.ActionType = ActionType.Value

                    ' Example: original row 2 with a current range of rows 2 to 5 writes the value
                    ' into rows 3, 4 and 5; row 2 is skipped because it already holds the value.
                    For dblIndex As Integer = e.CurrentRange.TopRow To e.CurrentRange.BottomRow
                        If e.OriginalRange.Position.Row <> dblIndex Then
                            Me.shtDigitalIOEquipment.SetValue(e.CurrentRange.LeftColumn, dblIndex, dblValue)
                        End If
                    Next
            End Select

            ' Leaves the Try block. Finally still runs, so IsRunning is reset and EndOperation
            ' is called on every path where BeginOperation was called.
            Exit Try
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            If dblBegun Then
                Me.shtDigitalIOEquipment.IsRunning = False
                Me.shtDigitalIOEquipment.EndOperation()
            End If
        End Try
    End Sub

    Private Sub shtDigitalIOEquipment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shtDigitalIOEquipment.KeyDown
        Try
            ' KeyDown and KeyUp keep _ctrlPress in step with the Ctrl key, and FillingData reads
            ' it to decide whether to copy combo values.
            If e.KeyCode = Keys.ControlKey Then
                Me._ctrlPress = True
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub shtDigitalIOEquipment_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shtDigitalIOEquipment.KeyUp
        Try
            If e.KeyCode = Keys.ControlKey Then
                Me._ctrlPress = False
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the equipment number column (16) when editing ends, and only for rows whose Tag is
    ''' a DigitalIOEquipmentSetting.
    ''' </summary>
    Private Sub shtDigitalIOEquipment_LeaveEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveEditEventArgs)
        Try
            If Not Me.shtDigitalIOEquipment.Reentrant Then
                Exit Sub
            End If

            If TypeOf Me.shtDigitalIOEquipment.Rows(Me.shtDigitalIOEquipment.ActivePosition.Row).Tag Is Midarel.Entity.DigitalIOEquipmentSetting Then
                Dim dblPlan As New Sheets.DigitalIOEquipmentSheets(Me.shtDigitalIOEquipment, Me.Settings)
                Select Case Me.shtDigitalIOEquipment.ActivePosition.Column
                    Case 16
                        ' A number accepted by CheckEquipmentNumber leaves the row with no error
                        ' text and lets editing end normally.
                        If dblPlan.CheckEquipmentNumber(Me.shtDigitalIOEquipment.ActiveCell.Value) Then
                            Exit Sub
                        End If

                        ' On a rejected number the row gets error text from message 901, then
                        ' message 902 asks the user; OK cancels leaving the edit, so the cell
                        ' stays in edit mode.
                        Me.shtDigitalIOEquipment.Rows(Me.shtDigitalIOEquipment.ActivePosition.Row).ErrorText = Me.MessageManager.GetMessage(901)
                        If Me.MessageManager.Show(902, Windows.Forms.MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                            e.Cancel = True
                        Else
                            ' On Cancel, if the sheet is still editing, the error text is cleared
                            ' and the active cell's Value is set from the sheet's CellValue at the
                            ' active position.
                            If Me.shtDigitalIOEquipment.EditState Then
                                Me.shtDigitalIOEquipment.Rows(Me.shtDigitalIOEquipment.ActivePosition.Row).ErrorText = String.Empty
                                Me.shtDigitalIOEquipment.CellPosition = Me.shtDigitalIOEquipment.ActivePosition
                                Me.shtDigitalIOEquipment.ActiveCell.Value = Me.shtDigitalIOEquipment.CellValue
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the changed cell into the DigitalIOEquipmentSetting in the row's Tag, with each
    ''' column index mapped to one property; rows without such a Tag are not touched and do not set
    ''' IsEdited.
    ''' </summary>
    Private Sub shtDigitalIOEquipment_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs)
        Try
            If Not Me.shtDigitalIOEquipment.Reentrant Then
                Exit Sub
            End If

            If TypeOf Me.shtDigitalIOEquipment.Rows(e.Position.Row).Tag Is Midarel.Entity.DigitalIOEquipmentSetting Then
                Me.IsEdited = True

                Dim dblSetting As Midarel.Entity.DigitalIOEquipmentSetting = CType(Me.shtDigitalIOEquipment.Rows(e.Position.Row).Tag, Midarel.Entity.DigitalIOEquipmentSetting)

                Select Case e.Position.Column
                    Case 0
                        dblSetting.DeviceOperationMonitoringChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 1
                        dblSetting.DeviceAlarmMonitoringChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 2
                        dblSetting.DeviceOperationOutputChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 3
                        dblSetting.DeviceProhibitedHandOutputChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 4
                        ' The name is taken with GetText, the displayed text, rather than with
                        ' GetValue as the other columns are.
                        dblSetting.EquipmentName = Me.shtDigitalIOEquipment.GetText(e.Position)
                    Case 5
                        dblSetting.FloorNo = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 6
                        dblSetting.TenantNo = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 7
                        dblSetting.AreaNo = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 8
                        dblSetting.DoorLockChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 9
                        dblSetting.FireAlarmChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 10
                        dblSetting.InputStopChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 11
                        dblSetting.InputOperationChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 12
                        dblSetting.OutputAlarmChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 13
                        dblSetting.OutputOperationChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 14
                        dblSetting.PowerMeterChannel = Me.shtDigitalIOEquipment.GetValue(e.Position)
                    Case 15
                        dblSetting.PowerFactor = Convert.ToDouble(Me.shtDigitalIOEquipment.GetValue(e.Position))
                    Case 16
                        dblSetting.EquipmentNumber = Me.shtDigitalIOEquipment.GetValue(e.Position)
                End Select
                ' Once a value is committed, the fallback used by the byte-length check is
                ' cleared.
                Me._oldActiveCellValue = String.Empty
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#End Region

#End Region

#Region " Form event handlers "

#Region " 視窗載入事件 "

    ''' <summary>
    ''' 系統設置資訊載入作業
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Applies the style first, then restores saved positions only when SavePosition is set,
        ' then initializes; an error is only written to the trace, not shown to the user.
        Try
            Me.LoadStyle()

            If Me.SavePosition Then
                Me.PositionManager.Load()
            End If

            Me.Initialize()
        Catch ex As Exception
            Trace.TraceError(ex.ToString)
        End Try
    End Sub

#End Region

#Region " 關閉視窗 "

    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            ' The base close runs first; the owner window is shown again in Finally, so it
            ' reappears even if the base call throws.
            MyBase.OnFormClosed(e)
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Me.Owner.Show()
        End Try
    End Sub

#End Region

#End Region

End Class

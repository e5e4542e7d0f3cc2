' Keeps the system sheet and the in-memory settings in step, and keeps text limits and the
' daily-report date valid while a cell is edited. When a value changes, the handler reads it back
' from the sheet, converts it, and writes it into Settings, picking the target by the row's
' SystemSettingRows value. Some rows also turn other cells on or off, clamp related values, or
' call the window's refresh routines for the server, interface, channel and control sheets.
' EnterEdit saves the cell text in _oldActiveCellValue. CellNotify restores that text when a typed
' value is too long, and ValueChanged clears it.
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports PSC.Framework.Util
Imports Midarel.SFC.Utility

Partial Public Class SystemConfigurationWindow
    Inherits Midarel.SFC.BaseWindow

    '** 系統 シート

    '** 内蔵I/O シート

    '** 制御機能シート

    '** 制御対象シート

#Region "イベント"

#Region "シート変更イベント"

#Region "system change event"

    '***********************************************************************************
    '* system sheet value changed event
    '* 
    '* control		: shtSystem sheet
    '* event		: ValueChanged event
    '* class id		: shtSystem_ValueChanged
    '***********************************************************************************
    Private Sub shtSystem_ValueChanged(sender As Object, e As ValueChangedEventArgs)

        '編集の有無を設定
        Me.IsEdited = True

        ' The row index is compared with SystemSettingRows members, so the sheet's row order must
        ' match that enum. A row with no matching Case is ignored, and only IsEdited changes.
        Select Case e.Position.Row
            Case SystemSettingRows.BuildingName
                Dim buildingName As String = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.BuildingName = buildingName

                ' The building name is also the name of the top zone, so the first tree node and
                ' ZoneSetting.Name follow it. The tree must hold at least one node when this runs.
                Me.ZoneTreeView.Nodes.Item(0).Text = buildingName
                Me.Settings.ZoneSetting.Name = buildingName

            Case SystemSettingRows.ControllerNo
                ' The controller number is only stored for Standard and Compliant systems. For any
                ' other type, the sheet keeps the edit but Settings is left unchanged.
                If Me.Settings.SystemType = SystemTypes.Standard OrElse _
                    Me.Settings.SystemType = SystemTypes.Compliant Then
                    Dim controllerNo As Integer = Me.shtSystem.GetValue(e.Position)
                    Me.Settings.SystemSetting.ControllerNo = CType(controllerNo, ControllerNoTypes)
                    Me.ChangeServerVisible()
                    Me.ChangeServerItem()
                End If

            Case SystemSettingRows.ServerIntegration
                ' Server integration matters only for CompliantCM. Its value decides whether a
                ' gateway count can be entered and how many indoor units the server can take.
                If Me.Settings.SystemType = SystemTypes.CompliantCM Then

                    Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                    Me.Settings.SystemSetting.IntegrationServer = CType(val, Permissions)

                    ' A SystemSheets helper is built on each change over the same sheet and
                    ' settings. It holds no state between events.
                    Dim sysSheets As New Sheets.SystemSheets(Me.shtSystem, Me.Settings)
                    If Me.Settings.SystemSetting.IntegrationServer <> Permissions.Prohibition Then
                        Me.shtSystem(0, SystemSettingRows.IntegrationGateway).Enabled = True

                        ' The indoor-unit cap grows with the gateway count. For example, two
                        ' gateways allow twice IndoorMaxUnitToServer, and three allow three times
                        ' that.
                        Dim maxUnitToServer As Integer = Me.Settings.SystemSetting.GatewayCount * Midarel.SFC.SystemConfigurationWindow.IndoorMaxUnitToServer
                        If Me.Settings.SystemSetting.IndoorUnitCount > maxUnitToServer Then
                            ' The current count is cut down before the new maximum is applied, so
                            ' the cell never keeps a value above its limit.
                            Me.shtSystem.SetValue(0, SystemSettingRows.IndoorUnit, maxUnitToServer)
                        End If
                        sysSheets.SetMaxValue(0, SystemSettingRows.IndoorUnit, maxUnitToServer)
                        ' With integration allowed, the first row header on the server sheet reads
                        ' as a single server. Otherwise it reads as a server group, and the names
                        ' are then rebuilt to match.
                        Me.shtServerSetting.RowHeaders(0, 0).Caption = Me.MessageManager.GetMessage(MessageCodes.Server)
                    Else
                        ' When integration is prohibited, the gateway count is forced to zero and
                        ' locked. The cap falls back to one IndoorMaxUnitToServer.
                        Me.shtSystem.SetValue(0, SystemSettingRows.IntegrationGateway, 0)
                        Me.shtSystem(0, SystemSettingRows.IntegrationGateway).Enabled = False

                        If Me.Settings.SystemSetting.IndoorUnitCount > Midarel.SFC.SystemConfigurationWindow.IndoorMaxUnitToServer Then
                            Me.shtSystem.SetValue(0, SystemSettingRows.IndoorUnit, Midarel.SFC.SystemConfigurationWindow.IndoorMaxUnitToServer)
                        End If
                        sysSheets.SetMaxValue(0, SystemSettingRows.IndoorUnit, Midarel.SFC.SystemConfigurationWindow.IndoorMaxUnitToServer)
                        Me.shtServerSetting.RowHeaders(0, 0).Caption = Me.MessageManager.GetMessage(MessageCodes.ServerGroup)
                    End If

                    ' SetName runs after the header caption has changed, so the server names are
                    ' rebuilt under the new caption.
                    Dim serverSheet As New Sheets.ServerSheets(Me.shtServerSetting, Me.Settings)
                    serverSheet.SetName()

                    ' Numbering runs last, after server visibility and items have been updated for
                    ' the new integration state.
                    Me.ChangeServerVisible()
                    Me.ChangeServerItem()
                    Me.NumberingInterfaceNo()
                End If
            Case SystemSettingRows.IntegrationGateway
                ' GatewayCount is stored for every system type. Only CompliantCM then adjusts the
                ' unit cap and the integration flag.
                Dim val As Integer = CInt(Me.shtSystem.GetValue(e.Position))
                Me.Settings.SystemSetting.GatewayCount = val

                Select Case Me.Settings.SystemType
                    Case SystemTypes.CompliantCM

                        Dim sysSheets As New Sheets.SystemSheets(Me.shtSystem, Me.Settings)
                        ' For example, entering 2 gateways caps indoor units at 2 ×
                        ' IndoorMaxUnitToServer and switches ServerIntegration to Permission.
                        ' Entering 0 restores the single-server cap and switches Permission back
                        ' to Prohibition. Together with the ServerIntegration case, this keeps
                        ' both cells consistent.
                        If val > 0 Then
                            Dim maxUnitToServer As Integer = Me.Settings.SystemSetting.GatewayCount * Midarel.SFC.SystemConfigurationWindow.IndoorMaxUnitToServer
                            If Me.Settings.SystemSetting.IndoorUnitCount > maxUnitToServer Then
                                Me.shtSystem.SetValue(0, SystemSettingRows.IndoorUnit, maxUnitToServer)
                            End If
                            sysSheets.SetMaxValue(0, SystemSettingRows.IndoorUnit, maxUnitToServer)

                            If Me.Settings.SystemSetting.IntegrationServer <> Permissions.Permission Then
                                Me.shtSystem.SetValue(0, SystemSettingRows.ServerIntegration, Permissions.Permission)
                            End If

                        Else
                            If Me.Settings.SystemSetting.IndoorUnitCount > Midarel.SFC.SystemConfigurationWindow.IndoorMaxUnitToServer Then
                                Me.shtSystem.SetValue(0, SystemSettingRows.IndoorUnit, Midarel.SFC.SystemConfigurationWindow.IndoorMaxUnitToServer)
                            End If

                            sysSheets.SetMaxValue(0, SystemSettingRows.IndoorUnit, Midarel.SFC.SystemConfigurationWindow.IndoorMaxUnitToServer)

                            If Me.Settings.SystemSetting.IntegrationServer = Permissions.Permission Then
                                Me.shtSystem.SetValue(0, SystemSettingRows.ServerIntegration, Permissions.Prohibition)
                            End If
                        End If

                End Select

                ' Server and interface visibility and the channel items depend on the gateway
                ' count, so they are refreshed for every system type.
                Me.ChangeServerVisible()
                Me.ChangeServerItem()
                Me.ChangeInterfaceVisible()
                Me.ChangeChannelItem()

            Case SystemSettingRows.BuiltInIO
                Select Case Me.Settings.SystemType
                    ' On Standard and Compliant systems, the built-in I/O choice changes which
                    ' servers, interfaces and channels exist, so all of them are refreshed and
                    ' renumbered.
                    Case SystemTypes.Standard, SystemTypes.Compliant
                        Dim bio As Integer = Me.shtSystem.GetValue(e.Position)
                        Me.Settings.SystemSetting.ControllerBuiltInIO = CType(bio, Permissions)
                        Me.ChangeServerVisible()
                        Me.ChangeServerItem()
                        Me.ChangeChannelItem()
                        Me.NumberingInterfaceNo()
                        Me.ChangeInterfaceVisible()
                        Me.ChangeInterfaceItem()
                        Me.ChangeChannelItem()
                        ' A value of 0 also rebuilds the demand sheet.
                        If bio = 0 Then
                            Me.ChangeDemandSheet()
                        End If
                    Case SystemTypes.CompliantBasic, SystemTypes.CompliantAdvanced, SystemTypes.CompliantMulti, SystemTypes.CompliantTouch
                        Dim bio As Integer = Me.shtSystem.GetValue(e.Position)
                        Me.Settings.SystemSetting.ControllerBuiltInIO = CType(bio, Permissions)
                        ' On the other compliant types, a value of 1 fills the built-in I/O
                        ' channel sheet from the settings. Any other value clears the built-in I/O
                        ' interfaces held in CompliantSetting.
                        If bio = 1 Then
                            Dim builtInIoSheets As New Sheets.BuiltInIOSheets(Me.BuiltInIoChannelSheet, Me.Settings)
                            builtInIoSheets.SetValue()
                        Else
                            Me.Settings.CompliantSetting.BuiltInIOInterfaceClear()
                        End If
                        Me.ChangeChannelItem()
                End Select

            Case SystemSettingRows.IOKit
                If Me.Settings.SystemType = SystemTypes.Standard OrElse Me.Settings.SystemType = SystemTypes.Compliant Then
                    ' Numbering runs here before IOKitCount is updated. The visibility and item
                    ' refreshes after it see the new count.
                    Me.NumberingInterfaceNo()
                    Dim kit As Integer = Me.shtSystem.GetValue(e.Position)
                    Me.Settings.SystemSetting.IOKitCount = kit
                    Me.ChangeServerVisible()
                    Me.ChangeServerItem()
                    Me.ChangeChannelItem()
                    Me.ChangeInterfaceVisible()
                    Me.ChangeInterfaceItem()
                    Me.ChangeChannelItem()
                End If
            Case SystemSettingRows.IndoorUnit
                Dim unit As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.IndoorUnitCount = unit
            Case SystemSettingRows.DailyReport
                ' The daily report time comes back as an Object and is cast to Date. An empty cell
                ' is handled separately in LeaveEdit.
                Dim dailyReport As Date = CType(Me.shtSystem.GetValue(e.Position), Date)
                Me.Settings.SystemSetting.DailyReport = dailyReport
            Case SystemSettingRows.MonthlyReport
                Dim monthlyReport As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.MonthlyReport = monthlyReport
            Case SystemSettingRows.LockCentralizedControl
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.LinkageLockCentralizedControl = CType(val, CentralizedControlTypes)
            Case SystemSettingRows.DateTimeFormat
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.DateTimeFormat = CType(val, DateTimeFormats)
            Case SystemSettingRows.FirstDayOfWeek
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.FirstDayOfWeek = CType(val, FirstDayOfWeeks)
            Case SystemSettingRows.OperationCentralizedControl
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.ScheduleOperationCentralizedControl = CType(val, CentralizedControlTypes)
            Case SystemSettingRows.ScheduleSettingUnit
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.ScheduleSettingUnit = CType(val, ScheduleSettingUnits)
            Case SystemSettingRows.SimpleSettingMode

                Me.Settings.SystemSetting.SimpleSettingMode = DirectCast(Me.shtSystem.GetValue(e.Position), Permissions)
                ' After the mode flag is stored, SetSimpleSettingMode applies it to the rest of
                ' the window.
                Me.SetSimpleSettingMode()

            Case SystemSettingRows.TouchController128GroupSetting
                Me.Settings.SystemSetting.TouchController128GroupSetting = DirectCast(Me.shtSystem.GetValue(e.Position), GroupSettingType)
                ' Changing the 128-group setting replaces the whole TCC link setting with the
                ' default for that choice, so earlier TCC link edits are dropped.
                Me.Settings.TccLinkSetting = SystemDefault.GetTccLinkSetting(Me.Settings.SystemSetting.TouchController128GroupSetting)

            Case SystemSettingRows.EnergyMonitoringSetting
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.EnergyMonitoring = CType(val, EnergyMonitorings)
                Dim sysSheet As New Sheets.SystemSheets(Me.shtSystem, Me.Settings)
                ' The divide-type combo items are rebuilt from _dividTypeComboItems to match the
                ' new energy-monitoring mode.
                sysSheet.ChangeDividTypeComboItems(Me.Settings.SystemSetting.EnergyMonitoring, Me._dividTypeComboItems)
            Case SystemSettingRows.PulseConstants
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.PulseConstants = CType(val, Permissions)
            Case SystemSettingRows.GroupDivision
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.DivideType = CType(val, DivideTypes)
            Case SystemSettingRows.ReportByBill
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.ReportByBill = CType(val, Permissions)
            Case SystemSettingRows.FilterSignView
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.FilterSignView = CType(val, Permissions)
            Case SystemSettingRows.ScreenSettingMode
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.WholeBuildingDisplayMode = CType(val, WholeBuildingDisplayModes)
            Case SystemSettingRows.DisplayButtonCountForArea
                Me.Settings.SystemSetting.NumberOfBlockDisplayButtons = CType(Me.shtSystem.GetValue(e.Position), Integer)
            Case SystemSettingRows.DisplayButtonCountForTenant
                Me.Settings.SystemSetting.NumberOfTenantDisplayButtons = CType(Me.shtSystem.GetValue(e.Position), Integer)
            Case SystemSettingRows.DisplayButtonCountForFloor
                Me.Settings.SystemSetting.NumberOfAreaDisplayButtons = CType(Me.shtSystem.GetValue(e.Position), Integer)
            Case SystemSettingRows.DisplayButtonCountForGroup
                Me.Settings.SystemSetting.NumberOfRCGroupIndoorDisplayButtons = CType(Me.shtSystem.GetValue(e.Position), Integer)
            Case SystemSettingRows.PartsChange
                Me.Settings.SystemSetting.BackLightSaveCount = CType(Me.shtSystem.GetValue(e.Position), Integer)
            Case SystemSettingRows.Group128Name01, SystemSettingRows.Group128Name02, _
                 SystemSettingRows.Group128Name03, SystemSettingRows.Group128Name04, _
                 SystemSettingRows.Group128Name05, SystemSettingRows.Group128Name06, _
                 SystemSettingRows.Group128Name07, SystemSettingRows.Group128Name08
                ' Each group-name row writes the SystemSetting property whose name equals the enum
                ' member's name. Renaming either side breaks this reflection call.
                Dim val As String = Me.shtSystem.GetValue(e.Position)
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.SystemSetting, val)

                ' When _isRun is set, as around InitializeDetailSettings below, the group names
                ' and the same-language setting are not re-derived. This applies to touch-screen
                ' controllers only.
                If Not Me._isRun AndAlso SettingUtility.IsTouchScreenCT(Me.Settings) Then
                    Me.SetGroupName()

                    '言語統一設定の設定
                    Dim sysSheets As New Sheets.SystemSheets(Me.shtSystem, Me.Settings)
                    sysSheets.ChangeSameLanguage()
                End If
            Case SystemSettingRows.Language
                Dim val As String = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.CodeFileLanguage = val
            Case SystemSettingRows.CodeFileLanguage
                '言語の設定
                Dim val As String = Me.shtSystem.GetValue(e.Position)
                ' Stores the code file language. For CompliantMulti and CompliantTouch, the group
                ' names are then re-set in that language.
                Me.Settings.SystemSetting.CodeFileLanguage = val

                If Not Me._isRun Then
                    Select Case Me.Settings.SystemType
                        Case SystemTypes.CompliantMulti, SystemTypes.CompliantTouch
                            Me.SetGroupName()
                    End Select
                End If

            Case SystemSettingRows.TemperatureIntervals
                '温度間隔
                Dim val As Integer = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.TemperatureInterval = CType(val, TemperatureIntervals)

            Case SystemSettingRows.TemperatureUnit
                '温度単位
                Dim val As TemperatureUnits = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.TemperatureUnit = val

                Select Case Me.Settings.SystemType
                    Case SystemTypes.CompliantCM, SystemTypes.Compound
                        ' Whether the interval can be chosen depends on the system type. For
                        ' CompliantCM and Compound it is locked under Fahrenheit; for every other
                        ' type it is locked under Celsius.
                        Me.shtSystem(0, SystemSettingRows.TemperatureIntervals).Enabled = (val <> TemperatureUnits.Fahrenheit)
                    Case Else
                        Me.shtSystem(0, SystemSettingRows.TemperatureIntervals).Enabled = (val <> TemperatureUnits.Celsius)
                End Select

                '温度間隔を1度にする
                If Me.shtSystem(0, SystemSettingRows.TemperatureIntervals).Enabled = False Then
                    ' A locked interval is forced to One, so a hidden half-degree choice cannot
                    ' remain in the settings.
                    Me.shtSystem.SetValue(0, SystemSettingRows.TemperatureIntervals, TemperatureIntervals.One)
                End If
                '初期温度設定の再設定
                Dim cmSheet As New Sheets.ControlModeSheets(Me.ControlModeSheet, Me.Settings)
                ' Initial temperatures and the temperature columns on the control-mode sheet are
                ' recalculated so they follow the new unit.
                cmSheet.ChangeInitializeTemperature()
                '温度設定の列の再設定
                cmSheet.UpdateTemperatureColumns()

                ' When graphs are allowed, the graph limits are reset to the defaults for the new
                ' unit. This is skipped during _isRun.
                If Me.SystemDefault.AllowSettingGraph AndAlso Not Me._isRun Then
                    Me.shtSystem.SetValue(0, SystemSettingRows.TemperatureGraphDisplayMinimum, _
                                          TemperatureUtility.GetGraphDisplayMinimum(val, Me.SystemDefault))
                    Me.shtSystem.SetValue(0, SystemSettingRows.TemperatureGraphDisplayMaximum, _
                                          TemperatureUtility.GetGraphDisplayMaximum(val, Me.SystemDefault))
                End If

            Case SystemSettingRows.TemperatureGraphDisplayMinimum
                'グラフ表示最低温度
                Dim val As Integer = Convert.ToInt32(Me.shtSystem.GetValue(e.Position))
                Me.Settings.SystemSetting.TemperatureGraphDisplayMinimum = val

            Case SystemSettingRows.TemperatureGraphDisplayMaximum
                'グラフ表示最高温度
                Dim val As Integer = Convert.ToInt32(Me.shtSystem.GetValue(e.Position))
                Me.Settings.SystemSetting.TemperatureGraphDisplayMaximum = val
            Case SystemSettingRows.SignalLogic
                Dim val As String = Me.shtSystem.GetValue(e.Position)
                Me.Settings.SystemSetting.SignalLogic = CType(val, Permissions)
            ' A Case with To matches every row value between the two members, inclusive. Each row
            ' in the range maps by name to a ProcessFunction property.
            Case SystemSettingRows.WhetherAirPurifierAndIsCopy To SystemSettingRows.WhetherRescueControl
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.SystemSetting, DirectCast(Me.shtSystem.GetValue(e.Position), ProcessFunction))
            Case SystemSettingRows.TaskForForcePileOff, _
                 SystemSettingRows.TaskForForcePileOn
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.SystemSetting, DirectCast(Me.shtSystem.GetValue(e.Position), ReturnMethod))
            Case SystemSettingRows.PriorityOfFunctionLock To SystemSettingRows.PriorityOfEmergencyInstruction, _
                  SystemSettingRows.LoadControlMax
                ' Priority rows and LoadControlMax are stored as Int32 properties named after
                ' their rows.
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.SystemSetting, Convert.ToInt32(Me.shtSystem.GetValue(e.Position)))

                ' Only the event-priority row asks whether existing control objects should take
                ' the new priority. Answering Yes rewrites them through ControlObjectSheets.
                If e.Position.Row = SystemSettingRows.PriorityOfEvent Then
                    If Not Me._isRun AndAlso Me.MessageManager.Show(MessageCodes.ChangePriority, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim controlObjectSheets As New Sheets.ControlObjectSheets(Me.ControlObjectSheet, Me.Settings)
                        controlObjectSheets.UpdateEventPriority()
                    End If
                End If
            Case SystemSettingRows.CollaborateSmartManager
                Dim value As Permissions = DirectCast(Me.shtSystem.GetValue(e.Position), Permissions)
                Me.Settings.SystemSetting.TogetherSmartManager = value
                ' Collaboration with the smart manager and with the touch controller exclude each
                ' other. Each cell can only be edited while the other is Prohibition.
                Me.shtSystem(0, SystemSettingRows.CollaborateTouchController).Enabled = (value = Permissions.Prohibition)
            Case SystemSettingRows.CollaborateTouchController
                Dim value As Permissions = DirectCast(Me.shtSystem.GetValue(e.Position), Permissions)
                Me.Settings.SystemSetting.TogetherTouchController = value
                Me.shtSystem(0, SystemSettingRows.CollaborateSmartManager).Enabled = (value = Permissions.Prohibition)
            Case SystemSettingRows.CollaborateRemoteMonitoring
                Dim value As Permissions = DirectCast(Me.shtSystem.GetValue(e.Position), Permissions)
                Me.Settings.SystemSetting.TogetherRemoteMonitoring = value
            Case SystemSettingRows.CollaborationMethod
                Dim value As TogetherSystemType = DirectCast(Me.shtSystem.GetValue(e.Position), TogetherSystemType)
                Me.Settings.SystemSetting.TogetherRemoteMonitoringType = value
            ' The middle range starts one row after AllowForcePileOffControl, so that row is not
            ' stored here. All of these rows write Permissions properties by name.
            Case SystemSettingRows.AllowControlSettingByCentralizedControl To SystemSettingRows.WhetherTCPower, _
                 SystemSettingRows.AllowForcePileOffControl + 1 To SystemSettingRows.ToEnergySavingControlForThe _
                 , SystemSettingRows.AlarmEmission To SystemSettingRows.AllowedChangeMode
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.SystemSetting, DirectCast(Me.shtSystem.GetValue(e.Position), Permissions))
            Case SystemSettingRows.ConstraintMonitoringStartDateTime
                Me.Settings.SystemSetting.WebRebootTime = CType(Me.shtSystem.GetValue(e.Position), DateTime)
            Case SystemSettingRows.InterfaceSettingOfDemandControl, SystemSettingRows.ClockBreakWithNoTouchAutomaticallyInReleasingTimer
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.SystemSetting, Convert.ToBoolean(Me.shtSystem.GetValue(e.Position)))
            Case SystemSettingRows.Baudrate, SystemSettingRows.DataLength, SystemSettingRows.StopBit
                ' The serial line rows write to BACnetSetting, not SystemSetting.
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.BACnetSetting, Convert.ToInt32(Me.shtSystem.GetValue(e.Position)))
            Case SystemSettingRows.Parity
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.BACnetSetting, Me.shtSystem.GetValue(e.Position))
                ' StopBit can only be edited while the parity value equals OneToEleven. Otherwise
                ' it is disabled and reset to 0.
                Me.shtSystem(0, SystemSettingRows.StopBit).Enabled = (DirectCast(Me.shtSystem.GetValue(e.Position), DeviceInstanceNumberTypes) = DeviceInstanceNumberTypes.OneToEleven)
                If Not Me.shtSystem(0, SystemSettingRows.StopBit).Enabled Then
                    Me.shtSystem.SetValue(0, SystemSettingRows.StopBit, 0)
                End If
            Case SystemSettingRows.ExpansionObjectType To SystemSettingRows.IntervalAroundTheTime, _
                 SystemSettingRows.LoadControlAccumulationPeriod
                ReflectionUtils.SetPropertyValue(CType(e.Position.Row, SystemSettingRows).ToString, Me.Settings.SystemSetting, Convert.ToInt32(Me.shtSystem.GetValue(e.Position)))
            Case SystemSettingRows.AllowedDualSetPointSchedule
                Me.Settings.SystemSetting.AllowedDualSetPointSchedule = DirectCast(Me.shtSystem.GetValue(e.Position), Permissions)
            Case SystemSettingRows.ModeTypeOfDetailedSettingMenu
                Dim modeType As SettingModeType = DirectCast(Me.shtSystem.GetValue(e.Position), SettingModeType)
                Me.Settings.SystemSetting.DetailSettingMode = modeType
                ' The detail-setting rows are shown or hidden only in the detail setting mode
                ' outside secret mode. Switching back to Normal also reloads the detail settings.
                If Not Me._isRun AndAlso Me.SystemDefault.DetailSettingMode AndAlso Not Me.IsSecretMode Then
                    Me.ChangeVisibleDetailSettings()
                    If modeType = SettingModeType.Normal Then
                        Try
                            ' _isRun is raised so that the value changes InitializeDetailSettings
                            ' causes skip their dialogs and re-derivations. Finally lowers it
                            ' again even if the call throws.
                            Me._isRun = True
                            Me.InitializeDetailSettings()
                        Finally
                            Me._isRun = False
                        End Try

                    End If
                End If
            Case SystemSettingRows.ID
                ' ID and contacts store the cell's displayed text from GetText, not its value.
                Me.Settings.SystemSetting.LocalID = Me.shtSystem.GetText(e.Position)
            Case SystemSettingRows.Contact01 To SystemSettingRows.Contact10
                ' The contact index is the row's offset from Contact01. Contact01 writes index 0,
                ' and the row two below it writes index 2.
                Dim index As Integer = e.Position.Row - SystemSettingRows.Contact01
                Me.Settings.SystemSetting.Contacts(index) = Me.shtSystem.GetText(e.Position)
        End Select

        ' The saved text is cleared after each change. EnterEdit captures it again at the start of
        ' the next edit.
        Me._oldActiveCellValue = String.Empty
    End Sub

    Private Sub shtSystem_EnterEdit(ByVal sender As Object, _
                                    ByVal e As GrapeCity.Win.ElTabelleSheet.EnterEditEventArgs) Handles shtSystem.EnterEdit
        Try

            ' Stores the text as it was before editing, so CellNotify has something to restore
            ' when a keystroke makes the text too long.
            Me._oldActiveCellValue = Me.shtSystem.ActiveCell.Text

        Catch ex As Exception
            Me.ShowException(ex)
        End Try

    End Sub

    Private Sub shtSystem_CellNotify(ByVal sender As Object, _
                                     ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles shtSystem.CellNotify
        Try
            ' CellNotify is raised for several notifications. Only value changes are checked here.
            If e.Name <> CellNotifyEvents.ValueChanged Then
                Return
            End If

            Select Case e.Position.Row
                Case SystemSettingRows.BuildingName, _
                     SystemSettingRows.Contact01 To SystemSettingRows.Contact10

                    ' The limit is counted in UTF-8 bytes, not characters. For example, with
                    ' MaxLength 10, four characters of three bytes each make 12 bytes, and the
                    ' text is rejected.
                    Dim byteCount As Integer = System.Text.Encoding.UTF8.GetByteCount(Me.shtSystem.ActiveCell.Text)
                    Dim editor As TextEditor = DirectCast(Me.shtSystem.ActiveCell.Editor, TextEditor)
                    ' A MaxLength of zero or less means no limit applies.
                    If editor.MaxLength > 0 AndAlso editor.MaxLength < byteCount Then
                        Dim cursoole As Integer = editor.SelectionStart
                        ' Rejected text goes back to the last accepted text. The caret moves one
                        ' place left of where it was.
                        Me.shtSystem.ActiveCell.Text = Me._oldActiveCellValue
                        editor.SelectionStart = cursoole - 1
                    Else
                        ' Accepted text becomes the new fallback for the next keystroke.
                        Me._oldActiveCellValue = Me.shtSystem.ActiveCell.Text
                    End If

            End Select


        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub shtSystem_LeaveEdit(ByVal sender As Object, _
                                    ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveEditEventArgs) Handles shtSystem.LeaveEdit
        Try

            ' An empty daily-report cell on leaving means the entry could not be read as a date,
            ' so the row is marked with an error text.
            If Me.shtSystem.ActivePosition.Row = SystemSettingRows.DailyReport AndAlso _
               Me.shtSystem.ActiveCell.Value Is Nothing Then

                Me.shtSystem.Rows(Me.shtSystem.ActivePosition.Row).ErrorText = Me.MessageManager.GetMessage(MessageCodes.CantConvertInDate)

                If Me.MessageManager.Show(MessageCodes.IsSetDefaultDay, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                    ' With OK, leaving the cell is cancelled and the editor stays open on the
                    ' daily-report cell.
                    e.Cancel = True
                Else
                    If Me.shtSystem.EditState Then
                        ' Otherwise the error mark is removed and, while still editing, the active
                        ' cell takes the sheet's CellValue again.
                        Me.shtSystem.Rows(Me.shtSystem.ActivePosition.Row).ErrorText = String.Empty
                        'コンボボックスのちらつき対応
                        Me.shtSystem.CellPosition = Me.shtSystem.ActivePosition
                        Me.shtSystem.ActiveCell.Value = Me.shtSystem.CellValue
                    End If
                End If
            ElseIf Me.shtSystem.ActivePosition.Row = SystemSettingRows.DailyReport Then
                ' A date entered again clears the mark the text that was no date left.
                Me.shtSystem.Rows(Me.shtSystem.ActivePosition.Row).ErrorText = String.Empty
            End If
        Catch ex As Exception
            ' Exceptions from this handler are shown to the user rather than passed on to the
            ' sheet control.
            Me.ShowException(ex)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class

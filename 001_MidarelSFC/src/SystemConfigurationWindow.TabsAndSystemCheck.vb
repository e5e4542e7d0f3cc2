' Reacts to main tab changes and checks edits on the system settings sheet. On a tab switch it
' updates menu visibility first, then refreshes the sheets or menu states for the selected tab.
' The wait cursor stays on until Finally restores it, even when an exception is shown. The system
' sheet's ValueChanging handler looks at the edited row and either cancels the edit or asks the
' user to confirm it. Several rows skip their checks while _isRun is True, and the Other tab sets
' that flag around its own sheet load.
Option Strict Off

Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC.Manager
Imports Midarel.Components.ToolStrips
Imports Midarel.Components
Imports Midarel.SFC.Sheets
Imports PSC.Framework.UI.Forms.Control

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region "定数"

#End Region

#Region "フィールド"

#End Region

#Region "イベント処理"


    ''' <summary>
    ''' Runs after every main tab switch, so each tab's sheet or menus are rebuilt from Me.Settings
    ''' whenever that tab is shown.
    ''' </summary>
    Private Sub tabSetting_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tabSetting.SelectedIndexChanged
        ' マウスカーソルを砂時計にする
        Dim cur As Cursor = Cursor.Current
        ' The previous cursor was saved before Try, so Finally can put it back whether the branch
        ' succeeds or throws.
        Try
            Cursor.Current = Cursors.WaitCursor
            ' メニュー項目の表示制御
            ChangeMenuItemVisible()

            ' Select Case True runs only the first case whose tab matches, and the System tab gets
            ' nothing beyond the menu update above.
            Select Case True
                Case Me.tabSetting.SelectedTab.Equals(Me.SystemTabPage)

                Case Me.tabSetting.SelectedTab.Equals(Me.ServerTabPage)
                    '■サーバータブ
                    ' インタフェースシート表示制御
                    ChangeInterfaceSheetsVisible()
                    ' Calls the inner server tab handler directly, so the inner tab's content is
                    ' refreshed as if its selection had just changed.
                    Me.tabServer_SelectedIndexChanged(Me.tabServer, New EventArgs())
                Case Me.tabSetting.SelectedTab.Equals(Me.OutdoorTabPage)

                    '■室外機タブ
                    ChangeOutdoorMenuEnabled()
                Case Me.tabSetting.SelectedTab.Equals(Me.ZoneTabPage)
                    'シート表示  ゾーン名設定シート
                    Call ChangeZoneMenuEnabled()
                    ' The cmbZoneName index is cast straight to ZoneNameItems, so the combo's item
                    ' order must match that enum's values.
                    Dim sheet As New Midarel.SFC.Sheets.ZoneNameSheets(Me.shtZoneNameSetting, Me.Settings, CType(Me.cmbZoneName.SelectedIndex, ZoneNameItems))
                    sheet.SetValue()
                Case Me.tabSetting.SelectedTab.Equals(Me.IndoorTabPage)
                    '■室内機タブ
                    ' 室外機関連項目の制御
                    ChangeOutdoorItem()

                    ' Touchscreen systems skip the indoor menu control, but the outdoor and zone
                    ' name items are still updated.
                    If Not Me.Settings.SystemType = SystemTypes.touchscreen Then
                        ' 室内機項目の制御
                        ChangeIndoorMenuEnabled()
                    End If

                    ChangeZoneNameItem()
                Case Me.tabSetting.SelectedTab.Equals(Me.OtherTabPage)
                    '■その他タブ
                    Me._isRun = True
                    Dim sheet As New Midarel.SFC.Sheets.CustomSheets(Me.shtCustom, Me.Settings, Me.Parameter.EquipmentEntity)
                    sheet.SetValue()
                    Me._isRun = False

                Case Me.tabSetting.SelectedTab.Equals(Me.DemandTabPage)
                    ' シートのデマンド設定を表示する
                    ChangeDemandSheet()

                ' The hidden state of the control object sheets depends on IsSecretMode and is
                ' reapplied on every visit to this tab.
                Case Me.tabSetting.SelectedTab.Equals(Me.ControlCommunicationTabPage)
                    ' 制御‐通信タブ
                    Dim objSheets As New Midarel.SFC.Sheets.ControlObjectSheets(Me.ControlObjectSheet, Me.Settings)
                    ' シート表示/非表示
                    objSheets.ChangeObjectHidden(Me.IsSecretMode)

                Case Me.tabSetting.SelectedTab.Equals(Me.ControlIndoorTabPage)
                    '制御-室内機
                    ChangeControlIndoorSheets()
                Case Me.tabSetting.SelectedTab.Equals(Me.DigitalIOEquipmentTabPage)
                    ' デジタルIO
                    ChangeDigitalIOEquipmentMenuEnabled()

                    ChangeZoneNameItem()
            End Select
        Catch ex As Exception
            ' Exceptions are shown to the user rather than passed on, so a failing tab refresh
            ' leaves the tab selected.
            ShowException(ex)
        Finally
            Cursor.Current = cur
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it only runs once attached with AddHandler. Setting e.Cancel
    ''' rejects the edit, and the cell keeps its old value.
    ''' </summary>
    Private Sub shtSystem_ValueChanging(ByVal sender As Object, ByVal e As ValueChangingEventArgs)
        Select Case e.Position.Row
            Case 0
                ' 制御監視名称項目を入力した場合、空白チェックをする
                If Not e.Value Is Nothing AndAlso Not String.IsNullOrEmpty(e.Value.ToString) Then
                    ' Only blank but non-empty input is rejected. For example, "   " trims to
                    ' empty and raises the error, while "" passes the outer check and is accepted.
                    If String.IsNullOrEmpty(e.Value.ToString.Trim) Then
                        ' 制御監視名称が空白の場合はエラーとする
                        ShowMessage(238, MessageBoxIcon.Exclamation, Me.shtSystem.RowHeaders(e.Position.Row).Caption)
                        e.Cancel = True
                    End If
                End If
            Case 2
                ' Applies only to touchscreen systems, and the threshold depends on whether the
                ' new value is Permit.
                If Not e.Value Is Nothing AndAlso Me.Settings.SystemType = SystemTypes.touchscreen Then
                    Dim permission As Permissions = CType(e.Value, Permissions)
                    ' When the value is not Permit, the indoor unit count is compared with
                    ' IndoorMaxUnitToServer alone. When it is Permit, the limit grows with
                    ' gateways: with GatewayCount 2, confirmation is asked only above twice
                    ' IndoorMaxUnitToServer.
                    If permission <> Permissions.Permit AndAlso Me.Settings.SystemSetting.IndoorUnitCount > IndoorMaxUnitToServer Then
                        If MyBase.MessageManager.Show(201, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                            e.Cancel = True
                        End If
                    ElseIf permission = Permissions.Permit AndAlso Me.Settings.SystemSetting.IndoorUnitCount > Me.Settings.SystemSetting.GatewayCount * IndoorMaxUnitToServer Then
                        If MyBase.MessageManager.Show(201, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                            e.Cancel = True
                        End If
                    End If
                End If
            Case 3
                ' Confirmation is asked only when the number goes down. For example, 5 to 3
                ' prompts, while 3 to 5 or an equal value passes silently.
                If Not e.Value Is Nothing AndAlso CInt(e.OldValue) > CInt(e.Value) Then
                    If MyBase.MessageManager.Show(201, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                        e.Cancel = True
                    End If
                End If
            Case 4
                If Not Me._isRun Then
                    Select Case Me.Settings.SystemType
                        Case SystemTypes.centralcontroller, SystemTypes.centralcontrollerlite
                            ' For central controller types, changing away from Permit needs
                            ' confirmation. After OK, IOInterface is reset from a new
                            ' ControllerBuildInSetting for the system type, and the digital IO
                            ' sheet is redrawn for the selected server.
                            If DirectCast(e.Value, Permissions) <> Permissions.Permit Then
                                If MyBase.MessageManager.Show(201, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                                    e.Cancel = True
                                    Exit Sub
                                End If
                                Dim buildInSetting As New Midarel.Entity.ControllerBuildInSetting(Me.Settings.SystemType)
                                Me.Settings.ControllerBuildInSetting.IOInterface = buildInSetting.IOInterface
                                Dim dioSheet As New Midarel.SFC.Sheets.DigitalIOSheets(Me.shtInterfaceSettingDio, Me.Settings)
                                dioSheet.SetValue(Me.cmbServer.SelectedIndex)
                                Exit Sub
                            End If
                    End Select
                End If
            Case 14
                If Not Me._isRun Then
                    ' The confirmation text depends on whether simple setting mode is Permit.
                    Dim msgId As MessageID = If(Me.Settings.SystemSetting.SimpleSettingMode = Permissions.Permit, MessageID.ConfirmChangeInSimpleMode, MessageID.ConfirmChange)
                    If MyBase.MessageManager.Show(msgId, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                        e.Cancel = True
                    End If
                End If
            Case 15
                If Not Me._isRun AndAlso MyBase.MessageManager.Show(2013, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                    e.Cancel = True
                End If
            Case 27
                ' Prompts only for touchscreen CT setups whose zone names fail
                ' DefineManager.CheckZoneName. Otherwise the change goes through without a
                ' question.
                If Not Me._isRun AndAlso Midarel.SFC.Utility.SettingUtility.IsTouchScreenCT(Me.Settings) AndAlso Not (New DefineManager()).CheckZoneName(Me.Settings) Then
                    If MyBase.MessageManager.Show(300, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                        e.Cancel = True
                    End If
                End If
            Case 29
                If Not Me._isRun Then
                    Select Case Me.Settings.SystemType
                        Case SystemTypes.zonecontroller, SystemTypes.zonecontrollerlite
                            ' Because of AndAlso, the message appears only when the zone name
                            ' check fails, so valid names never prompt.
                            If Not (New DefineManager()).CheckZoneName(Me.Settings) AndAlso MyBase.MessageManager.Show(300, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                                e.Cancel = True
                            End If
                    End Select
                End If
            ' The range check is handed to SystemSheets.CheckInputRange with the same event args,
            ' so that method decides whether to cancel. It is skipped in secret mode.
            Case 63, 64
                If Not Me._isRun AndAlso Not Me.IsSecretMode Then
                    Dim sheet As New Midarel.SFC.Sheets.SystemSheets(Me.shtSystem, Me.Settings)
                    sheet.CheckInputRange(e)
                End If
            Case 72
                If Not Me._isRun AndAlso Not Me.IsSecretMode AndAlso Not e.Value Is Nothing AndAlso Not e.OldValue Is Nothing Then
                    ' Only a switch from Advanced to Normal asks for confirmation. Normal to
                    ' Advanced, or a missing old or new value, is accepted without a prompt.
                    If DirectCast(e.OldValue, SettingModeType) = SettingModeType.Advanced AndAlso DirectCast(e.Value, SettingModeType) = SettingModeType.Normal Then
                        If MyBase.MessageManager.Show(2004, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                            e.Cancel = True
                        End If
                    End If
                End If
        End Select
    End Sub

#End Region

End Class

' Toolbar handlers for the system configuration window's zone-name and digital I/O equipment
' sheets, plus a guard on switching the main setting tabs. Most handlers build a short-lived
' ZoneNameSheets or DigitalIOEquipmentSheets over the on-screen sheet and the shared Settings.
' They run its Check methods, which refuse by throwing ApplicationException, then perform the
' edit, refresh menu enablement, and set IsEdited. ApplicationException is shown through
' ShowApplicationException and anything else through ShowException. The saved cursor is restored
' in Finally, so a refused or failed action never leaves the wait cursor showing. The Selecting
' handler checks the sheets of the tab being left and cancels the switch if any of them holds
' error text.
#Region "Imports"

Imports System.Text
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports PSC.Framework
Imports PSC.Framework.Collections
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Util
Imports Midarel.Common.Util
Imports Midarel.Components.Network.DataItem.Common
Imports Midarel.Components.Network.DataItem.HullData
Imports Midarel.Components.Network.DataItem.IODeviceNetworkInhaleData
Imports Midarel.Entity
Imports Midarel.SFC.FileManagement
Imports Midarel.SFC.Devices
Imports Midarel.SFC.Reports
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.FileManagement.Base


#End Region

Partial Public Class SystemConfigurationWindow
	Inherits BaseWindow

#Region "Tool"

#Region "Zone"

	''' <summary>
	''' 在籍者(月報)設定クリック。
	''' </summary>
	Private Sub tsbMonthlyTenant_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbMonthlyTenant.Click
		' The dialog receives the live Settings as MasterSettings and a clone as EditSettings. Any
		' result other than OK returns before IsEdited is touched, so cancelling leaves the
		' window's edited state as it was.
		Try
			Using dialog As New TenantSettingDialog
				dialog.SystemDefault = SystemDefault
				dialog.Parameter = Parameter
				dialog.MasterSettings = Settings
				dialog.EditSettings = Settings.Clone
				If dialog.ShowDialog(Me) <> DialogResult.OK Then
					Return
				End If
			End Using

			If Not IsEdited Then
				IsEdited = True
			End If
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	''' <summary>
	''' 新規ボタンクリック。
	''' </summary>
	Private Sub tsbZoneNameNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbZoneNameNew.Click
		' The cursor is captured before the Try so that Finally can restore it even when a check
		' throws before the wait cursor is set.
		Dim currentCursor As Cursor = Cursor.Current
		Try
			' The combo's SelectedIndex is cast directly to ZoneNameItems, so the order of the
			' combo entries must match the enum's values.
			Dim sheet As New ZoneNameSheets(shtZoneNameSetting, Settings, _
											CType(cmbZoneName.SelectedIndex, ZoneNameItems))
			' This check runs before anything changes. If it throws ApplicationException, the
			' message is shown below and no row is added.
			sheet.CheckMaxZoneName(cmbZoneName.Text)
			Cursor.Current = Cursors.WaitCursor
			sheet.Add()
			' Menu enablement and the zone name items are refreshed after the row count changes,
			' so buttons and items reflect the new sheet.
			ChangeZoneMenuEnabled()
			ChangeZoneNameItem()

			IsEdited = True
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub

	''' <summary>
	''' 複写クリック。
	''' </summary>
	Private Sub tsbZoneNameCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbZoneNameCopy.Click

		Dim currentCursor As Cursor = Cursor.Current
		Try
			' Copying needs the active row to carry a ZoneNameEntity in its Tag. A row without one
			' makes the click do nothing, with no message.
			If Not TypeOf shtZoneNameSetting.Rows(shtZoneNameSetting.ActivePosition.Row).Tag Is ZoneNameEntity Then
				Return
			End If

			Dim sheet As New ZoneNameSheets(shtZoneNameSetting, Settings, _
											CType(cmbZoneName.SelectedIndex, ZoneNameItems))
			sheet.CheckCopy(cmbZoneName.Text)
			Cursor.Current = Cursors.WaitCursor
			sheet.Copy(1)
			ChangeZoneMenuEnabled()
			ChangeZoneNameItem()

			IsEdited = True
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try

	End Sub

	''' <summary>
	''' 一括複写クリック。
	''' </summary>
	Private Sub tsbZoneNameMultiCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbZoneNameMultiCopy.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try
			Using dialog As New UnitCopyDialog
				Dim zoneSheets As New ZoneNameSheets(shtZoneNameSetting, _
													 Me.Settings, _
													 CType(cmbZoneName.SelectedIndex, ZoneNameItems))
				zoneSheets.CheckMaxZoneName(cmbZoneName.Text)
				' The dialog is given the sheet's current row count and the maximum, so the user
				' can only ask for copies that fit.
				dialog.NowUnitCount = shtZoneNameSetting.MaxRows
				dialog.MaxUnitCount = zoneSheets.GetMaxZoneName
				' Both checks run before the dialog opens, so a refusal from either one stops the
				' action without showing the dialog.
				zoneSheets.CheckIncrementStringLength(1)
				If dialog.ShowDialog(Me) <> DialogResult.OK Then
					Return
				End If

				' Column 1 of the active row seeds the trial increments below. The sheet's Copy
				' itself receives only a count.
				Dim tenantName As String = shtZoneNameSetting(1, _
															  shtZoneNameSetting.ActivePosition.Row).Text

				Dim result As Boolean = True
				Dim maxCopyCount As Integer = dialog.CopyUnitCount
				If Not String.IsNullOrEmpty(tenantName) Then
					' Each requested name is produced and length-checked in advance. With
					' CopyUnitCount = 5, if the third incremented name fails CheckStringLength,
					' maxCopyCount becomes 2 and result becomes False. An empty name skips the
					' loop, so every requested copy is made without a length check.
					For i As Integer = 1 To dialog.CopyUnitCount
						tenantName = zoneSheets.GetIncrementZoneName(tenantName)
						If Not zoneSheets.CheckStringLength(1, tenantName) Then
							result = False
							maxCopyCount = i - 1
							Exit For
						End If
					Next
				End If

				' A shortened run still copies the rows that fit and refreshes the menus. Only
				' after that is LengthOverFlow thrown, so the user sees both the partial result
				' and the message.
				If maxCopyCount > 0 Then
					Cursor.Current = Cursors.WaitCursor
					zoneSheets.Copy(maxCopyCount)
					IsEdited = True
				End If
				ChangeZoneMenuEnabled()
				ChangeZoneNameItem()
				If Not result Then
					' The throw happens inside the Using block, so the dialog is disposed before
					' the ApplicationException handler shows the message.
					Throw New ApplicationException(MessageManager.GetMessage(XmlMessageID.LengthOverFlow))
				End If
			End Using
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub

	''' <summary>
	''' 削除クリック。
	''' </summary>
	Private Sub tsbZoneNameDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbZoneNameDelete.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try
			' With no selected rows the click returns before the confirmation box.
			If shtZoneNameSetting.GetSelectedRows.Length < 1 Then
				Return
			End If
			Cursor.Current = Cursors.WaitCursor
			' The wait cursor is already set while the confirmation box is open. Cancel returns,
			' and Finally puts the original cursor back.
			If (MessageManager.Show(XmlMessageID.DeleteOk, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK) Then
				Return
			End If
			Dim sheet As New ZoneNameSheets(shtZoneNameSetting, Settings, _
											CType(cmbZoneName.SelectedIndex, ZoneNameItems))

			sheet.Remove()
			ChangeZoneMenuEnabled()
			ChangeZoneNameItem()
			' Delete and renumbering also refresh the tree display, which add, copy and insert do
			' not do.
			UpdateTreeDisplay()

			IsEdited = True
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub

	''' <summary>
	''' 挿入クリック。
	''' </summary>
	Private Sub tsbZoneNameInsert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbZoneNameInsert.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try
			Dim sheet As New ZoneNameSheets(shtZoneNameSetting, Settings, _
											CType(cmbZoneName.SelectedIndex, ZoneNameItems))
			' Insert applies the same limit check as New before a row is added.
			sheet.CheckMaxZoneName(cmbZoneName.Text)
			Cursor.Current = Cursors.WaitCursor
			sheet.Insert()
			ChangeZoneMenuEnabled()
			ChangeZoneNameItem()

			IsEdited = True
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub

	''' <summary>
	''' 採番クリック。
	''' </summary>
	Private Sub tsbZoneNameNumbering_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbZoneNameNumbering.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try
			If (MessageManager.Show(XmlMessageID.Renumbering, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> DialogResult.OK) Then
				Return
			End If
			' The item kind is kept in a variable because it is used twice: once to build the
			' sheet and once in the refresh call after renumbering.
			Dim zoneNameItem As ZoneNameItems = CType(cmbZoneName.SelectedIndex, ZoneNameItems)
			Dim sheet As New ZoneNameSheets(shtZoneNameSetting, _
											Settings, _
											zoneNameItem)
			Cursor.Current = Cursors.WaitCursor
			' The map returned by renumbering is passed, with the same ZoneNameItems value, to the
			' ChangeZoneNameItem overload. This replaces the parameterless refresh used by the
			' other handlers.
			Dim allNumberingInfo As Dictionary(Of Integer, Integer) = sheet.AgainAllNumberingNo()
			ChangeZoneNameItem(zoneNameItem, allNumberingInfo)

			UpdateTreeDisplay()

			IsEdited = True
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub

	Private Sub ZoneNameUpToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ZoneNameUpToolStripButton.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try
			' Up and Down apply the same ZoneNameEntity guard as Copy. Unlike the other handlers,
			' they do not refresh menus or zone items after moving a row.
			If Not TypeOf shtZoneNameSetting.Rows(shtZoneNameSetting.ActivePosition.Row).Tag Is ZoneNameEntity Then
				Return
			End If

			Dim sheet As New ZoneNameSheets(shtZoneNameSetting, Settings, _
											CType(cmbZoneName.SelectedIndex, ZoneNameItems))
			Cursor.Current = Cursors.WaitCursor
			sheet.Up()

			IsEdited = True

		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub

	Private Sub ZoneNameDownToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ZoneNameDownToolStripButton.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try
			If Not TypeOf shtZoneNameSetting.Rows(shtZoneNameSetting.ActivePosition.Row).Tag Is ZoneNameEntity Then
				Return
			End If

			Dim sheet As New ZoneNameSheets(shtZoneNameSetting, Settings, _
											CType(cmbZoneName.SelectedIndex, ZoneNameItems))
			Cursor.Current = Cursors.WaitCursor
			sheet.Down()

			IsEdited = True

		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub

	Private Sub ZoneNameSetTenantToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ZoneNameSetTenantToolStripButton.Click
		Try
			Dim trySet As Boolean
			trySet = True
			' The action is skipped only when there are no monthly-report tenants while tenant
			' names already exist. If both lists are empty, the confirmation is still shown.
			If Settings.ZoneNameSetting.MonthlyReportTenants.Count <= 0 AndAlso Settings.ZoneNameSetting.TenantNames.Count <> 0 Then
				trySet = False
			End If

			If trySet = True Then
				If MessageManager.Show(XmlMessageID.SetMonthlyTenant, _
									   MessageBoxButtons.OKCancel, _
									   MessageBoxIcon.Question) <> DialogResult.OK Then
					Return
				End If

				' DirectCast requires column 1's editor to be a TextEditor. Any other editor type
				' raises InvalidCastException, which the general handler shows.
				Dim editor As TextEditor = _
					DirectCast(shtZoneNameSetting.Columns(1).Editor, TextEditor)

				For Each tenant As ZoneNameEntity In Settings.ZoneNameSetting.MonthlyReportTenants
					' Length is measured in UTF-8 bytes, so a multibyte character counts as
					' several bytes against MaxLength. A MaxLength of 0 disables the check. Every
					' name is checked before the sheet is touched, so one long name aborts the
					' whole action with nothing changed.
					Dim tenantNameEnc As Integer = Encoding.UTF8.GetByteCount(tenant.Name)
					If editor.MaxLength > 0 AndAlso editor.MaxLength < tenantNameEnc Then
						Throw New ApplicationException(MessageManager.GetMessage(XmlMessageID.LengthOverFlow))
					End If
				Next

				Dim sheets As New ZoneNameSheets(shtZoneNameSetting, _
												 Settings, _
												 CType(cmbZoneName.SelectedIndex, ZoneNameItems))
				' Only menu enablement is refreshed here; ChangeZoneNameItem is not called after
				' the names are set.
				sheets.SetAutoTenantName()
				ChangeZoneMenuEnabled()

				IsEdited = True
			End If
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

#End Region


#Region "DigitalIOEquipment"

	''' <summary>
	''' 新規ボタンクリック。
	''' </summary>
	Private Sub tsbDigitalIOEquipmentNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDigitalIOEquipmentNew.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try
			Dim sheet As New DigitalIOEquipmentSheets(shtDigitalIOEquipment, Settings)
			' New equipment is refused by an ApplicationException when the limit is already
			' reached, before any row is added.
			sheet.CheckMaxDigitalIOEquipment()
			Cursor.Current = Cursors.WaitCursor
			sheet.Add()
			ChangeDigitalIOEquipmentMenuEnabled()

			IsEdited = True
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub
	''' <summary>
	''' 複写クリック。
	''' </summary>
	Private Sub tsbDigitalIOEquipmentCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDigitalIOEquipmentCopy.Click

		Dim currentCursor As Cursor = Cursor.Current
		Try
			Dim sheet As New DigitalIOEquipmentSheets(shtDigitalIOEquipment, Settings)
			sheet.CheckCopy()
			Cursor.Current = Cursors.WaitCursor

			'コンボをクリアするかの判定FLAGを立てる
			_isRun = True
			' The _isRun flag, which according to the existing comment decides whether combos are
			' cleared, is held only while Copy runs. It is reset here and again in Finally, so an
			' exception cannot leave it set.
			sheet.Copy(1)
			ChangeDigitalIOEquipmentMenuEnabled()
			'コンボをクリアするかの判定FLAGをクリア
			_isRun = False
			IsEdited = True

		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
			'コンボをクリアするかの判定FLAGをクリア
			_isRun = False
		End Try

	End Sub

	''' <summary>
	''' 一括複写クリック。
	''' </summary>
	Private Sub tsbDigitalIOEquipmentMultiCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDigitalIOEquipmentMultiCopy.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try

			Dim equipmentSheets As New DigitalIOEquipmentSheets(shtDigitalIOEquipment, _
																Settings)
			' Both checks throw before the dialog opens, so a refusal never shows the dialog.
			' Column 4 holds the device name that is incremented.
			equipmentSheets.CheckMaxDigitalIOEquipment()
			equipmentSheets.CheckIncrementStringLength(4)

			Using dialog As New UnitCopyDialog
				' The current count comes from Settings.DigitalIOEquipmentSettings rather than
				' from the sheet's row count used by the zone version.
				dialog.NowUnitCount = Settings.DigitalIOEquipmentSettings.Count
				dialog.MaxUnitCount = equipmentSheets.GetMaxDigitalIOEquipment
				If dialog.ShowDialog(Me) <> DialogResult.OK Then
					Return
				End If
				' OK with zero copies returns without copying and without marking the window
				' edited.
				If dialog.CopyUnitCount = 0 Then
					Return
				End If
				Dim maxCopyCount As Integer = dialog.CopyUnitCount
				Dim deviceName As String = shtDigitalIOEquipment(4, _
																 shtDigitalIOEquipment.ActivePosition.Row).Text

				Dim result As Boolean = True
				' Trial increments run only when the name ends in a digit. Otherwise the loop is
				' skipped and every requested copy is made unchecked. The check comes before each
				' increment: with CopyUnitCount = 3, a failed check on the second pass gives
				' maxCopyCount = 1.
				If Not String.IsNullOrEmpty(deviceName) AndAlso VALRIVIA.Framework.Util.NumberUtils.IsNumeric(deviceName.Substring(deviceName.Length - 1, 1)) Then
					For i As Integer = 1 To dialog.CopyUnitCount
						If equipmentSheets.CheckIncrementStringLength(4, deviceName) Then
							deviceName = Midarel.Common.Util.StringUtils.IncrementString(deviceName)
						Else

							result = False
							maxCopyCount = i - 1
							Exit For
						End If
					Next
				End If

				If maxCopyCount > 0 Then
					Cursor.Current = Cursors.WaitCursor
					'コンボをクリアするかの判定FLAGを立てる
					_isRun = True
					equipmentSheets.Copy(maxCopyCount)
					'コンボをクリアするかの判定FLAGをクリア
					_isRun = False
					IsEdited = True
				End If
				' Menus are refreshed even when nothing was copied, before any length overflow is
				' reported.
				ChangeDigitalIOEquipmentMenuEnabled()
				If Not result Then
					Throw New ApplicationException(MessageManager.GetMessage(XmlMessageID.LengthOverFlow))
				End If
			End Using
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
			'コンボをクリアするかの判定FLAGをクリア
			_isRun = False
		End Try
	End Sub

	''' <summary>
	''' 削除クリック。
	''' </summary>
	Private Sub tsbDigitalIOEquipmentDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDigitalIOEquipmentDelete.Click
		Dim currentCursor As Cursor = Cursor.Current
		Try
			If shtDigitalIOEquipment.GetSelectedRows.Length < 1 Then
				Return
			End If
			Cursor.Current = Cursors.WaitCursor

			' Here the sheet is built before the confirmation, though nothing is changed until
			' Remove runs.
			Dim sheet As New DigitalIOEquipmentSheets(shtDigitalIOEquipment, Settings)
			If (MessageManager.Show(XmlMessageID.DeleteOkDigitalIOEquipment, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK) Then
				Return
			End If
			sheet.Remove()
			ChangeDigitalIOEquipmentMenuEnabled()

			IsEdited = True
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		Finally
			Cursor.Current = currentCursor
		End Try
	End Sub

#End Region

#End Region

#Region "Tab Control"

	''' <summary>
	''' Static previoustabdata is initialized once to SystemTabPage and persists across calls, so it
	''' always names the tab being left rather than the one being entered. Tabs with inner tab
	''' controls contribute only the sheets of their currently selected inner page. A tab not listed
	''' here adds no sheets, so leaving it is never blocked.
	''' </summary>
	Private Sub tabSetting_Selecting(ByVal sender As Object, ByVal e As TabControlCancelEventArgs) Handles tabSetting.Selecting

		Try
			' 下表チェックしたシートを確定する
			Dim sheetList As New List(Of SettingSheet)
			Static previoustabdata As TabPage = SystemTabPage
			Select Case True
				Case previoustabdata.Equals(SystemTabPage)
					sheetList.Add(shtSystem)
				Case previoustabdata.Equals(ServerTabPage)
					Select Case True
						Case tabServer.SelectedTab Is ServerTabPage
							sheetList.Add(shtServerSetting)
							sheetList.Add(shtIOKitSetting)
						Case tabServer.SelectedTab Is InterfaceAddressTabPage
							sheetList.Add(shtInterfaceAddress)
						Case tabServer.SelectedTab Is InterfaceSettingTabPage
							sheetList.Add(shtInterfaceSettingDio)
							sheetList.Add(shtInterfaceSettingPulse)
							sheetList.Add(BuiltInIoChannelSheet)
					End Select
				Case previoustabdata.Equals(OutdoorTabPage)
					sheetList.Add(shtOutdoor)
				Case previoustabdata.Equals(ZoneTabPage)
					sheetList.Add(shtZoneNameSetting)
				Case previoustabdata.Equals(IndoorTabPage)
					sheetList.Add(shtIndoor)
				Case previoustabdata.Equals(OtherTabPage)
					sheetList.Add(shtCustom)
				Case previoustabdata.Equals(DemandTabPage)
					Select Case True
						Case DemandTabControl.SelectedTab Is DemandIndoorTabPage
							sheetList.Add(DemandIndoorSheet)
						Case DemandTabControl.SelectedTab Is DemandOutdoorTabPage
							sheetList.Add(DemandOutdoorSheet)
					End Select
				Case previoustabdata.Equals(ControlCommunicationTabPage)
					Select Case True
						Case ControlCommunicationTabControl.SelectedTab Is ControlLinkTabPage
							sheetList.Add(ControlLinkSheet)
						Case ControlCommunicationTabControl.SelectedTab Is ControlObjectTabPage
							sheetList.Add(ControlObjectSheet)
						Case ControlCommunicationTabControl.SelectedTab Is ControlPriorityTabPage
							sheetList.Add(ControlPrioritySheet)
						Case ControlCommunicationTabControl.SelectedTab Is ControlPartnerTabPage
							sheetList.Add(ControlPartnerSheet)
					End Select
				Case previoustabdata.Equals(ControlIndoorTabPage)
					Select Case True
						Case ControlIndoorTabControl.SelectedTab Is ControlDemandTabPage
							sheetList.Add(ControlDemandSheet)
						Case ControlIndoorTabControl.SelectedTab Is ControlFireAlarmTabPage
							sheetList.Add(ControlFireAlarmSheet)
						Case ControlIndoorTabControl.SelectedTab Is ControlPowerOutageTabPage
							sheetList.Add(ControlPowerOutageSheet)
						Case ControlIndoorTabControl.SelectedTab Is ControlSecurityTabPage
							sheetList.Add(ControlSecuritySheet)
						Case ControlIndoorTabControl.SelectedTab Is ControlPrivatePowerGenerationTabPage
							sheetList.Add(ControlPrivatePowerGenerationSheet)
						Case ControlIndoorTabControl.SelectedTab Is ControlGeneralTabPage
							sheetList.Add(ControlGeneralSheet)
						Case ControlIndoorTabControl.SelectedTab Is ControlModeTabPage
							sheetList.Add(ControlModeSheet)
					End Select
			End Select

			' Every listed sheet is checked without an early exit, and any one with error text
			' cancels the switch.
			For Each s As SettingSheet In sheetList
				' チェック
				If s.HasErrorText Then
					e.Cancel = True
				End If
			Next

			' The remembered tab changes only when the switch goes ahead, so after a cancel the
			' same tab is validated again on the next attempt.
			If Not e.Cancel Then
				previoustabdata = tabSetting.SelectedTab
			End If
		Catch ex As Exception
			ShowException(ex)
		End Try

	End Sub

#End Region

End Class

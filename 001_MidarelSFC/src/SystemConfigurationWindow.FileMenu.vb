' Holds the open configuration document's state (path, settings, defaults, edited flag) and wires
' the File and Operation menus of the window. Most menu items carry no logic of their own: a Click
' handler either calls the matching toolbar handler directly or raises the toolbar button's Click
' through PerformClick. An EnabledChanged handler copies each menu item's enabled state onto its
' toolbar button, so code that enables or disables a command only needs to set the menu item. The
' IsEdited setter keeps the window title in step with unsaved changes, and FormClosing reads the
' same flag to decide whether to prompt for a save. Export commands run in a fixed order: commit
' sheet edits, make sure the file is saved, then write the output.
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.Entity
Imports System.IO
Imports Midarel.SFC.Library
Imports Midarel.SFC.Library.View
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.Uploader
Imports Midarel.SFC.Library.PresentationLayer
Imports Midarel.SFC.UI

Partial Public Class SystemConfigurationWindow
    Inherits Midarel.SFC.BaseWindow

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can bind to its events.
    ''' </summary>
    Friend WithEvents OperationLantaliaLinkToolStripMenuItem As ToolStripMenuItem

    ''' <summary>システムデフォルト情報</summary>
    ''' <remarks></remarks>
    Public Property SystemDefault As Entity.SystemModelDefault

    ''' <summary>
    ''' ファイルパス
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Property FilePath As String

    ''' <summary>
    ''' システム名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public ReadOnly Property FileName As String
        Get
            ' Returns only the last path segment, so "C:\data\site.cfg" gives "site.cfg"; IsEdited
            ' and FormClosing put this value in the title and in the save prompt.
            Return IO.Path.GetFileName(FilePath)
        End Get
    End Property

    ''' <summary>システム情報</summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Property Settings As Midarel.Entity.Settings

    ''' <summary>
    ''' Reading returns the stored flag, while setting it also rewrites the title into the form
    ''' "name - suffix" or "name* - suffix", where the asterisk marks unsaved changes.
    ''' </summary>
    Public Property IsEdited As Boolean
        Get
            Return _isEdited
        End Get
        Set(ByVal value As Boolean)
            ' While _isRun is True the setter does nothing at all, so neither the flag nor the
            ' title changes; edits made during that time are not recorded as unsaved.
            If _isRun = True Then Exit Property
            _isEdited = value
            ' The flag is stored even when no path is set, but the title is only rewritten once
            ' the document has a path, because FileName would have nothing to show.
            If String.IsNullOrEmpty(FilePath) Then Exit Property
            If _isEdited Then
                ' The check uses > 0 rather than >= 0, so a title that starts with " - " is
                ' treated as having no name prefix. Only the text after the last separator is
                ' kept, so "site.cfg - Config" becomes "site.cfg* - Config", and setting the flag
                ' a second time gives the same result instead of adding another asterisk.
                If Text.LastIndexOf(" - ", StringComparison.Ordinal) > 0 Then
                    Text = String.Format("{0}* - {1}", FileName, Text.Substring(Text.LastIndexOf(" - ", StringComparison.Ordinal) + " - ".Length))
                Else
                    ' With no separator the whole current title becomes the suffix, so "Config"
                    ' becomes "site.cfg* - Config".
                    Text = String.Format("{0}* - {1}", FileName, [Text])
                End If
            Else
                ' Clearing the flag rebuilds the prefix from FileName, which drops the asterisk:
                ' "site.cfg* - Config" becomes "site.cfg - Config".
                If Text.LastIndexOf(" - ", StringComparison.Ordinal) > 0 Then
                    Text = String.Format("{0} - {1}", FileName, Text.Substring(Text.LastIndexOf(" - ", StringComparison.Ordinal) + " - ".Length))
                Else
                    Text = String.Format("{0} - {1}", FileName, [Text])
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 機密モードのデータかを判定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Property IsSecretMode As Boolean


    ''' <summary>
    ''' Browsable(False) keeps these properties out of the designer's property grid.
    ''' </summary>
    <Browsable(False)>
    Private ReadOnly Property SettingSheets As SettingSheet()
        Get
            ' Builds a new array of 26 sheets in a fixed order each time it is read, so callers
            ' get the fields' current references; any sheet field that is Nothing at that moment
            ' appears as a Nothing element.
            Return New SettingSheet() {
                shtSystem,
                shtServerSetting,
                shtIOKitSetting,
                shtInterfaceAddress,
                shtInterfaceSettingDio,
                shtInterfaceSettingPulse,
                BuiltInIoChannelSheet,
                shtOutdoor,
                shtIndoor,
                shtCustom,
                shtZoneNameSetting,
                DemandIndoorSheet,
                DemandOutdoorSheet,
                ControlLinkSheet,
                ControlObjectSheet,
                ControlPrioritySheet,
                ControlPartnerSheet,
                ControlForeignDeviceSheet,
                ControlDemandSheet,
                ControlFireAlarmSheet,
                ControlPowerOutageSheet,
                ControlSecuritySheet,
                ControlPrivatePowerGenerationSheet,
                ControlGeneralSheet,
                ControlModeSheet,
                shtDigitalIOEquipment
            }
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the designer in the same way as SettingSheets.
    ''' </summary>
    <Browsable(False)>
    Private ReadOnly Property ControlIndoorSheets As SettingSheet()
        Get
            ' Returns six of the sheets listed in SettingSheets, in the same relative order, as a
            ' new array on each read.
            Return New SettingSheet() {
                ControlDemandSheet,
                ControlFireAlarmSheet,
                ControlPowerOutageSheet,
                ControlSecuritySheet,
                ControlPrivatePowerGenerationSheet,
                ControlGeneralSheet
            }
        End Get
    End Property

    ''' <summary>
    ''' Activatedイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SystemConfigurationWindow_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

        ' A Static local in an instance method lives for the form instance, so the block below
        ' runs only on this window's first activation, not on later focus changes.
        Static activated As Boolean = False
        If Not activated Then
            ' Processes queued window messages, such as pending paints, before the owner is
            ' hidden.
            Application.DoEvents()
            ' The owner is hidden, not closed, and only when one was set, e.g. by calling
            ' Show(owner).
            If Owner IsNot Nothing Then Owner.Hide()
            activated = True
        End If
    End Sub

    ''' <summary>
    ''' FormClosingイベント
    ''' </summary>
    ''' <param name="sender">イベントのソース.</param>
    ''' <param name="e">イベントデータの<see cref="FormClosingEventArgs"/> が格納されています。</param>
    Private Sub SystemConfigurationWindow_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing goes one of three ways: with no edits it proceeds quietly, with edits the user
        ' chooses Yes (save first), No (discard) or Cancel (stay open).
        Try
            If Not _isEdited Then
                ' Records whether the window was not minimized when it closed; the same assignment
                ' is made after a successful save below.
                SavePosition = Me.WindowState <> FormWindowState.Minimized
            Else
                ' Message 205 is formatted with the current file name and shown with Yes, No and
                ' Cancel buttons under the window title.
                Dim result As DialogResult = MessageBox.Show(String.Format(MessageManager.GetMessage(205), FileName),
                                                             Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                ' Cancel keeps the form open. No falls through without touching e.Cancel or
                ' SavePosition, so the form closes and the edits are lost.
                If result = System.Windows.Forms.DialogResult.Cancel Then
                    e.Cancel = True
                ElseIf result = System.Windows.Forms.DialogResult.Yes Then
                    Dim isSaved As Boolean = False
                    ' With no path yet, the overload without arguments is used; with a path, the
                    ' file is saved in place.
                    If String.IsNullOrEmpty(FilePath) Then
                        isSaved = SaveFile()
                    Else
                        isSaved = SaveFile(FilePath)
                    End If
                    ' If the save fails or is declined, closing is cancelled so the unsaved edits
                    ' stay open in the window.
                    If Not isSaved Then
                        e.Cancel = True
                    Else
                        SavePosition = Me.WindowState <> FormWindowState.Minimized
                    End If
                End If
            End If
        Catch ex As Exception
            ' After an exception the error is shown, and the close goes ahead unless e.Cancel had
            ' already been set before the failure.
            ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' 「アップロード...」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileUploadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileUploadToolStripMenuItem.Click
        ' Forwards to the toolbar handler with the menu item as sender, so the menu command and
        ' the button share one code path.
        tsbUpload_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileUploadToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles FileUploadToolStripMenuItem.EnabledChanged
        ' The mirroring is one-way: changing the menu item updates the button, but changing the
        ' button directly does not update the menu item.
        Me.tsbUpload.Enabled = Me.FileUploadToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「定義ファイル出力...」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileDefOutputToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileDefOutputToolStripMenuItem.Click
        ' Runs the same output as the toolbar button.
        tsbOutput_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 「上書き保存」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileSaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileSaveToolStripMenuItem.Click
        ' Saving in place uses the toolbar's save handler.
        tsbSave_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 「名前を付けて保存...」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileNewSaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileNewSaveToolStripMenuItem.Click
        Try
            ' When FixSheetValue returns True, Save As stops before any file dialog or write.
            If FixSheetValue() = True Then Exit Sub
            ' The Boolean result of SaveFile is not used here; a failed save only shows up through
            ' SaveFile itself or an exception caught below.
            SaveFile()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 「USBにファイル出力」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileUsbOutputToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileUsbOutputToolStripMenuItem.Click
        Try
            ' The order matters: pending sheet edits are committed first, then CheckSaveFile must
            ' return True, and only then is anything written to USB.
            If FixSheetValue() = True Then Exit Sub
            If Not CheckSaveFile() Then Exit Sub
            OutputToUsb(UsbOutputTypes.UsbOnly)
        Catch ex As InadequateInputException
            ' Input errors raised during output are reported per sheet. An
            ' OperationCanceledException is caught and ignored, so a cancelled output shows no
            ' message; ApplicationException is caught before the general Exception because the
            ' first matching Catch wins.
            ShowSheetsInadequateInputException(ex)
        Catch ex As OperationCanceledException
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 「全ファイルをUSBに出力...」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileAllFileOutputToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileAllFileOutputToolStripMenuItem.Click
        Try
            ' Same sequence and error handling as the USB-only command; only the output type
            ' passed to OutputToUsb differs.
            If FixSheetValue() = True Then Exit Sub
            If Not CheckSaveFile() Then Exit Sub
            ' UsbOutputTypes.All is passed here, where the USB-only command passes UsbOnly.
            OutputToUsb(UsbOutputTypes.All)
        Catch ex As InadequateInputException
            ShowSheetsInadequateInputException(ex)
        Catch ex As OperationCanceledException
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 「閉じる」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileCloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileCloseToolStripMenuItem.Click
        ' Close raises FormClosing, so the unsaved-changes prompt and its Cancel option apply to
        ' this menu command as well.
        Close()
    End Sub

    ''' <summary>
    ''' 「レベル表示」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationLevelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationLevelToolStripMenuItem.Click
        ' Level display uses the toolbar button's handler.
        tsbLevel_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 「ツリー表示」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationTreeDisplayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationTreeDisplayToolStripMenuItem.Click
        ' Tree display uses the toolbar button's handler.
        TreeDisplayToolStripButton_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 「テナント情報絞込み...」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationFilteringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationFilteringToolStripMenuItem.Click
        ' Tenant filtering uses the toolbar button's handler.
        tsbMonthlyTenant_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 「新規作成」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameNewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameNewToolStripMenuItem.Click
        ' Zone-name commands for New, Copy, Multi Copy and Delete call the toolbar handlers
        ' directly, even when the button is disabled, so availability depends on the menu item's
        ' own Enabled state.
        tsbZoneNameNew_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameNewToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameNewToolStripMenuItem.EnabledChanged
        ' Keeps the toolbar button's state the same as the menu item's, following the same pattern
        ' as the upload command.
        Me.tsbZoneNameNew.Enabled = Me.OperationZoneNameNewToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「コピー」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameCopyToolStripMenuItem.Click
        ' Calls the toolbar handler directly, as for New.
        tsbZoneNameCopy_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameCopyToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameCopyToolStripMenuItem.EnabledChanged
        Me.tsbZoneNameCopy.Enabled = Me.OperationZoneNameCopyToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「複数コピー」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameMultiCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameMultiCopyToolStripMenuItem.Click
        ' Calls the toolbar handler directly, as for New.
        tsbZoneNameMultiCopy_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameMultiCopyToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameMultiCopyToolStripMenuItem.EnabledChanged
        Me.tsbZoneNameMultiCopy.Enabled = Me.OperationZoneNameMultiCopyToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「削除」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameDeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameDeleteToolStripMenuItem.Click
        ' Calls the toolbar handler directly, as for New.
        tsbZoneNameDelete_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameDeleteToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameDeleteToolStripMenuItem.EnabledChanged
        Me.tsbZoneNameDelete.Enabled = Me.OperationZoneNameDeleteToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「行挿入」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameInsertToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameInsertToolStripMenuItem.Click
        ' Unlike the direct calls above, PerformClick raises the button's Click only while the
        ' button is enabled and available, so any Click handler bound to the button runs exactly
        ' as if the button had been pressed.
        Me.tsbZoneNameInsert.PerformClick()
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameInsertToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameInsertToolStripMenuItem.EnabledChanged
        Me.tsbZoneNameInsert.Enabled = Me.OperationZoneNameInsertToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「行番号付け」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameNumberingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameNumberingToolStripMenuItem.Click
        ' Routed through the button, like Insert.
        Me.tsbZoneNameNumbering.PerformClick()
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameNumberingToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameNumberingToolStripMenuItem.EnabledChanged
        Me.tsbZoneNameNumbering.Enabled = Me.OperationZoneNameNumberingToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「上へ」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameUpToolStripMenuItem.Click
        ' Moving rows up is routed through the button, so it obeys the button's enabled state.
        Me.ZoneNameUpToolStripButton.PerformClick()
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameUpToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameUpToolStripMenuItem.EnabledChanged
        Me.ZoneNameUpToolStripButton.Enabled = Me.OperationZoneNameUpToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「下へ」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameDownToolStripMenuItem.Click
        ' Moving rows down is routed through the button in the same way.
        Me.ZoneNameDownToolStripButton.PerformClick()
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameDownToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameDownToolStripMenuItem.EnabledChanged
        Me.ZoneNameDownToolStripButton.Enabled = Me.OperationZoneNameDownToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「テナント情報設定」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameSetTenantToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationZoneNameSetTenantToolStripMenuItem.Click
        ' Tenant setting is also routed through its button with PerformClick.
        Me.ZoneNameSetTenantToolStripButton.PerformClick()
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationZoneNameSetTenantToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationZoneNameSetTenantToolStripMenuItem.EnabledChanged
        ' Keeps the tenant button's state the same as the menu item's.
        Me.ZoneNameSetTenantToolStripButton.Enabled = Me.OperationZoneNameSetTenantToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「新規作成」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorNewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationOutdoorNewToolStripMenuItem.Click
        ' Outdoor-sheet commands for New, Copy, Multi Copy and Delete call the toolbar handlers
        ' directly, like the zone-name commands.
        tsbOutdoorNew_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorNewToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationOutdoorNewToolStripMenuItem.EnabledChanged
        Me.tsbOutdoorNew.Enabled = Me.OperationOutdoorNewToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「コピー」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationOutdoorCopyToolStripMenuItem.Click
        tsbOutdoorCopy_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorCopyToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationOutdoorCopyToolStripMenuItem.EnabledChanged
        Me.tsbOutdoorCopy.Enabled = Me.OperationOutdoorCopyToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「複数コピー」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorMultiCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationOutdoorMultiCopyToolStripMenuItem.Click
        ' Calls the toolbar handler directly, as for New.
        tsbOutdoorMultiCopy_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorMultiCopyToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationOutdoorMultiCopyToolStripMenuItem.EnabledChanged
        Me.tsbOutdoorMultiCopy.Enabled = Me.OperationOutdoorMultiCopyToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「削除」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorDeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationOutdoorDeleteToolStripMenuItem.Click
        ' Calls the toolbar handler directly, as for New.
        tsbOutdoorDelete_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorDeleteToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationOutdoorDeleteToolStripMenuItem.EnabledChanged
        Me.tsbOutdoorDelete.Enabled = Me.OperationOutdoorDeleteToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' 「行挿入」選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorInsertToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OperationOutdoorInsertToolStripMenuItem.Click
        ' Outdoor row insert goes through the button's PerformClick, so it does nothing while the
        ' button is disabled or hidden.
        Me.tsbOutdoorInsert.PerformClick()
    End Sub

    ''' <summary>
    ''' 有効状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationOutdoorInsertToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles OperationOutdoorInsertToolStripMenuItem.EnabledChanged
        ' Mirrors the insert menu item's state onto its button, completing the menu-to-toolbar
        ' pattern used throughout this class.
        Me.tsbOutdoorInsert.Enabled = Me.OperationOutdoorInsertToolStripMenuItem.Enabled
    End Sub

End Class

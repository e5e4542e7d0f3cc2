' Menu and toolbar event handlers for the system configuration window. Many Operation menu items
' either call the matching toolbar handler directly or press the toolbar button with PerformClick.
' Their EnabledChanged handlers copy the menu item's Enabled value onto that button, so code that
' enables or disables the menu item keeps the toolbar in step. Dialog handlers pass the window's
' shared Parameter, Settings, SystemDefault, SheetSetting and secret-mode flag into a modal
' dialog, and set IsEdited when it returns OK. Save and output first commit sheet values through
' FixSheetValue, then save, and output only after a successful save; each handler shows its own
' exceptions.
Imports Midarel.SFC.Utility
Imports Midarel.SFC.Sheets

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow


#Region " フィールド "

#End Region

    '<section id="システム設定" />
    '<summary>
    '室内を追加する
    '</summary>
    '<remarks></remarks>
    Private Sub OperationIndoorNewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorNewToolStripMenuItem.Click
        ' Calling the toolbar handler directly means its wait cursor, limit checks and error
        ' display all apply. The menu item is passed on as the sender.
        tsbIndoorNew_Click(sender, e)
    End Sub
    ''' <summary>
    ''' The sync runs one way only: a change to the menu item's Enabled updates the button, but
    ''' changing the button does not update the menu item.
    ''' </summary>
    Private Sub OperationIndoorNewToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationIndoorNewToolStripMenuItem.EnabledChanged
        'Enable と連動
        tsbIndoorNew.Enabled = OperationIndoorNewToolStripMenuItem.Enabled
    End Sub

    '<section id="システム設定" />
    '<summary>
    '室内をコピーする
    '</summary>
    '<remarks></remarks>
    Private Sub OperationIndoorCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorCopyToolStripMenuItem.Click
        tsbIndoorCopy_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Keeps the copy toolbar button's Enabled in step with this menu item.
    ''' </summary>
    Private Sub OperationIndoorCopyToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationIndoorCopyToolStripMenuItem.EnabledChanged
        Me.tsbIndoorCopy.Enabled = OperationIndoorCopyToolStripMenuItem.Enabled
    End Sub

    '<section id="システム設定" />
    '<summary>
    '室内を複数コピーする
    '</summary>
    '<remarks></remarks>
    Private Sub OperationIndoorMultiCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorMultiCopyToolStripMenuItem.Click
        tsbIndoorMultiCopy_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Keeps the multi-copy toolbar button's Enabled in step with this menu item.
    ''' </summary>
    Private Sub OperationIndoorMultiCopyToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationIndoorMultiCopyToolStripMenuItem.EnabledChanged
        Me.tsbIndoorMultiCopy.Enabled = OperationIndoorMultiCopyToolStripMenuItem.Enabled
    End Sub

    '<section id="システム設定" />
    '<summary>
    '室内を削除する
    '</summary>
    '<remarks></remarks>
    Private Sub OperationIndoorDeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorDeleteToolStripMenuItem.Click
        tsbIndoorDelete_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Keeps the delete toolbar button's Enabled in step with this menu item.
    ''' </summary>
    Private Sub OperationIndoorDeleteToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationIndoorDeleteToolStripMenuItem.EnabledChanged
        'Enable と連動
        Me.tsbIndoorDelete.Enabled = OperationIndoorDeleteToolStripMenuItem.Enabled
    End Sub

    '<section id="システム設定" />
    '<summary>
    '室内を挿入する
    '</summary>
    '<remarks></remarks>
    Private Sub OperationIndoorInsertToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorInsertToolStripMenuItem.Click
        ' PerformClick raises the button's Click event rather than calling a handler by name. Any
        ' handler attached to tsbIndoorInsert.Click runs, and only when the button is enabled and
        ' available.
        tsbIndoorInsert.PerformClick()
    End Sub
    Private Sub OperationIndoorInsertToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationIndoorInsertToolStripMenuItem.EnabledChanged
        ' Keeps the insert toolbar button's Enabled in step with this menu item.
        Me.tsbIndoorInsert.Enabled = OperationIndoorInsertToolStripMenuItem.Enabled
    End Sub

    Private Sub OperationIndoorUpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorUpToolStripMenuItem.Click
        ' Pressing the button routes the move-up action through whatever is wired to
        ' IndoorUpToolStripButton.Click.
        Me.IndoorUpToolStripButton.PerformClick()
    End Sub
    Private Sub OperationIndoorUpToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationIndoorUpToolStripMenuItem.EnabledChanged
        ' Keeps the move-up button's Enabled in step with this menu item.
        Me.IndoorUpToolStripButton.Enabled = OperationIndoorUpToolStripMenuItem.Enabled
    End Sub

    Private Sub OperationIndoorDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorDownToolStripMenuItem.Click
        ' Pressing the button routes the move-down action through whatever is wired to
        ' IndoorDownToolStripButton.Click.
        Me.IndoorDownToolStripButton.PerformClick()
    End Sub
    Private Sub OperationIndoorDownToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationIndoorDownToolStripMenuItem.EnabledChanged
        ' Keeps the move-down button's Enabled in step with this menu item.
        Me.IndoorDownToolStripButton.Enabled = OperationIndoorDownToolStripMenuItem.Enabled
    End Sub

    Private Sub OperationIndoorClearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorClearToolStripMenuItem.Click
        ' Pressing the button routes the clear action through whatever is wired to
        ' IndoorClearToolStripButton.Click.
        Me.IndoorClearToolStripButton.PerformClick()
    End Sub
    Private Sub OperationIndoorClearToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationIndoorClearToolStripMenuItem.EnabledChanged
        ' Keeps the clear button's Enabled in step with this menu item.
        Me.IndoorClearToolStripButton.Enabled = OperationIndoorClearToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' ゾーンを追加する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OperationIndoorZoneAddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorZoneAddToolStripMenuItem.Click
        ' Does the same work as tsbZoneAdd_Click, calling AppendZone directly instead of going
        ' through the button.
        Try

            'ゾーンを追加する
            Me.AppendZone()

        Catch ex As System.Exception
            ' Any failure in AppendZone is reported here, so the menu click never ends with an
            ' unhandled exception.
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Try of its own, and tsbZoneEdit_Click forwards on to
    ''' ZoneChangeToolStripMenuItem_Click. Exceptions are therefore handled, if at all, only at the
    ''' end of that chain.
    ''' </summary>
    Private Sub OperationIndoorZoneEditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorZoneEditToolStripMenuItem.Click
        tsbZoneEdit_Click(sender, e)
    End Sub

    Private Sub OperationIndoorZoneDeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationIndoorZoneDeleteToolStripMenuItem.Click
        ' Same work as tsbZoneDelete_Click, calling RemoveZone directly.
        Try

            'ゾーンを削除する
            Me.RemoveZone()

        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try
    End Sub

    '<section id="制御構成設定" />
    '<summary>
    '制御構成機器を追加する
    '</summary>
    '<remarks></remarks>
    Private Sub OperationDigitalIOEquipmentNewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationDigitalIOEquipmentNewToolStripMenuItem.Click
        ' Forwards to the digital IO equipment toolbar handler, which does the actual add.
        tsbDigitalIOEquipmentNew_Click(sender, e)
    End Sub
    Private Sub OperationDigitalIOEquipmentNewToolStripMenuItem_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationDigitalIOEquipmentNewToolStripMenuItem.EnabledChanged
        'Enable と連動
        Me.tsbDigitalIOEquipmentNew.Enabled = OperationDigitalIOEquipmentNewToolStripMenuItem.Enabled
    End Sub

    '<section id="制御構成設定" />
    '<summary>
    '制御構成機器をコピーする
    '</summary>
    '<remarks></remarks>
    Private Sub OperationDigitalIOEquipmentCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationDigitalIOEquipmentCopyToolStripMenuItem.Click
        ' Forwards to the toolbar handler that copies the selected equipment.
        tsbDigitalIOEquipmentCopy_Click(sender, e)
    End Sub
    Private Sub OperationDigitalIOEquipmentCopyToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationDigitalIOEquipmentCopyToolStripMenuItem.EnabledChanged
        'Enable と連動
        Me.tsbDigitalIOEquipmentCopy.Enabled = OperationDigitalIOEquipmentCopyToolStripMenuItem.Enabled
    End Sub

    '<section id="制御構成設定" />
    '<summary>
    '制御構成機器を複数コピーする
    '</summary>
    '<remarks></remarks>
    Private Sub OperationDigitalIOEquipmentMultiCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.Click
        ' Forwards to the toolbar handler that copies the selected equipment several times.
        tsbDigitalIOEquipmentMultiCopy_Click(sender, e)
    End Sub
    Private Sub OperationDigitalIOEquipmentMultiCopyToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.EnabledChanged
        'Enable と連動
        Me.tsbDigitalIOEquipmentMultiCopy.Enabled = OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.Enabled
    End Sub

    '<section id="制御構成設定" />
    '<summary>
    '制御構成機器を削除する
    '</summary>
    '<remarks></remarks>
    Private Sub OperationDigitalIOEquipmentDeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationDigitalIOEquipmentDeleteToolStripMenuItem.Click
        ' Forwards to the toolbar handler that removes the selected equipment.
        tsbDigitalIOEquipmentDelete_Click(sender, e)
    End Sub
    Private Sub OperationDigitalIOEquipmentDeleteToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperationDigitalIOEquipmentDeleteToolStripMenuItem.EnabledChanged
        'Enable と連動
        Me.tsbDigitalIOEquipmentDelete.Enabled = OperationDigitalIOEquipmentDeleteToolStripMenuItem.Enabled
    End Sub

    ''' <summary>
    ''' メール通知設定を呼び出す
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub OperationMailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationMailToolStripMenuItem.Click
        Try

            ' The Using block disposes the modal dialog once it closes, whether it returns OK,
            ' returns Cancel or throws.
            Using dialog As New Midarel.SFC.MailSettingDialog

                '既定値を受け渡す
                dialog.Parameter = Me.Parameter

                'XMLSHEET既定値を受け渡す
                dialog.SystemDefault = Me.SystemDefault

                'データを受け渡す
                dialog.Settings = Me.Settings

                'システム設定でOKボタン押下時、編集済フラグをたてる
                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso Not Me.IsEdited Then
                    ' ShowDialog is the left side of AndAlso, so the dialog is always shown. The
                    ' flag is then set only when the result is OK and the window is not already
                    ' marked edited.
                    Me.IsEdited = True
                End If
            End Using


        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' TCC－LINK子機設定を呼び出す
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub OperationTccLinkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationTccLinkToolStripMenuItem.Click
        Try


            ' Unlike the mail dialog, this one receives no SystemDefault, and IsEdited is set on
            ' OK without checking its current value.
            Using dialog As New Midarel.SFC.TccLinkSettingDialog

                dialog.Parameter = Me.Parameter
                dialog.Settings = Me.Settings

                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' Any OK result counts as an edit, even when nothing was changed in the
                    ' dialog.
                    Me.IsEdited = True
                End If
            End Using

        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for programmatic changes as well as user clicks. Setting Checked while
    ''' loading therefore also writes the value back into Settings and updates the column.
    ''' </summary>
    Private Sub ToolCentralAddressToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolCentralAddressToolStripMenuItem.CheckedChanged
        Try
            'チェック状態を保持する
            Me.Settings.OptionSetting.CentralAddresCheck = Me.ToolCentralAddressToolStripMenuItem.Checked
            ' Column index 2 of the indoor sheet follows the option. For example, unchecked makes
            ' CentralAddresCheck False and sets Hidden to True.
            Me.shtIndoor.Columns(2).Hidden = Not Me.Settings.OptionSetting.CentralAddresCheck

        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub ToolBACnetSettingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBACnetSettingToolStripMenuItem.Click
        Try
            ' The BACnet dialog edits Settings and SheetSetting, and it uses the secret-mode flag.
            Using dialog As New BACnetSettingDialog
                dialog.Settings = Me.Settings
                dialog.SheetSetting = Me.SheetSetting
                dialog.IsSecretMode = Me.IsSecretMode

                ' Any result other than OK leaves before the input limits, object visibility or
                ' edit flag are touched. The Using block still disposes the dialog.
                If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                'OK押下時はBACnet用の入力可能文字数に変更する
                Me.ChangeInputLimitValueBACnet()

                '裏モードの状態に合わせて制御オブジェクトの表示を切り替える
                Dim sheets As New ControlObjectSheets(Me.ControlObjectSheet, Me.Settings)
                ' A fresh ControlObjectSheets wrapper over the control object sheet shows or hides
                ' objects according to the current secret mode.
                sheets.ChangeObjectHidden(Me.IsSecretMode)


                ' Marks the document edited after every OK, even when the dialog changed nothing.
                Me.IsEdited = True

            End Using
        Catch ex As Exception
            Me.ShowException(ex)
        End Try

    End Sub

    Private Sub HelpVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpVersionToolStripMenuItem.Click
        Try
            ' The splash window doubles as the version dialog and as the entry point for switching
            ' into secret mode.
            Using dialog As New Midarel.SFC.SplashWindow
                ' The password-based role change is armed only while secret mode is off. Once it
                ' is on, the dialog is shown without it.
                If Not Me.IsSecretMode Then
                    dialog.CanRollChange = True
                    dialog.SetClickableRange()
                    dialog.RollDialog = New PasswordDialog()
                End If
                ' An OK result switches secret mode on, and there is no path here that switches it
                ' back off.
                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.IsSecretMode = True
                    ' This line requires Owner to be a MainWindow. Otherwise the cast or the
                    ' property access throws after this window's own flag is already True, and
                    ' ShowException reports the error.
                    DirectCast(Me.Owner, MainWindow).IsSecretMode = True
                    ' Runs only after both flags are set, so visibility updates see secret mode
                    ' on.
                    ChangeSecretModeVisible()
                End If
            End Using
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#Region " ツールバー "

    ''' <summary>
    ''' アップロードウィンドウボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbUpload.Click
        Try
            ' The upload window gets the system type, server type, model number and file currently
            ' being edited, so it can preselect them.
            Using dialog As New Midarel.SFC.UploadWindow

                '既定値を受け渡す
                dialog.Parameter = Me.Parameter

                '編集中のシステムタイプを渡す
                dialog.SelectedSystem = Me.Settings.SystemType

                '編集中のサーバータイプを渡す
                dialog.SelectedServer = Me.Settings.ServerType

                '編集中の型式を渡す
                dialog.SelectedModelNo = Me.Settings.SystemModelNo

                '編集中のファイルを渡す
                dialog.SelectedFile = Me.FilePath

                ' Passes the secret-mode flag on so the upload window can match this window's
                ' mode.
                dialog.IsSecretMode = Me.IsSecretMode

                ' The dialog result is ignored; uploading changes neither IsEdited nor any state
                ' in this window.
                dialog.ShowDialog(Me)
            End Using
        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 出力ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOutput.Click

        Try
            ' FixSheetValue commits pending sheet input and returns True when that check was
            ' cancelled. In that case nothing is saved or output.
            Dim cancelNamed As Boolean = Me.FixSheetValue()
            If cancelNamed Then ' Sheetの値のチェックでキャンセルされた場合は処理を終了する
                Exit Sub
            End If

            ' Stays False unless a save call reports success, which gates the output step below.
            Dim fileSaved As Boolean = False

            ' With no current path the save goes through the parameterless SaveFile; its return
            ' value still decides whether output happens.
            If String.IsNullOrEmpty(Me.FilePath) Then
                '新規にファイル保存ダイアログを表示
                fileSaved = Me.SaveFile()
            Else
                'ファイル保存確認ダイアログの表示
                If MessageBox.Show(
                    String.Format(MyBase.MessageManager.GetMessage(226), Me.FileName), '%1は上書きされます.続行しますか？
                    Me.Text,
                    MessageBoxButtons.OKCancel,
                    MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

                    '上書き保存
                    fileSaved = Me.SaveFile(Me.FilePath)

                Else
                    'ファイル上書確認ダイアログキャンセル。何もせず終了
                    Exit Sub
                End If
            End If

            ' Output runs only after a successful save. For example, if the save returns False, no
            ' output is produced; if the overwrite prompt is cancelled, the handler has already
            ' exited.
            If fileSaved Then
                Me.Output()
            End If

        Catch ex As Sheets.InadequateInputException
            ' Catch clauses are tested from top to bottom, so the specific types must stay above
            ' System.Exception. OperationCanceledException is swallowed on purpose, with no
            ' message.
            Me.ShowSheetsInadequateInputException(ex)
        Catch ex As System.OperationCanceledException
            ' Sheetの値のチェックとかで処理がキャンセルされた場合。何もしない。
        Catch ex As System.ApplicationException
            ' ApplicationException messages, such as limit errors, get their own display instead
            ' of the generic exception dialog.
            Me.ShowApplicationException(ex)
        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 保存ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        Try
            ' Same pre-check as output: a cancelled sheet commit stops the save.
            Dim cancelNamed As Boolean = Me.FixSheetValue()
            If cancelNamed Then ' Sheetの値のチェックでキャンセルされた場合は処理を終了する
                Exit Sub
            End If

            ' The SaveFile result is ignored here, because nothing follows the save in this
            ' handler.
            If String.IsNullOrEmpty(Me.FilePath) Then
                '新規にファイル保存ダイアログを表示
                Me.SaveFile()

            Else
                'ファイル保存確認ダイアログの表示
                Dim fileOverWriteMessage As String = String.Format(MyBase.MessageManager.GetMessage(226), Me.FileName) '%1は上書きされます.続行しますか？
                ' OrElse short-circuits, so an unedited document is overwritten without asking.
                ' For example, IsEdited False saves at once, while IsEdited True shows the prompt
                ' and saves only on OK.
                If Not Me.IsEdited OrElse
                   MessageBox.Show(
                       fileOverWriteMessage,
                       Me.Text,
                       MessageBoxButtons.OKCancel,
                       MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

                    '上書き保存
                    Me.SaveFile(Me.FilePath)

                End If

            End If


        Catch ex As System.Exception
            ' Unlike output, save has one catch for every exception type.
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub UsbOutputToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsbOutputToolStripButton.Click
        Try
            ' Reuses the File menu USB output handler, wrapped in its own Try so failures are
            ' shown.
            Me.FileUsbOutputToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' レベル設定ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLevel.Click

        'レベル設定ダイアログを呼び出し
        Using dialog As New LevelSettingDialog

            '既定値を受け渡す
            dialog.SystemDefault = Me.SystemDefault

            '設定データを受け渡す
            dialog.Settings = Me.Settings

            ' The level dialog also receives SheetSetting, along with the defaults and settings
            ' passed above.
            dialog.SheetSetting = Me.SheetSetting

            ' This handler has no Try, so an exception from the level dialog is not caught in this
            ' method.
            If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                'システム設定でOKボタン押下時、編集済フラグをたてる
                If Not Me.IsEdited Then
                    Me.IsEdited = True
                End If

                ' Zone name captions are refreshed only after OK, because only then can levels
                ' have changed.
                Me.ChangeZoneNameTagCaption()
            End If

        End Using

    End Sub

    ''' <summary>
    ''' ゾーン系統ツリー表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeDisplayToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeDisplayToolStripButton.Click
        Try
            ' Runs the validation that matches the system type before showing the tree. Types not
            ' listed, such as MLinkGateway, skip validation and show the tree directly.
            Select Case Me.Settings.SystemType
                Case SystemTypes.TouchScreen,
                    SystemTypes.TouchScreen_A,
                    SystemTypes.TouchScreen_B,
                    SystemTypes.TouchScreen_C
                    Me.CheckTouchScreen()
                Case SystemTypes.Compliant,
                    SystemTypes.CompliantMinami,
                    SystemTypes.CompliantHokuriku,
                    SystemTypes.CompliantChuGoku
                    Me.CheckCompliant()
                Case SystemTypes.Rush
                    Me.CheckWebBased()
                Case SystemTypes.ChillerRemote
                    Me.CheckChillerRemote()
                Case SystemTypes.BACnet
                    Me.CheckBACnet()
            End Select

            ' The tree dialog is a reused field, shown modally and not disposed here. If a Check
            ' method throws, this line is skipped and the tree is not shown.
            Me._treeDialog.ShowDialog(Me)

        Catch ex As Sheets.InadequateInputException
            ' Validation failures from the Check methods end up in one of these three displays,
            ' depending on the exception type.
            Me.ShowSheetsInadequateInputException(ex)
        Catch ex As System.ApplicationException
            Me.ShowApplicationException(ex)
        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ゾーン追加ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbZoneAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZoneAdd.Click
        ' Calls the same AppendZone as the menu item, with identical error handling.
        Try
            'ゾーンを追加する
            Me.AppendZone()
        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ゾーン編集ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbZoneEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZoneEdit.Click
        ' Edit delegates to the zone change menu handler, so the edit logic is shared by the menu
        ' item and this button.
        Me.ZoneChangeToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' ゾーン削除ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbZoneDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZoneDelete.Click
        ' Calls the same RemoveZone as the menu item, with identical error handling.
        Try
            'ゾーンを削除する
            Me.RemoveZone()
        Catch ex As System.Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 室内追加ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbIndoorNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbIndoorNew.Click

        ' Saves the cursor so the Finally block can restore it on every path, including the early
        ' Exit Sub and thrown limit errors.
        Dim currentCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Each system type has its own row limit and its own target for the new row.
            Select Case Me.Settings.SystemType
                Case SystemTypes.TouchScreen,
                    SystemTypes.TouchScreen_A,
                    SystemTypes.TouchScreen_B,
                    SystemTypes.TouchScreen_C
                    ' Plain TouchScreen and the A, B and C touch screen types are listed here.
                    ' Any other unlisted type matches no case, so nothing is added and no
                    ' message is shown, but menu states are still refreshed below.
                    If Me.shtIndoor.MaxRows < ConstUtility.GetMaxIndoor(Me.Settings) Then     '上限追加
                        Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, Me.Settings.ZoneSetting)
                        sheets.Add()
                    Else
                        ' When the limit is reached, message 282 is thrown as an
                        ' ApplicationException and shown by the catch below.
                        Throw New ApplicationException(MyBase.MessageManager.GetMessage(282))
                    End If
                Case SystemTypes.Compliant,
                    SystemTypes.CompliantMinami,
                    SystemTypes.CompliantHokuriku,
                    SystemTypes.CompliantChuGoku
                    ' Compliant types use a fixed cap of 128 rows. For example, 127 rows allows
                    ' one more add, while 128 throws.
                    If Me.shtIndoor.MaxRows < 128 Then     '上限追加
                        Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, Me.Settings.ZoneSetting)
                        sheets.Add()
                    Else
                        Throw New ApplicationException(MyBase.MessageManager.GetMessage(282))
                    End If
                ' Rush adds into the zone selected in the tree, not into the whole ZoneSetting,
                ' and it is the only branch here that sets IsEdited itself.
                Case SystemTypes.Rush
                    'ゾーン未選択時は処理を終了
                    If Me.ZoneTreeView.SelectedNode Is Nothing Then
                        ' This early exit skips ChangeIndoorMenuEnabled, but Finally still
                        ' restores the cursor.
                        Exit Sub
                    End If

                    ' When the selected node is not a zone, nothing is added and no message
                    ' appears.
                    If TypeOf Me.ZoneTreeView.SelectedNode.Tag Is Midarel.Entity.ZoneComposite Then
                        Dim zone As Midarel.Entity.ZoneComposite = DirectCast(Me.ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)
                        Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, zone)
                        sheets.Add()
                        Me.IsEdited = True
                    End If
                Case SystemTypes.BACnet
                    'BACnetの場合
                    Dim count As Integer = 0
                    ' Counts either control objects derived from the indoor list or sheet rows,
                    ' depending on the BACnet count setting.
                    If Me.Settings.BACnetSetting.IndoorCountType = IndoorCountTypes.ControlObjectCount Then
                        count = SettingUtility.GetIndoorCount(Me.Settings, Me.Settings.ZoneSetting.GetIndoorList())
                    Else
                        count = Me.shtIndoor.MaxRows
                    End If
                    ' Both limits must hold: the count against GetMaxIndoor(Settings) and the row
                    ' count against GetMaxIndoor(Settings, True). Once a control-object count
                    ' reaches its limit, adding fails even if rows remain.
                    If (count < ConstUtility.GetMaxIndoor(Me.Settings)) AndAlso (Me.shtIndoor.MaxRows < ConstUtility.GetMaxIndoor(Me.Settings, True)) Then     '上限追加
                        Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, Me.Settings.ZoneSetting)
                        sheets.Add()
                    Else
                        Throw New ApplicationException(MyBase.MessageManager.GetMessage(282))
                    End If
                Case SystemTypes.MLinkGateway
                    ' MLinkGateway uses the same row-limit rule as the touch screen types.
                    If Me.shtIndoor.MaxRows < ConstUtility.GetMaxIndoor(Me.Settings) Then     '上限追加
                        Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, Me.Settings.ZoneSetting)
                        sheets.Add()
                    Else
                        Throw New ApplicationException(MyBase.MessageManager.GetMessage(282))
                    End If
            End Select

            ' Refreshes the indoor menu items; their EnabledChanged handlers then carry the new
            ' states to the toolbar buttons.
            Me.ChangeIndoorMenuEnabled()

        Catch ex As System.ApplicationException
            Me.ShowApplicationException(ex)
        Catch ex As System.Exception
            Me.ShowException(ex)
        Finally
            'カーソルのリセット
            Cursor.Current = currentCursor
        End Try
    End Sub

    ''' <summary>
    ''' 室内コピーボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbIndoorCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbIndoorCopy.Click

        ' Copy uses the same wait-cursor save and restore as add.
        Dim currentCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor

            'ゾーン未選択時は処理を終了
            If Me.ZoneTreeView.SelectedNode Is Nothing Then
                ' With no zone selected, copying is skipped silently.
                Exit Sub
            End If


            If TypeOf Me.ZoneTreeView.SelectedNode.Tag Is Midarel.Entity.ZoneComposite Then
                Dim zone As Midarel.Entity.ZoneComposite = DirectCast(Me.ZoneTreeView.SelectedNode.Tag, Midarel.Entity.ZoneComposite)
                ' CheckCopy must run before Copy. If it throws, nothing is copied, and the error
                ' goes to the ApplicationException or generic display.
                Dim sheets As New IndoorSheets(Me.shtIndoor, Me.Settings, zone)

                'コピーチェック（単複共通）
                sheets.CheckCopy()

                '単数Copyを選択したと想定する
                sheets.Copy(1)

                'Rush対応
                If Me.Settings.SystemType = SystemTypes.Rush Then
                    ' Only Rush renumbers serial numbers after the copy.
                    sheets.NumberingSerialNo()
                End If

                ' Menu states, the tree and the edit flag are updated only after a copy succeeds.
                Me.ChangeIndoorMenuEnabled()
                Me.UpdateTreeDisplay()
                Me.IsEdited = True
            End If


        Catch ex As System.ApplicationException
            Me.ShowApplicationException(ex)
        Catch ex As System.Exception
            Me.ShowException(ex)
        Finally
            'カーソルのリセット
            Cursor.Current = currentCursor
        End Try

    End Sub

#End Region


End Class

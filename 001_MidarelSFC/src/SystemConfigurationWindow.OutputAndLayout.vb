' Validates and renumbers the in-memory settings, saves them to the settings file, exports device
' files to a chosen folder or USB drive, and shapes the window's tabs and menus for the current
' system type. Output and OutputToUsb follow the same order: the user picks a destination, then
' CheckAndRenumber, then SaveFile(FilePath), then the export under a wait cursor. Because of that
' order, the saved file and the exported files come from the same renumbered Settings.
' ChangeSystemTypeVisible and ChangeMenuItemStartup set up the window for one system type, and
' ChangeMenuItemVisible is re-run whenever the selected tab decides which menu items apply.
' Settings, Parameter, FilePath, IsEdited and IsSecretMode are shared state read or updated across
' these methods.
Imports System.IO
Imports Midarel.Components
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager
Imports Midarel.SFC.Utility
Imports Midarel.SFC.Utility.Converter
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.UI.Forms.ElTabelle.V41

Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' アプリケーションの主機能を備えるウインドウを表します。
''' </summary>
''' <remarks></remarks>
Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region " フィールド変化 "

    '----------------------------------------
    '機内ゾーン名の登録データ検証を行います。
    '----------------------------------------
    Private Sub CheckZoneNameSetting(ByVal zoneSettings As Midarel.Entity.ZoneNameCollection, ByVal zoneType As ZoneNameItems)
        ' Checks one zone-name collection row by row and throws an ApplicationException at the
        ' first bad row. Before throwing, it selects the collection's type in cmbZoneName and puts
        ' the sheet cursor on the bad cell. Each row runs all of its checks, duplicates included,
        ' before the next row is looked at. For example, if rows 0 and 2 share a No and row 1 has
        ' an empty name, the duplicate error is raised for row 0 first.
        For dataIndex As Integer = 0 To zoneSettings.Count - 1
            Dim entity As Midarel.Entity.ZoneNameEntity = zoneSettings(dataIndex)
            '※機内ゾーン名称設定の名称の除外文字については個別除外文字は未定義（要求が無い）方針。（必要な場合は追加してください）
            If String.IsNullOrEmpty(entity.Name) Then
                ' The ZoneNameItems value is used directly as a combo box index, so the enum order
                ' must match the order of the items in cmbZoneName.
                cmbZoneName.SelectedIndex = zoneType
                ' Column 1 is the name column, the same column whose header caption is placed into
                ' message 214.
                SetSheetFocus(1, dataIndex, shtZoneNameSetting)
                ' Row numbers in messages are 1-based, so dataIndex 0 is reported as row 1.
                Throw New ApplicationException(MessageManager.GetMessage(214, shtZoneNameSetting.ColumnHeaders.Item(1).Caption, dataIndex + 1))
            ElseIf StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, entity.Name, Settings.SystemType) Then
                cmbZoneName.SelectedIndex = zoneType
                SetSheetFocus(1, dataIndex, shtZoneNameSetting)
                ' The location text is built as "<combo text> <corner caption><row>". With combo
                ' text A, corner caption B and dataIndex 2, it reads "A B3".
                Throw New ApplicationException(String.Format(MessageManager.GetMessage(208), String.Format("{0} {1}{2}", cmbZoneName.Text, shtZoneNameSetting.CornerHeaders(0, 0).Caption, dataIndex + 1)))
            End If

            '管理用:売上算出用番号のチェック
            If zoneType = ZoneNameItems.ManageName AndAlso entity.MonthlyReportTenantNo = 0 Then
                cmbZoneName.SelectedIndex = zoneType
                ' Column 3 is the column focused for this error, unlike the name errors, which
                ' focus column 1.
                SetSheetFocus(3, dataIndex, shtZoneNameSetting)
                Throw New ApplicationException(MessageManager.GetMessage(295))
            End If

            For Each data As Midarel.Entity.ZoneNameEntity In zoneSettings
                ' The row is skipped by reference identity, so only other entries are compared
                ' against it.
                If entity Is data Then
                    Continue For
                End If
                ' Because the outer loop goes in index order, a pair with the same No is reported
                ' at the lower of the two row indexes.
                If entity.No = data.No Then
                    cmbZoneName.SelectedIndex = zoneType
                    SetSheetFocus(1, dataIndex, shtZoneNameSetting)
                    Throw New ApplicationException(MessageManager.GetMessage(296))
                End If
            Next
        Next
    End Sub

    '----------------------------------------
    '設定ファイルを書き出します。
    '----------------------------------------
    Private Sub Output()
        ' Asks for a destination folder, then validates, renumbers and saves the settings, writes
        ' the output files there, and records the folder in history. After that it offers to start
        ' an upload.
        Using folderDialog As New FolderBrowserDialog
            '出力先フォルダ選択ダイアログの説明を設定します。
            folderDialog.Description = MessageManager.GetMessage(903).ToString()

            'フォルダ選択ダイアログの初期ディレクトリを取得します。
            Dim history As HistoryEntity = Parameter.ProjectEntity.HistoryCollection.GetFileHistory(FilePath)
            ' The dialog starts in the folder of the last recorded file for this FilePath. If that
            ' path has no directory part, or the directory no longer exists, it falls back to the
            ' application path.
            If String.IsNullOrEmpty(IO.Path.GetDirectoryName(history.FilePath)) = False AndAlso Directory.Exists(IO.Path.GetDirectoryName(history.FilePath)) = True Then
                folderDialog.SelectedPath = IO.Path.GetDirectoryName(history.FilePath)
            Else
                folderDialog.SelectedPath = VALRIVIA.Framework.Util.AppUtils.GetAppPath
            End If

            ' Cancelling the folder dialog leaves the method before any validation or saving, so
            ' nothing is written and no upload prompt appears.
            If folderDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' Any exception thrown during validation propagates out here, before SaveFile, so
            ' neither the settings file nor the output files are written.
            CheckAndRenumber()

            ' Saving writes to the current FilePath, not to the chosen folder; only the output
            ' files go to the folder.
            SaveFile(FilePath)

            ' The previous cursor is kept so that the Finally block restores it even when the
            ' export throws.
            Dim currentCursor As Cursor = Cursor.Current
            Try
                Cursor.Current = Cursors.WaitCursor
                'ファイルの書き出し
                Dim manager As AbstractFileManager = New FileManagerFactory().GetFileManager(SystemDefault, Settings, Parameter.EquipmentEntity)
                Dim outputVersion As New OutputVersionEntity
                outputVersion.FilePath = FilePath
                outputVersion.SystemName = SettingUtility.GetSystemName(Settings.SystemType, MessageManager)
                manager.OutputVersion = outputVersion
                ' Secret mode is passed on so the manager can write output matching the current
                ' mode.
                manager.IsSecretMode = IsSecretMode
                manager.OutputFiles(folderDialog.SelectedPath)
                Parameter.ProjectEntity.HistoryCollection.AddFolderHistory(FilePath, folderDialog.SelectedPath)
                Dim paramManager As New ParameterManager
                ' Parameters are written after AddFolderHistory, so the persisted parameters
                ' include the folder just used.
                paramManager.Write(Me.Parameter)
            Finally
                Cursor.Current = currentCursor
            End Try

        End Using

        '-----アップロード確認ダイアログを表示
        Using confirmDialog As New CheckDialog()
            confirmDialog.Text = Me.Text
            confirmDialog.NotificationMessage = MessageManager.GetMessage(3)
            confirmDialog.ProcessMessage = MessageManager.GetMessage(601)
            confirmDialog.ShowDialog(Me)

            If confirmDialog.IsExecute Then
                ' The toolbar click handler is called directly with Nothing for both sender and
                ' event args, so that handler must not rely on either argument.
                tsbUpload_Click(Nothing, Nothing)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Writes the upload files to a removable drive picked by the user. It uses the same validate,
    ''' renumber and save steps as Output, then shows message 3 on completion.
    ''' </summary>
    Private Sub OutputToUsb(ByVal usbOutputType As UsbOutputTypes)

        Using dialog As New DriveSelectDialog
            ' The dialog title is taken from whichever menu item matches the output type. The "&"
            ' mnemonic markers are removed so they do not show as literal characters.
            dialog.DialogTitle = If(usbOutputType = UsbOutputTypes.System, _
                                    FileUsbOutputToolStripMenuItem.Text, _
                                    FileAllFileOutputToolStripMenuItem.Text).Replace("&", "")
            ' An OK result with an empty drive path is treated the same as a cancel.
            If dialog.ShowDialog(Me) <> DialogResult.OK OrElse String.IsNullOrEmpty(dialog.SelectDrivePath) Then Exit Sub

            CheckAndRenumber()

            SaveFile(FilePath)

            Dim currentCursor As Cursor = Cursor.Current
            Try
                Cursor.Current = Cursors.WaitCursor

                ' The USB manager is built from the current Settings, so the renumbering and
                ' saving above must happen first for the exported data to match the saved file.
                Dim manager As New BnifUsbDataManager(Settings, Parameter.EquipmentEntity)
                manager.OutputUploadFiles(dialog.SelectDrivePath, usbOutputType)

            Finally
                Cursor.Current = currentCursor
            End Try

        End Using

        ' The completion message is shown only if no exception escaped the Using block.
        ShowMessage(3, MessageBoxIcon.Asterisk)

    End Sub

    ''' <summary>
    ''' Re-sorts the indoor sheet, then runs the system-type-specific checks and numbering. The
    ''' power meter serial numbers are assigned last for every system type. System types not listed
    ''' below get only the indoor sort and the power meter numbering.
    ''' </summary>
    Private Sub CheckAndRenumber()

        '室内順位で採番する場合は、立ち上げ時と同じく、ソートを行う必要がある。
        shtIndoor.SortKey = -1
        ' SortKey is reset to -1 before the header-click handler is called directly with Nothing
        ' event args. This reproduces the startup sort on the No column, so that numbering follows
        ' indoor order.
        shtIndoor_NoHeaderClick(shtIndoor, Nothing)

        Select Case Settings.SystemType
            Case SystemTypes.SAC_D, SystemTypes.SAC, SystemTypes.SAC_II
                CheckTouchScreen()
                SetOutdoorUnitNo()
            Case SystemTypes.PAC_RB, SystemTypes.PAC_R, SystemTypes.PAC_P, SystemTypes.PAC_RP
                CheckCompliant()
                SetOutdoorUnitNo()
            Case SystemTypes.Chiller
                ' The Chiller type numbers its outdoor units through ZoneSetting, which also
                ' assigns local serial numbers, instead of using SetOutdoorUnitNo.
                CheckWebBased()

                Settings.ZoneSetting.SetOutdoorUnitNo(Settings.OutdoorSettings, Parameter.EquipmentEntity)
                Settings.ZoneSetting.SetOutdoorLocalSerialNo(Settings.OutdoorSettings, Parameter.EquipmentEntity)
            Case SystemTypes.PQ_CT
                CheckBACnet()
                SetOutdoorUnitNo()
            Case SystemTypes.ChillerCentralRemote
                ' The central-remote chiller type runs only its check and does no outdoor unit
                ' numbering.
                CheckChillerRemote()
            Case Midarel.SystemTypes.PAC_Multi
                '---------------------------------
                'MULTI用チェック処理
                '室内BCコンバートチェック処理
                '---------------------------------
                CheckMultiRemote()
                SetOutdoorUnitNo()
        End Select

        ' Called outside the Select, so power meter numbering runs after whatever numbering the
        ' system type performed.
        SetPowerMeterSerialNo()

    End Sub

    '-----------------
    '未保存のファイルの場合に保存処理を行います
    '---------------
    Private Function CheckSaveFile() As Boolean
        ' Returns True only when the settings were actually written. A cancelled dialog or a
        ' declined confirmation returns False.
        Dim result As Boolean = False

        ' A window with no file path yet goes through the Save As dialog instead of overwriting.
        If String.IsNullOrEmpty(FilePath) Then
            result = SaveFile()
        Else
            ' For an existing file, the user confirms the overwrite with message 226, which shows
            ' the file name. Cancel skips saving.
            If MessageBox.Show(MessageManager.GetMessage(226, FileName), Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                result = SaveFile(FilePath)
            End If
        End If

        Return result
    End Function

    '-----------------
    '名前を付けて保存の処理を行います
    '---------------
    Private Function SaveFile() As Boolean
        ' Shows a Save As dialog filtered to the system's settings file extension and saves to the
        ' chosen path. Cancel returns False without writing.
        Using dialog As New SaveFileDialog
            '-----------------
            'ダイアログ表示
            '---------------
            dialog.Filter = String.Format(MessageManager.GetMessage(5), String.Format("*.{0}", SystemDefault.FileExtension))
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                Return SaveFile(dialog.FileName)
            Else
                Return False
            End If
        End Using
    End Function

    '-----------------
    '指定したパスへの保存処理を行います
    '---------------
    Private Function SaveFile(ByVal savePath As String) As Boolean
        ' Writes Settings to savePath, records the path in file history, and makes it the window's
        ' current file.
        ChangeControlIndoorSheets()

        '-----------------
        '機内設定ファイルの書き出し
        '---------------
        Dim manager As SettingManager = New SettingManager
        ' If Write throws, the exception propagates, and FilePath, the history and IsEdited are
        ' left unchanged.
        manager.Write(savePath, Settings)
        Parameter.ProjectEntity.HistoryCollection.AddFileHistory(savePath, Settings)
        Me.FilePath = savePath
        ' Clearing IsEdited only after a successful write keeps the window marked as modified when
        ' saving fails.
        Me.IsEdited = False

        ' Every path that reaches this line has saved successfully; failures leave the method by
        ' exception rather than by returning False.
        Return True
    End Function

    ''' <summary>
    ''' Removes tabs, moves sheets out of split containers and hides menu items according to
    ''' SystemType, ServerType, CountryType and IsSecretMode. Removing a control that is already
    ''' absent from a collection has no effect, so the repeated removals below do not fail.
    ''' </summary>
    Private Sub ChangeSystemTypeVisible()

        Try

            'シート要素を一時的に非表示にする為
            tabSetting.SuspendLayout()
            ' Layout is suspended on all three tab containers so the many removals are laid out
            ' once, when the Finally block resumes them.
            tabServer.SuspendLayout()
            ControlCommunicationTabControl.SuspendLayout()

            '需要実績値タブは機種に関わらず非表示
            tabSetting.Controls.Remove(DemandTabPage)

            ' The server sheet stays inside its split container only for the SAC_D type in the
            ' Japan country setting. In every other case it is reparented straight into the tab
            ' page.
            If Settings.SystemType <> SystemTypes.SAC_D OrElse Settings.CountryType <> CountryTypes.Japan Then
                '-----------------------------------------------------
                '日本向けSAC-D以外はサーバー設定シートのみ表示する
                '-----------------------------------------------------
                SplitContainer4.Panel2.Controls.Remove(shtServerSetting)
                ServerSettingTabPage.Controls.Add(shtServerSetting)
                ' Hiding the now empty split container also hides its other panel.
                SplitContainer4.Visible = False   'サーバー台数は非対応
            End If

            Select Case Settings.SystemType

                Case SystemTypes.SAC_D, SystemTypes.SAC, SystemTypes.SAC_II
                    '-------------------------------------------
                    '室内設定は表示するが上下コントロールは非表示
                    '-------------------------------------------
                    SplitContainer3.Panel2.Controls.Remove(shtIndoor)
                    ' The indoor sheet is reparented out of the split container so it fills the
                    ' tab page, and the split container is then hidden.
                    IndoorTabPage.Controls.Add(shtIndoor)
                    SplitContainer3.Visible = False

                    OperationIndoorNewToolStripMenuItem.Enabled = True

                    ' Without a touch screen CT, the outdoor demand tab is removed and level
                    ' setting is disabled.
                    If SettingUtility.IsTouchScreenCT(Settings) = False Then
                        'タッチスクリーンCT以外は需要（室外）タブとレベル設定を使用しない
                        DemandTabControl.Controls.Remove(DemandOutdoorTabPage)
                        OperationLevelToolStripMenuItem.Enabled = False
                    End If
                    OperationFilteringToolStripMenuItem.Visible = False
                    tsbMonthlyTenant.Visible = False
                    OperationTreeDisplayToolStripMenuItem.Visible = False
                    tsbLevel.Visible = False
                    TreeDisplayToolStripButton.Visible = False
                    ToolStripSeparator2.Visible = False

                    '-------------------------------------------------------------------------------------------------------------------
                    '通信接点、制御（室内）は非表示
                    '-------------------------------------------------------------------------------------------------------------------
                    tabSetting.Controls.Remove(ControlCommunicationTabPage)
                    tabSetting.Controls.Remove(ControlIndoorTabPage)
                    Me.ToolBACnetSettingToolStripMenuItem.Available = False

                Case SystemTypes.PAC_RB, SystemTypes.PAC_R
                    '-------------------------------------------
                    '室内設定は表示するが上下コントロールは非表示
                    '-------------------------------------------
                    SplitContainer3.Panel2.Controls.Remove(shtIndoor)
                    IndoorTabPage.Controls.Add(shtIndoor)
                    SplitContainer3.Visible = False

                    OperationIndoorNewToolStripMenuItem.Enabled = True

                    ' For the Japan setting the outdoor demand tab is removed but level setting
                    ' stays enabled; for other countries the tab stays but level setting is
                    ' disabled.
                    If Settings.CountryType = CountryTypes.Japan Then
                        '-------------------------------------------
                        '日本向けは需要（室外）タブを非表示
                        '-------------------------------------------
                        DemandTabControl.Controls.Remove(DemandOutdoorTabPage)
                    Else
                        '-------------------------------------------
                        '日本向け以外はレベル設定を無効
                        '-------------------------------------------
                        OperationLevelToolStripMenuItem.Enabled = False
                    End If
                    OperationFilteringToolStripMenuItem.Visible = False
                    tsbMonthlyTenant.Visible = False
                    tsbLevel.Visible = False
                    TreeDisplayToolStripButton.Visible = False
                    ToolStripSeparator2.Visible = False

                    '-------------------------------------------------------------------------------------------------------------------
                    '通信接点、制御（室内）は非表示
                    '-------------------------------------------------------------------------------------------------------------------
                    tabSetting.Controls.Remove(ControlCommunicationTabPage)
                    tabSetting.Controls.Remove(ControlIndoorTabPage)
                    Me.ToolBACnetSettingToolStripMenuItem.Available = False

                    '-------------------------------------------------------------------------------------------------------------------
                Case SystemTypes.PAC_P
                    '-------------------------------------------
                    '室内設定は表示するが上下コントロールは非表示
                    '-------------------------------------------
                    SplitContainer3.Panel2.Controls.Remove(shtIndoor)
                    IndoorTabPage.Controls.Add(shtIndoor)
                    SplitContainer3.Visible = False

                    OperationIndoorNewToolStripMenuItem.Enabled = True

                    ' The PAC_P type removes the outdoor demand tab regardless of country.
                    DemandTabControl.Controls.Remove(DemandOutdoorTabPage)
                    OperationFilteringToolStripMenuItem.Visible = False
                    tsbMonthlyTenant.Visible = False
                    tsbLevel.Visible = False
                    TreeDisplayToolStripButton.Visible = False
                    ToolStripSeparator2.Visible = False

                    '-------------------------------------------------------------------------------------------------------------------
                    '通信接点、制御（室内）は非表示
                    '-------------------------------------------------------------------------------------------------------------------
                    tabSetting.Controls.Remove(ControlCommunicationTabPage)
                    tabSetting.Controls.Remove(ControlIndoorTabPage)
                    Me.ToolBACnetSettingToolStripMenuItem.Available = False

                ' The PAC_RP type keeps the outdoor demand tab and level setting enabled, unlike
                ' the other PAC cases.
                Case SystemTypes.PAC_RP
                    '-------------------------------------------
                    '室内設定は表示するが上下コントロールは非表示
                    '-------------------------------------------
                    SplitContainer3.Panel2.Controls.Remove(shtIndoor)
                    IndoorTabPage.Controls.Add(shtIndoor)
                    SplitContainer3.Visible = False

                    OperationIndoorNewToolStripMenuItem.Enabled = True

                    OperationFilteringToolStripMenuItem.Visible = False
                    tsbMonthlyTenant.Visible = False
                    tsbLevel.Visible = False
                    TreeDisplayToolStripButton.Visible = False
                    ToolStripSeparator2.Visible = False

                    '-------------------------------------------------------------------------------------------------------------------
                    '通信接点、制御（室内）は非表示
                    '-------------------------------------------------------------------------------------------------------------------
                    tabSetting.Controls.Remove(ControlCommunicationTabPage)
                    tabSetting.Controls.Remove(ControlIndoorTabPage)
                    Me.ToolBACnetSettingToolStripMenuItem.Available = False

                ' The Chiller type keeps the indoor sheet in its split container and hides only
                ' the zone-name feature and the tree display.
                Case SystemTypes.Chiller
                    '-------------------------------------------
                    'ゾーン名称設定機能なし
                    '-------------------------------------------
                    OperationZoneNameToolStripMenuItem.Visible = False
                    tabSetting.Controls.Remove(ZoneTabPage)
                    OperationTreeDisplayToolStripMenuItem.Visible = False
                    TreeDisplayToolStripButton.Visible = False

                    '-------------------------------------------------------------------------------------------------------------------
                    '通信接点、制御（室内）は非表示
                    '-------------------------------------------------------------------------------------------------------------------
                    tabSetting.Controls.Remove(ControlCommunicationTabPage)
                    tabSetting.Controls.Remove(ControlIndoorTabPage)
                    Me.ToolBACnetSettingToolStripMenuItem.Available = False

                Case SystemTypes.PQ_CT
                    '-------------------------------------------
                    '室内設定は表示
                    '-------------------------------------------
                    tabSetting.Controls.Remove(ZoneTabPage)

                    SplitContainer3.Panel2.Controls.Remove(shtIndoor)
                    IndoorTabPage.Controls.Add(shtIndoor)
                    SplitContainer3.Visible = False

                    tabSetting.Controls.Remove(DemandTabControl)
                    OperationLevelToolStripMenuItem.Visible = False
                    OperationTreeDisplayToolStripMenuItem.Visible = False
                    OperationFilteringToolStripMenuItem.Visible = False
                    tsbMonthlyTenant.Visible = False
                    OperationZoneNameToolStripMenuItem.Visible = False
                    tsbLevel.Visible = False
                    TreeDisplayToolStripButton.Visible = False
                    ToolStripSeparator2.Visible = False

                    OperationIndoorNewToolStripMenuItem.Enabled = True
                    ' For the PQ_CT type, which communication and interface pages remain depends
                    ' on the server type. Secret mode keeps the pages that are otherwise removed.
                    Select Case Settings.ServerType
                        Case ServerTypes.Touch080, ServerTypes.Touch150
                            'TOUCH系については表示を変更しない
                        Case ServerTypes.simple, ServerTypes.allhouse
                            If IsSecretMode = False Then
                                '機内制御と通信設定は表示制御
                                tabSetting.Controls.Remove(ControlIndoorTabPage)
                                tabServer.Controls.Remove(InterfaceSettingTabPage)
                                ControlCommunicationTabControl.TabPages.Remove(ControlLinkTabPage)
                                ControlCommunicationTabControl.TabPages.Remove(ControlPriorityTabPage)
                                ControlCommunicationTabControl.TabPages.Remove(ControlPartnerTabPage)

                                'BACnet I/Fアドレス設定の表示制御
                                Me.ToolBACnetSettingToolStripMenuItem.Available = False
                            End If
                        ' The BACnet server type turns on the USB output menu item and toolbar
                        ' button. In normal mode it also removes the address and object pages, in
                        ' addition to what the simple/allhouse case removes.
                        Case ServerTypes.BACnet
                            FileUsbOutputToolStripMenuItem.Visible = True
                            UsbOutputToolStripButton.Visible = True
                            If IsSecretMode = False Then
                                '機内制御と、通信設定の表示制御
                                tabSetting.Controls.Remove(ControlIndoorTabPage)
                                tabServer.Controls.Remove(InterfaceAddressTabPage)
                                tabServer.Controls.Remove(InterfaceSettingTabPage)
                                ControlCommunicationTabControl.TabPages.Remove(ControlObjectTabPage)
                                ControlCommunicationTabControl.TabPages.Remove(ControlLinkTabPage)
                                ControlCommunicationTabControl.TabPages.Remove(ControlPriorityTabPage)
                                ControlCommunicationTabControl.TabPages.Remove(ControlPartnerTabPage)

                                'BACnet I/Fアドレス設定の表示制御
                                Me.ToolBACnetSettingToolStripMenuItem.Available = False
                            End If

                        ' Server types not listed lose these pages regardless of secret mode.
                        Case Else
                            tabSetting.Controls.Remove(ControlCommunicationTabPage)
                            tabSetting.Controls.Remove(ControlIndoorTabPage)
                            tabServer.Controls.Remove(InterfaceSettingTabPage)

                            Me.ToolBACnetSettingToolStripMenuItem.Available = False

                    End Select

                ' The central-remote chiller type removes the outdoor, zone, indoor, other and
                ' demand pages, leaving only the pages not removed here.
                Case SystemTypes.ChillerCentralRemote
                    '-------------------------------------------
                    '室外・室内・ゾーン等の設定は非表示
                    '-------------------------------------------
                    OperationLevelToolStripMenuItem.Visible = False
                    OperationTreeDisplayToolStripMenuItem.Visible = False
                    OperationFilteringToolStripMenuItem.Visible = False
                    tsbMonthlyTenant.Visible = False
                    OperationZoneNameToolStripMenuItem.Visible = False
                    tsbLevel.Visible = False
                    TreeDisplayToolStripButton.Visible = False
                    ToolStripSeparator2.Visible = False

                    OperationOutdoorToolStripMenuItem.Visible = False
                    OperationIndoorToolStripMenuItem.Visible = False

                    tabSetting.TabPages.Remove(OutdoorTabPage)
                    tabSetting.TabPages.Remove(ZoneTabPage)
                    tabSetting.TabPages.Remove(IndoorTabPage)
                    tabSetting.TabPages.Remove(OtherTabPage)
                    tabSetting.TabPages.Remove(DemandTabPage)

                    tabSetting.TabPages.Remove(ControlCommunicationTabPage)
                    tabSetting.TabPages.Remove(ControlIndoorTabPage)
                    tabServer.TabPages.Remove(InterfaceAddressTabPage)
                    tabServer.TabPages.Remove(InterfaceSettingTabPage)
                    Me.ToolBACnetSettingToolStripMenuItem.Available = False

                Case SystemTypes.PAC_Multi
                    '-------------------------------------------
                    'MULTI(MN)遠隔用
                    '-------------------------------------------
                    SplitContainer3.Panel2.Controls.Remove(shtIndoor)
                    IndoorTabPage.Controls.Add(shtIndoor)
                    SplitContainer3.Visible = False

                    OperationLevelToolStripMenuItem.Visible = False
                    OperationTreeDisplayToolStripMenuItem.Visible = False
                    OperationFilteringToolStripMenuItem.Visible = False
                    tsbMonthlyTenant.Visible = False
                    OperationZoneNameToolStripMenuItem.Visible = False
                    tsbLevel.Visible = False
                    TreeDisplayToolStripButton.Visible = False
                    ToolStripSeparator2.Visible = False

                    tabSetting.TabPages.Remove(ZoneTabPage)
                    tabSetting.TabPages.Remove(DemandTabPage)
                    tabSetting.TabPages.Remove(ControlCommunicationTabPage)
                    tabSetting.TabPages.Remove(ControlIndoorTabPage)
                    tabServer.TabPages.Remove(InterfaceSettingTabPage)
                    Me.ToolBACnetSettingToolStripMenuItem.Available = False

            End Select

            'メール設定の表示制御
            Me.OperationMailToolStripMenuItem.Enabled = SystemDefault.MailSettingEnabled
            Me.OperationMailToolStripMenuItem.Available = SystemDefault.MailSettingAvailable
            Me.OperationToolStripSeparator2.Available = SystemDefault.MailSettingAvailable

            'その他タブの表示制御
            If IsSecretMode = False Then
                ' Outside secret mode the Other tab is removed for every system type.
                tabSetting.Controls.Remove(OtherTabPage)
            End If


        Finally

            'シート要素を表示に戻す
            tabSetting.ResumeLayout()
            tabServer.ResumeLayout()
            ControlCommunicationTabControl.ResumeLayout()

        End Try

    End Sub

    ''' <summary>
    ''' After startup, the detail settings are adjusted only for the PQ_CT type with the BACnet
    ''' server type in normal mode; every other combination does nothing.
    ''' </summary>
    Private Sub ChangeSystemTypeVisibleAfterStartup()
        Select Case Settings.SystemType
            Case SystemTypes.PQ_CT
                Select Case Settings.ServerType
                    Case ServerTypes.BACnet
                        If Not Me.IsSecretMode Then
                            ChangeVisibleDetailSettings()
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Recomputes which Operation menu items and toolbar buttons apply to the selected tab. It must
    ''' run on each tab change, because every group is set from whether its own tab is selected.
    ''' </summary>
    Private Sub ChangeMenuItemVisible()
        Dim isExistsVisible As Boolean = False

        ' SelectedTab is compared with Equals against each known page, so exactly one of these
        ' flags is True when a known page is selected.
        Dim isOutdoorTab As Boolean = tabSetting.SelectedTab.Equals(OutdoorTabPage)
        OperationOutdoorToolStripMenuItem.Enabled = isOutdoorTab
        OperationOutdoorNewToolStripMenuItem.Available = isOutdoorTab
        OperationOutdoorCopyToolStripMenuItem.Available = isOutdoorTab
        OperationOutdoorMultiCopyToolStripMenuItem.Available = isOutdoorTab
        OperationOutdoorDeleteToolStripMenuItem.Available = isOutdoorTab
        OperationOutdoorInsertToolStripMenuItem.Available = isOutdoorTab
        ToolStripSeparator5.Available = isOutdoorTab
        tsbOutdoorNew.Available = isOutdoorTab
        tsbOutdoorCopy.Available = isOutdoorTab
        tsbOutdoorMultiCopy.Available = isOutdoorTab
        tsbOutdoorDelete.Available = isOutdoorTab
        tsbOutdoorInsert.Available = isOutdoorTab

        Dim isIndoorTab As Boolean = tabSetting.SelectedTab.Equals(IndoorTabPage)
        OperationIndoorToolStripMenuItem.Enabled = isIndoorTab
        OperationIndoorNewToolStripMenuItem.Available = isIndoorTab
        OperationIndoorCopyToolStripMenuItem.Available = isIndoorTab
        OperationIndoorMultiCopyToolStripMenuItem.Available = isIndoorTab
        OperationIndoorDeleteToolStripMenuItem.Available = isIndoorTab
        OperationIndoorInsertToolStripMenuItem.Available = isIndoorTab
        OperationIndoorUpToolStripMenuItem.Available = isIndoorTab
        OperationIndoorDownToolStripMenuItem.Available = isIndoorTab
        OperationIndoorClearToolStripMenuItem.Available = isIndoorTab

        ' Zone add/edit/delete controls follow the indoor tab only for the Chiller type; for every
        ' other type they stay hidden on every tab.
        Select Case Settings.SystemType
            Case SystemTypes.Chiller
                ToolStripSeparator3.Available = isIndoorTab
                tsbZoneAdd.Visible = isIndoorTab
                tsbZoneEdit.Visible = isIndoorTab
                tsbZoneDelete.Visible = isIndoorTab
                OperationIndoorZoneAddToolStripMenuItem.Available = isIndoorTab
                OperationIndoorZoneEditToolStripMenuItem.Available = isIndoorTab
                OperationIndoorZoneDeleteToolStripMenuItem.Available = isIndoorTab
                ToolStripSeparator8.Available = isIndoorTab
            Case Else
                ToolStripSeparator3.Visible = False
                tsbZoneAdd.Visible = False
                tsbZoneEdit.Visible = False
                tsbZoneDelete.Visible = False
                OperationIndoorZoneAddToolStripMenuItem.Available = False
                OperationIndoorZoneEditToolStripMenuItem.Available = False
                OperationIndoorZoneDeleteToolStripMenuItem.Available = False
                ToolStripSeparator8.Available = False
        End Select

        ToolStripSeparator4.Visible = isIndoorTab
        tsbIndoorNew.Visible = isIndoorTab
        tsbIndoorCopy.Visible = isIndoorTab
        tsbIndoorMultiCopy.Visible = isIndoorTab
        tsbIndoorDelete.Visible = isIndoorTab
        tsbIndoorInsert.Visible = isIndoorTab
        IndoorUpToolStripButton.Visible = isIndoorTab
        IndoorDownToolStripButton.Visible = isIndoorTab
        IndoorClearToolStripButton.Visible = isIndoorTab
        ' The central address item needs both the indoor tab and the central address feature not
        ' being disabled in SystemDefault.
        ToolCentralAddressToolStripMenuItem.Available = (isIndoorTab And Not SystemDefault.DisableCentralAddress)

        'クリア機能の無いサーバー種別の場合は、室内クリアボタンを非表示にする
        If Me.Settings.SystemType = SystemTypes.PQ_CT Then
            ' This runs after the indoor items are set, so for PQ_CT with any other server type it
            ' overrides the clear controls to unavailable even on the indoor tab.
            If Me.Settings.ServerType <> ServerTypes.Touch080 AndAlso
               Me.Settings.ServerType <> ServerTypes.simple AndAlso
               Me.Settings.ServerType <> ServerTypes.allhouse AndAlso
               Me.Settings.ServerType <> ServerTypes.BACnet AndAlso
               Me.Settings.ServerType <> ServerTypes.Touch150 Then
                OperationIndoorClearToolStripMenuItem.Available = False
                IndoorClearToolStripButton.Available = False
            End If
        End If

        Dim isTreeTab As Boolean = isIndoorTab
        OperationTreeDisplayToolStripMenuItem.Enabled = isTreeTab
        If _treeDialog IsNot Nothing Then
            ' The tree dialog can only be hidden here, never shown: it stays visible only if it
            ' already was and the indoor tab is selected.
            _treeDialog.Visible = _treeDialog.Visible And isTreeTab
        End If

        Dim isZoneTab As Boolean = tabSetting.SelectedTab.Equals(ZoneTabPage)
        OperationZoneNameToolStripMenuItem.Enabled = isZoneTab
        OperationZoneNameNewToolStripMenuItem.Available = isZoneTab
        OperationZoneNameCopyToolStripMenuItem.Available = isZoneTab
        OperationZoneNameMultiCopyToolStripMenuItem.Available = isZoneTab
        OperationZoneNameDeleteToolStripMenuItem.Available = isZoneTab
        OperationZoneNameInsertToolStripMenuItem.Available = isZoneTab
        OperationZoneNameNumberingToolStripMenuItem.Available = isZoneTab
        OperationZoneNameUpToolStripMenuItem.Available = isZoneTab
        OperationZoneNameDownToolStripMenuItem.Available = isZoneTab
        OperationZoneNameSetTenantToolStripMenuItem.Available = isZoneTab
        ToolStripSeparator6.Visible = isZoneTab
        tsbZoneNameNew.Visible = isZoneTab
        tsbZoneNameCopy.Visible = isZoneTab
        tsbZoneNameMultiCopy.Visible = isZoneTab
        tsbZoneNameDelete.Visible = isZoneTab
        tsbZoneNameInsert.Visible = isZoneTab
        tsbZoneNameNumbering.Visible = isZoneTab
        ZoneNameUpToolStripButton.Visible = isZoneTab
        ZoneNameDownToolStripButton.Visible = isZoneTab
        ZoneNameSetTenantToolStripButton.Available = isZoneTab

        Dim isDigitalIOEquipmentTab As Boolean = tabSetting.SelectedTab.Equals(DigitalIOEquipmentTabPage)
        OperationDigitalIOEquipmentToolStripMenuItem.Enabled = isDigitalIOEquipmentTab
        OperationDigitalIOEquipmentNewToolStripMenuItem.Available = isDigitalIOEquipmentTab
        OperationDigitalIOEquipmentCopyToolStripMenuItem.Available = isDigitalIOEquipmentTab
        OperationDigitalIOEquipmentMultiCopyToolStripMenuItem.Available = isDigitalIOEquipmentTab
        OperationDigitalIOEquipmentDeleteToolStripMenuItem.Available = isDigitalIOEquipmentTab
        ToolStripSeparator7.Visible = isDigitalIOEquipmentTab
        tsbDigitalIOEquipmentNew.Visible = isDigitalIOEquipmentTab
        tsbDigitalIOEquipmentCopy.Visible = isDigitalIOEquipmentTab
        tsbDigitalIOEquipmentMultiCopy.Visible = isDigitalIOEquipmentTab
        tsbDigitalIOEquipmentDelete.Visible = isDigitalIOEquipmentTab

        ' Available is read rather than Visible, because the drop-down items are not on screen
        ' while the menu is closed. This runs last, so it sees the central address item as set
        ' above.
        For Each item As ToolStripMenuItem In ToolToolStripMenuItem.DropDownItems
            If item.Available Then
                isExistsVisible = True
            End If
        Next
        ' The Tool menu is disabled when none of its items is available. Every drop-down item is
        ' cast to ToolStripMenuItem in this loop.
        ToolToolStripMenuItem.Enabled = isExistsVisible

    End Sub

    ''' <summary>
    ''' Sets the startup state of the central address item: it follows the saved option unless
    ''' SystemDefault requires the address to be shown.
    ''' </summary>
    Private Sub ChangeMenuItemStartup()
        '中央アドレス表示の初期状態
        ToolCentralAddressToolStripMenuItem.Checked = Settings.OptionSetting.CentralAddresCheck

        '中央アドレスの表示を必須とする場合は、無効化
        If SystemDefault.RequiredCentralAddress Then
            ' When the address is required, the item is disabled and forced checked, which
            ' overrides the saved option value.
            ToolCentralAddressToolStripMenuItem.Enabled = False
            ToolCentralAddressToolStripMenuItem.Checked = True
        End If
    End Sub

#End Region

End Class

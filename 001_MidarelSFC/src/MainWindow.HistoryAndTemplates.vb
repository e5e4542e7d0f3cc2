' Handles the main window's recent-file menu, model-list file updates, template export and import,
' address search, USB download output, and the frequency/customer model menus. Template import
' runs in this order: pick a file, resolve the model default, update Parameter.EquipmentEntity
' through ChangeModelData, run the asynchronous import behind a modal progress dialog, then pass
' the resulting Settings to Execute. Model selection is shared through
' Parameter.ProjectEntity.Frequency and Customer and through the Available flag of the 50 Hz and
' 60 Hz submenu items. ChangeModelMenuItemVisible, SetModelMenuItemCheck, GetDefaultCustomer and
' CheckAvailableCustomer all read those flags, so item availability must be settled before they
' run. The shorter overloads pass ServerTypes.None for serverType and 0 for updateNo.
Imports Midarel.Entity
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager
Imports Midarel.SFC.Utility
Imports Midarel.SFC.Sheets
Imports PSC.Framework.UI.Forms.Control
Imports System.IO

Imports SFC
Imports SFC.Library
Imports Midarel.SFC.Utility.ExcelUtility

Partial Public Class MainWindow
    Inherits BaseWindow

#Region "定数定義"

#End Region

#Region "変数定義"

#End Region

#Region "GUIイベント"

    ''' <summary>
    ''' 履歴シートの更新処理を行います。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateHistory()
        '全ての履歴情報を取得
        Dim histories = New HistorySheets(Me.HistorySheet, Me.Parameter)
        ' SetValue runs before the loop because the loop reads HistorySheet rows and casts each
        ' row's Tag to HistoryEntity.
        histories.SetValue()

        ' The submenu is rebuilt from scratch on each call, so clearing it first keeps entries
        ' from earlier calls from piling up as duplicates.
        Me.FileRecentUseToolStripMenuItem.DropDownItems.Clear()

        For recordNo As Integer = 0 To Me.HistorySheet.MaxRows - 1

            ' The loop ends at whichever comes first, the row count or RecentUseLimit. For
            ' example, 8 rows with a limit of 5 gives 5 entries, and a limit of 0 gives none.
            If Me.FileRecentUseToolStripMenuItem.DropDownItems.Count >= Me.RecentUseLimit Then
                Exit For
            End If

            Dim history As HistoryEntity = CType(Me.HistorySheet.Rows(recordNo).Tag, HistoryEntity)
            Dim menu As New ToolStripMenuItem
            ' The leading "&" makes the number an access key, and numbering starts at 1. Row 0
            ' holding "a.xls" becomes "&1 a.xls", which shows as "1 a.xls".
            menu.Text = String.Format("&{0} {1}", recordNo + 1, history.FileName)
            ' The entity travels in Tag so that the single shared click handler can tell which
            ' history entry was chosen.
            menu.Tag = history
            AddHandler menu.Click, AddressOf Me.HistoryToolStripMenuItem_Click
            Me.FileRecentUseToolStripMenuItem.DropDownItems.Add(menu)
        Next

        ' With no history rows, or a limit of 0, the recent-use menu is disabled rather than left
        ' showing an empty submenu.
        Me.FileRecentUseToolStripMenuItem.Enabled = (Me.FileRecentUseToolStripMenuItem.DropDownItems.Count <> 0)

    End Sub

    ''' <summary>
    ''' 各種設定ファイルの更新を行います
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateSettingFiles()
        ' The Using block disposes the dialog even when the check below throws.
        Using dialog As New OpenFileDialog()

            dialog.Filter = Me.MessageManager.GetMessage(MessageCode.I00024)

            If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            ' The candidate file is checked before any backup or update. A rejected file therefore
            ' raises an ApplicationException carrying message E00112, and no backup is made.
            Dim manager As New UpdateSettingFileManager()

            '上位プログラムのチェック
            If manager.CheckTargetModelListFile(dialog.FileName) = False Then
                '「機種定義ファイルの更新に失敗しました。」
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCode.E00112))
            End If

            ' The backup is made only after the check passes and before UpdateModelListFile runs.
            ' It therefore captures the state from before the update.
            manager.MakeBackupModelListFile()

            manager.UpdateModelListFile(dialog.FileName)

            '「機種定義ファイルを更新しました。」
            Me.ShowMessage(MessageCode.I00113, MessageBoxIcon.Asterisk)

        End Using
    End Sub

    ''' <summary>
    ''' 設定値定義シートのテンプレートファイルの出力を行います。
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <remarks></remarks>
    Private Sub OutputTemplateFiles(ByVal systemType As SystemTypes)
        ' Delegates with ServerTypes.None, and from there with update number 0, so all three
        ' overloads share one body.
        Me.OutputTemplateFiles(systemType, ServerTypes.None)
    End Sub

    ''' <summary>
    ''' 設定値定義シートのテンプレートファイルの出力を行います。
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <param name="serverType">サーバー種</param>
    ''' <remarks></remarks>
    Private Sub OutputTemplateFiles(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes)
        Me.OutputTemplateFiles(systemType, serverType, 0)
    End Sub

    ''' <summary>
    ''' 設定値定義シートのテンプレートファイルの出力を行います。
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <param name="serverType">サーバー種</param>
    ''' <param name="updateNo">updateNo</param>
    ''' <remarks></remarks>
    Private Sub OutputTemplateFiles(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes, ByVal updateNo As Integer)
        'ファイル保存ダイアログを表示
        Using dialog As New SaveFileDialog
            ' The filter text comes from message I00012, formatted with a pattern such as "*.xls"
            ' built from OutputExtension. DefaultExt makes the dialog add that extension when the
            ' user types a bare name.
            dialog.Filter = Me.MessageManager.GetMessage(MessageCode.I00012, String.Format("*.{0}", OutputExtension))
            dialog.DefaultExt = OutputExtension

            If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            Dim manager As New SystemModelDefaultManager()
            ' The model default chosen by system type, server type and update number names the
            ' template file that will be copied.
            Dim modelDefault As SystemModelDefault = manager.GetDefaultWithUpdateNo(systemType, serverType, updateNo, True)
            ' The template is copied as-is rather than generated. The True argument overwrites any
            ' file already at the chosen path.
            IO.File.Copy(modelDefault.GetAddressFullPath(), dialog.FileName, True)
        End Using

        ' Only reached when the dialog was confirmed and the copy did not throw; a cancel returns
        ' before this point.
        Me.MessageManager.Show(MessageCode.I00003, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

    End Sub

    ''' <summary>
    ''' エクセルのテンプレートファイルをインポートします
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <param name="systemName">システム名称</param>
    ''' <remarks></remarks>
    Private Sub ImportTemplateFiles(ByVal systemType As SystemTypes, ByVal systemName As String)
        Me.ImportTemplateFiles(systemType, systemName, ServerTypes.None)
    End Sub

    ''' <summary>
    ''' エクセルのテンプレートファイルをインポートします
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <param name="systemName">システム名称</param>
    ''' <param name="serverType">サーバー種</param>
    ''' <remarks></remarks>
    Private Sub ImportTemplateFiles(ByVal systemType As SystemTypes, ByVal systemName As String, ByVal serverType As ServerTypes)
        Me.ImportTemplateFiles(systemType, systemName, serverType, 0)
    End Sub

    ''' <summary>
    ''' エクセルのテンプレートファイルをインポートします
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <param name="systemName">システム名称</param>
    ''' <param name="serverType">サーバー種</param>
    ''' <param name="updateNo">updateNo</param>
    ''' <remarks></remarks>
    Private Sub ImportTemplateFiles(ByVal systemType As SystemTypes, ByVal systemName As String, ByVal serverType As ServerTypes, ByVal updateNo As Integer)
        ' Strips menu mnemonic markers so the name reads cleanly in the progress title and
        ' message; for example "&Main" becomes "Main".
        systemName = systemName.Replace("&", String.Empty)

        Dim importExcelFileName As String = String.Empty

        '参照ダイアログをオープン
        Using openFileDialog As New OpenFileDialog
            openFileDialog.Filter = Me.MessageManager.GetMessage(MessageCode.I00013, String.Format("*.{0}", OutputExtension))
            openFileDialog.DefaultExt = OutputExtension

            If openFileDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            ' The path is captured before the dialog is disposed at End Using.
            importExcelFileName = openFileDialog.FileName
        End Using

        'デフォルトファイル情報取得
        Dim manager = New SystemModelDefaultManager()
        ' The model default is resolved only after a file is chosen, so cancelling the dialog does
        ' no lookup work.
        Dim modelDefault = manager.GetDefaultWithUpdateNo(systemType, serverType, updateNo, True)

        ' Sets Parameter.EquipmentEntity before the factory receives Parameter. If the current
        ' frequency/customer pair is unavailable, this throws ApplicationException E00116 and the
        ' import stops before the progress dialog opens.
        Me.ChangeModelData()

        Dim setting As Settings = Nothing

        Using progress As New ProcessProgressDialog()

            Dim excelmanager = (New ExcelManagerFactory()).GetExcelManager(Me.MessageManager, modelDefault, Me.Parameter)
            ' The form is assigned as the synchronizing object, and both handlers are attached
            ' before BeginImportTemplate, so no early state or progress event is missed.
            excelmanager.SynchronizingObject = Me

            AddHandler excelmanager.ProcessStateChanged, AddressOf progress.ProcessStateChanged
            AddHandler excelmanager.ProgressChanged, AddressOf progress.ProgressChanged

            progress.Text = Me.MessageManager.GetMessage(MessageCode.I00104, systemName)
            ' The bar's maximum comes from the manager's process count and is set before the
            ' asynchronous import starts.
            progress.MaxPercentage = excelmanager.GetMaxProcess()
            progress.Message = Me.MessageManager.GetMessage(MessageCode.I00105, systemName)

            'テンプレートインポート処理の非同期処理を開始
            excelmanager.BeginImportTemplate(importExcelFileName)

            'プログレスダイアログを表示
            progress.ShowDialog(Me)

            ' ShowDialog is modal, so this line runs only after the progress dialog closes, once
            ' the import has finished.
            setting = excelmanager.GetSettings

            ' Nothing means the import produced no settings. The method returns without opening a
            ' sheet or showing a message, and Using still disposes the progress dialog.
            If setting Is Nothing Then
                Return
            End If

            ' The imported settings take frequency and customer from the current project, and the
            ' model number from the resolved default, not from values in the workbook.
            setting.Frequency = Me.Parameter.ProjectEntity.Frequency
            setting.Customer = Me.Parameter.ProjectEntity.Customer
            setting.SystemModelNo = modelDefault.ModelNo

            '設定値定義シートをオープン
            Me.Execute(setting, String.Empty, modelDefault.GetBmsSetting())

        End Using
    End Sub

    ''' <summary>
    ''' アドレス検索ダイアログを表示します。
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <param name="serverType">サーバー種</param>
    ''' <remarks></remarks>
    Private Sub ExecuteAddressSearch(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes)
        Using dialog As New AddressSearchDialog
            ' The dialog receives the window's shared Parameter object.
            dialog.Parameter = Me.Parameter
            dialog.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' USBダウンロード用ファイルを作成します。
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <param name="serverType">サーバー種</param>
    ''' <remarks></remarks>
    Private Sub OutputDownloadFilesToUsb(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes)
        ' This overload resolves the system model number from the system and server types, then
        ' hands off to the overload that takes an explicit number.
        Dim systemModelNo As Integer = SettingUtility.GetSystemModelNo(systemType, serverType, True)

        Me.OutputDownloadFilesToUsb(systemType, serverType, systemModelNo)
    End Sub

    ''' <summary>
    ''' USBダウンロード用ファイルを作成します。
    ''' </summary>
    ''' <param name="systemType">システム種類</param>
    ''' <param name="serverType">サーバー種</param>
    ''' <param name="systemModelNo">system_model_no</param>
    ''' <remarks></remarks>
    Private Sub OutputDownloadFilesToUsb(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes, ByVal systemModelNo As Integer)
        'ドライブ選択ダイアログをオープン
        Using dialog As New DriveSelectDialog

            ' The dialog title reuses the USB menu item's caption with its "&" markers removed.
            dialog.DialogTitle = Me.ToolUsbDownloadStripMenuItem.Text.Replace("&", "")

            ' OrElse short-circuits, so the selected path is only examined after OK. Both a cancel
            ' and an empty drive path end the method with no output.
            If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK OrElse String.IsNullOrEmpty(dialog.SelectDrivePath) = True Then
                Return
            End If

            '待機中カーソルに設定
            Dim cur As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
            ' The Try/Finally puts back the saved cursor even if building or writing the files
            ' throws.
            Try
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                ' Only system type, server type and model number are set; this is all the USB data
                ' manager is given besides the equipment entity.
                Dim setting As Settings = New Settings()
                With setting
                    .SystemType = systemType
                    .ServerType = serverType
                    .SystemModelNo = systemModelNo
                End With

                Dim manager As New BnifUsbDataManager(setting, Me.Parameter.EquipmentEntity)
                ' Writes the download files under the drive path chosen in the dialog.
                manager.OutputDownloadFiles(dialog.SelectDrivePath)

                ' The completion message appears only when OutputDownloadFiles returns normally;
                ' an exception skips it, but the cursor is still restored.
                Me.MessageManager.Show(MessageCode.I00003)

            Finally
                '待機中カーソル保持を解除
                Windows.Forms.Cursor.Current = cur
            End Try

        End Using


    End Sub

    ''' <summary>
    ''' 年周波数と画面の選択状態から機種を特定し、パラメータに設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeModelData()
        ' Uses the frequency and customer currently stored in the project entity.
        ChangeModelData(Me.Parameter.ProjectEntity.Frequency, Me.Parameter.ProjectEntity.Customer)
    End Sub

    ''' <summary>
    ''' 周波数と国コードから機種を特定し、パラメータに設定する
    ''' </summary>
    ''' <param name="frequency">周波数</param>
    ''' <param name="customer">国コード</param>
    ''' <remarks></remarks>
    Private Sub ChangeModelData(ByVal frequency As Integer, ByVal customer As String)
        If String.IsNullOrEmpty(customer) Then
            ' An empty customer falls back to the first available menu entry for that frequency.
            ' If none is available the result is again empty, and CheckAvailableCustomer below
            ' throws.
            customer = Me.GetDefaultCustomer(frequency)
        End If
        Try
            ' Availability is checked before GetModel, so a combination hidden in the menus never
            ' reaches the equipment manager.
            Me.CheckAvailableCustomer(frequency, customer)
            Me.Parameter.EquipmentEntity = Me._equipmentManager.GetModel(frequency, customer)
        Catch ex As ApplicationException
            ' Any ApplicationException, whether from the check or from GetModel, is replaced by
            ' one carrying message E00116. The original exception is not attached as the inner
            ' exception.
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageCode.E00116))
        End Try
    End Sub

    ''' <summary>
    ''' Changes the model menu item checked.
    ''' </summary>
    ''' <param name="selectMenuItem">The select menu item.</param>
    Private Sub ChangeModelMenuItemChecked(ByVal selectMenuItem As ToolStripMenuItem)

        ' Both submenus are gathered so the checkmark is exclusive across 50 Hz and 60 Hz, not
        ' just within one frequency.
        Dim changeMenuItems As ToolStripItemCollection() = New ToolStripItemCollection() {Me.ToolFrequency50HzToolStripMenuItem.DropDownItems, _
                                                                                         Me.ToolFrequency60HzToolStripMenuItem.DropDownItems}

        For Each changeMenuItem As ToolStripItemCollection In changeMenuItems

            ' The loop variable's type casts each entry, so every drop-down entry in these
            ' submenus must be a ToolStripMenuItem.
            For Each menuItem As ToolStripMenuItem In changeMenuItem
                menuItem.Checked = False
            Next

        Next

        ' The chosen item is checked last, after every item has been cleared, so exactly one item
        ' ends up checked.
        selectMenuItem.Checked = True

    End Sub

    ''' <summary>
    ''' Changes the frequency.
    ''' </summary>
    ''' <param name="item">The item.</param>
    Private Sub ChangeFrequency(ByVal item As ToolStripMenuItem)

        ' Frequency follows from which submenu holds the item. An item in neither submenu leaves
        ' Frequency unchanged.
        If Me.ToolFrequency50HzToolStripMenuItem.DropDownItems.Contains(item) Then
            Me.Parameter.ProjectEntity.Frequency = 50
        ElseIf Me.ToolFrequency60HzToolStripMenuItem.DropDownItems.Contains(item) Then
            Me.Parameter.ProjectEntity.Frequency = 60
        End If

    End Sub

    ''' <summary>
    ''' Changes the customer.
    ''' </summary>
    ''' <param name="item">The item.</param>
    Private Sub ChangeCustomer(ByVal item As ToolStripMenuItem)
        ' Items are matched by reference because NormalModel and JapanModel appear under both
        ' frequencies, so the customer code alone cannot identify the item. An unmatched item
        ' leaves Customer unchanged.
        If ReferenceEquals(item, Me.ToolFrequency50HzEuropeModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = EuropeModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency50HzAsiaModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = AsiaModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency50HzNormalModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = NormalModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency50HzChinaModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = ChinaModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency50HzJapanModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = JapanModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency50HzTurkeyModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = TurkeyModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency60HzNormalModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = NormalModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency60Hz220vModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = _220vModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency60HzKoreaModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = KoreaModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency60HzJapanModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = JapanModel
        ElseIf ReferenceEquals(item, Me.ToolFrequency60HzNorthAmericaModelToolStripMenuItem) Then
            Me.Parameter.ProjectEntity.Customer = NorthAmerica
        End If
    End Sub

    ''' <summary>
    ''' メニュー制御を行います。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeModelMenuItemVisible()
        '追加機種情報のデータがある場合
        '追加情報の周波数と機種のメニュー項目をenableにする
        If Me._equipmentManager.HasAdditionalModel = True Then
            Dim frequencyItem As ToolStripMenuItem

            ' Any additional frequency other than 50 is treated as 60 Hz.
            If Me._equipmentManager.AdditionalFrequency = 50 Then
                '50hzの場合
                frequencyItem = Me.ToolFrequency50HzToolStripMenuItem
            Else
                '60hzの場合
                frequencyItem = Me.ToolFrequency60HzToolStripMenuItem
            End If

            Dim isAdditonalAdded As Boolean = False

            For Each customerItem As ToolStripMenuItem In frequencyItem.DropDownItems
                '追加機種情報と一致するメニュー項目を表示する
                If Me._equipmentManager.AdditionalCustomer = customerItem.Tag.ToString Then
                    customerItem.Available = True
                    '取得した情報を更新
                    Me.Parameter.ProjectEntity.Frequency = Me._equipmentManager.AdditionalFrequency
                    Me.Parameter.ProjectEntity.Customer = Me._equipmentManager.AdditionalCustomer
                    isAdditonalAdded = True
                End If
            Next

            '追加機器が表示された場合
            If Me.ToolFrequencyToolStripMenuItem.Available = False AndAlso isAdditonalAdded Then

                '同じカテゴリのメニューが2つ以上あるか、最後に存在しないメニュー項目は非表示にする
                Dim menuItems As ToolStripItem() = New ToolStripItem() {Me.ToolFrequency50HzToolStripMenuItem, Me.ToolFrequency60HzToolStripMenuItem}
                ' Counts available entries across both frequency submenus, while each frequency
                ' parent is shown only if at least one of its entries is available.
                Dim stackCount As Integer = 0

                For Each menuItem As ToolStripMenuItem In menuItems

                    Dim isAdded As Boolean = False

                    For Each categoryMenuItem As ToolStripMenuItem In menuItem.DropDownItems

                        If categoryMenuItem.Available Then
                            stackCount += 1
                            isAdded = True
                        End If

                    Next

                    menuItem.Available = isAdded

                Next

                '同じカテゴリのメニューが2つ以上ある場合
                If 1 < stackCount Then
                    ' The frequency menu and its separator are shown only when more than one model
                    ' choice exists. A lone additional model gives a count of 1 and leaves them
                    ' hidden.
                    Me.ToolFrequencyToolStripMenuItem.Available = True
                    Me.ToolStripSeparator7.Visible = True
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' 指定された周波数と国コードのメニュー項目が有効か確認します。
    ''' </summary>
    ''' <param name="frequency">周波数</param>
    ''' <param name="customer">国コード</param>
    ''' <remarks></remarks>
    Private Sub CheckAvailableCustomer(ByVal frequency As Integer, ByVal customer As String)
        Dim menuItem As ToolStripMenuItem

        ' As in ChangeModelMenuItemVisible, any frequency other than 50 selects the 60 Hz submenu.
        If frequency = 50 Then
            '50hzの場合
            menuItem = Me.ToolFrequency50HzToolStripMenuItem
        Else
            '60hzの場合
            menuItem = Me.ToolFrequency60HzToolStripMenuItem
        End If

        For Each cItem As ToolStripMenuItem In menuItem.DropDownItems
            ' A match needs both an equal Tag code and an available entry, so a customer whose
            ' menu entry is hidden is rejected.
            If customer = cItem.Tag.ToString AndAlso cItem.Available Then
                Return
            End If
        Next

        ' No matching entry raises a bare ApplicationException, which ChangeModelData turns into
        ' the E00116 message.
        Throw New ApplicationException()


    End Sub

    ''' <summary>
    ''' 機種メニューのチェック状態を設定します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetModelMenuItemCheck()

        ' Starts as Nothing so that a customer code with no matching Case falls through to the
        ' fallback search below.
        Dim menuItem As ToolStripMenuItem = Nothing

        '周波数、国コードが選択されているものから有効なメニュー項目を選択
        If Me.Parameter.ProjectEntity.Frequency = 50 Then
            '50hzの場合

            Select Case Me.Parameter.ProjectEntity.Customer
                Case Midarel.SFC.MainWindow.EuropeModel
                    menuItem = Me.ToolFrequency50HzEuropeModelToolStripMenuItem
                Case Midarel.SFC.MainWindow.AsiaModel
                    menuItem = Me.ToolFrequency50HzAsiaModelToolStripMenuItem
                Case Midarel.SFC.MainWindow.NormalModel
                    menuItem = Me.ToolFrequency50HzNormalModelToolStripMenuItem
                Case Midarel.SFC.MainWindow.ChinaModel
                    menuItem = Me.ToolFrequency50HzChinaModelToolStripMenuItem
                Case Midarel.SFC.MainWindow.JapanModel
                    menuItem = Me.ToolFrequency50HzJapanModelToolStripMenuItem
                Case Midarel.SFC.MainWindow.TurkeyModel
                    menuItem = Me.ToolFrequency50HzTurkeyModelToolStripMenuItem
            End Select

            If menuItem IsNot Nothing AndAlso menuItem.Available Then
                ' PerformClick raises the item's Click event, so selecting the model here runs the
                ' same handling as a user click.
                menuItem.PerformClick()
                Return
            End If

        Else
            '60hzの場合

            Select Case Me.Parameter.ProjectEntity.Customer
                Case Midarel.SFC.MainWindow.NormalModel
                    menuItem = Me.ToolFrequency60HzNormalModelToolStripMenuItem
                Case Midarel.SFC.MainWindow._220vModel
                    menuItem = Me.ToolFrequency60Hz220vModelToolStripMenuItem
                Case Midarel.SFC.MainWindow.KoreaModel
                    menuItem = Me.ToolFrequency60HzKoreaModelToolStripMenuItem
                Case Midarel.SFC.MainWindow.JapanModel
                    menuItem = Me.ToolFrequency60HzJapanModelToolStripMenuItem
                Case Midarel.SFC.MainWindow.NorthAmerica
                    menuItem = Me.ToolFrequency60HzNorthAmericaModelToolStripMenuItem
            End Select

            If menuItem IsNot Nothing AndAlso menuItem.Available Then
                menuItem.PerformClick()
                Return
            End If
        End If

        '選択されているものの次のコードから有効なメニュー項目を選択
        Dim menuItems As ToolStripItem() = New ToolStripItem() {Me.ToolFrequency50HzToolStripMenuItem, _
                                                                Me.ToolFrequency60HzToolStripMenuItem}

        ' Fallback when the stored pair is unknown or hidden: the first available entry is
        ' clicked, scanning 50 Hz before 60 Hz in menu order. If nothing is available, no item is
        ' clicked and the project values stay as they were.
        For Each topMenuItem As ToolStripMenuItem In menuItems
            For Each categoryMenuItem As ToolStripMenuItem In topMenuItem.DropDownItems
                If categoryMenuItem.Available Then
                    categoryMenuItem.PerformClick()
                    Return
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Gets the default customer.
    ''' </summary>
    ''' <param name="frequency">The frequency.</param>
    ''' <returns>System.String.</returns>
    Private Function GetDefaultCustomer(ByVal frequency As Integer) As String
        ' Codes are returned in a fixed order of precedence. For example, at 50 Hz with the Europe
        ' entry hidden but the Asia entry available, AsiaModel is returned.
        If frequency = 50 Then
            If Me.ToolFrequency50HzEuropeModelToolStripMenuItem.Available Then
                Return EuropeModel
            ElseIf Me.ToolFrequency50HzAsiaModelToolStripMenuItem.Available Then
                Return AsiaModel
            ElseIf Me.ToolFrequency50HzNormalModelToolStripMenuItem.Available Then
                Return NormalModel
            ElseIf Me.ToolFrequency50HzChinaModelToolStripMenuItem.Available Then
                Return ChinaModel
            ElseIf Me.ToolFrequency50HzJapanModelToolStripMenuItem.Available Then
                Return JapanModel
            ElseIf Me.ToolFrequency50HzTurkeyModelToolStripMenuItem.Available Then
                Return TurkeyModel
            End If
        Else
            If Me.ToolFrequency60HzNormalModelToolStripMenuItem.Available Then
                Return NormalModel
            ElseIf Me.ToolFrequency60Hz220vModelToolStripMenuItem.Available Then
                Return _220vModel
            ElseIf Me.ToolFrequency60HzKoreaModelToolStripMenuItem.Available Then
                Return KoreaModel
            ElseIf Me.ToolFrequency60HzJapanModelToolStripMenuItem.Available Then
                Return JapanModel
            ElseIf Me.ToolFrequency60HzNorthAmericaModelToolStripMenuItem.Available Then
                Return NorthAmerica
            End If
        End If
        ' Returned when no entry for the frequency is available; ChangeModelData then fails the
        ' availability check.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Changes the secret mode .
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeSecretModeVisible()

        ' This only ever makes items visible and never hides them, so outside secret mode the
        ' items keep whatever visibility they already had.
        If Me.IsSecretMode = True Then
            Me.ToolLanguageToolStripMenuItem.Visible = True
            Me.ToolStripSeparator8.Visible = True
            ' The BAC-IF template and import items are skipped when the system model's country
            ' type is China.
            If Not Me.Parameter.SystemModelNameEntity.CountryType = CountryTypes.China Then
                'Only non GB version will enable BAC-IF related shortcut menu.
                Me.ToolTemplateBacIfToolStripMenuItem.Visible = True
                Me.ToolImportBacIfToolStripMenuItem.Visible = True
            End If
        End If

    End Sub

#End Region

End Class

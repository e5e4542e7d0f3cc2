' Menu, toolbar, history-sheet and drag-and-drop handlers for the main window. Import menu items
' pass a system type, their own caption and sometimes a server type to ImportTemplateFiles.
' Creating a project, opening a file, double-clicking a history row and dropping a file all end in
' the Execute overloads, which check the BMS entry, record history and open a modeless
' SystemConfigurationWindow. Initialize must run first: it attaches the model and language
' handlers at runtime, creates _appConfigManager and fills fileExtensions, which DragEnter uses to
' filter files. State shared across handlers includes Parameter.ProjectEntity (history, frequency,
' customer), IsSecretMode and SheetSetting.
Imports System.IO
Imports System.Linq
Imports PSC.Framework.Common
Imports PSC.Framework.Net
Imports PSC.Framework.Util
Imports Midarel.Common
Imports Midarel.Entity
Imports Midarel.Manager
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.Utility
Imports GrapeCity.Win.ElTabelleSheet

Partial Public Class MainWindow
    Inherits BaseWindow

#Region " Fields "

#End Region

#Region " Tool Event Handler "

#Region " File "

    ''' <summary>
    ''' Importを押下時に呼び出されるメソッド.
    ''' </summary>
    Private Sub ToolImportCMToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolImportCMToolStripMenuItem.Click

        ' Every import handler follows this shape: ApplicationException is caught before Exception
        ' because VB takes the first matching Catch, so reversing the order would stop
        ' ShowApplicationException from ever running.
        Try

            ' The clicked item's caption is passed on, and no server type is given here, unlike
            ' the ProductGap, WebIF and Local items.
            Me.ImportTemplateFiles(SystemTypes.CM, DirectCast(sender, ToolStripMenuItem).Text)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same import as CM, but for the Smart system type.
    ''' </summary>
    Private Sub ToolImportSmartToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolImportSmartToolStripMenuItem.Click

        Try

            Me.ImportTemplateFiles(SystemTypes.Smart, DirectCast(sender, ToolStripMenuItem).Text)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Differs from the plain Smart import only in passing ServerTypes.ProductGap.
    ''' </summary>
    Private Sub ToolImportSmartProductGapToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolImportSmartProductGapToolStripMenuItem.Click

        Try

            Me.ImportTemplateFiles(SystemTypes.Smart, DirectCast(sender, ToolStripMenuItem).Text, ServerTypes.ProductGap)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same import as CM, but for the Seemas system type.
    ''' </summary>
    Private Sub ToolImportSeemasToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolImportSeemasToolStripMenuItem.Click

        Try

            Me.ImportTemplateFiles(SystemTypes.Seemas, DirectCast(sender, ToolStripMenuItem).Text)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Differs from the plain Seemas import only in passing ServerTypes.ProductGap.
    ''' </summary>
    Private Sub ToolImportSeemasProductGapToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolImportSeemasProductGapToolStripMenuItem.Click

        Try

            Me.ImportTemplateFiles(SystemTypes.Seemas, DirectCast(sender, ToolStripMenuItem).Text, ServerTypes.ProductGap)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Importを押下時に呼び出されるメソッド.
    ''' </summary>
    Private Sub ToolImportWBCToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolImportWBCToolStripMenuItem.Click

        Try

            ' WBC import with no explicit server type.
            Me.ImportTemplateFiles( _
                SystemTypes.WBC, _
                DirectCast(sender, ToolStripMenuItem).Text)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Importを押下時に呼び出されるメソッド.
    ''' </summary>
    Private Sub ToolImportBACToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolImportBACToolStripMenuItem.Click

        Try

            ' The server type is read from settings for the BAC1 slot rather than fixed, so it
            ' follows whatever SettingUtility maps BAC1 to.
            Dim bacnetServerTypes As ServerTypes = SettingUtility.GetBACnetServerType(BACnetTypes.BAC1)
            Me.ImportTemplateFiles( _
                SystemTypes.BacNet, _
                DirectCast(sender, ToolStripMenuItem).Text, _
                bacnetServerTypes)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same as the BAC1 handler, but it resolves the server type mapped to BAC2; both import as
    ''' SystemTypes.BacNet.
    ''' </summary>
    Private Sub ToolImportBAC2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolImportBAC2ToolStripMenuItem.Click

        Try

            Dim bacnetServerTypes As ServerTypes = SettingUtility.GetBACnetServerType(BACnetTypes.BAC2)
            Me.ImportTemplateFiles(
                SystemTypes.BacNet,
                DirectCast(sender, ToolStripMenuItem).Text,
                bacnetServerTypes)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try
    End Sub

    Private Sub ToolImportBacIfToolStripMenuItem_Click(
         sender As Object,
         e As EventArgs) _
            Handles ToolImportBacIfToolStripMenuItem.Click

        Try

            ' BACnet import with a fixed WebIF server type, not one looked up through
            ' SettingUtility.
            Me.ImportTemplateFiles(SystemTypes.BacNet, DirectCast(sender, ToolStripMenuItem).Text, ServerTypes.WebIF)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    Private Sub ToolImportBacLocalToolStripMenuItem_Click(
         sender As Object,
         e As EventArgs) _
            Handles ToolImportBacLocalToolStripMenuItem.Click

        Try

            ' BACnet import with a fixed Local server type.
            Me.ImportTemplateFiles(SystemTypes.BacNet, DirectCast(sender, ToolStripMenuItem).Text, ServerTypes.Local)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    Private Sub ToolImportMultiRemoteToolStripMenuItem_Click(
         sender As Object,
         e As EventArgs) _
            Handles ToolImportMultiRemoteToolStripMenuItem.Click

        Try

            ' Imports as SystemTypes.NASRemote with no explicit server type.
            Me.ImportTemplateFiles(SystemTypes.NASRemote, DirectCast(sender, ToolStripMenuItem).Text)

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub
#Region " History "
    ''' <summary>
    ''' サブメニューを表示する直前に値を再設定します.
    ''' </summary>
    Private Sub ToolHistoryDeleteToolStripMenuItem_DropDownOpening( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolHistoryDeleteToolStripMenuItem.DropDownOpening

        ' Both flags are recomputed each time the submenu opens, so they match the current
        ' history. Delete All needs at least one entry, and Delete Select needs an active row,
        ' because a negative row index means nothing is selected.
        Me.ToolHistoryDeleteAllToolStripMenuItem.Enabled = Parameter.ProjectEntity.HistoryCollection.Count > 0
        Me.ToolHistoryDeleteSelectToolStripMenuItem.Enabled = Me.HistorySheet.ActivePosition.Row >= 0

    End Sub

    ''' <summary>
    ''' Delete Selectを押下時に呼び出されるメソッド.
    ''' </summary>
    Private Sub ToolHistoryDeleteSelectToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolHistoryDeleteSelectToolStripMenuItem.Click

        Try

            ' Confirmation uses message 102; any answer other than OK leaves before anything is
            ' removed.
            If MyBase.MessageManager.Show(102, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' HistorySheets removes the selected entry using the sheet and Parameter.
            ' UpdateHistory then redraws the sheet from the changed collection.
            Dim sheet As New HistorySheets(Me.HistorySheet, Parameter)
            sheet.Remove()
            Me.UpdateHistory()

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Delete Allを押下時に呼び出されるメソッド.
    ''' </summary>
    Private Sub ToolHistoryDeleteAllToolStripMenuItem_Click( _
         sender As Object, _
         e As EventArgs) _
            Handles ToolHistoryDeleteAllToolStripMenuItem.Click

        Try

            ' Uses the same confirmation message as Delete Select.
            If MyBase.MessageManager.Show(102, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' Empties the whole history in Parameter.ProjectEntity. UpdateHistory must follow so
            ' the sheet stops showing the removed rows.
            Parameter.ProjectEntity.HistoryCollection.Clear()
            Me.UpdateHistory()

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub
#End Region

#End Region

    Private Sub ToolEngineerFileToolStripMenuItem_Click( sender As Object, e As EventArgs) Handles ToolEngineerFileToolStripMenuItem.Click

        Try

            ' Using disposes the modal window once ShowDialog returns.
            Using window As New EngineerFileMainWindow

                window.ShowDialog(Me)

            End Using

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Has no Handles clause; Initialize attaches it to every item under the 50Hz and 60Hz
    ''' dropdowns. It updates the check marks first, then the frequency, then the customer, each
    ''' derived from the clicked item.
    ''' </summary>
    Private Sub ModelToolStripMenuItem_Click( sender As Object, e As EventArgs)

        Try

            Me.ChangeModelMenuItemChecked(DirectCast(sender, ToolStripMenuItem))
            Me.ChangeFrequency(DirectCast(sender, ToolStripMenuItem))
            Me.ChangeCustomer(DirectCast(sender, ToolStripMenuItem))

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    Private Sub ToolAddressSearchBnifStripMenuItem_Click( sender As Object, e As EventArgs) Handles ToolAddressSearchBnifStripMenuItem.Click

        Try

            ' Address search here is fixed to BACnet with the WebIF server type.
            Me.ExecuteAddressSearch(SystemTypes.BacNet, ServerTypes.WebIF)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub


    Private Sub ToolUsbDownloadStripMenuItem_Click( sender As Object, e As EventArgs) Handles ToolUsbDownloadStripMenuItem.Click

        Try

            ' USB output here is fixed to BACnet with the WebIF server type.
            Me.OutputDownloadFilesToUsb(SystemTypes.BacNet, ServerTypes.WebIF)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    Private Sub ToolPulseCheckStripMenuItem_Click( sender As Object, e As EventArgs) Handles ToolPulseCheckStripMenuItem.Click

        Try

            ' The window receives the shared Parameter, the current secret-mode flag and
            ' SheetSetting before it is shown modally.
            Using window As New PulseCheckWindow

                window.Parameter = Parameter
                window.IsSecretMode = Me.IsSecretMode
                window.SheetSetting = SheetSetting
                window.ShowDialog(Me)

            End Using

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub
#Region " Tool Event Handler For Language "

    Private Sub ToolInitializationToolStripMenuItem_Click( sender As Object, e As EventArgs) Handles ToolInitializationToolStripMenuItem.Click

        Try

            ' Starts the executable named by the "Initializer" app setting, resolved against the
            ' application path, with the "/nosplash" argument. Initialize disables this item when
            ' that file does not exist.
            System.Diagnostics.Process.Start(Path.Combine(AppUtils.GetAppPath, AppUtils.GetAppSetting("Initializer")), "/nosplash")

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

#End Region

    Private Sub ToolDataConvertToolStripMenuItem_Click( sender As Object, e As EventArgs) Handles ToolDataConvertToolStripMenuItem.Click

        Try

            ' History is refreshed only when the dialog reports that a conversion happened, and
            ' IsConverted is read after the dialog closes.
            Using dialog As New DataConvertDialog

                dialog.Parameter = Parameter
                dialog.ShowDialog(Me)

                If dialog.IsConverted Then Me.UpdateHistory()

            End Using

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Attached at runtime to each language item. The loop makes the check marks exclusive, so only
    ''' the clicked item stays checked. The clicked item's Tag is then passed to
    ''' _appConfigManager.CheckCultureName, and a False result shows information message 110.
    ''' </summary>
    Private Sub LanguageToolStripMenuItem_Click( sender As Object, e As EventArgs)

        Try

            For Each ti As ToolStripMenuItem In ToolLanguageToolStripMenuItem.DropDownItems

                ti.Checked = ti.Equals(sender)

            Next

            ' The Exit Sub after the message is the method's last step, so both outcomes end here.
            ' The check mark change above has already happened in either case.
            If Not _appConfigManager.CheckCultureName(DirectCast(sender, ToolStripMenuItem).Tag) Then

                Me.ShowMessage(110, MessageBoxIcon.Information)

                Exit Sub

            End If

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

#Region " Tool Event Handler For Help "

    Private Sub HelpVersionToolStripMenuItem_Click( sender As Object, e As EventArgs) Handles HelpVersionToolStripMenuItem.Click

        Try

            ' Before any login, the splash screen gets a clickable range and a PasswordDialog so
            ' the role can be changed. An OK result switches the window into secret mode. In this
            ' file secret mode is only ever set to True, so once on it stays on and the splash is
            ' later shown without those options.
            Using window As New SplashWindow

                If Not Me.IsSecretMode Then

                    window.CanRollChange = True
                    window.SetClickableRange()
                    window.RollDialog = New PasswordDialog

                End If

                If window.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Me.IsSecretMode = True
                    ' Called after the flag is set so that the visibility update sees the new
                    ' mode.
                    Me.ChangeSecretModeVisible()

                End If

            End Using

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

#End Region

#End Region

#Region " NewToolStripButton Event Handler "

    ''' <summary>
    ''' The toolbar New button runs the same code as CreateButton.
    ''' </summary>
    Private Sub NewToolStripButton_Click( sender As Object, e As EventArgs) Handles NewToolStripButton.Click

        Me.CreateButton_Click(sender, e)

    End Sub

#End Region

#Region " OpenToolStripButton Event Handler "

    ''' <summary>
    ''' The toolbar Open button runs the same code as ChangeButton.
    ''' </summary>
    Private Sub OpenToolStripButton_Click( sender As Object, e As EventArgs) Handles OpenToolStripButton.Click

        Me.ChangeButton_Click(sender, e)

    End Sub

#End Region

#Region " UploadToolStripButton Event Handler "

    Private Sub UploadToolStripButton_Click( sender As Object, e As EventArgs) Handles UploadToolStripButton.Click

        Try

            Using window As New UploadWindow

                window.Parameter = Parameter
                window.IsSecretMode = Me.IsSecretMode
                window.ShowDialog(Me)

            End Using

        Catch ex As Exception

            ' Unlike the other handlers, errors here are only written to trace output and are not
            ' shown to the user.
            Trace.Write(ex)

        End Try

    End Sub

#End Region

#Region " ExitToolStripButton Event Handler "

    Private Sub ExitToolStripButton_Click( sender As Object, e As EventArgs) Handles ExitToolStripButton.Click

        Me.Close()

    End Sub

#End Region

#Region " CreateButton Event Handler "

    Private Sub CreateButton_Click( sender As Object, e As EventArgs) Handles CreateButton.Click

        Try

            ' These defaults are overwritten only when the dialog returns OK. Otherwise the method
            ' exits before they are read.
            Dim systemType As SystemTypes = -1
            Dim serverType As ServerTypes = 0
            Dim systemModelNo As Integer = 0

            Using userSelect As New SystemSelectDialog

                userSelect.Parameter = Parameter

                If userSelect.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

                systemType = userSelect.SystemType
                serverType = userSelect.ServerType
                systemModelNo = userSelect.SystemModelNo

            End Using

            ' A new Settings object combines the dialog's system, server and model choices with
            ' the project's current frequency and customer.
            Dim settings As New Midarel.Entity.Settings(systemType)

            settings.ServerType = serverType
            settings.SystemModelNo = systemModelNo
            settings.Frequency = Parameter.ProjectEntity.Frequency
            settings.Customer = Parameter.ProjectEntity.Customer

            ' The country type comes from the default for the chosen system type and model number,
            ' and it is assigned before InitializeSystemSetting runs. Execute later compares it
            ' with the BMS entry's country type.
            Dim modelDefault As SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(settings.SystemType, systemModelNo, True)


            settings.CountryType = modelDefault.CountryType
            SettingUtility.InitializeSystemSetting(settings)

            ' No file path is passed, so Execute adds no history entry for a new project.
            Me.Execute(settings)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

#End Region

#Region " ChangeButton Event Handler "

    Private Sub ChangeButton_Click( sender As Object, e As EventArgs) Handles ChangeButton.Click

        Try

            Using dialog As New OpenFileDialog

                ' The file-type filter text comes from message 6.
                dialog.Filter = MyBase.MessageManager.GetMessage(6)

                If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

                Dim settins As Midarel.Entity.Settings = New SettingManager().Read(dialog.FileName)

                ' A Nothing result from Read becomes an ApplicationException carrying message 2,
                ' so the first Catch shows it.
                If settins Is Nothing Then Throw New ApplicationException(MyBase.MessageManager.GetMessage(2))

                ' Passing the chosen path makes Execute record it in history.
                Me.Execute(settins, dialog.FileName)

            End Using

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

#End Region


    Private Sub HistorySheet_CellDoubleClick( sender As Object, e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles HistorySheet.CellDoubleClick

        Try

            ' Only rows whose Tag holds a HistoryEntity are opened; double-clicks on any other row
            ' are ignored.
            Dim sheetRow As Row = Me.HistorySheet.Rows(e.Row)

            If TypeOf sheetRow.Tag Is HistoryEntity Then

                Dim history As HistoryEntity = DirectCast(sheetRow.Tag, HistoryEntity)

                ' A history entry can point to a file that has since been moved or deleted; that
                ' case is reported with message 101 instead of a read error.
                If Not IO.File.Exists(history.FilePath) Then

                    Throw New ApplicationException(MyBase.MessageManager.GetMessage(101))

                End If

                Dim settins As Midarel.Entity.Settings = New SettingManager().Read(history.FilePath)

                If settins Is Nothing Then Throw New ApplicationException(MyBase.MessageManager.GetMessage(2))

                Me.Execute(settins, history.FilePath)

            End If

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    Private Sub HistorySheet_KeyDown( sender As Object, e As KeyEventArgs) Handles HistorySheet.KeyDown

        Try

            ' The Delete key reuses the Delete Select menu path through PerformClick, including
            ' its confirmation, but only while history is not empty.
            If e.KeyCode = Keys.Delete AndAlso Parameter.ProjectEntity.HistoryCollection.Count > 0 Then

                Me.ToolHistoryDeleteSelectToolStripMenuItem.PerformClick()

            End If

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

#Region " DragAndDrop Event Handler "

    ''' <summary>
    ''' A drop is accepted only when exactly one existing file with a registered extension is
    ''' dragged. Every failed check exits without setting e.Effect, so the drop is refused. For
    ''' example, dragging two files gives Length 2, which exits at the check below.
    ''' </summary>
    Private Sub SettingFile_DragEnter( sender As Object, e As DragEventArgs)

        Try

            If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub

            Dim fileNames As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())

            If fileNames.Length > 1 Then Exit Sub

            For index As Integer = 0 To fileNames.Length - 1

                If Not IO.File.Exists(fileNames(index)) Then Exit Sub
                ' Path.GetExtension returns the extension with its leading dot, which is why
                ' Initialize stores entries in the form ".ext".
                If Not Me.fileExtensions.Contains(Path.GetExtension(fileNames(index))) Then Exit Sub

            Next

            e.Effect = DragDropEffects.Copy

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

    Private Sub SettingFile_DragDrop( sender As Object, e As DragEventArgs)

        Try

            ' Reads only the first entry, relying on DragEnter having accepted a single file.
            Dim fileNames As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            Dim settins As Midarel.Entity.Settings = New SettingManager().Read(fileNames(0))

            If settins Is Nothing Then Throw New ApplicationException(MyBase.MessageManager.GetMessage(2))

            Me.Execute(settins, fileNames(0))

        Catch ex As ApplicationException

            Me.ShowApplicationException(ex)

        Catch ex As Exception

            Me.ShowException(ex)

        End Try

    End Sub

#End Region

#Region " Method "

    ''' <summary>
    ''' Runs the base initialization first, then wires up the runtime handlers and lookup data used
    ''' by the rest of the handlers.
    ''' </summary>
    Protected Overrides Sub Initialize()

        MyBase.Initialize()

        ' The history sheet shares the window's SheetSetting and message manager.
        Me.HistorySheet.SheetSetting = Me.SheetSetting
        Me.HistorySheet.MessageManager = MyBase.MessageManager

        ' The initializer menu item is disabled when its executable is missing, so the launch
        ' handler is not offered.
        If Not IO.File.Exists(Path.Combine(AppUtils.GetAppPath, AppUtils.GetAppSetting("Initializer"))) Then

            Me.ToolInitializationToolStripMenuItem.Enabled = False

        End If

        ' Model items under both frequency menus get their Click handler here rather than through
        ' Handles.
        Dim toolsItemsArray As ToolStripItemCollection() = New ToolStripItemCollection() _
        {
            Me.ToolFrequency50HzToolStripMenuItem.DropDownItems,
            Me.ToolFrequency60HzToolStripMenuItem.DropDownItems
        }

        For Each toolStripItems As ToolStripItemCollection In toolsItemsArray
            For Each menuItem As ToolStripMenuItem In toolStripItems
                AddHandler menuItem.Click, AddressOf ModelToolStripMenuItem_Click
            Next
        Next

        Me.ChangeModelMenuItemVisible()
        Me.SetModelMenuItemCheck()

        ' Created before the language loop attaches handlers, because
        ' LanguageToolStripMenuItem_Click calls into it.
        _appConfigManager = New AppConfigManager(MyBase.CultureEntity.Name)

        For Each ti As ToolStripMenuItem In ToolLanguageToolStripMenuItem.DropDownItems
            ' Checks the item whose Tag equals the current culture name, so the menu opens showing
            ' the active language.
            If ti.Tag.Equals(MyBase.CultureEntity.Name) Then
                ti.Checked = True
            End If
            AddHandler ti.Click, AddressOf LanguageToolStripMenuItem_Click
        Next

        ' Each BMS entry adds its extension with a leading dot; for example, FileExtension "abc"
        ' becomes ".abc", which matches what Path.GetExtension returns in DragEnter.
        Dim bo As BmsCollection = (New BmsManager).Read

        For Each bs As BmsEntity In bo.Items

            Me.fileExtensions.Add(String.Format(".{0}", bs.FileExtension))

        Next

        ' Drag-and-drop is turned on only after fileExtensions is filled.
        Me.AllowDrop = True
        AddHandler DragEnter, AddressOf SettingFile_DragEnter
        AddHandler DragDrop, AddressOf SettingFile_DragDrop

    End Sub

    ''' <summary>
    ''' 機種共通エクセルファイルを元に新規作成する.
    ''' </summary>
    ''' <param name="settings">機種固有エクセルファイル情報</param>
    ''' <remarks></remarks>
    Private Sub Execute(settings As Midarel.Entity.Settings)

        ' An empty path tells the three-argument overload not to record history.
        Me.Execute(settings, String.Empty)

    End Sub

    ''' <summary>
    ''' 機種固有エクセルファイルを読み込み画面展開する.
    ''' </summary>
    ''' <param name="settings">機種固有エクセルファイル情報</param>
    ''' <remarks></remarks>
    Private Sub Execute(settings As Midarel.Entity.Settings, filePath As String)

        ' The BMS entry is found from the settings' system type and server type.
        Dim bms As BmsEntity = New BmsManager().GetBmsEntity(settings.SystemType, settings.ServerType)

        Me.Execute(settings, filePath, bms)

    End Sub

    ''' <summary>
    ''' 機種固有エクセルファイルを読み込み画面展開する.
    ''' </summary>
    ''' <param name="settings">機種固有エクセルファイル情報</param>
    ''' <remarks></remarks>
    Private Sub Execute(settings As Midarel.Entity.Settings, filePath As String, bms As BmsEntity)

        ' A missing BMS entry, or one whose country type differs from the settings, is rejected
        ' with message 111 before history or model data is touched.
        If bms Is Nothing OrElse bms.CountryType <> settings.CountryType Then

            Throw New ApplicationException(MyBase.MessageManager.GetMessage(111))

        End If

        If Not String.IsNullOrEmpty(filePath) Then

            ' History is added only for a real file. It is added before the configuration window
            ' is built, so an error later in this method leaves the entry in place.
            Parameter.ProjectEntity.HistoryCollection.AddFileHistory(filePath, settings)

        End If

        ' Switches the main window's model data to the frequency and customer stored in the
        ' settings.
        ChangeModelData(settings.Frequency, settings.Customer)

        ' Zero is treated as "no model chosen" and replaced by the BMS option "DefaultModelNo".
        ' Convert.ToInt32 throws if that value is not numeric, and the caller's general Catch
        ' reports it.
        If settings.SystemModelNo = 0 Then

            settings.SystemModelNo = Convert.ToInt32(bms.Options.GetKeyValueEntity("DefaultModelNo").Value)

        End If

        Dim modelDefault As SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(settings.SystemType, settings.SystemModelNo, True)
        Dim systemSheetSetting As SheetSetting = New SheetSettingManager().GetSheetSetting(settings.SystemType, settings.ServerType)
        ' The cursor is saved and restored in Finally, so the wait cursor does not stay on if
        ' Startup or Show throws.
        Dim defaultCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The window is not wrapped in Using because Show is modeless with this form as owner,
            ' and disposing it here would close it.
            Dim window As New SystemConfigurationWindow
            window.SystemDefault = modelDefault
            window.FilePath = filePath
            window.Settings = settings
            window.Parameter = Parameter
            window.SheetSetting = systemSheetSetting
            window.IsSecretMode = Me.IsSecretMode
            ' Startup is called after every property has been set and before the window is
            ' displayed.
            window.Startup()
            window.Show(Me)
        Finally
            Cursor.Current = defaultCursor
        End Try

    End Sub

#End Region

End Class

Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Midarel
Imports Midarel.SFC
Imports Midarel.SFC.Entity
Imports NPOI.HSSF.UserModel
Imports PSC.Framework.Globalization.Localizer

''' <summary>MidarelSFC's start window and what it opens.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcMainTests

    ''' <summary>
    ''' Writes settings for the given system and model to a new temporary path and returns that
    ''' path; the caller owns the file and deletes it. Frequency 50 and customer "Europe" are what
    ''' the model-menu test expects checked at start and what the conversion test expects to find in
    ''' its output.
    ''' </summary>
    Private Shared Function WriteSetting(ByVal systemType As Midarel.SystemTypes, ByVal modelNo As Integer) As String
        ' The GUID in "N" form is 32 hex digits without hyphens, so each call gets a file of its
        ' own.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".msf")
        Dim settings As New Midarel.Entity.Settings(systemType)
        settings.SystemModelNo = modelNo
        settings.Frequency = 50
        settings.Customer = "Europe"
        Call New Midarel.SFC.Manager.SettingManager().Write(path, settings)
        Return path
    End Function

    ''' <summary>Tool > model editor (after 114): a renamed model is saved and serves the program; a new model without defaults, and a table that no longer reads, are refused and put back (1901).</summary>
    <Test>
    Public Sub MainWindow_ModelEditor_SavesTheRenamedModelAndPutsBackATableThatDoesNotRead()
        ' The model table is one shared file. Its text is kept here and written back in Finally,
        ' so a failed assertion never leaves the renamed or unreadable table behind for other
        ' tests.
        Dim table As String = SFC.Manager.CorrespondenceModelManager.FilePath
        Dim original As String = IO.File.ReadAllText(table)
        Dim saved As String = Nothing
        Dim refused As String = Nothing
        Try
            Using window As MainWindow = NewMainWindow()
                Dim messages As New List(Of String)
                ' Messages arrive in order: 114 when the editor opens, 3 after the first save, a
                ' refusal naming the missing default after the second save, and a read failure
                ' after the third.
                AnsweringMessages(messages, Sub() Click(window, "ToolModelEditorToolStripMenuItem"),
                    Sub(editor)
                        Dim grid As DataGridView = Find(Of DataGridView)(editor, "ModelGridView")
                        ' CStr turns the cell values into text, so the row is found by the strings
                        ' "CM" and "2".
                        grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("SystemType").Value) = "CM" AndAlso CStr(r.Cells("No").Value) = "2").Cells("Name").Value = "CM renamed"
                        Find(Of Button)(editor, "SaveActionButton").PerformClick()
                        ' This is the table as the first, accepted save wrote it; both later saves
                        ' must leave the file equal to this text.
                        saved = IO.File.ReadAllText(table)
                        Dim added As Integer = grid.Rows.Add()
                        For Each cell As String() In {({"SystemType", "Picoss_GX"}), ({"No", "3"}), ({"Name", "GX three"})}
                            grid.Rows(added).Cells(cell(0)).Value = cell(1)
                        Next
                        Find(Of Button)(editor, "SaveActionButton").PerformClick()
                        ' Taken after the save of the model that has no defaults; the assertion
                        ' after the window closes requires it to equal the saved text.
                        refused = IO.File.ReadAllText(table)
                        ' The refused row is removed first, so the third save fails only on the
                        ' unknown system type.
                        grid.Rows.RemoveAt(added)
                        grid.Rows(0).Cells("SystemType").Value = "NoSuchSystem"
                        Find(Of Button)(editor, "SaveActionButton").PerformClick()
                        editor.Close()
                    End Sub)
                ' Take(2) compares only the two fixed message texts; the next two are checked by
                ' substring because they carry details of the model and the table.
                Assert.That(messages.Take(2), [Is].EqualTo({window.MessageManager.GetMessage(114), window.MessageManager.GetMessage(3)}))
                Assert.That(messages(2), Does.Contain("no model default for Picoss_GX No.3"))
                Assert.That(messages(3), Does.StartWith("The model table could not be read"))
                ' The refused model must not reach the window's parameters either.
                Assert.That(window.Parameter.SystemModelNameEntity.GetCorrespondenceModel(SystemTypes.Picoss_GX, 3), [Is].Null)
                Dim model As CorrespondenceModel = window.Parameter.SystemModelNameEntity.GetCorrespondenceModel(SystemTypes.CM, 2)
                Assert.That(model.ModelName, [Is].EqualTo("CM renamed"))
                ' The renamed model keeps its default conversion flags, both source and
                ' destination.
                Assert.That(model.DefaultSetting.Convertion, [Is].EqualTo(ConvertionUses.Source Or ConvertionUses.Destination))
            End Using
            ' Both the refused save and the unreadable table leave the file as the accepted save
            ' wrote it.
            Assert.That({refused, IO.File.ReadAllText(table)}, [Is].EqualTo({saved, saved}))
            ' A fresh manager reads the table from disk, so this proves that the rename was
            ' written and not only held in memory.
            Assert.That(New SFC.Manager.CorrespondenceModelManager().Read().GetCorrespondenceModel(SystemTypes.CM, 2).ModelName, [Is].EqualTo("CM renamed"))
        Finally
            IO.File.WriteAllText(table, original)
        End Try
    End Sub

    ''' <summary>Tool > engineer file: Open lists a setting file, Output writes it as indented text; a file that is not a setting file gets 2.</summary>
    <Test>
    Public Sub MainWindow_EngineerFile_ListsTheSettingFileAndWritesItAsText()
        ' Creates a CM model 2 settings file to open, plus the path of the text file that Output
        ' writes beside it.
        Dim path As String = WriteSetting(SystemTypes.CM, 2)
        Dim output As String = path & ".txt"
        ' Starts as True so the assertion fails if the handler never runs; the handler records
        ' Output's state before any file is opened.
        Dim couldOutput As Boolean = True
        Try
            Using window As MainWindow = NewMainWindow()
                Dim messages As New List(Of String)
                ' The file dialogs are answered in the order they open. The first Open gets the
                ' settings file, Output's save dialog gets the text path, and the second Open gets
                ' the model table, which is not a settings file and yields message 2.
                AnsweringMessages(messages, Sub() Click(window, "ToolEngineerFileToolStripMenuItem"),
                    Sub(engineer)
                        couldOutput = Find(Of Button)(engineer, "OutputActionButton").Enabled
                        Find(Of Button)(engineer, "OpenActionButton").PerformClick()
                        Find(Of Button)(engineer, "OutputActionButton").PerformClick()
                        Find(Of Button)(engineer, "OpenActionButton").PerformClick()
                        engineer.Close()
                    End Sub,
                    Sub(dialog) AnswerFileDialog(dialog, path, "Open"),
                    Sub(dialog) AnswerFileDialog(dialog, output),
                    Sub(dialog) AnswerFileDialog(dialog, SFC.Manager.CorrespondenceModelManager.FilePath, "Open"))
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(3), window.MessageManager.GetMessage(2)}))
            End Using
            Assert.That(couldOutput, [Is].False)
            Dim text As String = IO.File.ReadAllText(output)
            ' The text starts with the root type name on a line of its own, then indents each
            ' property two spaces as "Name = value".
            Assert.That(text, Does.StartWith("Settings" & Environment.NewLine))
            Assert.That(text, Does.Contain(Environment.NewLine & "  SystemType = CM" & Environment.NewLine))
            Assert.That(text, Does.Contain(Environment.NewLine & "  SystemModelNo = 2" & Environment.NewLine))
        Finally
            IO.File.Delete(path)
            IO.File.Delete(output)
        End Try
    End Sub

    ''' <summary>Runs act on the main window with one setting file of the system's model in its history.</summary>
    Private Shared Sub WithMainWindow(ByVal systemType As Midarel.SystemTypes, ByVal modelNo As Integer, ByVal act As Action(Of MainWindow, String), Optional ByVal prepare As Action(Of Midarel.Entity.Settings) = Nothing)
        ' The settings file is written before the window is created, so the window starts with
        ' that file in its history.
        Dim path As String = WriteSetting(systemType, modelNo)
        Try
            Dim manager As New SFC.Manager.SettingManager()
            If prepare IsNot Nothing Then
                Dim settings As Midarel.Entity.Settings = manager.Read(path)
                prepare(settings)
                manager.Write(path, settings)
            End If
            Using window As MainWindow = NewMainWindow(path)
                act(window, path)
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>The configuration window the main window opened; it closes after check.</summary>
    Private Shared Sub CheckOpened(ByVal check As Action(Of SystemConfigurationWindow))
        ' Single throws unless exactly one configuration window is open, so a missing or repeated
        ' opening fails here. Using then disposes the window, so it does not count in later checks
        ' of the open forms.
        Using opened As SystemConfigurationWindow = Application.OpenForms.OfType(Of SystemConfigurationWindow)().Single()
            check(opened)
        End Using
    End Sub

    <Test>
    Public Sub MainWindow_HistoryDoubleClick_OpensTheFileInTheConfigurationWindow()
        WithMainWindow(SystemTypes.CM, 2,
            Sub(window, path)
                Dim recent As ToolStripMenuItem = MenuItem(window, "FileRecentUseToolStripMenuItem")
                ' Recent items are numbered from 1 behind an ampersand, which marks the digit as
                ' the menu's access key; one file gives just "&1 name".
                Assert.That(recent.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text), [Is].EqualTo({"&1 " & IO.Path.GetFileName(path)}))
                Dim sheet As Control = Find(Of Control)(window, "HistorySheet")
                ' The double click is raised by calling the sheet's non-public OnCellDoubleClick
                ' through reflection, with a click on the first cell, where the only history row
                ' sits.
                Dim doubleClick As Action = Sub() GetType(GrapeCity.Win.ElTabelleSheet.Sheet).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(sheet, {New GrapeCity.Win.ElTabelleSheet.ClickEventArgs(0, 0)})
                Dim messages As List(Of String) = CloseMessages(doubleClick)
                Assert.That(messages, [Is].Empty)
                CheckOpened(Sub(opened)
                                Assert.That(opened.FilePath, [Is].EqualTo(path))
                                Assert.That(opened.Settings.SystemModelNo, [Is].EqualTo(2))
                            End Sub)
                ' A file that no longer reads as settings is named (message 2), from the list and from the recent files.
                IO.File.WriteAllText(path, "not a setting")
                Dim unreadable As String() = {window.MessageManager.GetMessage(2)}
                Assert.That(CloseMessages(doubleClick), [Is].EqualTo(unreadable))
                Assert.That(CloseMessages(Sub() recent.DropDownItems(0).PerformClick()), [Is].EqualTo(unreadable))
            End Sub)
    End Sub

    <Test>
    Public Sub MainWindow_DeleteAllHistory_Confirmed_EmptiesTheRecentFiles()
        WithMainWindow(SystemTypes.CM, 1,
            Sub(window, path)
                ' OK answers the confirmation (102). Afterwards the history is empty, and the
                ' recent-files menu is disabled because it has nothing to list.
                Dim messages As List(Of String) = CloseMessages(Sub() Click(window, "ToolHistoryDeleteAllToolStripMenuItem"), DialogResult.OK)
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(102)}))
                Assert.That(window.Parameter.ProjectEntity.HistoryCollection.Count, [Is].EqualTo(0))
                Assert.That(MenuItem(window, "FileRecentUseToolStripMenuItem").Enabled, [Is].False)
            End Sub)
    End Sub

    <Test>
    Public Sub MainWindow_DeleteSelectedHistory_RemovesOnlyTheSelectedFile()
        Dim first As String = WriteSetting(SystemTypes.CM, 1)
        Dim second As String = WriteSetting(SystemTypes.CM, 2)
        Try
            ' Both files are in the history, so the recent menu has two entries.
            Using window As MainWindow = NewMainWindow(first, second)
                Dim recent As ToolStripMenuItem = MenuItem(window, "FileRecentUseToolStripMenuItem")
                ' Substring(3) drops the three-character prefix "&2 ", leaving the file name of
                ' the second entry; for "&2 b.msf" it keeps "b.msf".
                Dim kept As String = recent.DropDownItems(1).Text.Substring(3)
                ' Only row 0 is selected, so the entry expected to stay is the one at index 1 of
                ' the recent menu.
                SelectRows(Find(Of GrapeCity.Win.ElTabelleSheet.Sheet)(window, "HistorySheet"), 0)
                ' Tool > History delete > Selected, confirmed.
                MenuItem(window, "ToolHistoryDeleteToolStripMenuItem").ShowDropDown()
                ' The Selected item is clicked only after its drop-down has been shown; the
                ' confirmation shows message 102.
                Dim messages As List(Of String) = CloseMessages(Sub() Click(window, "ToolHistoryDeleteSelectToolStripMenuItem"), DialogResult.OK)
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(102)}))
                Assert.That(recent.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text), [Is].EqualTo({"&1 " & kept}))
            End Using
        Finally
            IO.File.Delete(first)
            IO.File.Delete(second)
        End Try
    End Sub

    <Test>
    Public Sub MainWindow_Open_OpensTheChosenFileAndListsIt()
        WithMainWindow(SystemTypes.CM, 1,
            Sub(window, listed)
                ' A second file, for model 2 rather than the listed model 1, so the check below
                ' proves the chosen file was the one opened.
                Dim path As String = WriteSetting(SystemTypes.CM, 2)
                Try
                    Assert.That(ChoosingFile(path, Sub() Click(window, "FileOpenToolStripMenuItem"), "Open"), [Is].Empty)
                    CheckOpened(Sub(opened)
                                    Assert.That(opened.FilePath, [Is].EqualTo(path))
                                    Assert.That(opened.Settings.SystemModelNo, [Is].EqualTo(2))
                                End Sub)
                    ' The main window lists the file when it shows again.
                    window.Hide()
                    ' After Show, the opened file must head the list, ahead of the file the window
                    ' started with.
                    window.Show()
                    Assert.That(MenuItem(window, "FileRecentUseToolStripMenuItem").DropDownItems(0).Text, [Is].EqualTo("&1 " & IO.Path.GetFileName(path)))
                Finally
                    IO.File.Delete(path)
                End Try
            End Sub)
    End Sub

    ''' <summary>Tool > USB download writes the download request to the chosen drive and removes the upload files there.</summary>
    <Test>
    Public Sub MainWindow_UsbDownload_WritesTheDownloadRequest()
        ' The folder is used as the drive the download writes to. An old upload file is put there
        ' first so that its removal can be checked.
        Dim drive As String = NewFolder("SfcDrive")
        Dim root As String = IO.Path.Combine(drive, SFC.Manager.BnifUsbDataManager.RootFolderName)
        PutFile(drive, "BNIF/upload/Def.dat", "old")
        Try
            Using window As MainWindow = NewMainWindow()
                Dim messages As New List(Of String)
                ' No removable drive here: the drive list gets the folder as the user's drive.
                AnsweringMessages(messages, Sub() Click(window, "ToolUsbDownloadStripMenuItem"),
                    Sub(dialog)
                        ' The item's Tag carries the folder path and the item is selected, and the
                        ' OK button is enabled directly, so the click goes through with this
                        ' folder.
                        Find(Of ListView)(dialog, "DriveListView").Items.Add(New ListViewItem(drive) With {.Tag = drive, .Selected = True})
                        Find(Of Button)(dialog, "OkActionButton").Enabled = True
                        Find(Of Button)(dialog, "OkActionButton").PerformClick()
                    End Sub)
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(3)}))
            End Using
            ' The request file begins with a "SystemType=" line.
            Assert.That(IO.File.ReadAllText(IO.Path.Combine(root, "download.txt")), Does.StartWith("SystemType="))
            ' The upload folder under the root, which held the old file, must be gone.
            Assert.That(IO.Directory.Exists(IO.Path.Combine(root, "upload")), [Is].False)
        Finally
            IO.Directory.Delete(drive, True)
        End Try
    End Sub

    ''' <summary>Tool > update model xml: another program's file is refused (112); the models of the file taken serve the next File > New at once.</summary>
    <Test>
    Public Sub MainWindow_UpdateModelXml_TheAddedModelsServeTheNextNewFile()
        Dim folder As String = NewFolder("sfcmodels")
        ' The file the dialog chooses; its content is rewritten before each of the two attempts.
        Dim chosen As String = IO.Path.Combine(folder, "models.xml")
        ' The program's own model list, which taking a file writes. This file and a ".bak" beside
        ' it are deleted in Finally.
        Dim models As String = SFC.Manager.UpdateSettingFileManager.GetModelListPath()
        Try
            Using window As MainWindow = NewMainWindow()
                ' A Program attribute other than "MidarelSFC" marks the file as another program's,
                ' so it is refused with 112.
                IO.File.WriteAllText(chosen, "<ModelList Program=""OtherProgram"" Frequency=""50"" Customer=""Europe"" />")
                Assert.That(ChoosingFile(chosen, Sub() Click(window, "ToolUpdateModelToolStripMenuItem"), "Open"), [Is].EqualTo({window.MessageManager.GetMessage(112)}))
                ' A MidarelSFC list with one indoor model, No 1 named "Added"; taking it shows
                ' 113.
                IO.File.WriteAllText(chosen, "<ModelList Program=""MidarelSFC"" Frequency=""50"" Customer=""Europe""><EquipmentEntity><Indoor><IndoorModel><No>1</No><Name>Added</Name></IndoorModel></Indoor></EquipmentEntity></ModelList>")
                Assert.That(ChoosingFile(chosen, Sub() Click(window, "ToolUpdateModelToolStripMenuItem"), "Open"), [Is].EqualTo({window.MessageManager.GetMessage(113)}))
                ' File > New for CM, right after the update, must already see the added model
                ' without a restart.
                Using opened As SystemConfigurationWindow = CreateNew(window, SystemTypes.CM)
                    Assert.That(opened.Parameter.EquipmentEntity.GetIndoorModel(1).Name, [Is].EqualTo("Added"))
                End Using
            End Using
        Finally
            IO.File.Delete(models)
            IO.File.Delete(models & ".bak")
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Test>
    Public Sub MainWindow_FileOfAnotherRegion_IsRefusedWithMessage111()
        ' The settings are rewritten with the country set to China before the window opens.
        ' Opening that file from the recent menu shows 111 and leaves no configuration window
        ' open.
        WithMainWindow(SystemTypes.CM, 1,
            Sub(window, path)
                Dim messages As List(Of String) = CloseMessages(Sub() MenuItem(window, "FileRecentUseToolStripMenuItem").DropDownItems(0).PerformClick())
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(111)}))
                Assert.That(Application.OpenForms.OfType(Of SystemConfigurationWindow)(), [Is].Empty)
            End Sub,
            Sub(settings) settings.CountryType = Midarel.CountryTypes.China)
    End Sub

    <Test>
    Public Sub MainWindow_ModelMenu_SetsFrequencyAndCustomerOfTheProject()
        WithMainWindow(SystemTypes.CM, 1,
            Sub(window, path)
                ' The saved 50 Hz / Europe is checked at start.
                Assert.That(MenuItem(window, "ToolFrequency50HzEuropeModelToolStripMenuItem").Checked, [Is].True)
                ' Choosing 60 Hz Korea sets both project values and moves the single check mark
                ' away from the 50 Hz Europe item.
                Click(window, "ToolFrequency60HzKoreaModelToolStripMenuItem")
                Assert.That(window.Parameter.ProjectEntity.Frequency, [Is].EqualTo(60))
                Assert.That(window.Parameter.ProjectEntity.Customer, [Is].EqualTo("Korea"))
                Assert.That(MenuItem(window, "ToolFrequency50HzEuropeModelToolStripMenuItem").Checked, [Is].False)
                Assert.That(MenuItem(window, "ToolFrequency60HzKoreaModelToolStripMenuItem").Checked, [Is].True)
            End Sub)
    End Sub

    <Test>
    Public Sub MainWindow_InitializerMissing_DisablesTheInitializationItem()
        ' The tests' Initializer (MidarelIT.exe) is not beside them.
        Assert.That(IO.File.Exists(IO.Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath(), "MidarelIT.exe")), [Is].False)
        WithMainWindow(SystemTypes.CM, 1, Sub(window, path) Assert.That(MenuItem(window, "ToolInitializationToolStripMenuItem").Enabled, [Is].False))
    End Sub

    ''' <summary>Tool > Template > CM copies CM's template to the file chosen, then says so (3).</summary>
    <Test>
    Public Sub MainWindow_TemplateOutput_CopiesTheSystemsTemplate()
        Dim folder As String = NewFolder("sfctemplate")
        Try
            WithMainWindow(SystemTypes.CM, 1,
                Sub(window, path)
                    Dim target As String = IO.Path.Combine(folder, "cm.xls")
                    ' The save dialog gets the target path, and message 3 confirms the copy.
                    Assert.That(ChoosingFile(target, Sub() Click(window, "ToolTemplateCMToolStripMenuItem")), [Is].EqualTo({window.MessageManager.GetMessage(3)}))
                    ' The template is the file that CM's default setting points to; the copy must
                    ' match it byte for byte.
                    Dim template As String = New SFC.Manager.SystemModelDefaultManager().GetDefaultWithUpdateNo(SystemTypes.CM, ServerTypes.None, 0, True).GetAddressFullPath()
                    Assert.That(IO.File.ReadAllBytes(target), [Is].EqualTo(IO.File.ReadAllBytes(template)))
                End Sub)
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Tool > Initialization starts the Initializer with "/nosplash" (a script in its place).</summary>
    <Test>
    Public Sub MainWindow_Initialization_StartsTheInitializerWithNoSplash()
        Dim initializer As String = IO.Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath(), "MidarelIT.exe")
        Dim folder As String = NewFolder("sfcinit")
        Dim arguments As String = IO.Path.Combine(folder, "arguments.txt")
        ' A shell script written at the Initializer's path echoes its arguments into
        ' arguments.txt, so the test can see how the program started it.
        IO.File.WriteAllText(initializer, "#!/bin/sh" & vbLf & "echo ""$@"" > '" & arguments & "'" & vbLf)
        ' chmod marks the script executable, and WaitForExit lets that finish before the click.
        Process.Start("chmod", "+x """ & initializer & """").WaitForExit()
        Try
            WithMainWindow(SystemTypes.CM, 1, Sub(window, path) Assert.That(CloseMessages(Sub() Click(window, "ToolInitializationToolStripMenuItem")), [Is].Empty))
            ' The Initializer runs as a process of its own, so the test checks every 100 ms, for
            ' up to 10 seconds, until the arguments file exists and is not empty.
            Dim timeout As DateTime = DateTime.Now.AddSeconds(10)
            Do While Not (IO.File.Exists(arguments) AndAlso New IO.FileInfo(arguments).Length > 0) AndAlso DateTime.Now < timeout
                Thread.Sleep(100)
            Loop
            Assert.That(IO.File.ReadAllText(arguments).Trim(), [Is].EqualTo("/nosplash"))
        Finally
            IO.File.Delete(initializer)
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Help > Version with the password opens Tool > Language; the language chosen is written for the next start at File > Exit.</summary>
    <Test>
    Public Sub MainWindow_HelpVersionPassword_OpensTheLanguageChoiceForTheNextStart()
        ' The language choice is written to this test domain's configuration file; its original
        ' text is restored in Finally.
        Dim config As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim original As String = IO.File.ReadAllText(config)
        Try
            WithMainWindow(SystemTypes.CM, 1,
                Sub(window, path)
                    Dim messages As New List(Of String)
                    Dim version As String = Nothing
                    AnsweringMessages(messages, Sub() Click(window, "HelpVersionToolStripMenuItem"),
                                      PasswordSteps("PASSWORD_PLACEHOLDER", Sub(splash) version = splash.Controls("VersionLabel").Text))
                    Assert.That(messages, [Is].Empty)
                    Assert.That(version, [Is].EqualTo("Version " & GetType(SplashWindow).Assembly.GetName().Version.ToString(3)))
                    ' The password turns on secret mode, which makes the Language menu available.
                    Assert.That(window.IsSecretMode, [Is].True)
                    Assert.That(MenuItem(window, "ToolLanguageToolStripMenuItem").Available, [Is].True)
                    ' Choosing Japanese is confirmed with message 110; the choice is written at
                    ' File > Exit for the next start.
                    Assert.That(CloseMessages(Sub() Click(window, "ToolLanguageJapaneseToolStripMenuItem")), [Is].EqualTo({window.MessageManager.GetMessage(110)}))
                    ' File > Exit asks (103): Cancel keeps the window; OK closes it and writes the language and the recent files.
                    Assert.That(CloseMessages(Sub() Click(window, "FileExitToolStripMenuItem"), DialogResult.Cancel), [Is].EqualTo({window.MessageManager.GetMessage(103)}))
                    Assert.That(window.Visible, [Is].True)
                    Assert.That(CloseMessages(Sub() Click(window, "FileExitToolStripMenuItem"), DialogResult.OK), [Is].EqualTo({window.MessageManager.GetMessage(103)}))
                    ' OK disposed the window. Its history must now be on disk, which a new
                    ' parameter manager reads back.
                    Assert.That(window.IsDisposed, [Is].True)
                    Assert.That(New SFC.Manager.ParameterManager().Read().ProjectEntity.HistoryCollection.GetFileHistory(path), [Is].Not.Null)
                End Sub)
            ' The appSettings entry with the key "Culture" must now hold "ja"; Single fails if
            ' that entry is missing or repeated.
            Dim culture As Xml.Linq.XElement = Xml.Linq.XDocument.Load(config).Root.Element("appSettings").Elements("add").Single(Function(x) CStr(x.Attribute("key")) = "Culture")
            Assert.That(CStr(culture.Attribute("value")), [Is].EqualTo("ja"))
        Finally
            IO.File.WriteAllText(config, original)
        End Try
    End Sub

    <Test>
    Public Sub ModelList_UnitTypeColumn_NamesTheUnitType()
        Dim list As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        Try
            Using window As MainWindow = NewMainWindow()
                Dim messages As List(Of String) = ChoosingFile(list, Sub() Click(window, "ToolTemplateModelListToolStripMenuItem"))
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(3)}))
            End Using
            Using stream As New FileStream(list, FileMode.Open, FileAccess.Read)
                Dim book As New HSSFWorkbook(stream)
                ' Rows and cells are 0-based: row 1 is the sheet's second row, and the unit type
                ' sits in column 4 of the Indoor sheet and column 0 of the Outdoor sheet.
                Assert.That(book.GetSheet("Indoor").GetRow(1).GetCell(4).StringCellValue, [Is].EqualTo("SMMS"))
                Assert.That(book.GetSheet("Outdoor").GetRow(1).GetCell(0).StringCellValue, [Is].EqualTo("SMMS"))
            End Using
        Finally
            IO.File.Delete(list)
        End Try
    End Sub

    <Test>
    Public Sub DataConvert_EveryDestinationSystem_HasAModelToConvertTo()
        ' A CM model 1 source; the converted file is written beside it, and both files are deleted
        ' in Finally.
        Dim source As String = WriteSetting(SystemTypes.CM, 1)
        Dim destination As String = source & ".out.msf"
        Dim sourceSystem As Object = Nothing
        Dim isConverted As Boolean = False
        Dim unconvertible As New List(Of String)
        Dim messages As New List(Of String)
        Try
            Using window As MainWindow = NewMainWindow()
                AnsweringMessages(messages,
                    Sub() Click(window, "ToolDataConvertToolStripMenuItem"),
                    Sub(dialog As Form)
                        ' Setting the source path makes the dialog choose the source system from
                        ' the file; the value captured here is asserted to be CM's Integer value
                        ' after the window closes.
                        Find(Of TextBox)(dialog, "SourceFilePathTextBox").Text = source
                        ' The file chooses the source system and model.
                        sourceSystem = Find(Of ComboBox)(dialog, "SourceSystemComboBox").SelectedValue
                        Dim systems As ComboBox = Find(Of ComboBox)(dialog, "DestinationSystemComboBox")
                        Dim models As ComboBox = Find(Of ComboBox)(dialog, "DestinationModelComboBox")
                        ' Each destination system is selected in turn. A system whose model list
                        ' leaves no selection has nothing to convert to, and it is recorded by its
                        ' shown name.
                        For Each system As ResourceItem In DirectCast(systems.DataSource, List(Of ResourceItem))
                            systems.SelectedValue = system.Value
                            If models.SelectedValue Is Nothing Then unconvertible.Add(system.Content)
                        Next
                        systems.SelectedValue = CInt(SystemTypes.Picoss_GX)
                        models.SelectedIndex = models.FindStringExact("GX terminal")
                        Find(Of TextBox)(dialog, "DestinationFilePathTextBox").Text = destination
                        Find(Of Button)(dialog, "ConvertActionButton").PerformClick()
                        isConverted = DirectCast(dialog, DataConvertDialog).IsConverted
                        dialog.Close()
                    End Sub)
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(2102)}))
            End Using
            Assert.That(sourceSystem, [Is].EqualTo(CInt(SystemTypes.CM)))
            Assert.That(isConverted, [Is].True)
            Assert.That(unconvertible, [Is].Empty)
            Dim converted As Midarel.Entity.Settings = New SFC.Manager.SettingManager().Read(destination)
            Assert.That(converted.SystemType, [Is].EqualTo(SystemTypes.Picoss_GX))
            ' The model shown as "GX terminal" becomes model number 2 of Picoss_GX, and the
            ' customer is carried over from the source.
            Assert.That(converted.SystemModelNo, [Is].EqualTo(2))
            Assert.That(converted.Customer, [Is].EqualTo("Europe"))
        Finally
            IO.File.Delete(source)
            IO.File.Delete(destination)
        End Try
    End Sub

End Class

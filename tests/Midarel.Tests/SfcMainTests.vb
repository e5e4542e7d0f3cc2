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

    Private Shared Function Model(ByVal systemType As Midarel.SystemTypes, ByVal no As Integer, ByVal name As String, ByVal serverType As Midarel.ServerTypes, Optional ByVal isDefault As Boolean = False) As CorrespondenceModel
        Return New CorrespondenceModel With {.SystemType = systemType, .No = no, .ModelName = name, .TargetServerType = serverType, .IsDefault = isDefault}
    End Function

    <Test>
    Public Sub SystemSelectDialog_ChosenSystemAndModel_GiveModelNoAndServerType()
        Dim parameter As New Parameter()
        parameter.SystemModelNameEntity.Models.Add(Model(SystemTypes.Picoss_GX, 1, "GX", ServerTypes.None, True))
        parameter.SystemModelNameEntity.Models.Add(Model(SystemTypes.BACnet, 1, "MCS", ServerTypes.None))
        parameter.SystemModelNameEntity.Models.Add(Model(SystemTypes.BACnet, 2, "MSS", ServerTypes.Bac5100If, True))
        Using dialog As New SystemSelectDialog()
            dialog.Parameter = parameter
            dialog.Show()
            Dim systems As ComboBox = Find(Of ComboBox)(dialog, "SystemTypeComboBox")
            Dim models As ComboBox = Find(Of ComboBox)(dialog, "ModelNameComboBox")
            ' One model only: the list is locked.
            Assert.That(models.Enabled, [Is].False)
            systems.SelectedValue = CInt(SystemTypes.BACnet)
            ' The system's default model is chosen first.
            Assert.That(models.Text, [Is].EqualTo("MSS"))
            Find(Of Button)(dialog, "OKActionButton").PerformClick()
            Assert.That(dialog.SystemType, [Is].EqualTo(SystemTypes.BACnet))
            Assert.That(dialog.SystemModelNo, [Is].EqualTo(2))
            Assert.That(dialog.ServerType, [Is].EqualTo(ServerTypes.Bac5100If))
        End Using
    End Sub

    Private Shared Function WriteSetting(ByVal systemType As Midarel.SystemTypes, ByVal modelNo As Integer) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".msf")
        Dim settings As New Midarel.Entity.Settings(systemType)
        settings.SystemModelNo = modelNo
        settings.Frequency = 50
        settings.Customer = "Europe"
        Call New Midarel.SFC.Manager.SettingManager().Write(path, settings)
        Return path
    End Function

    <Test>
    Public Sub ModelEditorMainWindow_RenamedModel_IsSavedAndKeepsItsConvertionSetting()
        Dim original As String = IO.File.ReadAllText(SFC.Manager.CorrespondenceModelManager.FilePath)
        Dim parameter As New Parameter()
        Try
            Using window As New ModelEditorMainWindow()
                window.Parameter = parameter
                window.Show()
                Dim grid As DataGridView = Find(Of DataGridView)(window, "ModelGridView")
                Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("SystemType").Value) = "CM" AndAlso CStr(r.Cells("No").Value) = "2")
                row.Cells("Name").Value = "CM renamed"
                window.Save()
            End Using
            Dim model As CorrespondenceModel = parameter.SystemModelNameEntity.GetCorrespondenceModel(SystemTypes.CM, 2)
            Assert.That(model.ModelName, [Is].EqualTo("CM renamed"))
            Assert.That(model.DefaultSetting.Convertion, [Is].EqualTo(ConvertionUses.Source Or ConvertionUses.Destination))
            Assert.That(New SFC.Manager.CorrespondenceModelManager().Read().GetCorrespondenceModel(SystemTypes.CM, 2).ModelName, [Is].EqualTo("CM renamed"))
        Finally
            IO.File.WriteAllText(SFC.Manager.CorrespondenceModelManager.FilePath, original)
        End Try
    End Sub

    <Test>
    Public Sub ModelEditorMainWindow_UnknownSystemType_RestoresTheTable()
        Dim original As String = IO.File.ReadAllText(SFC.Manager.CorrespondenceModelManager.FilePath)
        Try
            Using window As New ModelEditorMainWindow()
                window.Parameter = New Parameter()
                window.Show()
                Find(Of DataGridView)(window, "ModelGridView").Rows(0).Cells("SystemType").Value = "NoSuchSystem"
                Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(Sub() window.Save())
                Assert.That(ex.Message, Does.StartWith("The model table could not be read"))
            End Using
            Assert.That(IO.File.ReadAllText(SFC.Manager.CorrespondenceModelManager.FilePath), [Is].EqualTo(original))
        Finally
            IO.File.WriteAllText(SFC.Manager.CorrespondenceModelManager.FilePath, original)
        End Try
    End Sub

    <Test>
    Public Sub EngineerFileMainWindow_SettingFile_IsListedAndWrittenAsText()
        Dim path As String = WriteSetting(SystemTypes.CM, 2)
        Try
            Using window As New EngineerFileMainWindow()
                window.Show()
                Assert.That(Find(Of Button)(window, "OutputActionButton").Enabled, [Is].False)
                window.OpenFile(path)
                Dim text As String = window.MakeText()
                Assert.That(text, Does.StartWith("Settings" & Environment.NewLine))
                Assert.That(text, Does.Contain(Environment.NewLine & "  SystemType = CM" & Environment.NewLine))
                Assert.That(text, Does.Contain(Environment.NewLine & "  SystemModelNo = 2" & Environment.NewLine))
                Assert.That(Find(Of Button)(window, "OutputActionButton").Enabled, [Is].True)
                ' Not a setting file: message 2.
                Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(Sub() window.OpenFile(SFC.Manager.CorrespondenceModelManager.FilePath))
                Assert.That(ex.Message, [Is].EqualTo(window.MessageManager.GetMessage(2)))
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>Runs act on the main window with one setting file of the system's model in its history.</summary>
    Private Shared Sub WithMainWindow(ByVal systemType As Midarel.SystemTypes, ByVal modelNo As Integer, ByVal act As Action(Of MainWindow, String), Optional ByVal prepare As Action(Of Midarel.Entity.Settings) = Nothing)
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
        Using opened As SystemConfigurationWindow = Application.OpenForms.OfType(Of SystemConfigurationWindow)().Single()
            check(opened)
        End Using
    End Sub

    <Test>
    Public Sub MainWindow_HistoryDoubleClick_OpensTheFileInTheConfigurationWindow()
        WithMainWindow(SystemTypes.CM, 2,
            Sub(window, path)
                Dim recent As ToolStripMenuItem = MenuItem(window, "FileRecentUseToolStripMenuItem")
                Assert.That(recent.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text), [Is].EqualTo({"&1 " & IO.Path.GetFileName(path)}))
                Dim sheet As Control = Find(Of Control)(window, "HistorySheet")
                Dim messages As List(Of String) = CloseMessages(
                    Sub() GetType(GrapeCity.Win.ElTabelleSheet.Sheet).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(sheet, {New GrapeCity.Win.ElTabelleSheet.ClickEventArgs(0, 0)}))
                Assert.That(messages, [Is].Empty)
                CheckOpened(Sub(opened)
                                Assert.That(opened.FilePath, [Is].EqualTo(path))
                                Assert.That(opened.Settings.SystemModelNo, [Is].EqualTo(2))
                            End Sub)
            End Sub)
    End Sub

    <Test>
    Public Sub MainWindow_DeleteAllHistory_Confirmed_EmptiesTheRecentFiles()
        WithMainWindow(SystemTypes.CM, 1,
            Sub(window, path)
                Dim messages As List(Of String) = CloseMessages(Sub() Click(window, "ToolHistoryDeleteAllToolStripMenuItem"), DialogResult.OK)
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(102)}))
                Assert.That(window.Parameter.ProjectEntity.HistoryCollection.Count, [Is].EqualTo(0))
                Assert.That(MenuItem(window, "FileRecentUseToolStripMenuItem").Enabled, [Is].False)
            End Sub)
    End Sub

    <Test>
    Public Sub MainWindow_FileOfAnotherRegion_IsRefusedWithMessage111()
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
                Click(window, "ToolFrequency60HzKoreaModelToolStripMenuItem")
                Assert.That(window.Parameter.ProjectEntity.Frequency, [Is].EqualTo(60))
                Assert.That(window.Parameter.ProjectEntity.Customer, [Is].EqualTo("Korea"))
                Assert.That(MenuItem(window, "ToolFrequency50HzEuropeModelToolStripMenuItem").Checked, [Is].False)
                Assert.That(MenuItem(window, "ToolFrequency60HzKoreaModelToolStripMenuItem").Checked, [Is].True)
            End Sub)
    End Sub

    <Test>
    Public Sub MainWindow_New_OpensTheChosenSystemsDefaultModelInTheConfigurationWindow()
        WithMainWindow(SystemTypes.CM, 1,
            Sub(window, path)
                ' The system select dialog: choose CM there and press OK.
                Using opened As SystemConfigurationWindow = CreateNew(window, SystemTypes.CM)
                    Assert.That(opened.FilePath, [Is].Empty)
                    Assert.That(opened.Settings.SystemType, [Is].EqualTo(SystemTypes.CM))
                    Assert.That(opened.Settings.SystemModelNo, [Is].EqualTo(1))
                    Assert.That(opened.Settings.Frequency, [Is].EqualTo(50))
                    Assert.That(opened.Settings.Customer, [Is].EqualTo("Europe"))
                End Using
                ' A new file is not a history entry.
                Assert.That(window.Parameter.ProjectEntity.HistoryCollection.Count, [Is].EqualTo(1))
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
                    Assert.That(ChoosingFile(target, Sub() Click(window, "ToolTemplateCMToolStripMenuItem")), [Is].EqualTo({window.MessageManager.GetMessage(3)}))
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
        IO.File.WriteAllText(initializer, "#!/bin/sh" & vbLf & "echo ""$@"" > '" & arguments & "'" & vbLf)
        Process.Start("chmod", "+x """ & initializer & """").WaitForExit()
        Try
            WithMainWindow(SystemTypes.CM, 1, Sub(window, path) Assert.That(CloseMessages(Sub() Click(window, "ToolInitializationToolStripMenuItem")), [Is].Empty))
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

    <Test>
    Public Sub MainWindow_HelpVersion_PasswordTurnsOnSecretMode()
        WithMainWindow(SystemTypes.CM, 1,
            Sub(window, path)
                Dim messages As New List(Of String)
                Dim version As String = Nothing
                AnsweringMessages(messages, Sub() Click(window, "HelpVersionToolStripMenuItem"),
                                  PasswordSteps("PASSWORD_PLACEHOLDER", Sub(splash) version = splash.Controls("VersionLabel").Text))
                Assert.That(messages, [Is].Empty)
                Assert.That(version, [Is].EqualTo("Version " & GetType(SplashWindow).Assembly.GetName().Version.ToString(3)))
                Assert.That(window.IsSecretMode, [Is].True)
                Assert.That(MenuItem(window, "ToolLanguageToolStripMenuItem").Available, [Is].True)
            End Sub)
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
                Assert.That(book.GetSheet("Indoor").GetRow(1).GetCell(4).StringCellValue, [Is].EqualTo("SMMS"))
                Assert.That(book.GetSheet("Outdoor").GetRow(1).GetCell(0).StringCellValue, [Is].EqualTo("SMMS"))
            End Using
        Finally
            IO.File.Delete(list)
        End Try
    End Sub

    <Test>
    Public Sub DataConvert_EveryDestinationSystem_HasAModelToConvertTo()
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
                        Find(Of TextBox)(dialog, "SourceFilePathTextBox").Text = source
                        ' The file chooses the source system and model.
                        sourceSystem = Find(Of ComboBox)(dialog, "SourceSystemComboBox").SelectedValue
                        Dim systems As ComboBox = Find(Of ComboBox)(dialog, "DestinationSystemComboBox")
                        Dim models As ComboBox = Find(Of ComboBox)(dialog, "DestinationModelComboBox")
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
            Assert.That(converted.SystemModelNo, [Is].EqualTo(2))
            Assert.That(converted.Customer, [Is].EqualTo("Europe"))
        Finally
            IO.File.Delete(source)
            IO.File.Delete(destination)
        End Try
    End Sub

End Class

Imports System.Collections.Generic
Imports System.Configuration
Imports System.IO
Imports System.Threading
Imports Midarel
Imports Midarel.Entity
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager

''' <summary>MidarelSFC's talks with the controller stand-in on 127.0.0.1, started from the main window.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcTransferTests
    Inherits ControllerFixture

    ''' <summary>The item of the main window opened with act run on the window it shows modally, which then closes; returns the messages.</summary>
    Private Shared Function FromMainWindow(ByVal itemName As String, ByVal act As Action(Of Form)) As List(Of String)
        ' AnsweringMessages fills messages with the texts of any messages shown; failure holds an
        ' exception from act, so it can be rethrown only after the window is closed and the main
        ' window disposed.
        Dim messages As New List(Of String)
        Dim failure As Exception = Nothing
        Using main As SFC.MainWindow = NewMainWindow()
            AnsweringMessages(messages, Sub() Click(main, itemName),
                Sub(window)
                    ' An exception from act is caught so that Close in Finally still runs; a modal
                    ' window left open would keep the click from returning and hang the test.
                    Try
                        act(window)
                    Catch ex As Exception
                        failure = ex
                    Finally
                        window.Close()
                    End Try
                End Sub)
        End Using
        ' AggregateException keeps act's exception, with its own stack, as the inner one; by this
        ' point the main window is already disposed.
        If failure IsNot Nothing Then Throw New AggregateException(failure)
        Return messages
    End Function

    ''' <summary>Types the controller's address (127.0.0.1) into the window's address box, field by field.</summary>
    Private Shared Sub TypeAddress(ByVal window As Form)
        ' Field i takes part i of a four-part array, so the loop expects no more than four text
        ' boxes, taken in the box's Controls order.
        Dim fields As TextBox() = Find(Of Control)(window, "IpAddressNetworkBox").Controls.OfType(Of TextBox)().ToArray()
        For i As Integer = 0 To fields.Length - 1
            fields(i).Text = String.Empty
            fields(i).Text = {"127", "0", "0", "1"}(i)
        Next
    End Sub

    ''' <summary>File > Upload with a setting of the system remembering the address (its definition files beside it); act runs on the upload window.</summary>
    Private Function Upload(ByVal system As SystemTypes, ByVal act As Action(Of Form)) As List(Of String)
        ' The setting written to plant.msf carries the address both for the controller and for the
        ' first server; the upload window gets it through the file named in DataFileTextBox.
        Dim settings As New Midarel.Entity.Settings(system) With {.SystemModelNo = 1}
        settings.ControllerSetting.IPAddress = "127.0.0.1"
        settings.ServerSettings(0).IPAddress = "127.0.0.1"
        Dim settingPath As String = Path.Combine(_folder, "plant.msf")
        Call New SettingManager().Write(settingPath, settings)
        ' Defaults of model 1 for the system; the file manager built from them writes the
        ' definition files into _folder/out, which is the folder the upload window is then pointed
        ' at.
        Dim modelDefault As SFC.Entity.SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(system, 1, True)
        Call New FileManagerFactory().GetFileManager(modelDefault, settings, New EquipmentEntity()).OutputFiles(Path.Combine(_folder, "out"))
        ' Both boxes are filled before act runs, so act starts on a window that already names the
        ' setting and its files.
        Return FromMainWindow("FileUploadToolStripMenuItem",
            Sub(window)
                Find(Of TextBox)(window, "DataFileTextBox").Text = settingPath
                Find(Of TextBox)(window, "FileFolderTextBox").Text = Path.Combine(_folder, "out")
                act(window)
            End Sub)
    End Function

    ''' <summary>The BACnet upload clears the setting the controller holds, then sends the new one.</summary>
    <Test>
    Public Sub BACnetUpload_ReplacesTheSettingTheControllerHolds()
        ' An old setting is put in place before the upload, so that its absence afterwards shows
        ' the upload cleared what was held rather than only adding to it.
        PutFile(_folder, "device/groups/Setting/old.msf", "old")

        Dim messages As List(Of String) = Upload(SystemTypes.Picoss_I2S, Sub(window) Find(Of Button)(window, "UploadButton").PerformClick())

        ' Exactly one message is expected, with the text MessageManager gives for 1505, so the
        ' check does not depend on the wording.
        Assert.That(messages, [Is].EqualTo({New PSC.Framework.UI.Forms.Control.MessageManager().GetMessage(1505)}))
        Dim held As String = Path.Combine(_data, "groups", "Setting")
        Assert.That(IO.File.Exists(Path.Combine(held, "old.msf")), [Is].False)
        Assert.That(IO.File.Exists(Path.Combine(held, "plant.msf")))
        ' Def.dat under def shows that the definition files went to the controller together with
        ' the setting.
        Assert.That(IO.File.Exists(Path.Combine(held, "def", "Def.dat")))
    End Sub

    ''' <summary>Picoss FX overwrite with an outline; the file's address enables Ping, the file list shows each file's state.</summary>
    <Test>
    Public Sub Overwrite_ReachesTheController_AndTheListShowsTheStates()
        ' setting.txt starts with DefNo=1 and no outline; the overwrite is expected to raise the
        ' number and add the outline typed below.
        PutFile(_data, "groups/Setting/setting.txt", "DefNo=1" & vbLf & "File=old.msf")
        Dim shown As New List(Of String)

        Dim messages As List(Of String) = Upload(SystemTypes.Picoss_FX,
            Sub(window)
                Dim sheet As GrapeCity.Win.ElTabelleSheet.Sheet = Find(Of GrapeCity.Win.ElTabelleSheet.Sheet)(window, "FileListSheet")
                Dim overwrite As CheckBox = Find(Of CheckBox)(window, "FileSaveCheckBox")
                ' Values are recorded before anything changes: the address read from the setting
                ' file, whether Ping and the overwrite box are enabled, and the text of cells (3,
                ' 0) and (3, 1) of the file list.
                shown.AddRange({Find(Of Control)(window, "IpAddressNetworkBox").Text, Find(Of Button)(window, "PingButton").Enabled.ToString(), overwrite.Enabled.ToString(), sheet(3, 0).Text, sheet(3, 1).Text})
                overwrite.Checked = True
                Find(Of TextBox)(window, "FileOutlineTextBox").Text = "second"
                Find(Of Button)(window, "UploadButton").PerformClick()
            End Sub)

        Assert.That(shown, [Is].EqualTo({"127.0.0.1", "True", "True", "Found", "Found"}))
        Assert.That(messages, [Is].EqualTo({New PSC.Framework.UI.Forms.Control.MessageManager().GetMessage(1505)}))
        Dim held As String = Path.Combine(_data, "groups", "Setting")
        ' DefNo=2 shows that the overwrite advanced the number from 1; Outline=second carries the
        ' text typed into the outline box.
        Assert.That(IO.File.ReadAllText(Path.Combine(held, "setting.txt")), Does.Contain("DefNo=2").And.Contain("Outline=second"))
        Assert.That(IO.File.Exists(Path.Combine(held, "plant.msf")))
        ' The test expects no history folder to appear beside the setting when overwriting.
        Assert.That(Directory.Exists(Path.Combine(held, "history")), [Is].False)
    End Sub

    ''' <summary>A ROM older than the definition files refuses the GX server upload (1507); the controller keeps its setting.</summary>
    <Test>
    Public Sub OlderRom_RefusesTheUpload_AndTheControllerKeepsItsSetting()
        ' versions.txt gives the ROM and web versions the controller reports; ROM=0.9 is what
        ' makes the upload refused here.
        PutFile(_data, "versions.txt", "ROM=0.9" & vbLf & "WEB=1.0")
        PutFile(_data, "groups/Setting/old.msf", "old")

        Dim messages As List(Of String) = Upload(SystemTypes.Picoss_GX,
            Sub(window)
                ' A GX setting keeps no address: the user types it.
                TypeAddress(window)
                Find(Of Button)(window, "UploadButton").PerformClick()
            End Sub)

        ' The refusal must be the only message, compared by its literal text.
        Assert.That(messages, [Is].EqualTo({"The controller's ROM version does not take this setting."}))
        ' After a refused upload, old.msf must remain and plant.msf must not be present.
        Assert.That(IO.File.Exists(Path.Combine(_data, "groups", "Setting", "old.msf")), [Is].True)
        Assert.That(IO.File.Exists(Path.Combine(_data, "groups", "Setting", "plant.msf")), [Is].False)
    End Sub

    ''' <summary>File > Download: refused while the controller holds no setting, then the setting read back opens in the configuration window.</summary>
    <Test>
    Public Sub Download_OpensTheControllersSettingInTheConfigurationWindow()
        Dim settings As New Midarel.Entity.Settings(SystemTypes.Picoss_FX) With {.SystemModelNo = 1, .Frequency = 50, .Customer = "Europe"}
        Dim held As String = Path.Combine(_data, "groups", "Setting")
        Dim folder As String = Path.Combine(_folder, "down")
        ' The folder is created first, because the window is pointed at it and plant.msf is
        ' expected to land in it.
        Directory.CreateDirectory(folder)

        Dim messages As List(Of String) = FromMainWindow("FileDownloadToolStripMenuItem",
            Sub(window)
                Find(Of ComboBox)(window, "TargetSystemComboBox").SelectedValue = CInt(SystemTypes.Picoss_FX)
                Find(Of TextBox)(window, "DownloadFolderTextBox").Text = folder
                TypeAddress(window)
                Dim download As Button = Find(Of Button)(window, "DownloadButton")
                ' First click: held does not exist yet, so the download is refused, giving the
                ' single message asserted below.
                download.PerformClick()
                ' The controller holds a setting of Picoss FX (as an upload leaves it).
                Directory.CreateDirectory(held)
                ' plant.msf is written before BuildingName is set, so it does not carry "Annex";
                ' only the definition files written next do.
                Call New SettingManager().Write(Path.Combine(held, "plant.msf"), settings)
                settings.SystemSetting.BuildingName = "Annex"
                Call New FileManagerFactory().GetFileManager(New SystemModelDefaultManager().GetSystemModelDefault(SystemTypes.Picoss_FX, 1, True), settings, New EquipmentEntity()).OutputFiles(Path.Combine(held, "def"))
                ' setting.txt names plant.msf as the held file, with DefNo=1.
                IO.File.WriteAllText(Path.Combine(held, "setting.txt"), "DefNo=1" & vbLf & "File=plant.msf")
                ' Second click: with a setting now held, the download succeeds and opens the
                ' configuration window that is checked after act returns.
                download.PerformClick()
            End Sub)

        ' With no setting on the controller, the program's own message names the system and model.
        Assert.That(messages, [Is].EqualTo({New PSC.Framework.UI.Forms.Control.MessageManager().GetMessage(SFC.MessageID.CannotFoundFile, "Picoss FX - FX")}))
        ' Single requires exactly one configuration window to be open; Using disposes it so that
        ' it does not stay open for later tests.
        Using opened As SFC.SystemConfigurationWindow = Application.OpenForms.OfType(Of SFC.SystemConfigurationWindow)().Single()
            Assert.That(opened.FilePath, [Is].EqualTo(Path.Combine(folder, "plant.msf")))
            ' The definition files were read into the setting downloaded.
            Assert.That(opened.Settings.SystemSetting.BuildingName, [Is].EqualTo("Annex"))
        End Using
    End Sub

    ''' <summary>Tool > Pulse check: Start reads the meters into the sheet and the history file.</summary>
    <Test>
    Public Sub PulseCheck_Start_ReadsTheMetersIntoTheSheetAndTheFile()
        ' One tab-separated meter line; its second field, Main, is the row header the sheet is
        ' expected to show.
        PutFile(_data, "pulse.txt", "1" & vbTab & "Main" & vbTab & "1200")
        Dim output As String = Path.Combine(_folder, "pulse.xls")
        Dim shown As New List(Of String)
        ' Assigned inside act, from the messages shown while Start runs.
        Dim messages As List(Of String) = Nothing

        Call FromMainWindow("ToolPulseCheckStripMenuItem",
            Sub(window)
                Find(Of ComboBox)(window, "TargetSystemComboBox").SelectedValue = CInt(SystemTypes.Picoss_FX)
                TypeAddress(window)
                ' The window can hold more than one ToolStrip; the one with the Start button is
                ' chosen.
                Dim tools As ToolStrip = window.Controls.OfType(Of ToolStrip)().First(Function(x) x.Items.ContainsKey("StartToolStripButton"))
                ' Start asks where to write the history; ChoosingFile answers that file dialog
                ' with output and returns the texts of any messages.
                messages = ChoosingFile(output, Sub() tools.Items("StartToolStripButton").PerformClick())
                Dim sheet As GrapeCity.Win.ElTabelleSheet.Sheet = Find(Of GrapeCity.Win.ElTabelleSheet.Sheet)(window, "PulseDataSheet")
                ' One caption per sheet row, MaxRows in all; with one meter line the expected
                ' result is just Main.
                shown.AddRange(Enumerable.Range(0, sheet.MaxRows).Select(Function(row) sheet.RowHeaders(row, 0).Caption))
                ' Stop is pressed before act returns and the window is closed.
                tools.Items("StopToolStripButton").PerformClick()
            End Sub)

        Assert.That(messages, [Is].Empty)
        Assert.That(shown, [Is].EqualTo({"Main"}))
        Assert.That(IO.File.Exists(output), "the history is written at each reading")
    End Sub

    ''' <summary>Tool > Import > BACnet: the imported settings open in the configuration window, the main server and the gateway each in its own list.</summary>
    <Test>
    Public Sub MainWindowImport_ProgressDialog_OpensTheImportedSettings()
        ' The default of the BACnet main server type, update 0; the workbook it points to is the
        ' template that is filled in here and then imported.
        Dim modelDefault As SFC.Entity.SystemModelDefault = New SystemModelDefaultManager().GetDefaultWithUpdateNo(SystemTypes.BACnet, ServerTypes.BACnetMCS, 0, True)
        Dim book As NPOI.HSSF.UserModel.HSSFWorkbook
        Using stream As New FileStream(modelDefault.GetAddressFullPath(), FileMode.Open, FileAccess.Read)
            book = New NPOI.HSSF.UserModel.HSSFWorkbook(stream)
        End Using
        ' The building name cell of the System sheet (row 1, cell 1) gets a value the
        ' configuration window must show after the import.
        book.GetSheet("System").GetRow(1).GetCell(1).SetCellValue("Imported building")
        ' Each entry gives the sheet name, the server name and the address: one row for the main
        ' server sheet and one for the gateway sheet.
        For Each server As String() In {({"ServerSettings", "Main server", "192.0.2.10"}), ({"GatawayServerSettings", "Gateway one", "192.0.2.21"})}
            Dim sheet As NPOI.SS.UserModel.ISheet = book.GetSheet(server(0))
            Dim header As NPOI.SS.UserModel.IRow = sheet.GetRow(0)
            ' Row 1 is reused when the template has one; otherwise it is created.
            Dim row As NPOI.SS.UserModel.IRow = If(sheet.GetRow(1), sheet.CreateRow(1))
            ' Columns are found by their header text, so column order does not matter; LastCellNum
            ' is one past the last cell, hence the minus one.
            For column As Integer = 0 To header.LastCellNum - 1
                Dim name As String = header.GetCell(column).StringCellValue
                If name = "Name" Then row.CreateCell(column).SetCellValue(server(1))
                If name = "IPAddress" Then row.CreateCell(column).SetCellValue(server(2))
            Next
        Next
        Dim filled As String = Path.Combine(_folder, "filled.xls")
        Directory.CreateDirectory(_folder)
        Using stream As New FileStream(filled, FileMode.Create, FileAccess.Write)
            book.Write(stream, True)
        End Using

        Using window As SFC.MainWindow = NewMainWindow()
            ' The import's open dialog is answered with filled and the Open button; no message may
            ' appear.
            Assert.That(ChoosingFile(filled, Sub() Click(window, "ToolImportBACToolStripMenuItem"), "Open"), [Is].Empty)

            Dim configuration As SFC.SystemConfigurationWindow = Application.OpenForms.OfType(Of SFC.SystemConfigurationWindow)().Single()
            Assert.That(configuration.Settings.SystemSetting.BuildingName, [Is].EqualTo("Imported building"))
            Assert.That({configuration.Settings.ServerSettings(0).Name, configuration.Settings.ServerSettings(0).IPAddress}, [Is].EqualTo({"Main server", "192.0.2.10"}))
            Assert.That({configuration.Settings.GatawayServerSettings(0).Name, configuration.Settings.GatawayServerSettings(0).IPAddress}, [Is].EqualTo({"Gateway one", "192.0.2.21"}))
            ' The configuration window is not under a Using, so it is disposed here before the
            ' main window goes.
            configuration.Dispose()
        End Using
    End Sub

    ''' <summary>Tool > Address search > BNIF: the search shows the address the device answers.</summary>
    <Test>
    Public Sub AddressSearch_ShowsTheAddressTheDeviceAnswers()
        ' The responder listens on the port given by SearchPort in the app settings and answers
        ' the search; Close in Finally stops it even when the search fails.
        Dim responder As New ControllerDevice.SearchResponder(Integer.Parse(ConfigurationManager.AppSettings("SearchPort")))
        responder.Start()
        Dim found As String = Nothing
        Try
            Call FromMainWindow("ToolAddressSearchBnifStripMenuItem",
                Sub(dialog)
                    Find(Of Button)(dialog, "DeviceSearchButton").PerformClick()
                    ' The dialog is disabled while it searches; events are pumped until it is
                    ' enabled again or 10 seconds have passed, so a lost answer ends the wait
                    ' instead of hanging the test.
                    Dim timeout As DateTime = DateTime.Now.AddSeconds(10)
                    Do While Not dialog.Enabled AndAlso DateTime.Now < timeout
                        Application.DoEvents()
                    Loop
                    ' Only direct children are searched (False); after a timeout the text is still
                    ' read, and the assertion then fails.
                    found = dialog.Controls.Find("IpAddressNetworkBox", False)(0).Text
                End Sub)
        Finally
            responder.Close()
        End Try
        Assert.That(found, [Is].EqualTo("127.0.0.1"))
    End Sub

End Class

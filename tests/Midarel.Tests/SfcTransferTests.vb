Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Midarel
Imports Midarel.Entity
Imports Midarel.SFC.Controller
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager

''' <summary>MidarelSFC's talks with the controller stand-in on 127.0.0.1.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcTransferTests
    Inherits ControllerFixture

    Private Shared Function NewServer() As ServerEntity
        Return New ServerEntity() With {.Address = "127.0.0.1", .SystemType = CType(1, SystemTypes), .ServerType = CType(0, ServerTypes)}
    End Function

    ''' <summary>Runs begin and waits for the last state; returns the StatusChanged event types.</summary>
    Private Shared Function Run(ByVal begin As Action(Of OperationController), ByRef last As ProcessStateChangedEventArgs) As List(Of Integer)
        Dim events As New List(Of Integer)
        Dim finished As New ManualResetEvent(False)
        Dim final As ProcessStateChangedEventArgs = Nothing
        Dim operation As New OperationController()
        AddHandler operation.StatusChanged, Sub(sender, e) events.Add(e.EventType)
        AddHandler operation.ProcessStateChanged, Sub(sender, e)
                                                      If e.State = ProcessState.Completed OrElse e.State = ProcessState.Failed Then
                                                          final = e
                                                          finished.Set()
                                                      End If
                                                  End Sub
        begin(operation)
        Assert.That(finished.WaitOne(30000), "the operation did not end")
        last = final
        Return events
    End Function

    <Test>
    Public Sub SettingDownload_WithoutSetting_IsReceivedError()
        Dim last As ProcessStateChangedEventArgs = Nothing
        Dim events = Run(Sub(o) o.BeginSettingDownload(_folder, NewServer()), last)

        Assert.That(events, [Is].EqualTo({CInt(Midarel.Controller.CommandReceiveState.ReceivedError)}))
        Assert.That(last.State, [Is].EqualTo(ProcessState.Failed))
    End Sub

    ''' <summary>The program's parameter with the model table, as Startup makes it.</summary>
    Private Shared Function NewParameter() As Parameter
        Dim param As Parameter = New ParameterManager().Read()
        param.SystemModelNameEntity = New CorrespondenceModelManager().Read()
        Return param
    End Function

    ''' <summary>The BACnet upload clears the setting the controller holds, then sends the new one.</summary>
    <Test>
    Public Sub UploadWindow_BACnetUpload_ReplacesTheSettingTheControllerHolds()
        Dim settings As New Midarel.Entity.Settings(SystemTypes.Picoss_I2S) With {.SystemModelNo = 1}
        settings.ServerSettings(0).IPAddress = "127.0.0.1"
        Dim settingPath As String = Path.Combine(_folder, "plant.msf")
        Call New SettingManager().Write(settingPath, settings)
        PutFile(_folder, "out/Def.dat", "definition")
        PutFile(_folder, "out/Version.txt", "version")
        PutFile(_folder, "device/groups/Setting/old.msf", "old")
        Dim messages As List(Of String)

        Using window As New SFC.UploadWindow() With {.Parameter = NewParameter(), .SelectedSystem = SystemTypes.Picoss_I2S, .SelectedModelNo = 1, .SelectedFile = settingPath}
            window.Show()
            Find(Of TextBox)(window, "FileFolderTextBox").Text = Path.Combine(_folder, "out")
            messages = CloseMessages(Sub() Find(Of Button)(window, "UploadButton").PerformClick())
        End Using

        Assert.That(messages, [Is].EqualTo({New PSC.Framework.UI.Forms.Control.MessageManager().GetMessage(1505)}))
        Dim held As String = Path.Combine(_data, "groups", "Setting")
        Assert.That(IO.File.Exists(Path.Combine(held, "old.msf")), [Is].False)
        Assert.That(IO.File.Exists(Path.Combine(held, "plant.msf")))
        Assert.That(IO.File.ReadAllText(Path.Combine(held, "def", "Def.dat")), [Is].EqualTo("definition"))
    End Sub

    <Test>
    Public Sub SettingDownloadWindow_Download_ReadsTheSettingBack()
        ' The controller holds a setting of Picoss FX (as an upload leaves it).
        Dim settings As New Midarel.Entity.Settings(SystemTypes.Picoss_FX) With {.SystemModelNo = 1}
        Dim held As String = Path.Combine(_data, "groups", "Setting")
        Directory.CreateDirectory(held)
        Call New SettingManager().Write(Path.Combine(held, "plant.msf"), settings)
        Dim modelDefault As SFC.Entity.SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(SystemTypes.Picoss_FX, 1, True)
        settings.SystemSetting.BuildingName = "Annex"
        Call New FileManagerFactory().GetFileManager(modelDefault, settings, New EquipmentEntity()).OutputFiles(Path.Combine(held, "def"))
        IO.File.WriteAllText(Path.Combine(held, "setting.txt"), "DefNo=1" & vbLf & "File=plant.msf")
        Dim folder As String = Path.Combine(_folder, "down")
        Directory.CreateDirectory(folder)

        Using window As New SFC.SettingDownloadWindow() With {.Parameter = NewParameter()}
            window.Show()
            Find(Of ComboBox)(window, "TargetSystemComboBox").SelectedValue = CInt(SystemTypes.Picoss_FX)
            Find(Of TextBox)(window, "DownloadFolderTextBox").Text = folder
            ' The model's address (127.0.0.1) is shown; the user types its last field again.
            Dim lastField As TextBox = Find(Of Control)(window, "IpAddressNetworkBox").Controls.OfType(Of TextBox)().Last()
            lastField.Text = String.Empty
            lastField.Text = "1"
            Dim download As Button = Find(Of Button)(window, "DownloadButton")
            Assert.That(download.Enabled, [Is].True)
            Assert.That(CloseMessages(Sub() download.PerformClick()), [Is].Empty)

            Assert.That(window.DialogResult, [Is].EqualTo(DialogResult.OK))
            Assert.That(window.DownloadSettingFilePath, [Is].EqualTo(Path.Combine(folder, "plant.msf")))
            ' The definition files were read into the setting downloaded.
            Assert.That(window.DownloadSettings.SystemSetting.BuildingName, [Is].EqualTo("Annex"))
        End Using
    End Sub

    <Test>
    Public Sub PulseCheckWindow_Start_ReadsTheMetersIntoTheSheetAndTheFile()
        PutFile(_folder, "device/pulse.txt", "1" & vbTab & "Main" & vbTab & "1200")
        Dim output As String = Path.Combine(_folder, "pulse.xls")

        Using window As New SFC.PulseCheckWindow() With {.Parameter = NewParameter()}
            window.Show()
            Find(Of ComboBox)(window, "TargetSystemComboBox").SelectedValue = CInt(SystemTypes.Picoss_FX)
            Dim lastField As TextBox = Find(Of Control)(window, "IpAddressNetworkBox").Controls.OfType(Of TextBox)().Last()
            lastField.Text = String.Empty
            lastField.Text = "1"
            Dim tools As ToolStrip = window.Controls.OfType(Of ToolStrip)().First(Function(x) x.Items.ContainsKey("StartToolStripButton"))
            Dim start As ToolStripItem = tools.Items("StartToolStripButton")
            Assert.That(start.Enabled, [Is].True)

            Assert.That(ChoosingFile(output, Sub() start.PerformClick()), [Is].Empty)

            Dim sheet As GrapeCity.Win.ElTabelleSheet.Sheet = Find(Of GrapeCity.Win.ElTabelleSheet.Sheet)(window, "PulseDataSheet")
            Assert.That(sheet.MaxRows, [Is].EqualTo(1))
            Assert.That(sheet.RowHeaders(0, 0).Caption, [Is].EqualTo("Main"))
            Assert.That(IO.File.Exists(output), "the history is written at each reading")
            tools.Items("StopToolStripButton").PerformClick()
        End Using
    End Sub

    ''' <summary>Tool > Import > CM: the imported settings open in the configuration window.</summary>
    <Test>
    Public Sub MainWindowImport_ProgressDialog_OpensTheImportedSettings()
        Dim modelDefault As SFC.Entity.SystemModelDefault = New SystemModelDefaultManager().GetDefaultWithUpdateNo(SystemTypes.CM, ServerTypes.None, 0, True)
        Dim book As NPOI.HSSF.UserModel.HSSFWorkbook
        Using stream As New FileStream(modelDefault.GetAddressFullPath(), FileMode.Open, FileAccess.Read)
            book = New NPOI.HSSF.UserModel.HSSFWorkbook(stream)
        End Using
        book.GetSheet("System").GetRow(1).GetCell(1).SetCellValue("Imported building")
        Dim filled As String = Path.Combine(_folder, "filled.xls")
        Directory.CreateDirectory(_folder)
        Using stream As New FileStream(filled, FileMode.Create, FileAccess.Write)
            book.Write(stream, True)
        End Using

        Using window As SFC.MainWindow = NewMainWindow()
            Assert.That(ChoosingFile(filled, Sub() Click(window, "ToolImportCMToolStripMenuItem"), "Open"), [Is].Empty)

            Dim configuration As SFC.SystemConfigurationWindow = Application.OpenForms.OfType(Of SFC.SystemConfigurationWindow)().Single()
            Assert.That(configuration.Settings.SystemSetting.BuildingName, [Is].EqualTo("Imported building"))
            configuration.Dispose()
        End Using
    End Sub

    <Test>
    Public Sub AddressSearchDialog_ShowsTheAddressTheDeviceAnswers()
        Dim responder As New ControllerDevice.SearchResponder(Integer.Parse(ConfigurationManager.AppSettings("SearchPort")))
        responder.Start()
        Try
            Using dialog As New SFC.AddressSearchDialog()
                dialog.Show()
                Dim button As Button = dialog.Controls.OfType(Of Button)().First(Function(x) x.Name = "DeviceSearchButton")
                button.PerformClick()
                Dim timeout As DateTime = DateTime.Now.AddSeconds(10)
                Do While Not dialog.Enabled AndAlso DateTime.Now < timeout
                    Application.DoEvents()
                Loop
                Assert.That(dialog.Controls.Find("IpAddressNetworkBox", False)(0).Text, [Is].EqualTo("127.0.0.1"))
            End Using
        Finally
            responder.Close()
        End Try
    End Sub

    ''' <summary>The upload window as MainWindow opens it, with a Picoss FX setting remembering the address.</summary>
    Private Function ChosenUploadWindow() As SFC.UploadWindow
        Dim settings As New Midarel.Entity.Settings(SystemTypes.Picoss_FX) With {.SystemModelNo = 1}
        settings.ControllerSetting.IPAddress = "127.0.0.1"
        Dim settingPath As String = Path.Combine(_folder, "plant.msf")
        Call New SettingManager().Write(settingPath, settings)
        Dim modelDefault As SFC.Entity.SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(SystemTypes.Picoss_FX, 1, True)
        Call New FileManagerFactory().GetFileManager(modelDefault, settings, New Midarel.Entity.EquipmentEntity()).OutputFiles(Path.Combine(_folder, "out"))
        Dim window As New SFC.UploadWindow() With {.Parameter = NewParameter()}
        window.Show()
        Find(Of TextBox)(window, "DataFileTextBox").Text = settingPath
        Find(Of TextBox)(window, "FileFolderTextBox").Text = Path.Combine(_folder, "out")
        Return window
    End Function

    <Test>
    Public Sub ChosenFile_ItsAddressEnablesPingAndUpload()
        Using window As SFC.UploadWindow = ChosenUploadWindow()
            Assert.That(Find(Of Control)(window, "IpAddressNetworkBox").Text, [Is].EqualTo("127.0.0.1"))
            Assert.That(Find(Of Button)(window, "PingButton").Enabled, [Is].True)
            Assert.That(Find(Of Button)(window, "UploadButton").Enabled, [Is].True)
        End Using
    End Sub

    ''' <summary>Picoss FX overwrite with an outline; the file list shows each file's state.</summary>
    <Test>
    Public Sub Overwrite_ReachesTheController_AndTheListShowsTheStates()
        Directory.CreateDirectory(Path.Combine(_data, "groups", "Setting"))
        IO.File.WriteAllText(Path.Combine(_data, "groups", "Setting", "setting.txt"), "DefNo=1" & vbLf & "File=old.msf")
        Dim messages As List(Of String)

        Using window As SFC.UploadWindow = ChosenUploadWindow()
            Dim sheet As GrapeCity.Win.ElTabelleSheet.Sheet = Find(Of GrapeCity.Win.ElTabelleSheet.Sheet)(window, "FileListSheet")
            Assert.That({sheet(3, 0).Text, sheet(3, 1).Text}, [Is].EqualTo({"Found", "Found"}))
            Dim overwrite As CheckBox = Find(Of CheckBox)(window, "FileSaveCheckBox")
            Assert.That(overwrite.Enabled, [Is].True)
            overwrite.Checked = True
            Find(Of TextBox)(window, "FileOutlineTextBox").Text = "second"
            messages = CloseMessages(Sub() Find(Of Button)(window, "UploadButton").PerformClick())
        End Using

        Assert.That(messages, [Is].EqualTo({New PSC.Framework.UI.Forms.Control.MessageManager().GetMessage(1505)}))
        Dim held As String = Path.Combine(_data, "groups", "Setting")
        Assert.That(IO.File.ReadAllText(Path.Combine(held, "setting.txt")), Does.Contain("DefNo=2").And.Contain("Outline=second"))
        Assert.That(IO.File.Exists(Path.Combine(held, "plant.msf")))
        Assert.That(Directory.Exists(Path.Combine(held, "history")), [Is].False)
    End Sub

    ''' <summary>A ROM older than the definition files refuses the upload: message 1507.</summary>
    <Test>
    Public Sub OlderRom_EndsWith1507()
        Directory.CreateDirectory(_data)
        IO.File.WriteAllText(Path.Combine(_data, "versions.txt"), "ROM=0.9" & vbLf & "WEB=1.0")
        Dim messages As List(Of String)

        Using window As SFC.UploadWindow = ChosenUploadWindow()
            messages = CloseMessages(Sub() Find(Of Button)(window, "UploadButton").PerformClick())
        End Using

        Assert.That(messages, [Is].EqualTo({New PSC.Framework.UI.Forms.Control.MessageManager().GetMessage(1507)}))
        Assert.That(IO.File.Exists(Path.Combine(_data, "groups", "Setting", "plant.msf")), [Is].False)
    End Sub

End Class

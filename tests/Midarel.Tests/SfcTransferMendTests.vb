Imports System.IO
Imports System.Threading
Imports Midarel
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager

''' <summary>
''' MidarelSFC's upload window as the main window opens it (the parameter only), against the
''' controller stand-in: the address the chosen file remembers, the overwrite choice and the file
''' states, the controller's ROM check.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcTransferMendTests
    Inherits ControllerFixture

    Private _settingPath As String

    <SetUp>
    Public Sub SetUp()
        ' A Picoss FX setting that remembers the controller's address, and its definition files.
        Dim settings As New Midarel.Entity.Settings(SystemTypes.Picoss_FX) With {.SystemModelNo = 1}
        settings.ControllerSetting.IPAddress = "127.0.0.1"
        _settingPath = Path.Combine(_folder, "plant.msf")
        Call New SettingManager().Write(_settingPath, settings)
        Dim modelDefault As SFC.Entity.SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(SystemTypes.Picoss_FX, 1, True)
        Call New FileManagerFactory().GetFileManager(modelDefault, settings, New Midarel.Entity.EquipmentEntity()).OutputFiles(Path.Combine(_folder, "out"))
    End Sub

    ''' <summary>The upload window as MainWindow opens it, with the parameter Startup makes.</summary>
    Private Shared Function NewWindow() As SFC.UploadWindow
        Dim param As Parameter = New ParameterManager().Read()
        param.SystemModelNameEntity = New CorrespondenceModelManager().Read()
        Dim window As New SFC.UploadWindow() With {.Parameter = param}
        window.Show()
        Return window
    End Function

    ''' <summary>Chooses the settings file (as its browse button does) and the folder.</summary>
    Private Sub Choose(ByVal window As SFC.UploadWindow)
        Find(Of TextBox)(window, "DataFileTextBox").Text = _settingPath
        Find(Of TextBox)(window, "FileFolderTextBox").Text = Path.Combine(_folder, "out")
    End Sub

    <Test>
    Public Sub ChosenFile_ItsAddressEnablesPingAndUpload()
        Using window As SFC.UploadWindow = NewWindow()
            Choose(window)
            Assert.That(Find(Of Control)(window, "IpAddressNetworkBox").Text, [Is].EqualTo("127.0.0.1"))
            Assert.That(Find(Of Button)(window, "PingButton").Enabled, [Is].True)
            Assert.That(Find(Of Button)(window, "UploadButton").Enabled, [Is].True)
        End Using
    End Sub

    ''' <summary>
    ''' Picoss FX lets the user choose Overwrite with an outline: the controller keeps no history of
    ''' the setting it held. The file list shows each file's state.
    ''' </summary>
    <Test>
    Public Sub Overwrite_ReachesTheController_AndTheListShowsTheStates()
        Directory.CreateDirectory(Path.Combine(_data, "groups", "Setting"))
        IO.File.WriteAllText(Path.Combine(_data, "groups", "Setting", "setting.txt"), "DefNo=1" & vbLf & "File=old.msf")
        Dim messages As List(Of String)

        Using window As SFC.UploadWindow = NewWindow()
            Choose(window)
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

    ''' <summary>
    ''' A controller whose ROM is older than the program that wrote the definition files refuses
    ''' the upload (confirm_rom_version): message 1507, the setting is not applied.
    ''' </summary>
    <Test>
    Public Sub OlderRom_EndsWith1507()
        Directory.CreateDirectory(_data)
        IO.File.WriteAllText(Path.Combine(_data, "versions.txt"), "ROM=0.9" & vbLf & "WEB=1.0")
        Dim messages As List(Of String)

        Using window As SFC.UploadWindow = NewWindow()
            Choose(window)
            messages = CloseMessages(Sub() Find(Of Button)(window, "UploadButton").PerformClick())
        End Using

        Assert.That(messages, [Is].EqualTo({New PSC.Framework.UI.Forms.Control.MessageManager().GetMessage(1507)}))
        Assert.That(IO.File.Exists(Path.Combine(_data, "groups", "Setting", "plant.msf")), [Is].False)
    End Sub

End Class

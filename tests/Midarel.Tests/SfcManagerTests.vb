Imports System.IO
Imports System.Threading
Imports Midarel.Entity
Imports Midarel.SFC.Manager
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports PSC.Framework.Util

''' <summary>
''' MidarelSFC's managers: the settings file, definition files,
''' model tables and the files written for the pulse check and the BNIF USB memory.
''' </summary>
<TestFixture>
Public Class SfcManagerTests

    Private _folder As String

    <SetUp>
    Public Sub SetUp()
        _folder = Path.Combine(Path.GetTempPath(), "sfc-manager-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_folder)
    End Sub

    <TearDown>
    Public Sub TearDown()
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>A CM settings with a building name, a gateway address, an outdoor unit and an indoor unit in a zone.</summary>
    Private Shared Function MakeSettings() As Settings
        Dim settings As New Settings(SystemTypes.CM)
        settings.SystemModelNo = 1
        settings.SystemSetting.BuildingName = "Main building"
        settings.GatawayServerSettings(0).IPAddress = "192.168.1.20"
        settings.OutdoorSettings.Add(New OutdoorSetting With {.No = 1, .LineAddress = 3, .UnitName = "OU-1"})
        Dim zone As New ZoneComposite With {.Name = "1F"}
        zone.Children.Add(New IndoorSetting With {.No = 1, .LineAddress = 3, .UnitName = "Room 101"})
        settings.ZoneSetting.Children.Add(zone)
        Return settings
    End Function

    Private Shared Function FirstIndoor(ByVal settings As Settings) As IndoorSetting
        Return settings.ZoneSetting.GetIndoorList()(0)
    End Function

    <Test>
    Public Sub SettingFile_WriteThenRead_KeepsTheSettings_AndAnotherFileReadsAsNothing()
        Dim path As String = IO.Path.Combine(_folder, "a.msf")
        Dim manager As New SettingManager()
        manager.Write(path, MakeSettings())

        Dim read As Settings = manager.Read(path)
        Assert.That(read.SystemType, [Is].EqualTo(SystemTypes.CM))
        Assert.That(read.SystemSetting.BuildingName, [Is].EqualTo("Main building"))
        Assert.That(read.OutdoorSettings(0).UnitName, [Is].EqualTo("OU-1"))
        Assert.That(FirstIndoor(read).UnitName, [Is].EqualTo("Room 101"))

        Dim other As String = IO.Path.Combine(_folder, "b.msf")
        IO.File.WriteAllText(other, "<Parameter />")
        Assert.That(manager.Read(other), [Is].Null)
    End Sub

    <Test>
    Public Sub DefinitionFiles_OutputThenReadBack_RestoreTheValues_AndGiveTheInterfaceAddress()
        Dim settings As Settings = MakeSettings()
        Dim modelDefault As SFC.Entity.SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(SystemTypes.CM, 1, True)
        Dim output As AbstractFileManager = New FileManagerFactory().GetFileManager(modelDefault, settings, New EquipmentEntity())
        output.OutputVersion = New SFC.Entity.OutputVersionEntity With {.FilePath = "a.msf", .SystemName = "CM"}
        output.OutputFiles(_folder)
        StringAssert.Contains("SystemName=CM", IO.File.ReadAllText(Path.Combine(_folder, AbstractFileManager.VersionFileName)))

        Dim downloaded As New Settings(SystemTypes.CM)
        Call New ReadDefFileManager(downloaded).ReadDefFileSetting(_folder)
        Assert.That(downloaded.SystemSetting.BuildingName, [Is].EqualTo("Main building"))
        Assert.That(downloaded.OutdoorSettings(0).LineAddress, [Is].EqualTo(3))
        Assert.That(FirstIndoor(downloaded).UnitName, [Is].EqualTo("Room 101"))

        Dim definition As New DefSettingManager()
        definition.Load(modelDefault.GetTemplateFullPath())
        Assert.That(definition.GetAddressFromInterface(_folder), [Is].EqualTo("192.168.1.20"))
    End Sub

    <Test>
    Public Sub ModelTables_FindTheModelByServerTypeAndNumber()
        Dim manager As New SystemModelDefaultManager()
        Assert.That(manager.GetDefaultWithUpdateNo(SystemTypes.TSC1, ServerTypes.TypeCT, 0, True).No, [Is].EqualTo(2))
        Dim bacnet As SFC.Entity.SystemModelDefault = manager.GetSystemModelDefault(SystemTypes.BACnet, 1, True)
        Assert.That(bacnet.ServerType, [Is].EqualTo(ServerTypes.BACnetMCS))
        Assert.That(bacnet.Options.GetKeyValueEntity("DefaultModelNo").Value, [Is].EqualTo("1"))
        Assert.That(bacnet.ConnectableIndoorModel, [Is].EqualTo({ModelTypes.CAC, ModelTypes.Mr}))
        Assert.That(bacnet.DefaultAddress, [Is].EqualTo({"127.0.0.1", "127.0.0.1"}))
        Assert.That(manager.GetSystemModelDefault(SystemTypes.BACnet, 99, False), [Is].Null)
        Assert.That(SFC.Utility.SettingUtility.GetSystemModelNo(SystemTypes.BACnet, SFC.Utility.SettingUtility.GetBACnetServerType(2), True), [Is].EqualTo(2))
        Assert.That(New Midarel.Manager.BmsManager().GetBmsEntity(SystemTypes.TSC1, ServerTypes.TypeCT).FileExtension, [Is].EqualTo("msf"))
    End Sub

    <Test>
    Public Sub Equipment_ComesFromTheAdditionalModelListWhenItMatches()
        Assert.That(New EquipmentManager().GetModel(60, "Korea").GetIndoorCapacity(1, 2).Name, [Is].EqualTo("IU-C091-6"))
        Assert.Throws(Of ApplicationException)(Sub() Call New EquipmentManager().GetModel(60, "Europe"))

        Dim chosen As String = Path.Combine(_folder, "models.xml")
        Dim updater As New UpdateSettingFileManager()
        IO.File.WriteAllText(chosen, "<ModelList Program=""OtherProgram"" Frequency=""60"" Customer=""Europe"" />")
        Assert.That(updater.CheckTargetModelListFile(chosen), [Is].False)
        IO.File.WriteAllText(chosen, "<ModelList Program=""MidarelSFC"" Frequency=""60"" Customer=""Europe""><EquipmentEntity><Indoor><IndoorModel><No>1</No><Name>Added</Name></IndoorModel></Indoor></EquipmentEntity></ModelList>")
        Assert.That(updater.CheckTargetModelListFile(chosen), [Is].True)
        Try
            updater.UpdateModelListFile(chosen)
            Dim manager As New EquipmentManager()
            Assert.That(manager.HasAdditionalModel AndAlso manager.AdditionalFrequency = 60 AndAlso manager.AdditionalCustomer = "Europe", [Is].True)
            Assert.That(manager.GetModel(60, "Europe").GetIndoorModel(1).Name, [Is].EqualTo("Added"))
        Finally
            IO.File.Delete(UpdateSettingFileManager.GetModelListPath())
        End Try
    End Sub

    <Test>
    Public Sub Addresses_FollowTheNetworkRules()
        Assert.That(SFC.Utility.StringUtility.CheckValidSubnetMask("255.255.255.0"), [Is].True)
        Assert.That(SFC.Utility.StringUtility.CheckValidSubnetMask("255.0.255.0"), [Is].False)
        Assert.That(SFC.Utility.StringUtility.CheckValidDefaultGateway("192.168.1.20", "255.255.255.0", "192.168.1.1"), [Is].True)
        Assert.That(SFC.Utility.StringUtility.CheckValidDefaultGateway("192.168.1.20", "255.255.255.0", "192.168.2.1"), [Is].False)
        Assert.That(SFC.Utility.StringUtility.CheckValidDefaultGateway("192.168.1.20", "255.255.255.0", "192.168.1.255"), [Is].False)
        Assert.That(SFC.Utility.StringUtility.CheckPrivateSegmentAddress("172.20.0.1"), [Is].True)
        Assert.That(SFC.Utility.StringUtility.CheckValidIpAddress("10.0.0.256"), [Is].False)
        Assert.That(SFC.Utility.StringUtility.DecrementString("A010"), [Is].EqualTo("A009"))
    End Sub

    <Test>
    Public Sub PulseCheckFile_KeepsTheHistory_AndTheLastValueOfEachMeter()
        Dim path As String = IO.Path.Combine(_folder, "pulse.xls")
        Dim template As String = New SystemModelDefaultManager().GetSystemModelDefault(SystemTypes.CM, 1, True).GetTemplateFullPath()
        Dim list As New List(Of SFC.Entity.PulseCheckEntity)
        list.Add(New SFC.Entity.PulseCheckEntity With {.MeterNo = 1, .MeterName = "M1", .Count = 10})
        list.Add(New SFC.Entity.PulseCheckEntity With {.MeterNo = 2, .MeterName = "M2", .Count = 5})
        Dim manager As New PulseCheckFileManager(path, False, DateTime.Now)
        manager.Load(template)
        manager.WritePulseHistory(list)
        manager.Close()
        list.Add(New SFC.Entity.PulseCheckEntity With {.MeterNo = 1, .MeterName = "M1", .Count = 14})
        manager = New PulseCheckFileManager(path, True, DateTime.Now)
        manager.Load(template)
        manager.WritePulseResult(list)
        manager.Close()

        Using stream As New FileStream(path, FileMode.Open, FileAccess.Read)
            Dim book As New HSSFWorkbook(stream)
            Assert.That(book.GetSheet(PulseCheckFileManager.HistorySheetName).LastRowNum, [Is].EqualTo(3))
            Dim result As ISheet = book.GetSheet(PulseCheckFileManager.ResultSheetName)
            Assert.That(result.LastRowNum, [Is].EqualTo(3))
            Assert.That(result.GetRow(2).GetCell(3).NumericCellValue, [Is].EqualTo(14))
        End Using
    End Sub

    <Test>
    Public Sub BnifUsb_UploadFilesReplaceTheDownloadRequest()
        Dim settings As Settings = MakeSettings()
        Dim manager As New BnifUsbDataManager(settings, New EquipmentEntity())
        manager.OutputDownloadFiles(_folder)
        Dim root As String = Path.Combine(_folder, BnifUsbDataManager.RootFolderName)
        Assert.That(IO.File.Exists(Path.Combine(root, BnifUsbDataManager.DownloadFileName)), [Is].True)

        manager.OutputUploadFiles(_folder, UsbOutputTypes.All)
        Dim upload As String = Path.Combine(root, BnifUsbDataManager.UploadFolderName)
        Assert.That(IO.File.Exists(Path.Combine(root, BnifUsbDataManager.DownloadFileName)), [Is].False)
        Assert.That(IO.File.Exists(Path.Combine(upload, AppUtils.GetAppSetting("DefNo"))), [Is].True)
        Assert.That(New SettingManager().Read(Path.Combine(upload, BnifUsbDataManager.SettingFileName)).SystemSetting.BuildingName, [Is].EqualTo("Main building"))
    End Sub

    <Test>
    Public Sub ParameterAndModelList_KeepTheProjectAndListTheEquipment()
        Dim manager As New ParameterManager()
        Dim saved As SFC.Entity.Parameter = manager.Read()
        Try
            Dim param As New SFC.Entity.Parameter()
            param.ProjectEntity.Frequency = 60
            param.ProjectEntity.Customer = "Korea"
            param.ProjectEntity.HistoryCollection.AddFileHistory(Path.Combine(_folder, "a.msf"), MakeSettings())
            manager.Write(param)
            Dim read As SFC.Entity.Parameter = manager.Read()
            Assert.That(read.ProjectEntity.Customer, [Is].EqualTo("Korea"))
            Assert.That(read.ProjectEntity.HistoryCollection.GetFileHistory(Path.Combine(_folder, "a.msf")), [Is].Not.Null)

            read.EquipmentEntity = New EquipmentManager().GetModel(60, "Korea")
            Dim list As String = Path.Combine(_folder, "models.xls")
            Using modelList As New ModelListManager(Nothing, read)
                modelList.MakeModelList(list)
            End Using
            Using stream As New FileStream(list, FileMode.Open, FileAccess.Read)
                Dim book As New HSSFWorkbook(stream)
                Assert.That(book.GetSheet("Indoor").LastRowNum, [Is].EqualTo(4))
                Assert.That(book.GetSheet("Outdoor").GetRow(2).GetCell(4).StringCellValue, [Is].EqualTo("OU-080-6,OU-080-6"))
            End Using
        Finally
            manager.Write(saved)
        End Try
    End Sub

    <Test>
    Public Sub ZoneNames_FollowTheGroupNames_AndLongNamesFailTheCheck()
        Dim settings As Settings = MakeSettings()
        settings.SystemSetting.Group128Name01 = "East"
        Dim manager As New DefineManager()
        manager.SetZoneName(settings, True)
        Assert.That(settings.ZoneSetting.GetZoneList().Find(Function(zone) zone.Name.StartsWith("East")), [Is].Not.Null)
        Assert.That(manager.CheckZoneName(settings), [Is].True)
        settings.ZoneSetting.Children.Add(New ZoneComposite With {.Name = New String("x"c, DefineManager.MaxZoneNameBytes + 1)})
        Assert.That(manager.CheckZoneName(settings), [Is].False)
    End Sub

    <Test>
    Public Sub ControlMode_FollowsTheTemperatureUnit_AndFamiliesCountOnce()
        Dim settings As Settings = MakeSettings()
        Dim indoor As IndoorSetting = FirstIndoor(settings)
        indoor.ControlLink.Mode = SFC.Utility.SettingUtility.InitializeControlModeEntity(indoor, TemperatureUnits.Celsius, ServerTypes.None)
        settings.SystemSetting.TemperatureUnit = TemperatureUnits.Fahrenheit
        SFC.Utility.SettingUtility.ChangeControlMode(settings, indoor)
        Assert.That(indoor.ControlLink.Mode.SetTemperature, [Is].EqualTo(71.6))

        Dim child As New IndoorSetting With {.No = 2, .IsParent = False}
        settings.ZoneSetting.Children.Add(child)
        Assert.That(SFC.Utility.SettingUtility.GetIndoorCount(settings, settings.ZoneSetting.GetIndoorList()), [Is].EqualTo(1))
        SFC.Utility.SettingUtility.NumberingObjectSerialNo(settings, Nothing)
        Assert.That(child.LocalSerialNo, [Is].EqualTo(3))
    End Sub

End Class

''' <summary>The input checks of the pulse tab, on the sheet as SystemConfigurationWindow's designer lays it out.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcCheckerTests

    <Test>
    Public Sub PulseCheck_RefusesAConstantOutOfRange_AndTheSameNameInAnyCase()
        Using sheet As New SFC.UI.Forms.Control.SettingSheet() With {.Name = "shtInterfaceSettingPulse"}
            Dim resources As New Resources.ResourceManager("Midarel.SFC.SystemConfigurationWindow", GetType(SFC.UI.Forms.Control.SettingSheet).Assembly)
            sheet.Data = CType(resources.GetObject("shtInterfaceSettingPulse.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
            sheet.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager()
            sheet.MaxRows = 8
            For row As Integer = 0 To 1
                sheet.SetValue(0, row, CInt(IOFunctions.Pulse))
                sheet.SetValue(1, row, 1.5)
                sheet.SetValue(3, row, row + 1)
            Next
            sheet.SetValue(2, 0, "Meter")
            sheet.SetValue(2, 1, "METER")
            Dim checker As New SFC.Checker.PulseChecker(sheet, New Settings())

            Dim duplicate As SFC.Sheets.InadequateInputException = Assert.Throws(Of SFC.Sheets.InadequateInputException)(Sub() checker.InputCheck())
            Assert.That({duplicate.MessageID, duplicate.Column, duplicate.Row}, [Is].EqualTo({905, 2, 1}))

            sheet.SetValue(2, 1, "Meter 2")
            sheet.SetValue(1, 1, 120)
            Dim range As SFC.Sheets.InadequateInputException = Assert.Throws(Of SFC.Sheets.InadequateInputException)(Sub() checker.InputCheck())
            Assert.That(range.Column, [Is].EqualTo(1))
            StringAssert.Contains("0.1 to 99.9", range.Message)

            sheet.SetValue(1, 1, 99.9)
            checker.InputCheck()
        End Using
    End Sub

End Class

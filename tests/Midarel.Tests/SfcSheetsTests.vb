Imports System.Collections
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Reflection
Imports System.Resources
Imports System.Threading
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.Entity
Imports Midarel.SFC
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.UI.Forms.Control

''' <summary>
''' The SFC sheet classes on the system configuration window's sheet layouts: values between the
''' settings and the sheets, row operations, numbering and the checks the window relies on.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcSheetsTests

    ''' <summary>A sheet named as in the window, with its layout from the window's resources.</summary>
    Private Shared Function NewSheet(ByVal name As String) As SettingSheet
        Dim manager As New ResourceManager("Midarel.SFC.SystemConfigurationWindow", GetType(SettingSheet).Assembly)
        Dim sheet As New SettingSheet()
        sheet.Name = name
        sheet.Data = CType(manager.GetObject(name & ".Data", CultureInfo.InvariantCulture), SheetData)
        Return sheet
    End Function

    Private Shared Sub SelectRows(ByVal sheet As SettingSheet, ByVal top As Integer, ByVal bottom As Integer)
        sheet.ActivePosition = New Position(0, top)
        sheet.UIReSelection(New Range(0, top, sheet.MaxColumns - 1, bottom) With {.IsRows = True})
    End Sub

    <Test>
    Public Sub Indoor_NumberingModelID_CountsAllZonesAndChildrenFollowTheirParent()
        Dim settings As New Settings()
        Dim floor1 As New ZoneComposite("1F")
        Dim floor2 As New ZoneComposite("2F")
        settings.ZoneSetting.Add(floor1)
        settings.ZoneSetting.Add(floor2)
        Dim parent As New IndoorSetting() With {.ModelID = 7}
        Dim child As New IndoorSetting() With {.ModelID = 9, .ParentID = 7, .IsParent = False}
        floor1.Add(New IndoorSetting() With {.ModelID = 3})
        floor2.Add(parent)
        floor2.Add(child)

        Dim sheet As SettingSheet = NewSheet("shtIndoor")
        Dim indoor As New IndoorSheets(sheet, settings, floor2)
        indoor.SetValue()
        indoor.NumberingModelID()

        Assert.AreEqual({1, 2, 3}, settings.ZoneSetting.GetIndoorList().Select(Function(i) i.ModelID).ToArray())
        Assert.AreEqual(2, child.ParentID)
        Assert.AreEqual(2, sheet.MaxRows)
        Assert.AreEqual(3, CInt(sheet.GetValue(New Position(5, 1))))
        Assert.IsFalse(sheet(0, 1).Enabled, "a child's server follows its parent")
    End Sub

    <Test>
    Public Sub ZoneName_Renumbering_ReturnsTheMapAndTenantsFollowMonthlyTenants()
        Dim settings As New Settings()
        settings.ZoneNameSetting.MonthlyReportTenants.Add(New ZoneNameEntity() With {.No = 5, .Name = "A"})
        settings.ZoneNameSetting.MonthlyReportTenants.Add(New ZoneNameEntity() With {.No = 9, .Name = "B"})
        settings.ZoneNameSetting.TenantNames.Add(New ZoneNameEntity() With {.No = 1, .Name = "T", .MonthlyReportTenantNo = 9})

        Dim sheet As SettingSheet = NewSheet("shtZoneNameSetting")
        Dim names As New ZoneNameSheets(sheet, settings, ZoneNameItems.MonthlyReportTenant)
        names.SetValue()
        Dim map As Dictionary(Of Integer, Integer) = names.AgainAllNumberingNo()

        Assert.AreEqual(1, map(5))
        Assert.AreEqual(2, map(9))
        Assert.AreEqual(2, settings.ZoneNameSetting.TenantNames(0).MonthlyReportTenantNo)
        Assert.AreEqual("2", sheet.GetText(0, 1))
    End Sub

    <Test>
    Public Sub Server_Check_PointsAtTheCellOfAnInvalidMask()
        Dim settings As New Settings()
        Dim sheet As SettingSheet = NewSheet("shtServerSetting")
        Dim servers As New ServerSheets(sheet, settings)
        servers.SetValue()
        For row As Integer = 0 To sheet.MaxRows - 1
            Dim server As ServerSetting = TryCast(sheet.Rows(row).Tag, ServerSetting)
            If server IsNot Nothing Then server.IPAddress = "192.168.1." & (row + 10).ToString()
        Next
        settings.ServerSettings(1).SubnetMask = "255.0.255.0"

        Dim ex As InadequateInputException = Assert.Throws(Of InadequateInputException)(Sub() servers.Check())
        Assert.AreSame(sheet, ex.Sheets)
        Assert.AreEqual(2, ex.Column)
        Assert.AreSame(settings.ServerSettings(1), sheet.Rows(ex.Row).Tag)
        Assert.AreEqual(3611, ex.MessageID)
    End Sub

    <Test>
    Public Sub System_SetValueShowsSettingsAndCheckRefusesABlankBuildingName()
        Dim settings As New Settings()
        settings.SystemSetting.IndoorUnitCount = 42
        settings.SystemSetting.Contacts(2) = "contact 3"
        Dim sheet As SettingSheet = NewSheet("shtSystem")
        Dim system As New SystemSheets(sheet, settings)
        system.SetValue()

        Assert.AreEqual(42, CInt(sheet.GetValue(New Position(0, SystemSettingRows.IndoorUnit))))
        Assert.AreEqual("contact 3", sheet.GetText(0, SystemSettingRows.Contact01 + 2))
        settings.SystemSetting.BuildingName = " "
        Dim ex As InadequateInputException = Assert.Throws(Of InadequateInputException)(Sub() system.Check())
        Assert.AreEqual(CInt(SystemSettingRows.BuildingName), ex.Row)
        Assert.AreEqual(238, ex.MessageID)
    End Sub

    <Test>
    Public Sub ControlIndoor_SetupAndRelease_WriteTheChannelNumberAndLevel()
        Dim settings As New Settings()
        Dim channel As Channel = settings.ServerSettings(0).DigitalIOInterface(1).Channels(2)
        channel.IOFunction = IOFunctions.Demand
        Dim unit As New IndoorSetting() With {.UnitName = "R1"}
        settings.ZoneSetting.Add(unit)

        Dim sheet As SettingSheet = NewSheet("ControlDemandSheet")
        sheet.Name = "ControlDemandSheet"
        Dim control As New ControlIndoorSheets(sheet, settings)
        control.SetControlColumns()
        control.SetAllCellEditer()
        control.SetValue()
        Assert.AreEqual(2, sheet.MaxColumns)
        sheet.ActivePosition = New Position(1, 0)
        control.ChangeControlSetting(3)

        Assert.AreEqual(settings.GetInterfaceUniqueNo(0, 1, 2, IFFunctions.Dio), unit.DemandChannel)
        Assert.AreEqual(3, unit.DemandLevel)
        Assert.AreEqual(3, CInt(sheet.GetValue(New Position(1, 0))))
        control.ChangeControlSetting(0)
        Assert.AreEqual(0, unit.DemandChannel)
    End Sub

    <Test>
    Public Sub ControlLink_TypedAddressLosesLeadingZerosAndMayNotRepeat()
        Dim settings As New Settings()
        settings.LinkControllers.Add(New LinkControllerEntity() With {.IPAddress = "10.0.0.1"})
        settings.LinkControllers.Add(New LinkControllerEntity())
        Dim sheet As SettingSheet = NewSheet("ControlLinkSheet")
        Dim links As New ControlLinkSheets(sheet, settings)
        links.SetValue()

        Dim typed As New ValueChangingEventArgs(New Position(0, 1), Nothing, "010.000.000.002")
        links.CheckChangingValue(typed)
        links.SetChangedIpAddress(typed, "IPAddress", False)
        Assert.AreEqual("10.0.0.2", typed.Value)
        Assert.Throws(Of ApplicationException)(Sub() links.SetChangedIpAddress(New ValueChangingEventArgs(New Position(0, 1), Nothing, "10.0.0.01"), "IPAddress", False))
        Assert.Throws(Of ApplicationException)(Sub() links.CheckChangingValue(New ValueChangingEventArgs(New Position(0, 1), Nothing, "10.0.0.256")))
    End Sub

    <Test>
    Public Sub DigitalIOEquipment_NumberingGivesMissingAndRepeatedNumbersFreeOnes()
        Dim settings As New Settings()
        For Each number As Integer In {2, 0, 2}
            settings.DigitalIOEquipmentSettings.Add(New DigitalIOEquipmentSetting() With {.EquipmentNumber = number})
        Next
        Dim sheet As SettingSheet = NewSheet("shtDigitalIOEquipment")
        Dim equipment As New DigitalIOEquipmentSheets(sheet, settings)
        equipment.SetValue()
        equipment.NumberingEquipmentNumber()

        Assert.AreEqual({2, 1, 3}, settings.DigitalIOEquipmentSettings.Select(Function(d) d.EquipmentNumber).ToArray())
        sheet.ActivePosition = New Position(16, 0)
        Assert.IsFalse(equipment.CheckEquipmentNumber(3))
        Assert.IsTrue(equipment.CheckEquipmentNumber(4))
    End Sub

    <Test>
    Public Sub Interfaces_AddressesNumberedPerServer_AndTheGatewaysChannelsShown()
        Dim settings As New Settings()
        Dim server As ServerSetting = settings.ServerSettings(0)
        server.TcsNetCount = 2
        server.DigitalIOCount = 1
        server.TcsNetInterface(0).InterfaceNo = 0
        server.TcsNetInterface(1).InterfaceNo = 1
        server.DigitalIOInterface(1).InterfaceNo = 0
        Dim address As New AddressSheets(NewSheet("shtInterfaceAddress"), settings)
        address.SetValue()
        address.NumberingAddressData()
        address.ChangeRelayHidden(False)
        Assert.AreEqual({2, 1}, {server.TcsNetInterface(0).InterfaceNo, server.TcsNetInterface(1).InterfaceNo})
        Assert.AreEqual(1, server.DigitalIOInterface(0).InterfaceNo, "addresses count per kind")
        Assert.AreEqual(0, server.DigitalIOInterface(1).InterfaceNo, "an interface the count leaves out")

        Dim dioSheet As SettingSheet = NewSheet("shtInterfaceSettingDio")
        Dim dio As New DigitalIOSheets(dioSheet, settings)
        server.DigitalIOInterface(0).Channels(5).IOFunction = IOFunctions.FaultSignalOutput
        dio.SetValue(0)
        dio.SetHeader(0)
        dio.SetName()
        dio.ChangeInterfaceHidden(0)
        Assert.AreEqual("2 OUT", dioSheet.RowHeaders(1, 5).Caption)
        Assert.IsTrue(dio.CheckFaultSignalOutput())
        Assert.IsFalse(dioSheet.Rows(7).Hidden)
        Assert.IsTrue(dioSheet.Rows(8).Hidden)
        server.DigitalIOInterface(1).Channels(4).IOFunction = IOFunctions.FaultSignalOutput
        Assert.Throws(Of ApplicationException)(Sub() dio.CheckSameControlLinkFunction())
    End Sub

    <Test>
    Public Sub BACnet_SheetValuesReachTheSettingsOnlyOnSetSettings_AndDefaultsComeBack()
        Dim settings As New Settings()
        Dim manager As New ResourceManager("Midarel.SFC.BACnetSettingDialog", GetType(SettingSheet).Assembly)
        Dim sheet As New SettingSheet() With {.Name = "BACnetSheet"}
        sheet.Data = CType(manager.GetObject("BACnetSheet.Data", CultureInfo.InvariantCulture), SheetData)
        Dim bacnet As New BACnetSettingSheets(sheet, settings)
        bacnet.SetValue()
        Dim row As Integer = Enumerable.Range(0, sheet.MaxRows).First(Function(r) sheet.GetText(0, r) = "Baudrate")
        sheet(2, row).Value = 19200
        Assert.AreEqual(9600, settings.BACnetSetting.Baudrate)
        bacnet.SetSettings()
        Assert.AreEqual(19200, settings.BACnetSetting.Baudrate)

        bacnet.SetSecretMode(False)
        Assert.IsTrue(sheet.Rows(Enumerable.Range(0, sheet.MaxRows).First(Function(r) sheet.GetText(0, r) = "IndoorCountType")).Hidden)
        bacnet.InitializeBACnetSetting()
        Assert.AreEqual(9600, settings.BACnetSetting.Baudrate)
        Assert.AreEqual("9600", sheet.GetText(2, row))
    End Sub

#Region " The system configuration window "

    <Test>
    Public Sub Window_OutdoorNewCopyDelete_ChangeTheOutdoorUnits()
        Dim messages As New List(Of String)
        Dim settings As New Settings(SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        WithWindow(settings, messages,
            Sub(window)
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtOutdoor")
                Click(window, "tsbOutdoorNew")
                Type(sheet, 5, 0, "OU-1")
                Click(window, "tsbOutdoorCopy")
                Assert.AreEqual({"OU-1", "OU-2"}, settings.OutdoorSettings.Select(Function(o) o.UnitName).ToArray())
                SelectRows(sheet, 0, 0)
                Click(window, "tsbOutdoorDelete")
                Assert.AreEqual("OU-2", settings.OutdoorSettings.Single().UnitName)
                Assert.AreEqual(1, sheet.MaxRows)
            End Sub)
        Assert.AreEqual(1, messages.Count, "only the delete confirmation: " & String.Join(" / ", messages))
    End Sub

    <Test>
    Public Sub Window_ZoneNames_NewTypedAndCopiedNamesCountUp()
        Dim messages As New List(Of String)
        Dim settings As New Settings(SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        WithWindow(settings, messages,
            Sub(window)
                Find(Of TabControl)(window, "tabSetting").SelectedTab = Find(Of TabPage)(window, "ZoneTabPage")
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtZoneNameSetting")
                Click(window, "tsbZoneNameNew")
                Type(sheet, 1, sheet.MaxRows - 1, "Floor 7")
                Click(window, "tsbZoneNameCopy")
            End Sub)
        Assert.IsEmpty(messages, String.Join(" / ", messages))
        Dim names As String() = settings.ZoneNameSetting.FloorNames.Select(Function(n) n.Name).ToArray()
        Assert.AreEqual({"Floor 7", "Floor 8"}, names.Skip(names.Length - 2).ToArray())
    End Sub

#End Region

End Class

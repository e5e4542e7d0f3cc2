Imports System.IO
Imports System.Threading
Imports Midarel.Entity
Imports Midarel.SFC.Manager
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports PSC.Framework.Util

''' <summary>MidarelSFC's managers and utilities the windows rest on.</summary>
<TestFixture>
Public Class SfcManagerTests

    ''' <summary>
    ''' A fresh temporary folder for each test: SetUp creates it under a unique name, and TearDown
    ''' deletes it with its contents.
    ''' </summary>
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
        ' A CM model 1 settings object built in memory. The zone holds the indoor unit, the
        ' outdoor unit sits in the outdoor list, and both are on line address 3.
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
    Public Sub Addresses_FollowTheNetworkRules()
        Assert.That(SFC.Utility.StringUtility.CheckValidSubnetMask("255.255.255.0"), [Is].True)
        Assert.That(SFC.Utility.StringUtility.CheckValidSubnetMask("255.0.255.0"), [Is].False)
        Assert.That(SFC.Utility.StringUtility.CheckValidDefaultGateway("192.168.1.20", "255.255.255.0", "192.168.1.1"), [Is].True)
        ' The default gateway must lie in the host's subnet and must not be the subnet's broadcast
        ' address.
        Assert.That(SFC.Utility.StringUtility.CheckValidDefaultGateway("192.168.1.20", "255.255.255.0", "192.168.2.1"), [Is].False)
        Assert.That(SFC.Utility.StringUtility.CheckValidDefaultGateway("192.168.1.20", "255.255.255.0", "192.168.1.255"), [Is].False)
        ' An address in the 172 private block counts as a private segment.
        Assert.That(SFC.Utility.StringUtility.CheckPrivateSegmentAddress("172.20.0.1"), [Is].True)
        Assert.That(SFC.Utility.StringUtility.CheckValidIpAddress("10.0.0.256"), [Is].False)
        ' The numeric tail is decremented with its zero padding kept, so the text stays four
        ' characters wide.
        Assert.That(SFC.Utility.StringUtility.DecrementString("A010"), [Is].EqualTo("A009"))
    End Sub

    <Test>
    Public Sub ZoneNames_FollowTheGroupNames_AndLongNamesFailTheCheck()
        Dim settings As Settings = MakeSettings()
        settings.SystemSetting.Group128Name01 = "East"
        Dim manager As New DefineManager()
        ' SetZoneName takes zone names from the group names, so a zone whose name begins with
        ' "East" appears.
        manager.SetZoneName(settings, True)
        Assert.That(settings.ZoneSetting.GetZoneList().Find(Function(zone) zone.Name.StartsWith("East")), [Is].Not.Null)
        Assert.That(manager.CheckZoneName(settings), [Is].True)
        ' Each 'x' is one byte, so this name is one byte over MaxZoneNameBytes and must fail the
        ' check.
        settings.ZoneSetting.Children.Add(New ZoneComposite With {.Name = New String("x"c, DefineManager.MaxZoneNameBytes + 1)})
        Assert.That(manager.CheckZoneName(settings), [Is].False)
    End Sub

    <Test>
    Public Sub ControlMode_FollowsTheTemperatureUnit_AndFamiliesCountOnce()
        Dim settings As Settings = MakeSettings()
        Dim indoor As IndoorSetting = FirstIndoor(settings)
        ' The control mode is first set up as for Celsius. Switching the unit to Fahrenheit and
        ' calling ChangeControlMode then converts its set temperature.
        indoor.ControlLink.Mode = SFC.Utility.SettingUtility.InitializeControlModeEntity(indoor, TemperatureUnits.Celsius, ServerTypes.None)
        settings.SystemSetting.TemperatureUnit = TemperatureUnits.Fahrenheit
        SFC.Utility.SettingUtility.ChangeControlMode(settings, indoor)
        ' 71.6 is what 22 °C gives under F = C × 1.8 + 32.
        Assert.That(indoor.ControlLink.Mode.SetTemperature, [Is].EqualTo(71.6))

        Dim child As New IndoorSetting With {.No = 2, .IsParent = False}
        settings.ZoneSetting.Children.Add(child)
        ' The list now holds the zone's indoor unit and the child whose IsParent is False; a count
        ' of 1 means the child is not counted on its own.
        Assert.That(SFC.Utility.SettingUtility.GetIndoorCount(settings, settings.ZoneSetting.GetIndoorList()), [Is].EqualTo(1))
        ' The child, added after the two units MakeSettings creates, is expected to get serial
        ' number 3.
        SFC.Utility.SettingUtility.NumberingObjectSerialNo(settings, Nothing)
        Assert.That(child.LocalSerialNo, [Is].EqualTo(3))
    End Sub

End Class

''' <summary>The input checks of the pulse tab, on the sheet as SystemConfigurationWindow's designer lays it out.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcCheckerTests

    <Test>
    Public Sub PulseCheck_RefusesAConstantOutOfRange_AndTheSameNameInAnyCase()
        ' The sheet's data comes from the configuration window's designer resources, so the
        ' columns match the real pulse tab.
        Using sheet As New SFC.UI.Forms.Control.SettingSheet() With {.Name = "shtInterfaceSettingPulse"}
            Dim resources As New Resources.ResourceManager("Midarel.SFC.SystemConfigurationWindow", GetType(SFC.UI.Forms.Control.SettingSheet).Assembly)
            sheet.Data = CType(resources.GetObject("shtInterfaceSettingPulse.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
            sheet.MessageManager = New PSC.Framework.UI.Forms.Control.MessageManager()
            sheet.MaxRows = 8
            For row As Integer = 0 To 1
                ' Both rows get the pulse function, constant 1.5 in column 1 and numbers 1 and 2
                ' in column 3, so only the names in column 2 clash.
                sheet.SetValue(0, row, CInt(IOFunctions.Pulse))
                sheet.SetValue(1, row, 1.5)
                sheet.SetValue(3, row, row + 1)
            Next
            sheet.SetValue(2, 0, "Meter")
            sheet.SetValue(2, 1, "METER")
            Dim checker As New SFC.Checker.PulseChecker(sheet, New Settings())

            Dim duplicate As SFC.Sheets.InadequateInputException = Assert.Throws(Of SFC.Sheets.InadequateInputException)(Sub() checker.InputCheck())
            ' The two names differ only in case, so the second row (index 1) is refused with
            ' message 905 at column 2.
            Assert.That({duplicate.MessageID, duplicate.Column, duplicate.Row}, [Is].EqualTo({905, 2, 1}))

            sheet.SetValue(2, 1, "Meter 2")
            sheet.SetValue(1, 1, 120)
            ' With the names now distinct, the constant 120 is the only fault; it lies above the
            ' 0.1 to 99.9 range.
            Dim range As SFC.Sheets.InadequateInputException = Assert.Throws(Of SFC.Sheets.InadequateInputException)(Sub() checker.InputCheck())
            Assert.That(range.Column, [Is].EqualTo(1))
            StringAssert.Contains("0.1 to 99.9", range.Message)

            sheet.SetValue(1, 1, 99.9)
            ' 99.9, the upper bound itself, is accepted, so the check passes without an exception.
            checker.InputCheck()
        End Using
    End Sub

End Class

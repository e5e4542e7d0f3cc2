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

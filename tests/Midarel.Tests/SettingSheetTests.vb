Imports System.Resources
Imports System.Threading
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC.UI.Forms.Control

''' <summary>SettingSheet's own rules, on a sheet hosted in a form.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SettingSheetTests

    Private _form As Form
    Private _sheet As SettingSheet

    <SetUp>
    Public Sub SetUp()
        _form = New Form()
        _sheet = New SettingSheet() With {.Dock = DockStyle.Fill, .Name = "shtZoneNameSetting"}
        _form.Controls.Add(_sheet)
        ' The zone name sheet as SystemConfigurationWindow's designer sets it up.
        Dim resources As New ResourceManager("Midarel.SFC.SystemConfigurationWindow", GetType(SettingSheet).Assembly)
        _sheet.Data = CType(resources.GetObject("shtZoneNameSetting.Data"), SheetData)
        _sheet.ExclusionString = "\/:;*?""'&<>|,#"
        _sheet.MaxRows = 3
        _form.Show()
    End Sub

    <TearDown>
    Public Sub TearDown()
        _form.Dispose()
    End Sub

    <Test>
    Public Sub TypedNameWithExcludedCharacterIsRefused()
        _sheet.SetValue(1, 0, "Zone A")
        Dim changing As Integer = 0
        AddHandler _sheet.ValueChanging, Sub(s, e) changing += 1
        Type(_sheet, 1, 0, "Zone/B")
        Assert.AreEqual("Zone A", _sheet.GetValue(New Position(1, 0)))
        Assert.AreEqual(0, changing)
    End Sub

End Class

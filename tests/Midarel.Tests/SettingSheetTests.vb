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

    <Test>
    Public Sub ProgramValueIsNotCheckedAndCanBeCancelledByHandler()
        ' A value the program writes may hold excluded characters ("12:00"), but a handler may refuse it.
        _sheet.SetValue(New Position(1, 1), "12:00")
        Assert.AreEqual("12:00", _sheet.GetText(1, 1))
        AddHandler _sheet.ValueChanging, Sub(s, e) e.Cancel = True
        _sheet.SetValue(1, 1, "other")
        Assert.AreEqual("12:00", _sheet.GetValue(New Position(1, 1)))
    End Sub

    <Test>
    Public Sub RowsOrderBySortKeyNumericallyAndKeepTheirTags()
        Dim numbers() As Integer = {10, 2, 1}
        For row As Integer = 0 To 2
            _sheet.SetValue(3, row, numbers(row))
            _sheet.Rows(row).Tag = numbers(row)
        Next
        _sheet.SortKey = 3
        _sheet.SortKeyOrder = SortOrder.Descending
        _sheet.Sort()
        Assert.AreEqual(New Object() {10, 2, 1}, {_sheet.Rows(0).Tag, _sheet.Rows(1).Tag, _sheet.Rows(2).Tag})
        _sheet.SortKeyOrder = SortOrder.Ascending
        _sheet.Sort()
        Assert.AreEqual(New Object() {1, 2, 10}, {_sheet.GetValue(New Position(3, 0)), _sheet.GetValue(New Position(3, 1)), _sheet.GetValue(New Position(3, 2))})
        Assert.AreEqual(1, _sheet.Rows(0).Tag)
    End Sub

    <Test>
    Public Sub OnlyWholeRowBlocksAreSelectedRows()
        _sheet.ActivePosition = New Position(1, 1)
        Assert.AreEqual(0, _sheet.GetSelectedRows().Length)
        _sheet.UIReSelection(New Range("2:3"))
        Dim rows() As Range = _sheet.GetSelectedRows()
        Assert.AreEqual(1, rows.Length)
        Assert.AreEqual(1, rows(0).TopRow)
        Assert.AreEqual(2, rows(0).BottomRow)
    End Sub

    <Test>
    Public Sub SheetSettingOfTheSystemGivesByteLimitAndWidth()
        Dim setting As New Midarel.SFC.Entity.SheetSetting()
        setting.SheetInputCollection.Add(New Midarel.SFC.Entity.SheetInput With {.FormName = "ZoneForm", .ControlName = "shtZoneNameSetting", .Column = 1, .LimitInputByte = 10})
        setting.SheetInputCollection.Add(New Midarel.SFC.Entity.SheetInput With {.FormName = "ZoneForm", .ControlName = "shtZoneNameSetting", .Column = 1, .SystemType = Midarel.SystemTypes.Sentry, .LimitInputByte = 6})
        setting.SheetSizeCollection.Add(New Midarel.SFC.Entity.SheetSize With {.FormName = "ZoneForm", .ControlName = "shtZoneNameSetting", .Column = 1, .Width = 150})
        _form.Name = "ZoneForm"
        _sheet.SystemType = Midarel.SystemTypes.Sentry
        _sheet.SheetSetting = setting
        Assert.AreEqual(6, CType(_sheet.Columns(1).Editor, Editors.TextEditor).MaxLength)
        Assert.AreEqual(150, _sheet.Columns(1).Width)
        Assert.IsNull(setting.GetInputLimit("ZoneForm", "shtZoneNameSetting", 2, Nothing, Nothing))
    End Sub

End Class

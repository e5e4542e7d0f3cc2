Imports System.Collections.Generic
Imports System.Threading
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC
Imports Midarel.SFC.Entity
Imports Midarel.SFC.UI.Forms.Control

''' <summary>
''' MidarelSFC's configuration window opened by the main window (File > New, or a file from the
''' recent files): the control communication, control indoor, demand and digital I/O equipment tabs.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcControlDemandTests

    Private _main As MainWindow
    Private _path As String

    <SetUp>
    Public Sub StartMainWindow()
        _path = IO.Path.Combine(IO.Path.GetTempPath(), "SfcControlDemandTests-" & Guid.NewGuid().ToString("N") & ".msf")
        _main = NewMainWindow()
    End Sub

    <TearDown>
    Public Sub CloseWindows()
        For Each window As SystemConfigurationWindow In Application.OpenForms.OfType(Of SystemConfigurationWindow)().ToArray()
            window.IsEdited = False
            window.Dispose()
        Next
        _main.Dispose()
        IO.File.Delete(_path)
    End Sub

    ''' <summary>Writes a settings file of the system and model, prepared by prepare, and opens it from the main window's recent files.</summary>
    Private Function OpenFile(ByVal systemType As Midarel.SystemTypes, ByVal modelNo As Integer, ByVal serverType As Midarel.ServerTypes, ByVal prepare As Action(Of Midarel.Entity.Settings)) As SystemConfigurationWindow
        Dim settings As New Midarel.Entity.Settings(systemType) With {.SystemModelNo = modelNo, .ServerType = serverType, .Frequency = 50, .Customer = "Europe"}
        prepare(settings)
        Call New SFC.Manager.SettingManager().Write(_path, settings)
        _main.Parameter.ProjectEntity.HistoryCollection.AddFileHistory(_path, settings)
        Return Reopen()
    End Function

    ''' <summary>Closes the configuration window and opens the saved file again from the main window's recent files.</summary>
    Private Function Reopen() As SystemConfigurationWindow
        For Each window As SystemConfigurationWindow In Application.OpenForms.OfType(Of SystemConfigurationWindow)().ToArray()
            window.Dispose()
        Next
        _main.Hide()
        _main.Show()
        Dim messages As List(Of String) = CloseMessages(Sub() MenuItem(_main, "FileRecentUseToolStripMenuItem").DropDownItems(0).PerformClick(), DialogResult.OK)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Return Application.OpenForms.OfType(Of SystemConfigurationWindow)().Single()
    End Function

    ''' <summary>File > Save as (the file dialog answered with the test's path).</summary>
    Private Function SaveAs(ByVal window As SystemConfigurationWindow) As Midarel.Entity.Settings
        Dim messages As List(Of String) = ChoosingFile(_path, Sub() Click(window, "FileNewSaveToolStripMenuItem"))
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Return New SFC.Manager.SettingManager().Read(_path)
    End Function

    ''' <summary>File > Save to the file the window opened (its overwrite question answered OK).</summary>
    Private Function Save(ByVal window As SystemConfigurationWindow) As Midarel.Entity.Settings
        Dim messages As New List(Of String)
        AnsweringMessages(messages, Sub() Click(window, "FileSaveToolStripMenuItem"))
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(226, IO.Path.GetFileName(_path))}))
        Return New SFC.Manager.SettingManager().Read(_path)
    End Function

    Private Shared Sub AddIndoorUnits(ByVal settings As Midarel.Entity.Settings, ByVal ParamArray names() As String)
        For i As Integer = 0 To names.Length - 1
            settings.ZoneSetting.Add(New Midarel.Entity.IndoorSetting With {.UnitName = names(i), .ModelID = i + 1})
        Next
    End Sub

    <Test>
    Public Sub ControlCommunication_NewBacnetTouch_RowsAreAddedEditedSavedAndReopened()
        Dim messages As New List(Of String)
        Dim window As SystemConfigurationWindow = CreateNew(_main, Midarel.SystemTypes.BACnet, "BACnet touch 080")
        SelectTab(window, "tabSetting", "ControlCommunicationTabPage")
        ' New gives the controller's objects and the control priorities.
        Dim objects As SettingSheet = Find(Of SettingSheet)(window, "ControlObjectSheet")
        Dim priorities As SettingSheet = Find(Of SettingSheet)(window, "ControlPrioritySheet")
        Assert.That(objects.MaxRows, [Is].EqualTo(12))
        Assert.That(priorities.MaxRows, [Is].EqualTo(7))
        AnsweringMessages(messages,
            Sub()
                Type(objects, 2, 0, "Head office")
                Type(priorities, 1, 4, "2")
                SelectTab(window, "ControlCommunicationTabControl", "ControlLinkTabPage")
                Find(Of Button)(window, "ControlLinkAddButton").PerformClick()
                Find(Of Button)(window, "ControlLinkAddButton").PerformClick()
                Type(Find(Of SettingSheet)(window, "ControlLinkSheet"), 0, 0, "192.168.001.020")
                Type(Find(Of SettingSheet)(window, "ControlLinkSheet"), 1, 0, "5")
                SelectRows(Find(Of SettingSheet)(window, "ControlLinkSheet"), 1)
                Find(Of Button)(window, "ControlLinkDeleteButton").PerformClick()
                SelectTab(window, "ControlCommunicationTabControl", "ControlPartnerTabPage")
                Find(Of Button)(window, "ControlPartnerAddButton").PerformClick()
                Type(Find(Of SettingSheet)(window, "ControlPartnerSheet"), 0, 0, "10.0.0.7")
                Type(Find(Of SettingSheet)(window, "ControlPartnerSheet"), 1, 0, "Annex")
                SelectTab(window, "ControlCommunicationTabControl", "ControlForeignDeviceTabPage")
                Find(Of Button)(window, "ControlForeignDeviceAddButton").PerformClick()
                Type(Find(Of SettingSheet)(window, "ControlForeignDeviceSheet"), 0, 0, "3")
                Type(Find(Of SettingSheet)(window, "ControlForeignDeviceSheet"), 1, 0, "10.0.0.8")
            End Sub)
        ' Only the delete asks (286).
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(286)}))
        Dim saved As Midarel.Entity.Settings = SaveAs(window)
        Assert.That(saved.ControlObjects(0).Name, [Is].EqualTo("Head office"))
        Assert.That(saved.ControlPriorities(4).Priority, [Is].EqualTo(2))
        Assert.That(saved.LinkControllers.Select(Function(l) l.IPAddress & "/" & l.IndoorInputNo1), [Is].EqualTo({"192.168.1.20/5"}))
        Assert.That(saved.CommunicationPartners.Select(Function(p) p.IPAddress & "/" & p.Name), [Is].EqualTo({"10.0.0.7/Annex"}))
        Assert.That(saved.ForeignDevices.Select(Function(d) d.SystemNo & "/" & d.IPAddress), [Is].EqualTo({"3/10.0.0.8"}))
        ' Opened again, the sheets show the file's rows.
        window = Reopen()
        Assert.That(Find(Of SettingSheet)(window, "ControlLinkSheet").GetText(0, 0), [Is].EqualTo("192.168.1.20"))
        Assert.That(Find(Of SettingSheet)(window, "ControlObjectSheet").GetText(2, 0), [Is].EqualTo("Head office"))
        Assert.That(Find(Of SettingSheet)(window, "ControlForeignDeviceSheet").GetText(1, 0), [Is].EqualTo("10.0.0.8"))
    End Sub

    <Test>
    Public Sub ControlIndoor_SetReleaseAndMode_AreSavedForTheIndoorUnits()
        Dim window As SystemConfigurationWindow = OpenFile(Midarel.SystemTypes.BACnet, 7, Midarel.ServerTypes.Touch080,
            Sub(settings)
                AddIndoorUnits(settings, "Hall", "Office")
                settings.ServerSettings(0).DigitalIOCount = 1
                settings.ServerSettings(0).DigitalIOInterface(0).Channels(0).IOFunction = Midarel.IOFunctions.Demand
                settings.ServerSettings(0).DigitalIOInterface(0).Channels(1).IOFunction = Midarel.IOFunctions.FireAlarm
            End Sub)
        Dim messages As New List(Of String)
        SelectTab(window, "tabSetting", "ControlIndoorTabPage")
        Dim demand As SettingSheet = Find(Of SettingSheet)(window, "ControlDemandSheet")
        Dim fire As SettingSheet = Find(Of SettingSheet)(window, "ControlFireAlarmSheet")
        Dim mode As SettingSheet = Find(Of SettingSheet)(window, "ControlModeSheet")
        ' One row per indoor unit, one column per channel of the tab's function.
        Assert.That(demand.MaxRows, [Is].EqualTo(2))
        Assert.That(demand.MaxColumns, [Is].EqualTo(2))
        ' The buttons' captions come from the control resource (the designer's Japanese has no glyphs in Mono's font).
        Assert.That({Find(Of Button)(window, "ControlSetupActionButton").Text, Find(Of Button)(window, "ControlReleaseActionButton").Text}, [Is].EqualTo({"Set", "Release"}))
        AnsweringMessages(messages,
            Sub()
                SelectTab(window, "ControlIndoorTabControl", "ControlDemandTabPage")
                Find(Of ComboBox)(window, "ControlLevelComboBox").SelectedValue = 2
                demand.ActivePosition = New Position(1, 1)
                Find(Of Button)(window, "ControlSetupActionButton").PerformClick()
                SelectTab(window, "ControlIndoorTabControl", "ControlFireAlarmTabPage")
                fire.UIReSelection(New Range(1, 0, 1, 1))
                Find(Of Button)(window, "ControlSetupActionButton").PerformClick()
                fire.UIReSelection(New Range(1, 0, 1, 0))
                Find(Of Button)(window, "ControlReleaseActionButton").PerformClick()
                SelectTab(window, "ControlIndoorTabControl", "ControlModeTabPage")
                mode.ActivePosition = New Position(2, 0)
                PressKey(mode, Keys.Space)
                Type(mode, 7, 0, "24")
            End Sub)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Assert.That(demand.GetText(1, 1), [Is].EqualTo("2"))
        Dim saved As Midarel.Entity.Settings = Save(window)
        Dim units As List(Of Midarel.Entity.IndoorSetting) = saved.ZoneSetting.GetIndoorList()
        Dim demandNo As Integer = saved.GetInterfaceUniqueNo(0, 0, 0, Midarel.IFFunctions.Dio)
        Assert.That(units.Select(Function(u) u.DemandChannel & "/" & u.DemandLevel), [Is].EqualTo({"0/-1", demandNo & "/2"}))
        Assert.That(units.Select(Function(u) u.FireAlarmChannel), [Is].EqualTo({0, demandNo + 1}))
        Assert.That(units(0).ControlLink.Mode.OperationMode, [Is].EqualTo(2))
        Assert.That(units(0).ControlLink.Mode.HeatSetTemperature, [Is].EqualTo(24.0))
    End Sub

    <Test>
    Public Sub Demand_DemandChannel_ShowsTheDemandTabsWhoseLevelsAreSaved()
        Dim window As SystemConfigurationWindow = OpenFile(Midarel.SystemTypes.TSC1, 2, Midarel.ServerTypes.TypeCT,
            Sub(settings)
                AddIndoorUnits(settings, "Hall", "Office")
                settings.OutdoorSettings.Add(New Midarel.Entity.OutdoorSetting With {.No = 1, .UnitName = "Roof"})
                settings.ServerSettings(0).DigitalIOCount = 1
                settings.ServerSettings(0).DigitalIOInterface(0).Channels(0).IOFunction = Midarel.IOFunctions.Demand
            End Sub)
        Dim messages As New List(Of String)
        SelectTab(window, "tabSetting", "DemandTabPage")
        Dim indoor As SettingSheet = Find(Of SettingSheet)(window, "DemandIndoorSheet")
        Dim outdoor As SettingSheet = Find(Of SettingSheet)(window, "DemandOutdoorSheet")
        Assert.That(indoor.MaxRows, [Is].EqualTo(2))
        Assert.That(indoor.Columns(5).Hidden, [Is].False)
        Assert.That({Find(Of Button)(window, "DemandIndoorSetupActionButton").Text, Find(Of Button)(window, "DemandOutdoorReleaseActionButton").Text}, [Is].EqualTo({"Set", "Release"}))
        AnsweringMessages(messages,
            Sub()
                indoor.ActivePosition = New Position(0, 0)
                Find(Of ComboBox)(window, "DemandIndoorComboBox").SelectedValue = 3
                Find(Of Button)(window, "DemandIndoorSetupActionButton").PerformClick()
                indoor.ActivePosition = New Position(0, 1)
                Find(Of Button)(window, "DemandIndoorSetupActionButton").PerformClick()
                Find(Of Button)(window, "DemandIndoorReleaseActionButton").PerformClick()
                SelectTab(window, "DemandTabControl", "DemandOutdoorTabPage")
                outdoor.ActivePosition = New Position(0, 0)
                Find(Of ComboBox)(window, "DemandOutdoorComboBox").SelectedValue = 60
                Find(Of Button)(window, "DemandOutdoorSetupActionButton").PerformClick()
            End Sub)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Assert.That(indoor.GetText(5, 0), [Is].EqualTo("Demand level 3"))
        Dim saved As Midarel.Entity.Settings = Save(window)
        Assert.That(saved.ZoneSetting.GetIndoorList().Select(Function(u) u.DemandLevel), [Is].EqualTo({3, -1}))
        Assert.That(saved.OutdoorSettings(0).DemandLevel, [Is].EqualTo(60))
    End Sub

    <Test>
    Public Sub DigitalIOEquipment_NewCopyMultiCopyDeleteAndEdit_AreSaved()
        Dim messages As New List(Of String)
        Dim window As SystemConfigurationWindow = CreateNew(_main, Midarel.SystemTypes.WirelessDIO, "TSC128")
        SelectTab(window, "tabSetting", "DigitalIOEquipmentTabPage")
        Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtDigitalIOEquipment")
        AnsweringMessages(messages,
            Sub()
                Click(window, "OperationDigitalIOEquipmentNewToolStripMenuItem")
                Type(sheet, 4, 0, "Pump 1")
                Type(sheet, 15, 0, "0.8")
                Type(sheet, 16, 0, "12")
                SelectRows(sheet, 0)
                Click(window, "OperationDigitalIOEquipmentCopyToolStripMenuItem")
                SelectRows(sheet, 1)
            End Sub)
        ' Multi copy: the count is typed into the copy dialog.
        AnsweringMessages(messages, Sub() Click(window, "OperationDigitalIOEquipmentMultiCopyToolStripMenuItem"),
            Sub(dialog)
                Find(Of NumericUpDown)(dialog, "nudUnitCount").Text = "2"
                Find(Of Button)(dialog, "btnOK").PerformClick()
            End Sub)
        AnsweringMessages(messages,
            Sub()
                SelectRows(sheet, 2)
                Click(window, "OperationDigitalIOEquipmentDeleteToolStripMenuItem")
            End Sub)
        ' Only the delete asks.
        Assert.That(messages.Count, [Is].EqualTo(1))
        Dim saved As Midarel.Entity.Settings = SaveAs(window)
        Assert.That(saved.DigitalIOEquipmentSettings.Select(Function(d) d.EquipmentName), [Is].EqualTo({"Pump 1", "Pump 2", "Pump 4"}))
        Assert.That(saved.DigitalIOEquipmentSettings(0).PowerFactor, [Is].EqualTo(0.8))
        Assert.That(saved.DigitalIOEquipmentSettings(0).EquipmentNumber, [Is].EqualTo(12))
        window = Reopen()
        Assert.That(Find(Of SettingSheet)(window, "shtDigitalIOEquipment").GetText(4, 2), [Is].EqualTo("Pump 4"))
    End Sub

    <Test>
    Public Sub SystemEventPriority_AnsweredYes_GoesToTheNewFilesControlObjects()
        Dim window As SystemConfigurationWindow = CreateNew(_main, Midarel.SystemTypes.BACnet, "BACnet touch 080")
        Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtSystem")
        Dim messages As List(Of String) = CloseMessages(Sub() Type(sheet, 0, SystemSettingRows.PriorityOfEvent, "5"), DialogResult.Yes)
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(MessageCodes.ChangePriority)}))
        Assert.That(window.Settings.ControlObjects.Select(Function(o) o.EventPriority).Distinct(), [Is].EqualTo({5}))
    End Sub

    <Test>
    Public Sub Demand_NewTouchCT_ADemandChannelOnTheInterfacePageBringsTheTabBack()
        Dim messages As New List(Of String)
        Dim window As SystemConfigurationWindow = CreateNew(_main, Midarel.SystemTypes.TSC1, "TSC1 CT")
        Dim tabs As TabControl = Find(Of TabControl)(window, "tabSetting")
        Assert.That(tabs.TabPages.ContainsKey("DemandTabPage"), [Is].False)
        AnsweringMessages(messages,
            Sub()
                ' The server's DIO count on Server Setting, then the first channel's function on the interface page.
                Type(Find(Of SettingSheet)(window, "shtServerSetting"), ServerSettingColumns.DigitalIOCount, 9, "1")
                SelectTab(window, "tabSetting", "ServerTabPage")
                SelectTab(window, "tabServer", "InterfaceSettingTabPage")
                Dim dio As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingDio")
                dio.ActivePosition = New Position(0, 0)
                dio.EditState = True
                dio.ActiveCell.Value = CInt(Midarel.IOFunctions.Demand)
                dio.EditState = False
            End Sub)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Assert.That(tabs.TabPages.ContainsKey("DemandTabPage"), [Is].True)
        ' The page taken off at start has its control resource too: levels to choose, captions.
        Assert.That(Find(Of ComboBox)(window, "DemandIndoorComboBox").Items.Count, [Is].EqualTo(4))
        Assert.That(Find(Of Button)(window, "DemandIndoorSetupActionButton").Text, [Is].EqualTo("Set"))
        Assert.That(SaveAs(window).ServerSettings(0).DigitalIOInterface(0).Channels(0).IOFunction, [Is].EqualTo(Midarel.IOFunctions.Demand))
    End Sub

End Class

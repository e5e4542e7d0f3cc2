Imports System.Collections.Generic
Imports System.Reflection
Imports System.Threading
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel
Imports Midarel.Entity
Imports Midarel.SFC
Imports Midarel.SFC.Entity
Imports Midarel.SFC.UI.Forms.Control

''' <summary>MidarelSFC's configuration window opened from the main window, tab by tab, edits saved and read back.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcConfigurationWindowTests

    ''' <summary>
    ''' The main window that every test opens its configuration windows from. StartMainWindow
    ''' creates a new one and CloseWindows disposes it, so no window state passes from one test to
    ''' the next.
    ''' </summary>
    Private _main As MainWindow
    ''' <summary>
    ''' The one settings file that a test writes, saves to and reopens. OpenFile, Reopen, SaveAs and
    ''' Save all work on this path, and the recent-files entry that OpenFile adds points at it.
    ''' </summary>
    Private _path As String

    <SetUp>
    Public Sub StartMainWindow()
        ' The temp path takes a new GUID in "N" form, 32 hex digits with no hyphens, so each test
        ' gets its own file, e.g. SfcControlDemandTests- followed by 32 digits and .msf.
        _path = IO.Path.Combine(IO.Path.GetTempPath(), "SfcControlDemandTests-" & Guid.NewGuid().ToString("N") & ".msf")
        _main = NewMainWindow()
    End Sub

    <TearDown>
    Public Sub CloseWindows()
        ' ToArray copies the open configuration windows first, because disposing a form takes it
        ' out of Application.OpenForms while the loop would still be walking that collection.
        For Each window As SystemConfigurationWindow In Application.OpenForms.OfType(Of SystemConfigurationWindow)().ToArray()
            ' The edited flag is cleared before dispose, so no window is left in the edited state
            ' that File > Close questions with message 205 (see FileClose_Edited_AsksThenSaves).
            window.IsEdited = False
            window.Dispose()
        Next
        _main.Dispose()
        ' File.Delete does not throw when the file is absent, so tests that never wrote _path
        ' still tear down.
        IO.File.Delete(_path)
    End Sub

    ''' <summary>Writes a settings file of the system and model, prepared by prepare, and opens it from the main window's recent files.</summary>
    Private Function OpenFile(ByVal systemType As Midarel.SystemTypes, ByVal modelNo As Integer, ByVal serverType As Midarel.ServerTypes, ByVal prepare As Action(Of Settings)) As SystemConfigurationWindow
        ' Frequency 50 and the customer are fixed for every file. The prepare callback then adds
        ' each test's own units, counts, names or addresses before the file is written.
        Dim settings As New Settings(systemType) With {.SystemModelNo = modelNo, .ServerType = serverType, .Frequency = 50, .Customer = "Europe"}
        prepare(settings)
        ' The file is written with the same SettingManager that SaveAs and Save use to read back,
        ' so the round trip goes through one reader and writer.
        Call New SFC.Manager.SettingManager().Write(_path, settings)
        ' Reopen clicks the first recent-files entry, so it relies on this added path being that
        ' entry.
        _main.Parameter.ProjectEntity.HistoryCollection.AddFileHistory(_path, settings)
        Return Reopen()
    End Function

    ''' <summary>Closes the configuration window and opens the saved file again from the main window's recent files.</summary>
    Private Function Reopen() As SystemConfigurationWindow
        ' All configuration windows are disposed first, so after the recent-files click exactly
        ' one is open; Single() throws if there are none or more than one.
        For Each window As SystemConfigurationWindow In Application.OpenForms.OfType(Of SystemConfigurationWindow)().ToArray()
            window.Dispose()
        Next
        _main.Hide()
        _main.Show()
        ' Opening the file must raise no message. Any text collected while the click's dialogs are
        ' closed with OK fails the test and is printed joined line by line.
        Dim messages As List(Of String) = CloseMessages(Sub() MenuItem(_main, "FileRecentUseToolStripMenuItem").DropDownItems(0).PerformClick(), DialogResult.OK)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Return Application.OpenForms.OfType(Of SystemConfigurationWindow)().Single()
    End Function

    ''' <summary>File > Save as (the file dialog answered with the test's path).</summary>
    Private Function SaveAs(ByVal window As SystemConfigurationWindow) As Settings
        ' ChoosingFile answers the save-as dialog with the test's path, and any message during the
        ' save fails the test. The file is then read back, so assertions see what was written, not
        ' the window's memory.
        Dim messages As List(Of String) = ChoosingFile(_path, Sub() Click(window, "FileNewSaveToolStripMenuItem"))
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Return New SFC.Manager.SettingManager().Read(_path)
    End Function

    ''' <summary>File > Save to the file the window opened (its overwrite question answered OK).</summary>
    Private Function Save(ByVal window As SystemConfigurationWindow) As Settings
        Dim messages As New List(Of String)
        ' Saving onto the opened file asks exactly one question: message 226 with the bare file
        ' name and no folder. AnsweringMessages answers it and records its text for the comparison
        ' below.
        AnsweringMessages(messages, Sub() Click(window, "FileSaveToolStripMenuItem"))
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(226, IO.Path.GetFileName(_path))}))
        Return New SFC.Manager.SettingManager().Read(_path)
    End Function

    ''' <summary>
    ''' Each unit's ModelID counts from 1 in the order of the names, e.g. "Hall", "Office" get
    ''' ModelIDs 1 and 2. All units are added straight to ZoneSetting, outside any zone.
    ''' </summary>
    Private Shared Sub AddIndoorUnits(ByVal settings As Settings, ByVal ParamArray names() As String)
        For i As Integer = 0 To names.Length - 1
            settings.ZoneSetting.Add(New IndoorSetting With {.UnitName = names(i), .ModelID = i + 1})
        Next
    End Sub

    ''' <summary>Chiller (secret mode): zones and indoor units edited from the tree and the indoor sheet are saved; the Other tab lists the custom unit.</summary>
    <Test>
    Public Sub Chiller_ZonesAndIndoorUnits_AreEditedAndSaved()
        ' Secret mode is turned on before CreateNew, so the Chiller window is made while it is on.
        _main.IsSecretMode = True
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.Chiller)
        Dim messages As New List(Of String)
        SelectTab(window, "tabSetting", "IndoorTabPage")
        Dim tree As TreeView = Find(Of TreeView)(window, "ZoneTreeView")
        Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtIndoor")
        For Each name As String In {"North", "South", "East"}
            ' Each pass selects the root again, so each appended zone becomes a child of the root;
            ' after the loop the root holds North, South and East in that order.
            tree.SelectedNode = tree.Nodes(0)
            ' The new zone's label is open for editing: the name is typed into it.
            Click(window, "ZoneAppendToolStripMenuItem")
            ' The only visible TextBox in the tree is the label editor that the append opened.
            ' EndEdit(False) commits the typed name rather than cancelling it.
            tree.Controls.OfType(Of TextBox)().Single(Function(box) box.Visible).Text = name
            tree.SelectedNode.EndEdit(False)
        Next
        ' The third zone is deleted again (right click > Delete, answered OK), the second renamed (right click > Rename).
        Assert.That(CloseMessages(Sub() Click(window, "ZoneDeleteToolStripMenuItem"), DialogResult.OK), [Is].EqualTo({String.Format(window.MessageManager.GetMessage(204), "East")}))
        ' With East deleted, Nodes(1) is South, which is renamed here to West, so the saved zones
        ' read North, West.
        tree.SelectedNode = tree.Nodes(0).Nodes(1)
        Click(window, "ZoneChangeToolStripMenuItem")
        tree.Controls.OfType(Of TextBox)().Single(Function(box) box.Visible).Text = "West"
        tree.SelectedNode.EndEdit(False)
        ' The first zone, North, is selected so the new indoor unit belongs to it.
        tree.SelectedNode = tree.Nodes(0).Nodes(0)
        Click(window, "OperationIndoorNewToolStripMenuItem")
        ' Column 8 of the indoor sheet holds the unit name, as the later reads of column 8 show.
        Type(sheet, 8, 0, "Room1")
        SelectRows(sheet, 0)
        ' Copying row 0 adds a second unit whose name counts up from Room1.
        Click(window, "OperationIndoorCopyToolStripMenuItem")
        SelectRows(sheet, 0)
        AnsweringMessages(messages, Sub() Click(window, "OperationIndoorMultiCopyToolStripMenuItem"),
            Sub(dialog)
                Find(Of NumericUpDown)(dialog, "nudUnitCount").Value = 2
                Find(Of Button)(dialog, "btnOK").PerformClick()
            End Sub)
        ' After the copy and the multi copy the sheet shows Room1, Room2, Room2, Room3. The multi
        ' copy asked nothing, since the only message checked at the end is the delete's.
        Assert.That(Enumerable.Range(0, sheet.MaxRows).Select(Function(r) sheet.GetText(8, r)), [Is].EqualTo({"Room1", "Room2", "Room2", "Room3"}))
        SelectRows(sheet, 1)
        ' Deleting row 1 removes one Room2, leaving Room1, Room2, Room3 in rows 0 to 2. Its
        ' confirmation is the DeleteIndoor message asserted after the drop.
        AnsweringMessages(messages, Sub() Click(window, "OperationIndoorDeleteToolStripMenuItem"))
        ' Column 7 opens the indoor model dialog; its choice (a radio button's list, a row of it) is the unit's model.
        Dim chooseModel As Action(Of Integer, String, Integer) =
            Sub(row, radio, listRow)
                AnsweringMessages(messages, Sub() ClickCell(sheet, 7, row),
                    Sub(dialog)
                        Find(Of RadioButton)(dialog, radio).Checked = True
                        Find(Of SettingSheet)(dialog, "shtIndoor").ActivePosition = New Position(0, listRow)
                        Find(Of Button)(dialog, "btnOK").PerformClick()
                        ' A dialog still visible after OK is closed by hand, so the next step
                        ' never runs with it open.
                        If dialog.Visible Then dialog.Close()
                    End Sub)
            End Sub
        ' Row 0 (Room1) takes row 1 of the SMMS list, shown as IU-C091 and saved later as the
        ' model of North's unit.
        chooseModel(0, "SMMSRadioButton", 1)
        Assert.That(sheet.GetText(7, 0), [Is].EqualTo("IU-C091"))
        ' Ctrl+V on column 7 looks the copied model name up.
        Clipboard.SetText("IU-W071")
        ' Row 2 is Room3. Pasting the clipboard text there sets its model to IU-W071, which is
        ' saved as a non-custom model.
        sheet.ActivePosition = New Position(7, 2)
        PressKey(sheet, Keys.Control Or Keys.V)
        Assert.That(sheet.GetText(7, 2), [Is].EqualTo("IU-W071"))
        ' A model under Custom: the Other tab lists the unit, its file write typed there.
        chooseModel(1, "CustomRadioButton", 0)
        SelectTab(window, "tabSetting", "OtherTabPage")
        Dim custom As SettingSheet = Find(Of SettingSheet)(window, "shtCustom")
        Assert.That(Enumerable.Range(0, custom.MaxRows).Select(Function(r) custom.GetText(3, r)), [Is].EqualTo({"Room2"}))
        ' "No" typed in column 4 of the custom sheet is saved as FileWrite 0 for Room2. Room3,
        ' never listed there, is saved with 1.
        Type(custom, 4, 0, "No")
        SelectTab(window, "tabSetting", "IndoorTabPage")
        ' The last two rows dragged onto the second zone.
        SelectRows(sheet, 1, 2)
        ' Rows 1 and 2 (Room2 and Room3) are dropped on the second zone, West.
        Dim target As TreeNode = tree.Nodes(0).Nodes(1)
        ' The drop point is two pixels inside the target node's bounds, converted to screen
        ' coordinates because DragEventArgs carries screen positions.
        Dim at As Point = tree.PointToScreen(New Point(target.Bounds.X + 2, target.Bounds.Y + 2))
        Dim data As New DataObject(New PSC.Framework.UI.Forms.Control.DragDropRangeItem(sheet, sheet.GetSelectedRows()))
        ' OnDragDrop is protected, so reflection invokes it on the tree directly. The data object
        ' wraps the sheet and its selected rows, with Copy both allowed and requested.
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tree, {New DragEventArgs(data, 0, at.X, at.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
        ' Across every step above, only the delete's confirmation was collected; the model
        ' dialogs, the paste and the drop added no message.
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(Midarel.MessageCodes.DeleteIndoor)}))

        Dim saved As Settings = SaveAs(window)
        ' Only the ZoneComposite children are taken, in order, and units are read per zone from
        ' them.
        Dim zones As List(Of ZoneComposite) = saved.ZoneSetting.Children.OfType(Of ZoneComposite)().ToList()
        Assert.That(zones.Select(Function(z) z.Name), [Is].EqualTo({"North", "West"}))
        Assert.That(zones(0).GetIndoorList().Select(Function(u) u.UnitName), [Is].EqualTo({"Room1"}))
        Assert.That(zones(0).GetIndoorList()(0).ModelName, [Is].EqualTo("IU-C091"))
        ' Each unit is flattened to name/model/custom/file-write, so one comparison checks both of
        ' West's units, e.g. Room2/IU-C071-CI/True/0.
        Assert.That(zones(1).GetIndoorList().Select(Function(u) u.UnitName & "/" & u.ModelName & "/" & u.IsCustom & "/" & CInt(u.FileWrite)), [Is].EqualTo({"Room2/IU-C071-CI/True/0", "Room3/IU-W071/False/1"}))
    End Sub

    ''' <summary>Chiller: outdoor units' new (model from the dialog), copy, multi copy, delete and insert are saved and shown again.</summary>
    <Test>
    Public Sub Chiller_OutdoorModelChosenInTheDialog_IsCopiedSavedAndReopened()
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.Chiller)
        Dim messages As New List(Of String)
        SelectTab(window, "tabSetting", "OutdoorTabPage")
        Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtOutdoor")
        ' The new unit is row 0. Clicking its column 3 below opens the outdoor model dialog.
        Click(window, "OperationOutdoorNewToolStripMenuItem")
        Dim listed As New List(Of String)
        AnsweringMessages(messages, Sub() ClickCell(sheet, 3, 0),
            Sub(dialog)
                Find(Of RadioButton)(dialog, "EtcRadioButton").Checked = True
                Dim list As SettingSheet = Find(Of SettingSheet)(dialog, "shtOutdoor")
                ' The Etc list is captured before the choice, so the test can check that it holds
                ' exactly OU-080 and OU-160.
                listed.AddRange(Enumerable.Range(0, list.MaxRows).Select(Function(r) list.GetText(0, r)))
                ' Row 1 of that list, OU-160, is the choice.
                list.ActivePosition = New Position(0, 1)
                Find(Of Button)(dialog, "btnOK").PerformClick()
                If dialog.Visible Then dialog.Close()
            End Sub)
        Assert.That(listed, [Is].EqualTo({"OU-080", "OU-160"}))
        ' Choosing the combined OU-160 fills column 3 with it, column 4 with OU-080 and column 6
        ' with 1. The saved copy later shows the same pair with ModelNo 1 and CapacityNo 2.
        Assert.That({sheet.GetText(3, 0), sheet.GetText(4, 0), sheet.GetText(6, 0)}, [Is].EqualTo({"OU-160", "OU-080", "1"}))
        ' Column 5 holds the unit name; OU-1 is the base that the copies count up from.
        Type(sheet, 5, 0, "OU-1")
        SelectRows(sheet, 0)
        Click(window, "OperationOutdoorCopyToolStripMenuItem")
        ' Two units of the combined OU-160 (no child rows): the copy keeps its own line address when the first unit's changes.
        Dim own As String = sheet.GetText(2, 1)
        Type(sheet, 2, 0, "5")
        Assert.That({sheet.GetText(2, 0), sheet.GetText(2, 1)}, [Is].EqualTo({"5", own}))
        ' Multi copy: the count typed in the copy dialog; the names count up.
        SelectRows(sheet, 1)
        ' Multi copy of row 1 with count 2. The saved names show that the rows became OU-1, OU-2,
        ' OU-3, OU-4.
        AnsweringMessages(messages, Sub() Click(window, "OperationOutdoorMultiCopyToolStripMenuItem"),
            Sub(dialog)
                Find(Of NumericUpDown)(dialog, "nudUnitCount").Value = 2
                Find(Of Button)(dialog, "btnOK").PerformClick()
            End Sub)
        Assert.That(messages, [Is].Empty)
        ' Delete asks; insert puts a new unit before the selected one.
        SelectRows(sheet, 0)
        ' Deleting row 0 (OU-1) leaves OU-2, OU-3, OU-4. Insert at row 1 then puts an unnamed unit
        ' before OU-3, giving the saved order OU-2, "", OU-3, OU-4.
        AnsweringMessages(messages, Sub() Click(window, "OperationOutdoorDeleteToolStripMenuItem"))
        SelectRows(sheet, 1)
        Click(window, "OperationOutdoorInsertToolStripMenuItem")
        ' Only the delete asked (UnitDeleteConfirm); the multi copy and the insert raised no
        ' message.
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(Midarel.MessageCodes.UnitDeleteConfirm)}))

        Dim saved As Settings = SaveAs(window)
        Assert.That(saved.OutdoorSettings.Select(Function(o) o.UnitName), [Is].EqualTo({"OU-2", "", "OU-3", "OU-4"}))
        ' Index 3 is OU-4, a copy of a copy, and it still carries the combined model data of the
        ' first dialog choice.
        Dim copy As OutdoorSetting = saved.OutdoorSettings(3)
        Assert.That(copy.CombinatedModel & "/" & copy.ModelName & "/" & copy.ModelNo & "/" & copy.CapacityNo, [Is].EqualTo("OU-160/OU-080/1/2"))
        ' Reopened from the file, the window shows OU-160 again in row 3, column 3.
        Assert.That(Find(Of SettingSheet)(Reopen(), "shtOutdoor").GetText(3, 3), [Is].EqualTo("OU-160"))
    End Sub

    ''' <summary>Interface setting page (Chiller): the web converter's channels are saved and shown again; its fire alarm channel is offered to an indoor unit.</summary>
    <Test>
    Public Sub Chiller_InterfaceSettingPage_ShowsTheWebConvertersChannelsAndKeepsTheirFunction()
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.Chiller)
        SelectTab(window, "tabSetting", "ServerTabPage")
        Dim servers As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
        ' Columns 5 and 6 of the first server row are set to 1. With them, the interface page
        ' shows eight channel rows in both the DIO and the pulse sheet.
        Type(servers, 5, 0, "1")
        Type(servers, 6, 0, "1")
        SelectTab(window, "tabServer", "InterfaceSettingTabPage")
        Dim combo As ComboBox = Find(Of ComboBox)(window, "cmbServer")
        ' The server combo offers only one entry, the web server's master name.
        Assert.That(combo.Items.Cast(Of Object)().Select(Function(o) o.ToString()), [Is].EqualTo({window.Settings.WebServerSetting.MasterName}))
        Dim dio As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingDio")
        Dim pulse As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingPulse")
        Assert.That(Enumerable.Range(0, dio.MaxRows).Count(Function(r) Not dio.Rows(r).Hidden), [Is].EqualTo(8))
        Assert.That(Enumerable.Range(0, pulse.MaxRows).Count(Function(r) Not pulse.Rows(r).Hidden), [Is].EqualTo(8))
        ' A non-null parent shows that the DIO sheet sits in the window's control tree.
        Assert.That(dio.Parent, [Is].Not.Null)
        ' Row 2 of the DIO sheet gets function Demand and logic Inverted, saved as Channels(2)
        ' with IOFunction Demand and SignalLogic 1.
        Type(dio, 0, 2, "Demand")
        Type(dio, 1, 2, "Inverted")
        ' Rows 0 and 1 get Fire alarm and DC, which are the functions that the unit's fire alarm
        ' and door lock columns offer.
        Type(dio, 0, 0, "Fire alarm")
        Type(dio, 0, 1, "DC")
        ' A unit of a new zone takes the channels in its "Fire alarm channel" and "Door lock channel" combos.
        SelectTab(window, "tabSetting", "IndoorTabPage")
        Dim tree As TreeView = Find(Of TreeView)(window, "ZoneTreeView")
        tree.SelectedNode = tree.Nodes(0)
        Click(window, "ZoneAppendToolStripMenuItem")
        ' EndEdit(False) commits the new zone's label with its default text, since no name is
        ' typed here.
        tree.SelectedNode.EndEdit(False)
        tree.SelectedNode = tree.Nodes(0).Nodes(0)
        Click(window, "OperationIndoorNewToolStripMenuItem")
        ' Column 13 takes DIO1 1 IN and column 12 takes DIO1 2 IN, matching the saved
        ' FireAlarmChannel on channel 0 and DoorLockChannel on channel 1 below.
        Type(Find(Of SettingSheet)(window, "shtIndoor"), 13, 0, "DIO1 1 IN")
        Type(Find(Of SettingSheet)(window, "shtIndoor"), 12, 0, "DIO1 2 IN")

        Dim saved As Settings = SaveAs(window)
        ' This is channel index 2 of the web server's first DIO interface, the row typed above.
        Dim channel As Channel = saved.WebServerSetting.DigitalIOInterface(0).Channels(2)
        Assert.That({channel.IOFunction, CType(channel.SignalLogic, Integer)}, [Is].EqualTo({Midarel.IOFunctions.Demand, 1}))
        Dim unit As IndoorSetting = saved.ZoneSetting.GetIndoorList().Single()
        ' The unit stores unique numbers, not captions: GetInterfaceUniqueNo for interface 0,
        ' channels 0 and 1, of kind Dio.
        Assert.That({unit.FireAlarmChannel, unit.DoorLockChannel}, [Is].EqualTo({saved.GetInterfaceUniqueNo(0, 0, 0, Midarel.IFFunctions.Dio), saved.GetInterfaceUniqueNo(0, 0, 1, Midarel.IFFunctions.Dio)}))
        window = Reopen()
        dio = Find(Of SettingSheet)(window, "shtInterfaceSettingDio")
        Assert.That({dio.GetText(0, 2), dio.GetText(1, 2)}, [Is].EqualTo({"Demand", "Inverted"}))
        tree = Find(Of TreeView)(window, "ZoneTreeView")
        ' The zone is selected again, as when the unit was created, before its row is read back.
        tree.SelectedNode = tree.Nodes(0).Nodes(0)
        Assert.That({Find(Of SettingSheet)(window, "shtIndoor").GetText(13, 0), Find(Of SettingSheet)(window, "shtIndoor").GetText(12, 0)}, [Is].EqualTo({"DIO1 1 IN", "DIO1 2 IN"}))
    End Sub

    ''' <summary>TSC1 and Compliant: the fire alarm and DC channels of the controller their channel check walks (server sheet row 9 / 14, two pulse interfaces counted) are offered to a unit and kept after reopening; a channel that loses its function is cleared from the unit's row, as is one past a lowered DIO count; counts past four are refused.</summary>
    <TestCase(SystemTypes.TSC1, "TSC1", 9)>
    <TestCase(SystemTypes.Compliant, "Compliant", 14)>
    Public Sub ControllerChannels_AreOfferedToTheUnitsAndKept(ByVal system As SystemTypes, ByVal model As String, ByVal controllerRow As Integer)
        ' CreateNew here also takes a model name. controllerRow is that model's controller row on
        ' the server sheet: 9 for TSC1 and 14 for Compliant.
        Dim window As SystemConfigurationWindow = CreateNew(_main, system, model)
        Dim servers As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
        Type(servers, ServerSettingColumns.DigitalIOCount, controllerRow, "1")
        Type(servers, ServerSettingColumns.ModbusCount, controllerRow, "2")
        ' Counts past the four interfaces a server's channel numbers hold are refused in the cell.
        Type(servers, ServerSettingColumns.DigitalIOCount, controllerRow, "5")
        Type(servers, ServerSettingColumns.ModbusCount, controllerRow, "5")
        Assert.That({servers.GetText(ServerSettingColumns.DigitalIOCount, controllerRow), servers.GetText(ServerSettingColumns.ModbusCount, controllerRow)}, [Is].EqualTo({"1", "2"}))
        Dim dio As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingDio")
        Type(dio, 0, 0, "Fire alarm")
        Type(dio, 0, 1, "DC")
        SelectTab(window, "tabSetting", "IndoorTabPage")
        ' No zone is selected first, and the new unit becomes row 0 of the indoor sheet.
        Click(window, "OperationIndoorNewToolStripMenuItem")
        Dim units As SettingSheet = Find(Of SettingSheet)(window, "shtIndoor")
        Type(units, 12, 0, "DIO1 2 IN")
        Type(units, 13, 0, "DIO1 1 IN")
        Dim unit As IndoorSetting = SaveAs(window).ZoneSetting.GetIndoorList().Single()
        ' Door lock (column 12, DIO1 2 IN) and fire alarm (column 13, DIO1 1 IN) are saved as
        ' numbers one apart, in the channel order of their captions.
        Assert.That({unit.DoorLockChannel, unit.FireAlarmChannel}, [Is].EqualTo({30002, 30001}))
        window = Reopen()
        units = Find(Of SettingSheet)(window, "shtIndoor")
        Assert.That({units.GetText(12, 0), units.GetText(13, 0)}, [Is].EqualTo({"DIO1 2 IN", "DIO1 1 IN"}))
        ' Channel 0's function changes from Fire alarm to Line, which empties the unit's fire
        ' alarm column 13 while the door lock on channel 1 stays. Any question raised is answered
        ' and not checked.
        AnsweringMessages(New List(Of String), Sub() Type(Find(Of SettingSheet)(window, "shtInterfaceSettingDio"), 0, 0, "Line"))
        Assert.That({units.GetText(12, 0), units.GetText(13, 0)}, [Is].EqualTo({"DIO1 2 IN", ""}))
        ' The controller's DIO count lowered, then raised again: the unit's door lock was reset and its row shows it.
        AnsweringMessages(New List(Of String), Sub() Type(Find(Of SettingSheet)(window, "shtServerSetting"), ServerSettingColumns.DigitalIOCount, controllerRow, "0"))
        Type(Find(Of SettingSheet)(window, "shtServerSetting"), ServerSettingColumns.DigitalIOCount, controllerRow, "1")
        Assert.That(units.GetText(12, 0), [Is].Empty)
    End Sub

    ''' <summary>Compliant EX: a Demand channel on the compliant controller (server sheet row 14) brings the Demand tab and its level column.</summary>
    <Test>
    Public Sub CompliantEX_DemandChannel_ShowsTheDemandTab()
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.CompliantEX, "CompliantEX")
        ' Row 14 is the compliant controller, and a DIO count of 1 gives the interface page a
        ' channel to set.
        Type(Find(Of SettingSheet)(window, "shtServerSetting"), ServerSettingColumns.DigitalIOCount, 14, "1")
        Dim tabs As TabControl = Find(Of TabControl)(window, "tabSetting")
        ' The Demand tab is absent from tabSetting until some channel carries the Demand function.
        Assert.That(tabs.TabPages.ContainsKey("DemandTabPage"), [Is].False)
        Type(Find(Of SettingSheet)(window, "shtInterfaceSettingDio"), 0, 0, "Demand")
        Assert.That(tabs.TabPages.ContainsKey("DemandTabPage"), [Is].True)
        SelectTab(window, "tabSetting", "DemandTabPage")
        ' Column 5 of the demand indoor sheet, the level column, is shown once the tab appears.
        Assert.That(Find(Of SettingSheet)(window, "DemandIndoorSheet").Columns(5).Hidden, [Is].False)
    End Sub

    ''' <summary>System tab (Standard): Controller No. stored; a Daily report that is no date is refused.</summary>
    <Test>
    Public Sub Standard_SystemTab_StoresControllerNoAndChecksTheDailyReportDate()
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.Standard)
        Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtSystem")
        ' "2" in the ControllerNo row is saved as ControllerNoTypes.No2.
        Type(sheet, 0, SystemSettingRows.ControllerNo, "2")
        ' Cancel to "enter the date again?" puts the held date back.
        Dim messages As List(Of String) = CloseMessages(Sub() Type(sheet, 0, SystemSettingRows.DailyReport, "tomorrow"), DialogResult.Cancel)
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(Midarel.MessageCodes.IsSetDefaultDay)}))
        Assert.That(sheet.Rows(SystemSettingRows.DailyReport).ErrorText, [Is].Empty)
        Assert.That(window.Settings.SystemSetting.DailyReport, [Is].EqualTo(Date.MinValue))
        ' A real date passes with no message, so the list comes back empty. The call gives no
        ' answer, unlike the Cancel above.
        Assert.That(CloseMessages(Sub() Type(sheet, 0, SystemSettingRows.DailyReport, "2026/12/01")), [Is].Empty)

        Dim saved As Settings = SaveAs(window)
        Assert.That(saved.SystemSetting.ControllerNo, [Is].EqualTo(Midarel.ControllerNoTypes.No2))
        Assert.That(saved.SystemSetting.DailyReport, [Is].EqualTo(New Date(2026, 12, 1)))
    End Sub

    <Test>
    Public Sub Window_ZoneNames_NewTypedAndCopiedNamesCountUp()
        Dim messages As New List(Of String)
        ' The settings object is built here and handed to WithWindow. The window edits this same
        ' object, which is why the names are checked on settings after the window is gone.
        Dim settings As New Settings(SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        Dim refused As String = Nothing
        WithWindow(settings, messages,
            Sub(window)
                Find(Of TabControl)(window, "tabSetting").SelectedTab = Find(Of TabPage)(window, "ZoneTabPage")
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtZoneNameSetting")
                Click(window, "tsbZoneNameNew")
                ' New appends a row, and its name goes into column 1 of the last row.
                Type(sheet, 1, sheet.MaxRows - 1, "Floor 7")
                ' A typed name with an excluded character is refused.
                Dim changing As Integer = 0
                ' The handler is added after the valid name, so the counter sees only events from
                ' the refused entry.
                AddHandler sheet.ValueChanging, Sub(s, e) changing += 1
                ' The slash is refused: the cell keeps Floor 7, ValueChanging never fires, and
                ' message 208 with column 1's caption is the only message collected.
                Type(sheet, 1, sheet.MaxRows - 1, "Floor/7")
                refused = window.MessageManager.GetMessage(208, sheet.ColumnHeaders(1).Caption)
                Assert.AreEqual("Floor 7", sheet.GetValue(New Position(1, sheet.MaxRows - 1)))
                Assert.AreEqual(0, changing)
                ' Copying the new row appends Floor 8, counted up from Floor 7, to FloorNames.
                Click(window, "tsbZoneNameCopy")
                ' The third list, named after the second level, is the tenants a unit's Tenant column offers.
                Find(Of ComboBox)(window, "cmbZoneName").SelectedIndex = 2
                Click(window, "tsbZoneNameNew")
                Type(sheet, 1, sheet.MaxRows - 1, "Shop")
            End Sub)
        ' refused is set inside the window callback and compared only once WithWindow has
        ' returned.
        Assert.AreEqual({refused}, messages)
        Dim names As String() = settings.ZoneNameSetting.FloorNames.Select(Function(n) n.Name).ToArray()
        ' Only the last two floor names are compared, so names that the settings held before the
        ' test do not affect the result.
        Assert.AreEqual({"Floor 7", "Floor 8"}, names.Skip(names.Length - 2).ToArray())
        Assert.AreEqual("Shop", settings.ZoneNameSetting.TenantNames.Last().Name)
    End Sub

    <Test>
    Public Sub ControlCommunication_NewBacnetTouch_RowsAreAddedEditedSavedAndReopened()
        Dim messages As New List(Of String)
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.BACnet, "BACnet touch 080")
        SelectTab(window, "tabSetting", "ControlCommunicationTabPage")
        ' New gives the controller's objects and the control priorities.
        Dim objects As SettingSheet = Find(Of SettingSheet)(window, "ControlObjectSheet")
        Dim priorities As SettingSheet = Find(Of SettingSheet)(window, "ControlPrioritySheet")
        ' A new BACnet touch 080 file starts with 12 control objects and 7 priority rows.
        Assert.That(objects.MaxRows, [Is].EqualTo(12))
        Assert.That(priorities.MaxRows, [Is].EqualTo(7))
        ' Each sub-tab: two rows added, the row filled keeps its two cells, the other is deleted.
        Dim addFillDelete As Action(Of String, Integer, String, String) =
            Sub(name, filled, first, second)
                SelectTab(window, "ControlCommunicationTabControl", name & "TabPage")
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, name & "Sheet")
                Find(Of Button)(window, name & "AddButton").PerformClick()
                Find(Of Button)(window, name & "AddButton").PerformClick()
                Type(sheet, 0, filled, first)
                Type(sheet, 1, filled, second)
                SelectRows(sheet, 1 - filled)
                Find(Of Button)(window, name & "DeleteButton").PerformClick()
            End Sub
        AnsweringMessages(messages,
            Sub()
                ' Column 2 of object 0 is its name, and column 1 of priority row 4 is saved as
                ' ControlPriorities(4).Priority 2.
                Type(objects, 2, 0, "Head office")
                Type(priorities, 1, 4, "2")
                ' Address octets typed with leading zeros are saved and shown again without them.
                addFillDelete("ControlLink", 0, "192.168.001.020", "5")
                addFillDelete("ControlPartner", 0, "10.0.0.7", "Annex")
                ' For foreign devices, column 0 is the system number and column 1 the address, the
                ' reverse of the link and partner sheets.
                addFillDelete("ControlForeignDevice", 1, "3", "10.0.0.8")
            End Sub)
        ' Only the deletes ask (286).
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(286), window.MessageManager.GetMessage(286), window.MessageManager.GetMessage(286)}))
        ' SaveAs reads the file back, so each list below holds only the row that survived its
        ' delete, and the three 286 questions were one per delete.
        Dim saved As Settings = SaveAs(window)
        Assert.That(saved.ControlObjects(0).Name, [Is].EqualTo("Head office"))
        Assert.That(saved.ControlPriorities(4).Priority, [Is].EqualTo(2))
        Assert.That(saved.LinkControllers.Select(Function(l) l.IPAddress & "/" & l.IndoorInputNo1), [Is].EqualTo({"192.168.1.20/5"}))
        Assert.That(saved.CommunicationPartners.Select(Function(p) p.IPAddress & "/" & p.Name), [Is].EqualTo({"10.0.0.7/Annex"}))
        Assert.That(saved.ForeignDevices.Select(Function(d) d.SystemNo & "/" & d.IPAddress), [Is].EqualTo({"3/10.0.0.8"}))
        ' Opened again, the sheets show the file's rows.
        window = Reopen()
        ' The reopened window fills each sheet from the file, so the stripped address and the
        ' surviving rows show again.
        Assert.That(Find(Of SettingSheet)(window, "ControlLinkSheet").GetText(0, 0), [Is].EqualTo("192.168.1.20"))
        Assert.That(Find(Of SettingSheet)(window, "ControlObjectSheet").GetText(2, 0), [Is].EqualTo("Head office"))
        Assert.That(Find(Of SettingSheet)(window, "ControlForeignDeviceSheet").GetText(1, 0), [Is].EqualTo("10.0.0.8"))
    End Sub

    <Test>
    Public Sub ControlIndoor_SetReleaseAndMode_AreSavedForTheIndoorUnits()
        ' Model 7 with Touch080 is shown as BACnet touch 080 in
        ' FileUpload_OpensTheUploadWindowOnTheFile. Two units, Hall and Office, and two gateways
        ' are prepared.
        Dim window As SystemConfigurationWindow = OpenFile(SystemTypes.BACnet, 7, ServerTypes.Touch080,
            Sub(settings)
                AddIndoorUnits(settings, "Hall", "Office")
                settings.SystemSetting.GatewayCount = 2
            End Sub)
        Dim messages As New List(Of String)
        Dim dio As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingDio")
        ' BACnet's DIO is its gateways': Gateway1's DIO count on Server Setting, then its channels' functions on the interface page (two system alarm outputs on its first two OUT rows).
        AnsweringMessages(messages,
            Sub()
                ' Server sheet row 1 is Gateway1, whose DIO count of 1 gives the interface page
                ' its channels.
                Type(Find(Of SettingSheet)(window, "shtServerSetting"), ServerSettingColumns.DigitalIOCount, 1, "1")
                SelectTab(window, "tabSetting", "ServerTabPage")
                SelectTab(window, "tabServer", "InterfaceSettingTabPage")
                ' Channels 0 and 1 get Demand and FireAlarm. Channels 4 and 5 both get
                ' System_Alarm_Output, and the second of those is refused.
                For Each channel As Tuple(Of Integer, Midarel.IOFunctions) In {Tuple.Create(0, Midarel.IOFunctions.Demand), Tuple.Create(1, Midarel.IOFunctions.FireAlarm), Tuple.Create(4, Midarel.IOFunctions.System_Alarm_Output), Tuple.Create(5, Midarel.IOFunctions.System_Alarm_Output)}
                    ' Each function is written as its enum value through the active cell in edit
                    ' state, rather than typed as text.
                    dio.ActivePosition = New Position(0, channel.Item1)
                    dio.EditState = True
                    dio.ActiveCell.Value = CInt(channel.Item2)
                    dio.EditState = False
                Next
            End Sub)
        ' Gateway1's channels are named after their place; the second system alarm output is refused.
        Assert.That(dio.RowHeaders(2, 1).Caption, [Is].EqualTo("DIO1 2 IN"))
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(MessageID.Info_BoundSystemAlarmOutput)}))
        ' The list is cleared so the control-tab steps are checked on their own.
        messages.Clear()
        SelectTab(window, "tabSetting", "ControlIndoorTabPage")
        Dim demand As SettingSheet = Find(Of SettingSheet)(window, "ControlDemandSheet")
        Dim fire As SettingSheet = Find(Of SettingSheet)(window, "ControlFireAlarmSheet")
        Dim mode As SettingSheet = Find(Of SettingSheet)(window, "ControlModeSheet")
        ' One row per indoor unit, one column per channel of the tab's function.
        Assert.That(demand.MaxRows, [Is].EqualTo(2))
        ' Column 1 is the channel column, as the fire sheet's column 1 header shows; the demand
        ' cell set below is in it.
        Assert.That(demand.MaxColumns, [Is].EqualTo(2))
        Assert.That(fire.ColumnHeaders(1).Caption, [Is].EqualTo("DIO1 2 IN"))
        ' The buttons' captions come from the control resource (the designer's Japanese has no glyphs in Mono's font).
        Assert.That({Find(Of Button)(window, "ControlSetupActionButton").Text, Find(Of Button)(window, "ControlReleaseActionButton").Text}, [Is].EqualTo({"Set", "Release"}))
        AnsweringMessages(messages,
            Sub()
                SelectTab(window, "ControlIndoorTabControl", "ControlDemandTabPage")
                ' Level 2 is chosen, then Set on row 1 (Office), column 1. Only Office gets the
                ' demand channel and level 2, while Hall keeps channel 0 and level -1.
                Find(Of ComboBox)(window, "ControlLevelComboBox").SelectedValue = 2
                demand.ActivePosition = New Position(1, 1)
                Find(Of Button)(window, "ControlSetupActionButton").PerformClick()
                SelectTab(window, "ControlIndoorTabControl", "ControlFireAlarmTabPage")
                ' Set on both units' fire cells (column 1, rows 0 and 1), then Release on row 0
                ' alone, so only Office keeps the fire alarm channel, saved as demandNo + 1.
                fire.UIReSelection(New Range(1, 0, 1, 1))
                Find(Of Button)(window, "ControlSetupActionButton").PerformClick()
                fire.UIReSelection(New Range(1, 0, 1, 0))
                Find(Of Button)(window, "ControlReleaseActionButton").PerformClick()
                SelectTab(window, "ControlIndoorTabControl", "ControlModeTabPage")
                ' Space on column 2 of Hall's mode row and 24 in column 7 are saved as
                ' OperationMode 2 and HeatSetTemperature 24.0.
                mode.ActivePosition = New Position(2, 0)
                PressKey(mode, Keys.Space)
                Type(mode, 7, 0, "24")
            End Sub)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Assert.That(demand.GetText(1, 1), [Is].EqualTo("2"))
        ' Save is used rather than SaveAs because the file came from OpenFile, so the overwrite
        ' question 226 is expected.
        Dim saved As Settings = Save(window)
        Dim units As List(Of IndoorSetting) = saved.ZoneSetting.GetIndoorList()
        ' This is the unique number of Gateway1's channel 0. The fire alarm on channel 1 is
        ' asserted as this plus one.
        Dim demandNo As Integer = saved.GetInterfaceUniqueNo(0, 0, 0, Midarel.IFFunctions.Dio)
        Assert.That(units.Select(Function(u) u.DemandChannel & "/" & u.DemandLevel), [Is].EqualTo({"0/-1", demandNo & "/2"}))
        Assert.That(units.Select(Function(u) u.FireAlarmChannel), [Is].EqualTo({0, demandNo + 1}))
        ' The fire alarm function is stored on the first gateway's DIO interface, not on a
        ' server's.
        Assert.That(saved.GatawayServerSettings(0).DigitalIOInterface(0).Channels(1).IOFunction, [Is].EqualTo(Midarel.IOFunctions.FireAlarm))
        Assert.That(units(0).ControlLink.Mode.OperationMode, [Is].EqualTo(2))
        Assert.That(units(0).ControlLink.Mode.HeatSetTemperature, [Is].EqualTo(24.0))
        ' Opened again, the fire-alarm cells are kept, and saved again.
        window = Reopen()
        SelectTab(window, "tabSetting", "ControlIndoorTabPage")
        fire = Find(Of SettingSheet)(window, "ControlFireAlarmSheet")
        ' After reopening, Hall's fire cell reads False and Office's reads True.
        Assert.That({fire(1, 0).Value, fire(1, 1).Value}, [Is].EqualTo({False, True}))
        ' Unedited, File > Save rewrites the file without asking.
        Click(window, "FileSaveToolStripMenuItem")
        ' The file read after the unedited save still has Hall on 0 and Office on demandNo + 1.
        Assert.That(New SFC.Manager.SettingManager().Read(_path).ZoneSetting.GetIndoorList().Select(Function(u) u.FireAlarmChannel), [Is].EqualTo({0, demandNo + 1}))
    End Sub

    ''' <summary>BACnet DEF output: each gateway is checked on its own server sheet row (Gateway1's name, then a private address on Gateway1, then on Gateway2); past them, two system alarm outputs on Gateway1's channels are refused (3607).</summary>
    <Test>
    Public Sub BACnetDefOutput_ChecksTheGatewayRowThenTheSystemAlarmOutputs()
        Dim window As SystemConfigurationWindow = OpenFile(SystemTypes.BACnet, 7, ServerTypes.Touch080,
            Sub(settings)
                settings.SystemSetting.BuildingName = "Tower"
                settings.SystemSetting.GatewayCount = 2
                ' One unit counted and none set: the checks after these stop at 221.
                settings.SystemSetting.IndoorUnitCount = 1
                settings.WebServerSetting.IPAddress = "203.0.113.10"
                settings.ServerSettings(0).IPAddress = "203.0.113.11"
                ' The comma in Gateway1's name is the first thing the output stops at.
                settings.GatawayServerSettings(0).Name = "Gate,1"
                settings.GatawayServerSettings(0).IPAddress = "10.0.0.21"
                settings.GatawayServerSettings(1).IPAddress = "10.0.0.22"
                For Each channel As Integer In {4, 5}
                    settings.GatawayServerSettings(0).DigitalIOInterface(0).Channels(channel).IOFunction = Midarel.IOFunctions.System_Alarm_Output
                Next
            End Sub)
        Dim servers As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
        ' File > Output DEF Files: the overwrite question answered OK, the folder dialog with the file's folder; the check's message is the last.
        Dim defOutput As Func(Of String) = Function() ChoosingFile(Nothing, Sub() Click(window, "FileDefOutputToolStripMenuItem"), "OK", DialogResult.OK).Last()
        ' Message 208 is built from 289 and 237 and formatted with row 1's caption. The check also
        ' moves the cursor to column 0 of row 1.
        Assert.That(defOutput(), [Is].EqualTo(String.Format(window.MessageManager.GetMessage(208, window.MessageManager.GetMessage(289, window.MessageManager.GetMessage(237))), servers.RowHeaders(0, 1).Caption)).And.Contains(servers.RowHeaders(0, 1).Caption))
        Assert.That(servers.ActivePosition, [Is].EqualTo(New Position(0, 1)))
        ' After the rename, the next failure is message 266 with the cursor on Gateway1's address,
        ' column 1 of row 1.
        Type(servers, 0, 1, "Gateway one")
        Assert.That(defOutput(), [Is].EqualTo(window.MessageManager.GetMessage(266)))
        Assert.That(servers.ActivePosition, [Is].EqualTo(New Position(1, 1)))
        ' Once Gateway1's address is replaced, 266 comes again, now on Gateway2's row 2.
        Type(servers, 1, 1, "203.0.113.21")
        Assert.That(defOutput(), [Is].EqualTo(window.MessageManager.GetMessage(266)))
        Assert.That(servers.ActivePosition, [Is].EqualTo(New Position(1, 2)))
        Type(servers, 1, 2, "203.0.113.22")
        ' With both gateways passing, the two System_Alarm_Output channels 4 and 5 set on Gateway1
        ' in prepare are refused with 3607, naming the function.
        Assert.That(defOutput(), [Is].EqualTo(window.MessageManager.GetMessage(3607, Midarel.IOFunctions.System_Alarm_Output.ToString())))
    End Sub

    ''' <summary>NAS remote and Multi remote DEF output: Gateway2 is checked on its own server sheet row (its name, then a private address); Multi remote then names the outdoor row without an interface (214).</summary>
    <TestCase(SystemTypes.NASRemote)>
    <TestCase(SystemTypes.MultiRemote)>
    Public Sub RemoteDefOutput_ChecksGateway2OnItsRow(ByVal system As SystemTypes)
        ' Model 1 with no server type. Gateway1's address is already public in prepare, so the
        ' checks go straight to Gateway2's row.
        Dim window As SystemConfigurationWindow = OpenFile(system, 1, ServerTypes.None,
            Sub(settings)
                settings.SystemSetting.BuildingName = "Tower"
                settings.SystemSetting.GatewayCount = 2
                settings.WebServerSetting.IPAddress = "203.0.113.10"
                settings.ServerSettings(0).IPAddress = "203.0.113.11"
                settings.GatawayServerSettings(0).IPAddress = "203.0.113.21"
                settings.GatawayServerSettings(1).Name = "Gate,2"
                settings.GatawayServerSettings(1).IPAddress = "10.0.0.22"
                ' One outdoor unit, No 1 at line address 1, with no interface. Multi remote stops
                ' on it after the gateways.
                settings.OutdoorSettings.Add(New OutdoorSetting With {.No = 1, .LineAddress = 1, .CombinatedModel = "OU-160"})
            End Sub)
        Dim servers As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
        Dim defOutput As Func(Of String) = Function() ChoosingFile(Nothing, Sub() Click(window, "FileDefOutputToolStripMenuItem"), "OK", DialogResult.OK).Last()
        Assert.That(defOutput(), [Is].EqualTo(String.Format(window.MessageManager.GetMessage(208, window.MessageManager.GetMessage(289, window.MessageManager.GetMessage(237))), servers.RowHeaders(0, 2).Caption)))
        Assert.That(servers.ActivePosition, [Is].EqualTo(New Position(0, 2)))
        Type(servers, 0, 2, "Gateway two")
        Assert.That(defOutput(), [Is].EqualTo(window.MessageManager.GetMessage(266)))
        Assert.That(servers.ActivePosition, [Is].EqualTo(New Position(1, 2)))
        ' Only Multi remote goes on: with Gateway2's address replaced, message 214 names outdoor
        ' column 1 and the value 1, and the outdoor cursor moves to row 0, column 1.
        If system = SystemTypes.MultiRemote Then
            Dim outdoor As SettingSheet = Find(Of SettingSheet)(window, "shtOutdoor")
            Type(servers, 1, 2, "203.0.113.22")
            Assert.That(defOutput(), [Is].EqualTo(window.MessageManager.GetMessage(214, outdoor.ColumnHeaders(1).Caption, 1)))
            Assert.That(outdoor.ActivePosition, [Is].EqualTo(New Position(1, 0)))
        End If
    End Sub

    ''' <summary>TSC1 CT: a Demand channel set on the interface page brings the Demand tabs back; their levels are saved.</summary>
    <Test>
    Public Sub Demand_DemandChannel_ShowsTheDemandTabsWhoseLevelsAreSaved()
        ' Model 2 with TypeCT. Two indoor units and one outdoor unit named Roof are prepared.
        Dim window As SystemConfigurationWindow = OpenFile(SystemTypes.TSC1, 2, ServerTypes.TypeCT,
            Sub(settings)
                AddIndoorUnits(settings, "Hall", "Office")
                settings.OutdoorSettings.Add(New OutdoorSetting With {.No = 1, .UnitName = "Roof"})
            End Sub)
        Dim messages As New List(Of String)
        ' Opened from the recent files, the Indoor tab (no zone tree for TSC1) lists the file's units.
        Dim units As SettingSheet = Find(Of SettingSheet)(window, "shtIndoor")
        Assert.That(Enumerable.Range(0, units.MaxRows).Select(Function(r) units.GetText(8, r)), [Is].EqualTo({"Hall", "Office"}))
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
        Assert.That(tabs.TabPages.ContainsKey("DemandTabPage"), [Is].True)
        ' The page taken off at start has its control resource too: levels to choose, captions.
        Assert.That(Find(Of ComboBox)(window, "DemandIndoorComboBox").Items.Count, [Is].EqualTo(4))
        SelectTab(window, "tabSetting", "DemandTabPage")
        Dim indoor As SettingSheet = Find(Of SettingSheet)(window, "DemandIndoorSheet")
        Dim outdoor As SettingSheet = Find(Of SettingSheet)(window, "DemandOutdoorSheet")
        Assert.That(indoor.MaxRows, [Is].EqualTo(2))
        Assert.That(indoor.Columns(5).Hidden, [Is].False)
        Assert.That({Find(Of Button)(window, "DemandIndoorSetupActionButton").Text, Find(Of Button)(window, "DemandOutdoorReleaseActionButton").Text}, [Is].EqualTo({"Set", "Release"}))
        AnsweringMessages(messages,
            Sub()
                indoor.ActivePosition = New Position(0, 0)
                ' Hall (row 0) gets level 3, shown as "Demand level 3" in column 5 and saved as
                ' DemandLevel 3.
                Find(Of ComboBox)(window, "DemandIndoorComboBox").SelectedValue = 3
                Find(Of Button)(window, "DemandIndoorSetupActionButton").PerformClick()
                ' Office (row 1) is Set and then Released, so it ends at -1, the value a unit
                ' without a level is saved with.
                indoor.ActivePosition = New Position(0, 1)
                Find(Of Button)(window, "DemandIndoorSetupActionButton").PerformClick()
                Find(Of Button)(window, "DemandIndoorReleaseActionButton").PerformClick()
                SelectTab(window, "DemandTabControl", "DemandOutdoorTabPage")
                outdoor.ActivePosition = New Position(0, 0)
                ' Roof, the only outdoor row, is saved with DemandLevel 60.
                Find(Of ComboBox)(window, "DemandOutdoorComboBox").SelectedValue = 60
                Find(Of Button)(window, "DemandOutdoorSetupActionButton").PerformClick()
            End Sub)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Assert.That(indoor.GetText(5, 0), [Is].EqualTo("Demand level 3"))
        ' Save answers the overwrite question, and the read-back file is asserted below.
        Dim saved As Settings = Save(window)
        Assert.That(saved.ZoneSetting.GetIndoorList().Select(Function(u) u.DemandLevel), [Is].EqualTo({3, -1}))
        Assert.That(saved.OutdoorSettings(0).DemandLevel, [Is].EqualTo(60))
        Assert.That(saved.ServerSettings(0).DigitalIOInterface(0).Channels(0).IOFunction, [Is].EqualTo(Midarel.IOFunctions.Demand))
    End Sub

    <Test>
    Public Sub DigitalIOEquipment_NewCopyMultiCopyDeleteAndEdit_AreSaved()
        Dim messages As New List(Of String)
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.WirelessDIO, "TSC128")
        SelectTab(window, "tabSetting", "DigitalIOEquipmentTabPage")
        Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtDigitalIOEquipment")
        AnsweringMessages(messages,
            Sub()
                Click(window, "OperationDigitalIOEquipmentNewToolStripMenuItem")
                ' Columns 4, 15 and 16 hold name, power factor and equipment number, saved as Pump
                ' 1, 0.8 and 12.
                Type(sheet, 4, 0, "Pump 1")
                Type(sheet, 15, 0, "0.8")
                Type(sheet, 16, 0, "12")
                SelectRows(sheet, 0)
                ' Copying row 0 gives Pump 2 in row 1, which is then selected for the multi copy.
                Click(window, "OperationDigitalIOEquipmentCopyToolStripMenuItem")
                SelectRows(sheet, 1)
            End Sub)
        ' Multi copy: the count is typed into the copy dialog.
        AnsweringMessages(messages, Sub() Click(window, "OperationDigitalIOEquipmentMultiCopyToolStripMenuItem"),
            Sub(dialog)
                ' The count is set through Text rather than Value; the multi copy then yields Pump
                ' 3 and Pump 4.
                Find(Of NumericUpDown)(dialog, "nudUnitCount").Text = "2"
                Find(Of Button)(dialog, "btnOK").PerformClick()
            End Sub)
        AnsweringMessages(messages,
            Sub()
                ' Row 2 is Pump 3, and deleting it leaves Pump 1, Pump 2, Pump 4.
                SelectRows(sheet, 2)
                Click(window, "OperationDigitalIOEquipmentDeleteToolStripMenuItem")
            End Sub)
        ' Only the delete asks.
        Assert.That(messages.Count, [Is].EqualTo(1))
        Dim saved As Settings = SaveAs(window)
        Assert.That(saved.DigitalIOEquipmentSettings.Select(Function(d) d.EquipmentName), [Is].EqualTo({"Pump 1", "Pump 2", "Pump 4"}))
        Assert.That(saved.DigitalIOEquipmentSettings(0).PowerFactor, [Is].EqualTo(0.8))
        Assert.That(saved.DigitalIOEquipmentSettings(0).EquipmentNumber, [Is].EqualTo(12))
        window = Reopen()
        ' After reopening, Pump 4 sits in row 2.
        Assert.That(Find(Of SettingSheet)(window, "shtDigitalIOEquipment").GetText(4, 2), [Is].EqualTo("Pump 4"))
    End Sub

    <Test>
    Public Sub SystemEventPriority_AnsweredYes_GoesToTheNewFilesControlObjects()
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.BACnet, "BACnet touch 080")
        Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtSystem")
        ' Yes to ChangePriority applies 5 to every control object of the new file, and Distinct
        ' collapses them to {5}.
        Dim messages As List(Of String) = CloseMessages(Sub() Type(sheet, 0, SystemSettingRows.PriorityOfEvent, "5"), DialogResult.Yes)
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(MessageCodes.ChangePriority)}))
        Assert.That(window.Settings.ControlObjects.Select(Function(o) o.EventPriority).Distinct(), [Is].EqualTo({5}))
    End Sub

    <Test>
    Public Sub CompliantCommercial_PulseChannel_IsSavedInTheCompliantControllerAndReopened()
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.FloorStandingCommercial)
        SelectTab(window, "tabSetting", "ServerTabPage")
        Dim servers As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
        ' For this system the compliant controller's row 14 is visible on the server sheet.
        Assert.That(servers.Rows(14).Hidden, [Is].False)
        ' Column 6 of row 14 set to 1 is saved as CompliantSetting.PulseCount 1, and eight pulse
        ' rows show.
        Type(servers, 6, 14, "1")
        SelectTab(window, "tabServer", "InterfaceSettingTabPage")
        Dim pulse As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingPulse")
        Assert.That(Enumerable.Range(0, pulse.MaxRows).Count(Function(r) Not pulse.Rows(r).Hidden), [Is].EqualTo(8))
        ' Row 2's function, pulse constant and display name are saved on
        ' PulseInterface(0).Channels(2).
        Type(pulse, 0, 2, "Pulse")
        Type(pulse, 1, 2, "12.5")
        Type(pulse, 2, 2, "Meter A")
        Dim saved As Settings = SaveAs(window)
        ' SaveAs leaves the window unedited.
        Assert.That(window.IsEdited, [Is].False)
        Dim channel As Channel = saved.CompliantSetting.PulseInterface(0).Channels(2)
        ' CObj boxes the count, so one array mixes integer, enum, double and string for a single
        ' comparison.
        Assert.That({CObj(saved.CompliantSetting.PulseCount), channel.IOFunction, channel.PulseConstants, channel.DisplayName},
                    [Is].EqualTo({CObj(1), Midarel.IOFunctions.Pulse, 12.5, "Meter A"}))
        pulse = Find(Of SettingSheet)(Reopen(), "shtInterfaceSettingPulse")
        ' Row 8 stays hidden after reopening: one pulse interface shows rows 0 to 7 only.
        Assert.That({pulse.GetText(0, 2), pulse.GetText(1, 2), pulse.GetText(2, 2), pulse.Rows(8).Hidden.ToString()}, [Is].EqualTo({"Pulse", "12.5", "Meter A", "True"}))
    End Sub

    ''' <summary>BACnet touch 080: indoor insert, up, down and clear numbers (asked) are saved; Touch screen adds a unit on its floor.</summary>
    <Test>
    Public Sub Indoor_InsertUpDownAndClearNumbers_AreSaved()
        Dim window As SystemConfigurationWindow = CreateNew(_main, SystemTypes.BACnet, "BACnet touch 080")
        SelectTab(window, "tabSetting", "IndoorTabPage")
        Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtIndoor")
        Dim messages As List(Of String) = CloseMessages(
            Sub()
                For Each name As String In {"Hall", "Office", "Lab"}
                    Click(window, "OperationIndoorNewToolStripMenuItem")
                    ' Column 24 gets the running row count, 1, 2, 3, as serial numbers that Clear
                    ' later sets to 0.
                    Type(sheet, 8, sheet.MaxRows - 1, name)
                    Type(sheet, 24, sheet.MaxRows - 1, CStr(sheet.MaxRows))
                Next
                SelectRows(sheet, 1)
                ' Insert at row 1 puts a blank unit before Office: Hall, "", Office, Lab.
                Click(window, "OperationIndoorInsertToolStripMenuItem")
                SelectRows(sheet, 2)
                ' Up on row 2 moves Office above the blank: Hall, Office, "", Lab.
                Click(window, "OperationIndoorUpToolStripMenuItem")
                SelectRows(sheet, 0)
                ' Down on row 0 moves Hall below Office: Office, Hall, "", Lab.
                Click(window, "OperationIndoorDownToolStripMenuItem")
                ' Clear asks ClearSerialNo, which is answered OK, and every serial is saved as 0.
                Click(window, "OperationIndoorClearToolStripMenuItem")
            End Sub, DialogResult.OK)
        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(Midarel.MessageCodes.ClearSerialNo)}))
        Dim units As List(Of IndoorSetting) = SaveAs(window).ZoneSetting.GetIndoorList()
        Assert.That(units.Select(Function(u) u.UnitName & "/" & u.LocalSerialNo), [Is].EqualTo({"Office/0", "Hall/0", "/0", "Lab/0"}))
        ' Touch screen adds its units too (on the floor that holds them).
        Dim touch As SystemConfigurationWindow = OpenFile(SystemTypes.TouchScreen, 1, ServerTypes.None, Sub(settings) settings.ZoneSetting.Add(New ZoneComposite("1F")))
        SelectTab(touch, "tabSetting", "IndoorTabPage")
        Dim tree As TreeView = Find(Of TreeView)(touch, "ZoneTreeView")
        tree.SelectedNode = tree.Nodes(0).Nodes(0)
        ' New on that floor adds exactly one row and raises no message.
        Assert.That(CloseMessages(Sub() Click(touch, "OperationIndoorNewToolStripMenuItem"), DialogResult.OK), [Is].Empty)
        Assert.That(Find(Of SettingSheet)(touch, "shtIndoor").MaxRows, [Is].EqualTo(1))
    End Sub

    ''' <summary>File > Upload opens the upload window on the file: its model and path.</summary>
    <Test>
    Public Sub FileUpload_OpensTheUploadWindowOnTheFile()
        ' The empty prepare leaves the default settings unchanged.
        Dim window As SystemConfigurationWindow = OpenFile(SystemTypes.BACnet, 7, ServerTypes.Touch080, Sub(settings) Return)
        Dim shown As String() = Nothing
        Dim messages As New List(Of String)
        AnsweringMessages(messages, Sub() Click(window, "FileUploadToolStripMenuItem"),
            Sub(upload)
                ' Both values are read inside the upload window before it is closed, so the test
                ' does not wait on it.
                shown = {Find(Of ComboBox)(upload, "TargetSystemModelComboBox").Text, Find(Of TextBox)(upload, "DataFileTextBox").Text}
                upload.Close()
            End Sub)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        ' The window shows the model as BACnet touch 080 and the data file as the test's path.
        Assert.That(shown, [Is].EqualTo({"BACnet touch 080", _path}))
    End Sub

    ''' <summary>File > Close of an edited file asks (205): Cancel keeps the window, Yes saves and closes it.</summary>
    <Test>
    Public Sub FileClose_Edited_AsksThenSaves()
        Dim window As SystemConfigurationWindow = OpenFile(SystemTypes.Standard, 1, ServerTypes.None, Sub(settings) Return)
        ' Row 0 of the system sheet is the building name, and typing it marks the file edited.
        Type(Find(Of SettingSheet)(window, "shtSystem"), 0, 0, "Tower")
        ' Message 205 is formatted with the bare file name.
        Dim question As String = String.Format(window.MessageManager.GetMessage(205), IO.Path.GetFileName(_path))
        Assert.That(CloseMessages(Sub() Click(window, "FileCloseToolStripMenuItem"), DialogResult.Cancel), [Is].EqualTo({question}))
        Assert.That(window.Visible, [Is].True)
        ' Yes saves before the window closes, so the file read afterwards holds Tower.
        Assert.That(CloseMessages(Sub() Click(window, "FileCloseToolStripMenuItem"), DialogResult.Yes), [Is].EqualTo({question}))
        Assert.That(window.IsDisposed, [Is].True)
        Assert.That(New SFC.Manager.SettingManager().Read(_path).SystemSetting.BuildingName, [Is].EqualTo("Tower"))
    End Sub

End Class

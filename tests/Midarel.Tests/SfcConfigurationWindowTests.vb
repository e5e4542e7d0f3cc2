Imports System.Collections.Generic
Imports System.Reflection
Imports System.Threading
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC
Imports Midarel.SFC.UI.Forms.Control

''' <summary>
''' MidarelSFC's configuration window as File > New opens it, tab by tab: zones and indoor units,
''' outdoor model, interface setting page, system tab; edits saved and read back from the file.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcConfigurationWindowTests

    Private _path As String

    <SetUp>
    Public Sub SetUp()
        _path = IO.Path.Combine(IO.Path.GetTempPath(), "SfcConfigurationWindowTests-" & Guid.NewGuid().ToString("N") & ".msf")
    End Sub

    <TearDown>
    Public Sub TearDown()
        IO.File.Delete(_path)
    End Sub

    ''' <summary>
    ''' The main window as Startup makes it, then File > New with the system (and model, when given)
    ''' chosen in the system select dialog: the configuration window it opens. act runs on it; it is
    ''' closed unsaved afterwards.
    ''' </summary>
    Private Shared Sub WithNewWindow(ByVal system As Midarel.SystemTypes, ByVal act As Action(Of SystemConfigurationWindow), Optional ByVal model As String = Nothing, Optional ByVal secretMode As Boolean = False)
        Using main As MainWindow = NewMainWindow()
            ' Secret mode as the main window has it after its password dialog passed.
            main.IsSecretMode = secretMode
            Dim window As SystemConfigurationWindow = CreateNew(main, system, model)
            Try
                act(window)
            Finally
                window.IsEdited = False
                window.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>File > Save to the test's path (the path a Save As dialog would give), answering the overwrite question.</summary>
    Private Function SaveAs(ByVal window As SystemConfigurationWindow) As Midarel.Entity.Settings
        window.FilePath = _path
        Dim messages As List(Of String) = CloseMessages(Sub() Click(window, "FileSaveToolStripMenuItem"), DialogResult.OK)
        Assert.That(window.IsEdited, [Is].False, String.Join(Environment.NewLine, messages))
        Return New SFC.Manager.SettingManager().Read(_path)
    End Function

    ''' <summary>
    ''' Chiller: child zones are added from the tree's menu, renamed and deleted; units are added
    ''' (new, copy, multi copy), one deleted, models chosen in the indoor model dialog from column 7
    ''' and by Ctrl+V, and units dragged to a second zone; the saved file keeps zones and units.
    ''' </summary>
    <Test>
    Public Sub Chiller_ZonesAndIndoorUnits_AreEditedAndSaved()
        WithNewWindow(Midarel.SystemTypes.Chiller,
            Sub(window)
                Dim messages As New List(Of String)
                SelectTab(window, "tabSetting", "IndoorTabPage")
                Dim tree As TreeView = Find(Of TreeView)(window, "ZoneTreeView")
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtIndoor")
                For Each name As String In {"North", "South", "East"}
                    tree.SelectedNode = tree.Nodes(0)
                    ' The new zone's label is open for editing: the name is typed into it.
                    Click(window, "ZoneAppendToolStripMenuItem")
                    tree.Controls.OfType(Of TextBox)().Single(Function(box) box.Visible).Text = name
                    tree.SelectedNode.EndEdit(False)
                Next
                ' The third zone is deleted again (right click > Delete, answered OK).
                Assert.That(CloseMessages(Sub() Click(window, "ZoneDeleteToolStripMenuItem"), DialogResult.OK), [Is].EqualTo({String.Format(window.MessageManager.GetMessage(204), "East")}))
                tree.SelectedNode = tree.Nodes(0).Nodes(0)
                Click(window, "OperationIndoorNewToolStripMenuItem")
                Type(sheet, 8, 0, "Room1")
                SelectRows(sheet, 0)
                Click(window, "OperationIndoorCopyToolStripMenuItem")
                SelectRows(sheet, 0)
                AnsweringMessages(messages, Sub() Click(window, "OperationIndoorMultiCopyToolStripMenuItem"),
                    Sub(dialog)
                        Find(Of NumericUpDown)(dialog, "nudUnitCount").Value = 2
                        Find(Of Button)(dialog, "btnOK").PerformClick()
                    End Sub)
                Assert.That(Enumerable.Range(0, sheet.MaxRows).Select(Function(r) sheet.GetText(8, r)), [Is].EqualTo({"Room1", "Room2", "Room2", "Room3"}))
                SelectRows(sheet, 1)
                AnsweringMessages(messages, Sub() Click(window, "OperationIndoorDeleteToolStripMenuItem"))
                ' Column 7 opens the indoor model dialog; its choice is the unit's model.
                AnsweringMessages(messages, Sub() ClickCell(sheet, 7, 0),
                    Sub(dialog)
                        Find(Of RadioButton)(dialog, "SMMSRadioButton").Checked = True
                        Find(Of SettingSheet)(dialog, "shtIndoor").ActivePosition = New Position(0, 1)
                        Find(Of Button)(dialog, "btnOK").PerformClick()
                        If dialog.Visible Then dialog.Close()
                    End Sub)
                Assert.That(sheet.GetText(7, 0), [Is].EqualTo("IU-C091"))
                ' Ctrl+V on column 7 looks the copied model name up.
                Clipboard.SetText("IU-W071")
                sheet.ActivePosition = New Position(7, 2)
                PressKey(sheet, Keys.Control Or Keys.V)
                Assert.That(sheet.GetText(7, 2), [Is].EqualTo("IU-W071"))
                ' The last two rows dragged onto the second zone.
                SelectRows(sheet, 1, 2)
                Dim target As TreeNode = tree.Nodes(0).Nodes(1)
                Dim at As Point = tree.PointToScreen(New Point(target.Bounds.X + 2, target.Bounds.Y + 2))
                Dim data As New DataObject(New PSC.Framework.UI.Forms.Control.DragDropRangeItem(sheet, sheet.GetSelectedRows()))
                GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tree, {New DragEventArgs(data, 0, at.X, at.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(Midarel.MessageCodes.DeleteIndoor)}))

                Dim saved As Midarel.Entity.Settings = SaveAs(window)
                Dim zones As List(Of Midarel.Entity.ZoneComposite) = saved.ZoneSetting.Children.OfType(Of Midarel.Entity.ZoneComposite)().ToList()
                Assert.That(zones.Select(Function(z) z.Name), [Is].EqualTo({"North", "South"}))
                Assert.That(zones(0).GetIndoorList().Select(Function(u) u.UnitName), [Is].EqualTo({"Room1"}))
                Assert.That(zones(0).GetIndoorList()(0).ModelName, [Is].EqualTo("IU-C091"))
                Assert.That(zones(1).GetIndoorList().Select(Function(u) u.UnitName & "/" & u.ModelName), [Is].EqualTo({"Room2/", "Room3/IU-W071"}))
            End Sub)
    End Sub

    ''' <summary>
    ''' Secret mode: a unit given a custom model in the indoor model dialog is listed on the Other
    ''' tab, where its file write setting is edited and saved.
    ''' </summary>
    <Test>
    Public Sub Chiller_SecretMode_OtherTabListsCustomUnits()
        WithNewWindow(Midarel.SystemTypes.Chiller,
            Sub(window)
                SelectTab(window, "tabSetting", "IndoorTabPage")
                Dim tree As TreeView = Find(Of TreeView)(window, "ZoneTreeView")
                tree.SelectedNode = tree.Nodes(0)
                Click(window, "ZoneAppendToolStripMenuItem")
                tree.SelectedNode.EndEdit(False)
                Click(window, "OperationIndoorNewToolStripMenuItem")
                Click(window, "OperationIndoorNewToolStripMenuItem")
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtIndoor")
                Type(sheet, 8, 1, "Lab")
                Dim messages As New List(Of String)
                AnsweringMessages(messages, Sub() ClickCell(sheet, 7, 1),
                    Sub(dialog)
                        Find(Of RadioButton)(dialog, "CustomRadioButton").Checked = True
                        Find(Of SettingSheet)(dialog, "shtIndoor").ActivePosition = New Position(0, 0)
                        Find(Of Button)(dialog, "btnOK").PerformClick()
                        If dialog.Visible Then dialog.Close()
                    End Sub)
                SelectTab(window, "tabSetting", "OtherTabPage")
                Dim custom As SettingSheet = Find(Of SettingSheet)(window, "shtCustom")
                Assert.That(Enumerable.Range(0, custom.MaxRows).Select(Function(r) custom.GetText(3, r)), [Is].EqualTo({"Lab"}))
                Type(custom, 4, 0, "No")
                Dim saved As Midarel.Entity.Settings = SaveAs(window)
                Dim units As List(Of Midarel.Entity.IndoorSetting) = saved.ZoneSetting.GetIndoorList()
                Assert.That(messages, [Is].Empty)
                Assert.That(units.Select(Function(u) u.IsCustom & "/" & u.ModelName & "/" & CInt(u.FileWrite)), [Is].EqualTo({"False//1", "True/IU-C071-CI/0"}))
            End Sub, secretMode:=True)
    End Sub

    ''' <summary>
    ''' Outdoor model: the select dialog lists the model names; the choice gives the row its model,
    ''' model name (the first combined model) and model No., which a copy keeps and the saved file
    ''' holds, and a reopened file shows.
    ''' </summary>
    <Test>
    Public Sub Chiller_OutdoorModelChosenInTheDialog_IsCopiedSavedAndReopened()
        WithNewWindow(Midarel.SystemTypes.Chiller,
            Sub(window)
                Dim messages As New List(Of String)
                SelectTab(window, "tabSetting", "OutdoorTabPage")
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtOutdoor")
                Click(window, "OperationOutdoorNewToolStripMenuItem")
                Dim listed As New List(Of String)
                AnsweringMessages(messages, Sub() ClickCell(sheet, 3, 0),
                    Sub(dialog)
                        Find(Of RadioButton)(dialog, "EtcRadioButton").Checked = True
                        Dim list As SettingSheet = Find(Of SettingSheet)(dialog, "shtOutdoor")
                        listed.AddRange(Enumerable.Range(0, list.MaxRows).Select(Function(r) list.GetText(0, r)))
                        list.ActivePosition = New Position(0, 1)
                        Find(Of Button)(dialog, "btnOK").PerformClick()
                        If dialog.Visible Then dialog.Close()
                    End Sub)
                Assert.That(listed, [Is].EqualTo({"OU-080", "OU-160"}))
                Assert.That({sheet.GetText(3, 0), sheet.GetText(4, 0), sheet.GetText(6, 0)}, [Is].EqualTo({"OU-160", "OU-080", "1"}))
                SelectRows(sheet, 0)
                Click(window, "OperationOutdoorCopyToolStripMenuItem")
                Assert.That(messages, [Is].Empty)

                Dim saved As Midarel.Entity.Settings = SaveAs(window)
                Assert.That(saved.OutdoorSettings.Select(Function(o) o.CombinatedModel & "/" & o.ModelName & "/" & o.ModelNo & "/" & o.CapacityNo), [Is].EqualTo({"OU-160/OU-080/1/2", "OU-160/OU-080/1/2"}))
            End Sub)
        Dim reopened As New List(Of String)
        Dim settings As Midarel.Entity.Settings = New SFC.Manager.SettingManager().Read(_path)
        Dim messagesOnOpen As New List(Of String)
        WithWindow(settings, messagesOnOpen, Sub(window) reopened.Add(Find(Of SettingSheet)(window, "shtOutdoor").GetText(3, 1)))
        Assert.That(reopened, [Is].EqualTo({"OU-160"}))
    End Sub

    ''' <summary>
    ''' Interface setting page of a web-based system (Chiller): the server combo lists the web
    ''' converter, whose digital I/O and pulse interfaces (counts typed on the server sheet) the
    ''' page shows; a channel's function and logic are saved and shown again when reopened.
    ''' </summary>
    <Test>
    Public Sub Chiller_InterfaceSettingPage_ShowsTheWebConvertersChannelsAndKeepsTheirFunction()
        WithNewWindow(Midarel.SystemTypes.Chiller,
            Sub(window)
                SelectTab(window, "tabSetting", "ServerTabPage")
                Dim servers As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
                Type(servers, 5, 0, "1")
                Type(servers, 6, 0, "1")
                SelectTab(window, "tabServer", "InterfaceSettingTabPage")
                Dim combo As ComboBox = Find(Of ComboBox)(window, "cmbServer")
                Assert.That(combo.Items.Cast(Of Object)().Select(Function(o) o.ToString()), [Is].EqualTo({window.Settings.WebServerSetting.MasterName}))
                Dim dio As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingDio")
                Dim pulse As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingPulse")
                Assert.That(Enumerable.Range(0, dio.MaxRows).Count(Function(r) Not dio.Rows(r).Hidden), [Is].EqualTo(8))
                Assert.That(Enumerable.Range(0, pulse.MaxRows).Count(Function(r) Not pulse.Rows(r).Hidden), [Is].EqualTo(8))
                Assert.That(dio.Parent, [Is].Not.Null)
                Type(dio, 0, 2, "Demand")
                Type(dio, 1, 2, "Inverted")

                Dim saved As Midarel.Entity.Settings = SaveAs(window)
                Dim channel As Midarel.Entity.Channel = saved.WebServerSetting.DigitalIOInterface(0).Channels(2)
                Assert.That({channel.IOFunction, CType(channel.SignalLogic, Integer)}, [Is].EqualTo({Midarel.IOFunctions.Demand, 1}))
            End Sub)
        Dim shown As New List(Of String)
        WithWindow(New SFC.Manager.SettingManager().Read(_path), New List(Of String),
            Sub(window)
                Dim dio As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingDio")
                shown.Add(dio.GetText(0, 2))
                shown.Add(dio.GetText(1, 2))
            End Sub)
        Assert.That(shown, [Is].EqualTo({"Demand", "Inverted"}))
    End Sub

    ''' <summary>
    ''' System tab (Standard): the Controller No. is stored; a Daily report that is no date gives
    ''' the code's messages (not a date, enter again?) and keeps the date; a date is stored.
    ''' </summary>
    <Test>
    Public Sub Standard_SystemTab_StoresControllerNoAndChecksTheDailyReportDate()
        WithNewWindow(Midarel.SystemTypes.Standard,
            Sub(window)
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtSystem")
                Type(sheet, 0, SystemSettingRows.ControllerNo, "2")
                ' Cancel to "enter the date again?" puts the held date back.
                Dim messages As List(Of String) = CloseMessages(Sub() Type(sheet, 0, SystemSettingRows.DailyReport, "tomorrow"), DialogResult.Cancel)
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(Midarel.MessageCodes.IsSetDefaultDay)}))
                Assert.That(sheet.Rows(SystemSettingRows.DailyReport).ErrorText, [Is].Empty)
                Assert.That(window.Settings.SystemSetting.DailyReport, [Is].EqualTo(Date.MinValue))
                Assert.That(CloseMessages(Sub() Type(sheet, 0, SystemSettingRows.DailyReport, "2026/12/01")), [Is].Empty)

                Dim saved As Midarel.Entity.Settings = SaveAs(window)
                Assert.That(saved.SystemSetting.ControllerNo, [Is].EqualTo(Midarel.ControllerNoTypes.No2))
                Assert.That(saved.SystemSetting.DailyReport, [Is].EqualTo(New Date(2026, 12, 1)))
            End Sub)
    End Sub

    <Test>
    Public Sub Window_OutdoorNewCopyDelete_ChangeTheOutdoorUnits()
        Dim messages As New List(Of String)
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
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
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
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

End Class

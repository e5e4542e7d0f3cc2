Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Midarel
Imports Midarel.Entity
Imports Midarel.SFC
Imports Midarel.SFC.Manager
Imports Midarel.SFC.UI.Forms.Control

''' <summary>The system configuration window's operations and dialogs.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcConfigurationDialogTests

    ''' <summary>Runs act answering message boxes OK; stepToRun runs once on the first dialog of type T shown.</summary>
    Private Shared Sub OnDialog(Of T As Form)(ByVal messages As List(Of String), ByVal act As Action, ByVal stepToRun As Action(Of T))
        ' The predicate chooses which forms are passed to the step, so only forms of type T reach
        ' stepToRun and the DirectCast cannot fail. Message boxes are answered OK.
        Answering(messages, act, DialogResult.OK, {Sub(dialog) stepToRun(DirectCast(dialog, T))}, Function(form) TypeOf form Is T)
    End Sub

    <Test>
    Public Sub TenantSetting_AddRenameAndAssignAZone_ReachTheSettings()
        Dim messages As New List(Of String)
        Dim settings As New Settings(SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        ' The zone root holds two zones, and Floor 2 holds one indoor unit, so one assignment to
        ' Floor 2 can be checked on the zone and on its unit.
        settings.ZoneSetting.Name = "Main building"
        settings.ZoneSetting.Add(New ZoneComposite("Floor 1"))
        Dim floor2 As New ZoneComposite("Floor 2")
        floor2.Add(New IndoorSetting())
        settings.ZoneSetting.Add(floor2)
        Dim shown As New List(Of String)
        WithWindow(settings, messages,
            Sub(window)
                ' Builds the step for the name dialog that Append and Edit open: type the given
                ' name, then press OK.
                Dim typeName As Func(Of String, Action(Of DemandNameSettingDialog)) =
                    Function(name) Sub(dialog)
                                       Find(Of TextBox)(dialog, "txtDemandName").Text = name
                                       Find(Of Button)(dialog, "btnOK").PerformClick()
                                   End Sub
                Assert.That(Item(window, "OperationFilteringToolStripMenuItem").Available, [Is].True)
                OnDialog(Of TenantSettingDialog)(messages,
                    Sub() Click(window, "OperationFilteringToolStripMenuItem"),
                    Sub(tenant)
                        Dim list As ComboBox = Find(Of ComboBox)(tenant, "cmbDemandList")
                        ' After Append the list shows "Shop A". After Edit the same entry shows
                        ' "Shop B", as the single demand at the end confirms.
                        OnDialog(messages, Sub() Click(tenant, "tsbAppend"), typeName("Shop A"))
                        shown.Add(list.Text)
                        OnDialog(messages, Sub() Click(tenant, "tsbEdit"), typeName("Shop B"))
                        shown.Add(list.Text)
                        Dim tree As TreeView = Find(Of TreeView)(tenant, "ZoneTreeView")
                        ' Nodes(0) is the root and Nodes(1) its second child. The later DemandNo
                        ' check shows that this is Floor 2.
                        Dim node As TreeNode = tree.Nodes(0).Nodes(1)
                        Dim bounds As Rectangle = node.Bounds
                        ' OnNodeMouseClick is not public, so it is called through reflection to
                        ' raise NodeMouseClick as if a left click landed 2 pixels inside the node.
                        GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tree, New Object() {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, bounds.X + 2, bounds.Y + 2)})
                        Click(tenant, "tsbSave")
                        tenant.Close()
                    End Sub)
            End Sub)
        ' The collected message texts are passed as the failure message, so an unexpected box
        ' shows up in the test output.
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Assert.That(shown, [Is].EqualTo({"Shop A", "Shop B"}))
        Assert.That(settings.DemandCollection.Demands.Single().Name, [Is].EqualTo("Shop B"))
        ' Demand number 1 reaches Floor 2 and its indoor unit; Floor 1 keeps 0.
        Assert.That(settings.ZoneSetting.GetZoneList().Single(Function(z) z.Name = "Floor 2").DemandNo, [Is].EqualTo(1))
        Assert.That(settings.ZoneSetting.GetZoneList().Single(Function(z) z.Name = "Floor 1").DemandNo, [Is].EqualTo(0))
        Assert.That(floor2.GetIndoorList().Single().DemandNo, [Is].EqualTo(1))
        ' Deleting the recipient (asked, OK) frees its zone and the zone's unit.
        WithWindow(settings, messages,
            Sub(window) OnDialog(Of TenantSettingDialog)(messages,
                Sub() Click(window, "OperationFilteringToolStripMenuItem"),
                Sub(tenant)
                    ' The delete question is answered OK by OnDialog's message answering.
                    Click(tenant, "tsbDelete")
                    Click(tenant, "tsbSave")
                    tenant.Close()
                End Sub))
        ' Deleting the demand resets to 0 the demand number of the zone and of its unit.
        Assert.That(settings.DemandCollection.Demands, [Is].Empty)
        Assert.That(floor2.DemandNo, [Is].EqualTo(0))
        Assert.That(floor2.GetIndoorList().Single().DemandNo, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub MailAndTccLink_FromTheOperationMenu_AreStoredInTheSavedFile()
        Dim messages As New List(Of String)
        Dim folder As String = NewFolder("SfcMail")
        Dim path As String = IO.Path.Combine(folder, "Mail.msf")
        Dim settings As New Settings(SystemTypes.BACnet) With {.SystemModelNo = 1}
        Dim accountShown As Boolean = False
        Try
            ' A shown owner form is needed by OpenWindow, and the test later checks that it is
            ' enabled.
            Using owner As New Form()
                owner.Show()
                Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages, path)
                    Assert.That(Item(window, "OperationMailToolStripMenuItem").Available AndAlso Item(window, "OperationMailToolStripMenuItem").Enabled, [Is].True)
                    Assert.That(Item(window, "OperationTccLinkToolStripMenuItem").Available, [Is].True)
                    OnDialog(Of MailSettingDialog)(messages, Sub() Click(window, "OperationMailToolStripMenuItem"),
                        Sub(dialog)
                            Dim account As Control = Find(Of Control)(dialog, "AccountTextBox")
                            ' The account box's right edge must lie within its parent's client
                            ' width. The result is recorded here and asserted after the dialog
                            ' closes.
                            accountShown = account.Right <= account.Parent.ClientSize.Width
                            Find(Of TextBox)(dialog, "MailAddressTextBox").Text = "alarm@example.com"
                            Find(Of Control)(dialog, "SmtpIpAddressTextBox").Text = "127.0.0.1"
                            Find(Of Button)(dialog, "OKActionButton").PerformClick()
                        End Sub)
                    OnDialog(Of TccLinkSettingDialog)(messages, Sub() Click(window, "OperationTccLinkToolStripMenuItem"),
                        Sub(dialog)
                            ' In the grid, column 1 is the enabled tick and column 2 the address.
                            ' The first OK gives only row 1 an address, "1", and shows 2112, which
                            ' keeps the dialog open. Addresses 3 and 5 are then accepted.
                            Dim grid As DataGridView = Find(Of DataGridView)(dialog, "ChildGridView")
                            grid.Rows(0).Cells(1).Value = True
                            grid.Rows(1).Cells(1).Value = True
                            grid.Rows(1).Cells(2).Value = "1"
                            Find(Of Button)(dialog, "btnOK").PerformClick()
                            ' After the message (2112) the second child gets its own address.
                            grid.Rows(0).Cells(2).Value = "3"
                            grid.Rows(1).Cells(2).Value = "5"
                            Find(Of Button)(dialog, "btnOK").PerformClick()
                        End Sub)
                    ' The authentication rows lie inside the dialog, where they can be typed into.
                    Assert.That(accountShown, [Is].True)
                    Assert.That(window.IsEdited, [Is].True)
                    AnsweringMessages(messages, Sub() Click(window, "FileSaveToolStripMenuItem"))
                    ' The 2112 message from the link dialog comes first, then 226 from the save,
                    ' naming the file.
                    Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(2112, 1), window.MessageManager.GetMessage(226, "Mail.msf")}))
                End Using
            End Using
            ' Reading the saved file back checks that the text addresses "3" and "5" were stored
            ' as the numbers 3 and 5.
            Dim saved As Settings = New SettingManager().Read(path)
            Assert.That(saved.MailSetting.Address, [Is].EqualTo("alarm@example.com"))
            Assert.That(saved.MailSetting.SmtpServer.IPAddress, [Is].EqualTo("127.0.0.1"))
            Assert.That(saved.TccLinkSetting.Children(0).Enabled, [Is].True)
            Assert.That(saved.TccLinkSetting.Children(0).Address, [Is].EqualTo(3))
            Assert.That(saved.TccLinkSetting.Children(1).Enabled, [Is].True)
            Assert.That(saved.TccLinkSetting.Children(1).Address, [Is].EqualTo(5))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Test>
    Public Sub BACnetSettingDefault_AsksItsOwnQuestionThenPutsTheDefaultsBack()
        Dim messages As New List(Of String)
        Dim settings As New Settings(SystemTypes.BACnet) With {.SystemModelNo = 7, .ServerType = ServerTypes.Touch080}
        ' 19200 is not the default, so the 9600 after Default shows that the defaults were put
        ' back.
        settings.BACnetSetting.Baudrate = 19200
        Dim question As String = Nothing
        WithWindow(settings, messages,
            Sub(window)
                ' The question text is read while the window is open; the assertion after the
                ' window closes uses it.
                question = window.MessageManager.GetMessage(714)
                Assert.That(Item(window, "ToolBACnetSettingToolStripMenuItem").Available, [Is].True)
                ' Default asks 714, which is answered OK, and the defaults make the window edited.
                OnDialog(Of BACnetSettingDialog)(messages, Sub() Click(window, "ToolBACnetSettingToolStripMenuItem"),
                    Sub(dialog) Find(Of Button)(dialog, "DefaultButton").PerformClick())
                Assert.That(window.IsEdited, [Is].True)
            End Sub)
        ' 714 is the question, not the mail account check's message.
        Assert.That(messages, [Is].EqualTo({question}))
        ' A trailing "?" shows that 714 is worded as a question.
        Assert.That(question, [Does].EndWith("?"))
        Assert.That(settings.BACnetSetting.Baudrate, [Is].EqualTo(9600))
    End Sub

    <Test>
    Public Sub CheckBeforeOutput_TreeDisplayAndDefOutput_FocusTheFirstProblemThenGoOn()
        Dim messages As New List(Of String)
        Dim folder As String = NewFolder("SfcCheck")
        Dim path As String = IO.Path.Combine(folder, "Check.msf")
        Dim settings As New Settings(SystemTypes.Compliant) With {.SystemModelNo = 1}
        Try
            Using owner As New Form()
                owner.Show()
                Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages, path)
                    Dim tabs As TabControl = Find(Of TabControl)(window, "tabSetting")
                    Dim server As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
                    ' Each check starts from the indoor tab with an empty message list. The
                    ' asserted tab therefore shows where the check moved focus, and the list holds
                    ' only that check's messages.
                    Dim treeDisplay As Action =
                        Sub()
                            tabs.SelectedTab = Find(Of TabPage)(window, "IndoorTabPage")
                            messages.Clear()
                            AnsweringMessages(messages, Sub() Click(window, "OperationTreeDisplayToolStripMenuItem"))
                        End Sub
                    Assert.That(Item(window, "OperationTreeDisplayToolStripMenuItem").Available, [Is].True)
                    ' The compliant check: no building name, then the default address the web converter, the server and the compliant controller share.
                    treeDisplay()
                    ' The first problem is the missing building name: 238 with the caption of the
                    ' system sheet's first row, and the focus moves to the system tab.
                    Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(238, Find(Of SettingSheet)(window, "shtSystem").RowHeaders(0).Caption)}))
                    Assert.That(tabs.SelectedTab.Name, [Is].EqualTo("SystemTabPage"))
                    Type(Find(Of SettingSheet)(window, "shtSystem"), 0, 0, "Tower")
                    ' Each pass finds the server sheet cell that still shares the address and
                    ' focuses it. The message names the row, and a new address is typed into the
                    ' focused cell. The two passes give two different addresses.
                    For Each address As String In {"127.0.0.2", "127.0.0.3"}
                        treeDisplay()
                        Assert.That(messages.Single(), [Does].Contain(server.RowHeaders(0, server.ActivePosition.Row).Caption))
                        Assert.That(tabs.SelectedTab.Name, [Is].EqualTo("ServerTabPage"))
                        Type(server, server.ActivePosition.Column, server.ActivePosition.Row, address)
                    Next
                    ' Checked: the zone name tree opens, and closing it leaves both windows usable.
                    tabs.SelectedTab = Find(Of TabPage)(window, "IndoorTabPage")
                    messages.Clear()
                    ' With every check passed, Tree display opens the zone name dialog, and its
                    ' File > Exit closes it.
                    OnDialog(Of ZoneNameDialog)(messages, Sub() Click(window, "OperationTreeDisplayToolStripMenuItem"), Sub(tree) Click(tree, "FileExitToolStripMenuItem"))
                    Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                    Assert.That(window.Enabled AndAlso owner.Enabled, [Is].True)
                    ' DEF output: save (226), the folder (the file's), the same check, the files, then the upload question.
                    Assert.That(ChoosingFile(Nothing, Sub() Click(window, "FileDefOutputToolStripMenuItem"), "OK", DialogResult.OK), [Is].EqualTo({window.MessageManager.GetMessage(226, "Check.msf")}))
                    ' The folder is kept in the history of the parameter file written at once.
                    Assert.That(New ParameterManager().Read().ProjectEntity.HistoryCollection.GetFileHistory(path).OutputPath, [Is].EqualTo({folder}))
                End Using
            End Using
            ' The DefNo setting names the definition file that DEF output writes into the folder.
            Assert.That(IO.File.Exists(IO.Path.Combine(folder, PSC.Framework.Util.AppUtils.GetAppSetting("DefNo"))), [Is].True)
            Assert.That(New SettingManager().Read(path).SystemSetting.BuildingName, [Is].EqualTo("Tower"))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Test>
    Public Sub UsbAndAllFileOutput_WriteTheUploadFilesToTheChosenDrive()
        Dim folder As String = NewFolder("SfcUsb")
        Dim drive As String = NewFolder("SfcDrive")
        ' The upload folder is the root folder and then the upload folder under the drive folder,
        ' which plays the drive.
        Dim upload As String = IO.Path.Combine(drive, BnifUsbDataManager.RootFolderName, BnifUsbDataManager.UploadFolderName)
        Dim output As Action(Of Settings, Boolean, String) =
            Sub(settings, isSecretMode, itemName)
                Dim messages As New List(Of String)
                Dim path As String = IO.Path.Combine(folder, itemName & ".msf")
                settings.SystemSetting.BuildingName = "Tower"
                For no As Integer = 0 To settings.ServerSettings.Length - 1
                    settings.ServerSettings(no).IPAddress = "127.0.0." & (no + 1)
                Next
                Using owner As New Form()
                    owner.Show()
                    Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages, path, isSecretMode)
                        ' Exactly one of the two output items is available, the one the case
                        ' expects.
                        For Each name As String In {"FileUsbOutputToolStripMenuItem", "FileAllFileOutputToolStripMenuItem"}
                            Assert.That(Item(window, name).Available, [Is].EqualTo(name = itemName), name)
                        Next
                        ' No removable drive here: the drive list gets the folder as the user's drive.
                        OnDialog(Of DriveSelectDialog)(messages, Sub() Click(window, itemName),
                            Sub(dialog)
                                ' The folder is added as a selected drive, with its path in Tag.
                                ' OK is enabled by hand, then pressed.
                                Find(Of ListView)(dialog, "DriveListView").Items.Add(New ListViewItem(drive) With {.Tag = drive, .Selected = True})
                                Find(Of Button)(dialog, "OkActionButton").Enabled = True
                                Find(Of Button)(dialog, "OkActionButton").PerformClick()
                            End Sub)
                        ' Output saves the file (226) and then shows message 3.
                        Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(226, itemName & ".msf"), window.MessageManager.GetMessage(3)}))
                    End Using
                End Using
                Assert.That(IO.File.Exists(IO.Path.Combine(upload, PSC.Framework.Util.AppUtils.GetAppSetting("DefNo"))), [Is].True)
            End Sub
        Try
            ' The BACnet system with a BACnet server shows USB output: the definition files only.
            output(New Settings(SystemTypes.BACnet) With {.SystemModelNo = 15, .ServerType = ServerTypes.BACnet}, False, "FileUsbOutputToolStripMenuItem")
            ' USB output writes the definition file but not the settings file.
            Assert.That(IO.File.Exists(IO.Path.Combine(upload, BnifUsbDataManager.SettingFileName)), [Is].False)
            ' FMC with the foreign controller server shows all-file output in secret mode: the settings file too.
            output(New Settings(SystemTypes.FMC) With {.SystemModelNo = 4, .ServerType = ServerTypes.LANTALIA_LINK_FOR_FMC_FOREIGN_CONTROLLER}, True, "FileAllFileOutputToolStripMenuItem")
            ' All-file output in secret mode also writes the settings file, which reads back with
            ' its FMC system type.
            Assert.That(New SettingManager().Read(IO.Path.Combine(upload, BnifUsbDataManager.SettingFileName)).SystemType, [Is].EqualTo(SystemTypes.FMC))
        Finally
            Directory.Delete(folder, True)
            Directory.Delete(drive, True)
        End Try
    End Sub

    Private Shared Function MailDialog(ByVal settings As Settings) As MailSettingDialog
        Dim dialog As New MailSettingDialog()
        ' The dialog is built without a window. Its model default allows several authentication
        ' methods, so the POP-before-SMTP choice is available.
        dialog.SystemDefault = New Midarel.SFC.Entity.SystemModelDefault With {.IsSupportedMulthSendAuthentication = True}
        dialog.Settings = settings
        Return dialog
    End Function

    Private Shared Sub FillMail(ByVal form As Form, ByVal account As String)
        Find(Of TextBox)(form, "MailAddressTextBox").Text = "alarm@example.com"
        Find(Of Control)(form, "SmtpIpAddressTextBox").Text = "127.0.0.1"
        ' The enum value is used as the index, so the combo's items must follow the enum's order.
        Find(Of ComboBox)(form, "AuthenticationComboBox").SelectedIndex = MailAuthenticationTypes.PopBeforeSmtp
        Find(Of Control)(form, "PopIpAddressTextBox").Text = "127.0.0.2"
        ' The account text is the field under test, and the other fields are valid.
        Find(Of TextBox)(form, "AccountTextBox").Text = account
        Find(Of TextBox)(form, "PasswordTextBox").Text = "secret"
        Find(Of Button)(form, "OKActionButton").PerformClick()
    End Sub

    <Test>
    Public Sub MailSettingDialog_AccountWithSpace_ShowsMessage715AndKeepsSettings()
        Dim settings As New Settings()
        Dim messages As New List(Of String)
        Using dialog As MailSettingDialog = MailDialog(settings)
            ' The check fails and the dialog stays open; Cancel then asks (712) before closing.
            Assert.That(Drive(dialog, messages,
                              Sub(f)
                                  FillMail(f, "user 01")
                                  Find(Of Button)(f, "CancelActionButton").PerformClick()
                              End Sub), [Is].EqualTo(DialogResult.Cancel))
            ' The account containing a space brings 715 and the dialog stays open; Cancel then
            ' brings 712.
            Assert.That(messages, [Is].EqualTo({dialog.MessageManager.GetMessage(715), dialog.MessageManager.GetMessage(712)}))
        End Using
        ' Neither the account nor the authentication type reached the settings.
        Assert.That(settings.MailSetting.AccountID, [Is].Empty)
        Assert.That(settings.MailSetting.AuthenticationType, [Is].EqualTo(MailAuthenticationTypes.None))
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_IpAddressOfAnotherServer_IsRefused()
        Dim messages As New List(Of String)
        Dim settings As New Settings(SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        WithWindow(settings, messages,
            Sub(window)
                Dim sheet As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
                ' Row 9, column 1 holds the first server's address. Leading zeros are accepted and
                ' stored without them.
                Type(sheet, 1, 9, "127.000.0.005")
                Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                ' Typed with leading zeros, stored plain.
                Assert.That(settings.ServerSettings(0).IPAddress, [Is].EqualTo("127.0.0.5"))
                ' Row 10 belongs to another server. Typing the same address there brings the
                ' duplicate-address error, and the cell does not keep the text.
                Type(sheet, 1, 10, "127.0.0.5")
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(Midarel.SFC.MessageID.Error_AlreadySettingIpAddress)}))
                Assert.That(sheet.GetText(1, 10), [Is].Not.EqualTo("127.0.0.5"))
            End Sub)
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_LevelNameOk_RelabelsZoneListAndIndoorHeader()
        Dim messages As New List(Of String)
        Dim settings As New Settings(SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        WithWindow(settings, messages,
            Sub(window)
                ' The menu item is clicked directly, and the level dialog's step renames the first
                ' level.
                AnsweringMessages(messages, Sub() Item(window, "OperationLevelToolStripMenuItem").PerformClick(),
                                  Sub(dialog)
                                      Find(Of TextBox)(dialog, "txtZone1Name").Text = "Storey"
                                      Find(Of Button)(dialog, "btnOK").PerformClick()
                                  End Sub)
                Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                Assert.That(settings.LevelSetting.Levels(0).Name, [Is].EqualTo("Storey"))
                Assert.That(window.IsEdited, [Is].True)
                ' The first zone name item and the indoor sheet's column 9 header both take the
                ' new level name.
                Assert.That(Find(Of ComboBox)(window, "cmbZoneName").GetItemText(Find(Of ComboBox)(window, "cmbZoneName").Items(0)), [Is].EqualTo("Storey"))
                Assert.That(Find(Of SettingSheet)(window, "shtIndoor").ColumnHeaders(9, 0).Caption,
                            [Is].EqualTo(window.MessageManager.GetMessage(MessageCodes.AirConditionerCaption1, "Storey")))
            End Sub)
    End Sub

End Class

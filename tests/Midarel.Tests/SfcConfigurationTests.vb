Imports System.Collections.Generic
Imports System.Reflection
Imports System.Threading
Imports Midarel.SFC

''' <summary>
''' MidarelSFC's system configuration window and the dialogs it opens (mail, TCC-LINK), under Xvfb.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcConfigurationTests

    ''' <summary>
    ''' Shows form modally and runs act on it once it is up; message boxes are closed and their
    ''' texts kept in messages. Returns the form's result.
    ''' </summary>
    Private Shared Function Drive(ByVal form As Form, ByVal messages As List(Of String), ByVal act As Action(Of Form)) As DialogResult
        Dim acted As Boolean = False
        Dim ticks As Integer = 0
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ticks += 1
                    Dim open As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
                    If open.Length = 0 Then Return
                    Dim top As Form = open(open.Length - 1)
                    If top.GetType().Name = "MessageBoxForm" Then
                        messages.Add(CStr(top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(top)))
                        ' OK answers a question, so a dialog asking before it closes can close.
                        top.DialogResult = DialogResult.OK
                    ElseIf Not acted AndAlso top Is form Then
                        acted = True
                        form.BeginInvoke(New MethodInvoker(Sub() act(form)))
                    ElseIf ticks > 100 Then
                        top.Close()
                    End If
                End Sub
            timer.Start()
            Return form.ShowDialog()
        End Using
    End Function

    ''' <summary>Runs act while message boxes are answered OK and their texts kept in messages; dialogAct runs on the first dialog opened.</summary>
    Private Shared Sub AnsweringMessages(ByVal messages As List(Of String), ByVal act As Action, Optional ByVal dialogAct As Action(Of Form) = Nothing)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each top As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        If top.Visible AndAlso top.GetType().Name = "MessageBoxForm" Then
                            messages.Add(CStr(top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(top)))
                            top.DialogResult = DialogResult.OK
                        ElseIf top.Visible AndAlso top.Modal AndAlso dialogAct IsNot Nothing Then
                            ' A dialog the window opened: act on it once.
                            Dim stepToRun As Action(Of Form) = dialogAct
                            dialogAct = Nothing
                            top.BeginInvoke(New MethodInvoker(Sub() stepToRun(top)))
                        End If
                    Next
                End Sub
            timer.Start()
            act()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the window as MainWindow does for a new settings file of the system and model: the
    ''' model default and sheet setting from the managers, then Startup and Show.
    ''' </summary>
    Private Shared Function OpenWindow(ByVal owner As Form, ByVal settings As Midarel.Entity.Settings, ByVal messages As List(Of String), Optional ByVal filePath As String = "") As SystemConfigurationWindow
        Dim param As New Midarel.SFC.Entity.Parameter()
        param.SystemModelNameEntity = New Midarel.SFC.Manager.CorrespondenceModelManager().Read()
        Dim window As New SystemConfigurationWindow()
        window.SystemDefault = New Midarel.SFC.Manager.SystemModelDefaultManager().GetSystemModelDefault(settings.SystemType, settings.SystemModelNo, True)
        window.FilePath = filePath
        window.Settings = settings
        window.Parameter = param
        window.SheetSetting = New Midarel.SFC.Manager.SheetSettingManager().GetSheetSetting(settings.SystemType, settings.ServerType)
        AnsweringMessages(messages,
            Sub()
                window.Startup()
                window.Show(owner)
                Application.DoEvents()
            End Sub)
        Return window
    End Function

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function MailDialog(ByVal settings As Midarel.Entity.Settings) As MailSettingDialog
        Dim dialog As New MailSettingDialog()
        dialog.SystemDefault = New Midarel.SFC.Entity.SystemModelDefault With {.IsSupportedMulthSendAuthentication = True}
        dialog.Settings = settings
        Return dialog
    End Function

    Private Shared Sub FillMail(ByVal form As Form, ByVal account As String)
        Find(Of TextBox)(form, "MailAddressTextBox").Text = "alarm@example.com"
        Find(Of Control)(form, "SmtpIpAddressTextBox").Text = "127.0.0.1"
        Find(Of ComboBox)(form, "AuthenticationComboBox").SelectedIndex = Midarel.Entity.MailAuthenticationTypes.PopBeforeSmtp
        Find(Of Control)(form, "PopIpAddressTextBox").Text = "127.0.0.2"
        Find(Of TextBox)(form, "AccountTextBox").Text = account
        Find(Of TextBox)(form, "PasswordTextBox").Text = "secret"
        Find(Of Button)(form, "OKActionButton").PerformClick()
    End Sub

    <Test>
    Public Sub MailSettingDialog_Ok_StoresAddressSmtpAndPopBeforeSmtp()
        Dim settings As New Midarel.Entity.Settings()
        Dim messages As New List(Of String)
        Using dialog As MailSettingDialog = MailDialog(settings)
            Assert.That(Drive(dialog, messages, Sub(f) FillMail(f, "user01")), [Is].EqualTo(DialogResult.OK))
        End Using
        Assert.That(messages, [Is].Empty)
        With settings.MailSetting
            Assert.That(.Address, [Is].EqualTo("alarm@example.com"))
            Assert.That(.SmtpServer.IPAddress, [Is].EqualTo("127.0.0.1"))
            Assert.That(.AuthenticationType, [Is].EqualTo(Midarel.Entity.MailAuthenticationTypes.PopBeforeSmtp))
            Assert.That(.PopServer.IPAddress, [Is].EqualTo("127.0.0.2"))
            Assert.That(.AccountID, [Is].EqualTo("user01"))
            Assert.That(.Password, [Is].EqualTo("secret"))
        End With
    End Sub

    <Test>
    Public Sub MailSettingDialog_AccountWithSpace_ShowsMessage715AndKeepsSettings()
        Dim settings As New Midarel.Entity.Settings()
        Dim messages As New List(Of String)
        Using dialog As MailSettingDialog = MailDialog(settings)
            ' The check fails and the dialog stays open; Cancel then asks (712) before closing.
            Assert.That(Drive(dialog, messages,
                              Sub(f)
                                  FillMail(f, "user 01")
                                  Find(Of Button)(f, "CancelActionButton").PerformClick()
                              End Sub), [Is].EqualTo(DialogResult.Cancel))
            Assert.That(messages, [Is].EqualTo({dialog.MessageManager.GetMessage(715), dialog.MessageManager.GetMessage(712)}))
        End Using
        Assert.That(settings.MailSetting.AccountID, [Is].Empty)
        Assert.That(settings.MailSetting.AuthenticationType, [Is].EqualTo(Midarel.Entity.MailAuthenticationTypes.None))
    End Sub

    <Test>
    Public Sub TccLinkSettingDialog_SameAddressTwice_ShowsMessage2112ThenOkStoresAddresses()
        Dim settings As New Midarel.Entity.Settings()
        settings.TccLinkSetting = New Midarel.Entity.TccLinkSetting(Midarel.GroupSettingType.Normal)
        Dim messages As New List(Of String)
        Using dialog As New TccLinkSettingDialog()
            dialog.Settings = settings
            Dim result As DialogResult = Drive(dialog, messages,
                Sub(f)
                    Dim grid As DataGridView = Find(Of DataGridView)(f, "ChildGridView")
                    grid.Rows(0).Cells(1).Value = True
                    grid.Rows(1).Cells(1).Value = True
                    grid.Rows(1).Cells(2).Value = "1"
                    Find(Of Button)(f, "btnOK").PerformClick()
                    ' After the message the second child gets its own address.
                    grid.Rows(1).Cells(2).Value = "5"
                    Find(Of Button)(f, "btnOK").PerformClick()
                End Sub)
            Assert.That(result, [Is].EqualTo(DialogResult.OK))
            Assert.That(messages, [Is].EqualTo({dialog.MessageManager.GetMessage(2112, 1)}))
        End Using
        Assert.That(settings.TccLinkSetting.Children(1).Enabled, [Is].True)
        Assert.That(settings.TccLinkSetting.Children(1).Address, [Is].EqualTo(5))
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_Startup_FillsTheSystemSheet()
        Dim messages As New List(Of String)
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        settings.SystemSetting.BuildingName = "Head office"
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages)
                Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                Dim sheet As Midarel.SFC.UI.Forms.Control.SettingSheet = Find(Of Midarel.SFC.UI.Forms.Control.SettingSheet)(window, "shtSystem")
                Assert.That(sheet.GetValue(New GrapeCity.Win.ElTabelleSheet.Position(0, 0)), [Is].EqualTo("Head office"))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_TypedBuildingName_IsEditedAndSavedToTheFile()
        Dim messages As New List(Of String)
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "SfcConfigurationTests.xml")
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages, path)
                Dim sheet As Midarel.SFC.UI.Forms.Control.SettingSheet = Find(Of Midarel.SFC.UI.Forms.Control.SettingSheet)(window, "shtSystem")
                sheet.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(0, 0)
                sheet.EditState = True
                sheet.ActiveCell.Text = "Branch"
                sheet.EditState = False
                Assert.That(settings.SystemSetting.BuildingName, [Is].EqualTo("Branch"))
                Assert.That(window.IsEdited, [Is].True)
                Assert.That(window.Text, [Does].StartWith("SfcConfigurationTests.xml* - "))
                ' File > Save asks before overwriting (226), then writes the settings file.
                Dim save As ToolStripItem = CType(GetType(SystemConfigurationWindow).GetProperty("FileSaveToolStripMenuItem", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(window), ToolStripItem)
                AnsweringMessages(messages, Sub() save.PerformClick())
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(226, "SfcConfigurationTests.xml")}))
                Assert.That(window.IsEdited, [Is].False)
            End Using
        End Using
        Assert.That(New Midarel.SFC.Manager.SettingManager().Read(path).SystemSetting.BuildingName, [Is].EqualTo("Branch"))
    End Sub

    Private Shared Function Item(ByVal window As SystemConfigurationWindow, ByVal name As String) As ToolStripItem
        Return CType(GetType(SystemConfigurationWindow).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(window), ToolStripItem)
    End Function

    <Test>
    Public Sub SystemConfigurationWindow_IndoorNew_AddsAUnitWhenAZoneIsSelected()
        Dim messages As New List(Of String)
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.BACnet) With {.SystemModelNo = 1}
        settings.ZoneSetting.Add(New Midarel.Entity.ZoneComposite("Floor 1"))
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages)
                Find(Of TabControl)(window, "tabSetting").SelectedTab = Find(Of TabPage)(window, "IndoorTabPage")
                Dim tree As TreeView = Find(Of TreeView)(window, "ZoneTreeView")
                ' Units belong to the level below the building (one level in use): not on the root.
                Assert.That(Item(window, "tsbIndoorNew").Enabled, [Is].False)
                tree.SelectedNode = tree.Nodes(0).Nodes(0)
                AnsweringMessages(messages, Sub() Item(window, "tsbIndoorNew").PerformClick())
                Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                Assert.That(settings.ZoneSetting.GetIndoorList().Count, [Is].EqualTo(1))
                Assert.That(Find(Of Midarel.SFC.UI.Forms.Control.SettingSheet)(window, "shtIndoor").MaxRows, [Is].EqualTo(1))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_CheckWithoutBuildingName_ShowsTheRowAndNoTree()
        Dim messages As New List(Of String)
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.BACnet) With {.SystemModelNo = 1}
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages)
                Find(Of TabControl)(window, "tabSetting").SelectedTab = Find(Of TabPage)(window, "IndoorTabPage")
                AnsweringMessages(messages, Sub() Item(window, "OperationTreeDisplayToolStripMenuItem").PerformClick())
                Dim sheet As Midarel.SFC.UI.Forms.Control.SettingSheet = Find(Of Midarel.SFC.UI.Forms.Control.SettingSheet)(window, "shtSystem")
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(238, sheet.RowHeaders(0, 0).Caption)}))
                ' The check puts the focus on the system tab's building name.
                Assert.That(Find(Of TabControl)(window, "tabSetting").SelectedTab.Name, [Is].EqualTo("SystemTabPage"))
                Assert.That(Application.OpenForms.OfType(Of ZoneNameDialog)().Any(Function(f) f.Visible), [Is].False)
            End Using
        End Using
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_IpAddressOfAnotherServer_IsRefused()
        Dim messages As New List(Of String)
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages)
                Dim sheet As Midarel.SFC.UI.Forms.Control.SettingSheet = Find(Of Midarel.SFC.UI.Forms.Control.SettingSheet)(window, "shtServerSetting")
                Dim typeIp As Action(Of Integer) =
                    Sub(row)
                        sheet.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(1, row)
                        sheet.EditState = True
                        sheet.ActiveCell.Text = "127.0.0.5"
                        AnsweringMessages(messages, Sub() sheet.EditState = False)
                    End Sub
                typeIp(9)
                Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                Assert.That(settings.ServerSettings(0).IPAddress, [Is].EqualTo("127.0.0.5"))
                typeIp(10)
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(Midarel.SFC.MessageID.Error_AlreadySettingIpAddress)}))
                Assert.That(sheet.GetText(1, 10), [Is].Not.EqualTo("127.0.0.5"))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_LevelNameOk_RelabelsZoneListAndIndoorHeader()
        Dim messages As New List(Of String)
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages)
                AnsweringMessages(messages, Sub() Item(window, "OperationLevelToolStripMenuItem").PerformClick(),
                                  Sub(dialog)
                                      Find(Of TextBox)(dialog, "txtZone1Name").Text = "Storey"
                                      Find(Of Button)(dialog, "btnOK").PerformClick()
                                  End Sub)
                Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                Assert.That(settings.LevelSetting.Levels(0).Name, [Is].EqualTo("Storey"))
                Assert.That(window.IsEdited, [Is].True)
                Assert.That(Find(Of ComboBox)(window, "cmbZoneName").GetItemText(Find(Of ComboBox)(window, "cmbZoneName").Items(0)), [Is].EqualTo("Storey"))
                Assert.That(Find(Of Midarel.SFC.UI.Forms.Control.SettingSheet)(window, "shtIndoor").ColumnHeaders(9, 0).Caption,
                            [Is].EqualTo(window.MessageManager.GetMessage(Midarel.MessageCodes.AirConditionerCaption1, "Storey")))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_NewFloorName_IsStoredInTheFloorList()
        Dim messages As New List(Of String)
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages)
                Find(Of TabControl)(window, "tabSetting").SelectedTab = Find(Of TabPage)(window, "ZoneTabPage")
                AnsweringMessages(messages, Sub() Item(window, "tsbZoneNameNew").PerformClick())
                Dim sheet As Midarel.SFC.UI.Forms.Control.SettingSheet = Find(Of Midarel.SFC.UI.Forms.Control.SettingSheet)(window, "shtZoneNameSetting")
                sheet.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(1, 0)
                sheet.EditState = True
                sheet.ActiveCell.Text = "North wing"
                sheet.EditState = False
                Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                Assert.That(settings.ZoneNameSetting.FloorNames.Count, [Is].EqualTo(1))
                Assert.That(settings.ZoneNameSetting.FloorNames(0).Name, [Is].EqualTo("North wing"))
            End Using
        End Using
    End Sub

End Class

Imports System.Collections.Generic
Imports System.Reflection
Imports System.Threading
Imports Midarel.SFC

''' <summary>
''' MidarelSFC's system configuration window and the dialogs it opens (mail, TCC-LINK), under Xvfb.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcConfigurationTests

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
        Dim folder As String = NewFolder("sfcconf")
        Dim path As String = IO.Path.Combine(folder, "SfcConfigurationTests.xml")
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Picoss_GX) With {.SystemModelNo = 1}
        Try
            Using owner As New Form()
                owner.Show()
                Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages, path)
                    Type(Find(Of Midarel.SFC.UI.Forms.Control.SettingSheet)(window, "shtSystem"), 0, 0, "Branch")
                    Assert.That(settings.SystemSetting.BuildingName, [Is].EqualTo("Branch"))
                    Assert.That(window.IsEdited, [Is].True)
                    Assert.That(window.Text, [Does].StartWith("SfcConfigurationTests.xml* - "))
                    ' File > Save asks before overwriting (226), then writes the settings file and its history.
                    AnsweringMessages(messages, Sub() Click(window, "FileSaveToolStripMenuItem"))
                    Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(226, "SfcConfigurationTests.xml")}))
                    Assert.That(window.IsEdited, [Is].False)
                    Assert.That(window.Parameter.ProjectEntity.HistoryCollection.GetFileHistory(path), [Is].Not.Null)
                End Using
            End Using
            Assert.That(New Midarel.SFC.Manager.SettingManager().Read(path).SystemSetting.BuildingName, [Is].EqualTo("Branch"))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Test>
    Public Sub SystemConfigurationWindow_IndoorNew_AddsAUnitWhenAZoneIsSelected()
        Dim messages As New List(Of String)
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.Chiller) With {.SystemModelNo = 1}
        settings.ZoneSetting.Add(New Midarel.Entity.ZoneComposite("Floor 1"))
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages)
                Find(Of TabControl)(window, "tabSetting").SelectedTab = Find(Of TabPage)(window, "IndoorTabPage")
                Dim tree As TreeView = Find(Of TreeView)(window, "ZoneTreeView")
                ' Units belong to the level below the building (one level in use): not on the root.
                Assert.That(Item(window, "tsbIndoorNew").Enabled, [Is].False)
                tree.SelectedNode = tree.Nodes(0).Nodes(0)
                AnsweringMessages(messages, Sub() Click(window, "tsbIndoorNew"))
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
                Dim typeIp As Action(Of Integer, String) = Sub(row, text) AnsweringMessages(messages, Sub() Type(sheet, 1, row, text))
                typeIp(9, "127.000.0.005")
                Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
                ' Typed with leading zeros, stored plain.
                Assert.That(settings.ServerSettings(0).IPAddress, [Is].EqualTo("127.0.0.5"))
                typeIp(10, "127.0.0.5")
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

    ''' <summary>
    ''' File > DEF output saves the file (226 asks first), writes the definition files into the
    ''' folder chosen (the file's folder is offered), keeps that folder in the history and offers
    ''' the upload; the files read back into the settings (as a download reads them).
    ''' </summary>
    <Test>
    Public Sub SystemConfigurationWindow_DefOutput_WritesTheDefinitionFilesIntoTheFolderChosen()
        Dim messages As New List(Of String)
        Dim folder As String = NewFolder("sfcdef")
        Dim path As String = IO.Path.Combine(folder, "plant.msf")
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.CM) With {.SystemModelNo = 1}
        Midarel.SFC.Utility.SettingUtility.InitializeSystemSetting(settings)
        settings.SystemSetting.BuildingName = "Main building"
        Call New Midarel.SFC.Manager.SettingManager().Write(path, settings)
        Try
            Using owner As New Form()
                owner.Show()
                Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages, path)
                    window.Parameter.EquipmentEntity = New Midarel.SFC.Manager.EquipmentManager().GetModel(50, "Europe")
                    Dim done As String = Nothing
                    AnsweringMessages(messages, Sub() Click(window, "FileDefOutputToolStripMenuItem"),
                                      Sub(folderDialog) AnswerFileDialog(folderDialog, Nothing, "OK"),
                                      Sub(check)
                                          done = Find(Of Label)(check, "lblMessage").Text
                                          Find(Of Button)(check, "btnOK").PerformClick()
                                      End Sub)
                    Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(226, "plant.msf")}))
                    Assert.That(done, [Is].EqualTo(window.MessageManager.GetMessage(3)))
                    Assert.That(window.Parameter.ProjectEntity.HistoryCollection.GetFileHistory(path).OutputPath, [Is].EqualTo({folder}))
                End Using
            End Using
            Dim downloaded As New Midarel.Entity.Settings(Midarel.SystemTypes.CM)
            Call New Midarel.SFC.Manager.ReadDefFileManager(downloaded).ReadDefFileSetting(folder)
            Assert.That(downloaded.SystemSetting.BuildingName, [Is].EqualTo("Main building"))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class

Imports System.Collections.Generic
Imports System.Threading
Imports Midarel.SFC
Imports Midarel.SFC.UI.Forms.Control

''' <summary>Compliant commercial: a pulse channel is saved in the compliant controller and shown again.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcPulseChannelTests

    ''' <summary>Compliant commercial: a pulse channel is saved in the compliant controller and shown again.</summary>
    <Test>
    Public Sub CompliantCommercial_PulseChannel_IsSavedInTheCompliantControllerAndReopened()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "SfcPulseChannelTests.msf")
        Dim messages As New List(Of String)
        Try
            Using main As MainWindow = NewMainWindow()
                Using window As SystemConfigurationWindow = CreateNew(main, Midarel.SystemTypes.FloorStandingCommercial)
                    Find(Of TabControl)(window, "tabSetting").SelectedTab = Find(Of TabPage)(window, "ServerTabPage")
                    Dim servers As SettingSheet = Find(Of SettingSheet)(window, "shtServerSetting")
                    Assert.That(servers.Rows(14).Hidden, [Is].False)
                    Type(servers, 6, 14, "1")
                    Find(Of TabControl)(window, "tabServer").SelectedTab = Find(Of TabPage)(window, "InterfaceSettingTabPage")
                    Dim pulse As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingPulse")
                    Assert.That(Enumerable.Range(0, pulse.MaxRows).Count(Function(r) Not pulse.Rows(r).Hidden), [Is].EqualTo(8))
                    Type(pulse, 0, 2, "Pulse")
                    Type(pulse, 1, 2, "12.5")
                    Type(pulse, 2, 2, "Meter A")

                    window.FilePath = path
                    messages.AddRange(CloseMessages(Sub() Click(window, "FileSaveToolStripMenuItem"), DialogResult.OK))
                    Assert.That(window.IsEdited, [Is].False, String.Join(Environment.NewLine, messages))
                End Using
            End Using
            Dim saved As Midarel.Entity.Settings = New SFC.Manager.SettingManager().Read(path)
            Dim channel As Midarel.Entity.Channel = saved.CompliantSetting.PulseInterface(0).Channels(2)
            Assert.That({CObj(saved.CompliantSetting.PulseCount), channel.IOFunction, channel.PulseConstants, channel.DisplayName},
                        [Is].EqualTo({CObj(1), Midarel.IOFunctions.Pulse, 12.5, "Meter A"}))

            Dim shown As New List(Of String)
            WithWindow(saved, messages,
                Sub(window)
                    Dim pulse As SettingSheet = Find(Of SettingSheet)(window, "shtInterfaceSettingPulse")
                    shown.AddRange({pulse.GetText(0, 2), pulse.GetText(1, 2), pulse.GetText(2, 2), pulse.Rows(8).Hidden.ToString()})
                End Sub)
            Assert.That(shown, [Is].EqualTo({"Pulse", "12.5", "Meter A", "True"}))
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

End Class

Imports System.Collections.Generic
Imports System.Threading
Imports Midarel.SFC
Imports Midarel.SFC.Entity

''' <summary>Every system File > New offers opens (its default model, the project's frequency and customer), saves and reopens.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SystemNamesTests

    <Test>
    Public Sub MainWindow_EachSystemOfNew_OpensSavesAndReopens()
        ' Failures are collected per system instead of asserted at once, so one run reports every
        ' system that fails.
        Dim failures As New List(Of String)
        ' One unique temporary path is reused for each system's saved file and deleted after each
        ' system.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "SystemNamesTests-" & Guid.NewGuid().ToString("N") & ".msf")
        Using window As MainWindow = NewMainWindow()
            Dim systems As New List(Of Integer)
            ' The dialog is shown only to read the systems its combo box offers; each item's Value
            ' is the system number.
            Using dialog As New SystemSelectDialog() With {.Parameter = window.Parameter}
                dialog.Show()
                For Each entry As PSC.Framework.Globalization.Localizer.ResourceItem In Find(Of ComboBox)(dialog, "SystemTypeComboBox").Items
                    systems.Add(CInt(entry.Value))
                Next
            End Using
            ' More than 25 entries are required, so an empty or cut-down list cannot make the loop
            ' pass with nothing checked.
            Assert.That(systems.Count, [Is].GreaterThan(25))
            For Each system As Integer In systems
                Dim name As String = EnumNames.GetName(CType(system, Midarel.SystemTypes))
                Try
                    ' File > New: choose the system in the system select dialog and press OK.
                    Dim messages As New List(Of String)
                    Dim isLocked As Boolean
                    ' The history count before New; creating a file must not change it.
                    Dim histories As Integer = window.Parameter.ProjectEntity.HistoryCollection.Count
                    AnsweringMessages(messages, Sub() Find(Of Button)(window, "CreateButton").PerformClick(),
                        Sub(dialog)
                            Find(Of ComboBox)(dialog, "SystemTypeComboBox").SelectedValue = system
                            isLocked = Not Find(Of ComboBox)(dialog, "ModelNameComboBox").Enabled
                            Find(Of Button)(dialog, "OKActionButton").PerformClick()
                        End Sub)
                    ' Nothing found means New opened no window; a second window would throw and
                    ' end the test.
                    Dim created As SystemConfigurationWindow = Application.OpenForms.OfType(Of SystemConfigurationWindow)().SingleOrDefault()
                    If messages.Count > 0 OrElse created Is Nothing Then
                        failures.Add(name & " New: " & String.Join(" / ", messages))
                        Continue For
                    End If
                    ' The system's default model is chosen first; a system of one model locks the list.
                    Dim models As List(Of CorrespondenceModel) = window.Parameter.SystemModelNameEntity.GetCorrespondenceModelCollection(CType(system, Midarel.SystemTypes)).ToList()
                    ' The model marked IsDefault, otherwise the first; a system with no models
                    ' would throw here.
                    Dim expected As CorrespondenceModel = If(models.FirstOrDefault(Function(m) m.IsDefault), models(0))
                    ' A new window has no file path yet and must take 50 Hz and Europe from the
                    ' project that NewMainWindow made.
                    If created.FilePath <> String.Empty OrElse created.Settings.SystemModelNo <> expected.No OrElse isLocked <> (models.Count = 1) _
                        OrElse created.Settings.Frequency <> 50 OrElse created.Settings.Customer <> "Europe" OrElse window.Parameter.ProjectEntity.HistoryCollection.Count <> histories Then
                        failures.Add(String.Format("{0} New: model {1}, locked {2}, {3} Hz {4}", name, created.Settings.SystemModelNo, isLocked, created.Settings.Frequency, created.Settings.Customer))
                    End If
                    ' Server type and model are kept to compare with the file once it is reopened.
                    Dim server As Midarel.ServerTypes = created.Settings.ServerType
                    Dim modelNo As Integer = created.Settings.SystemModelNo
                    ' File > Save of a new file asks where to save it.
                    messages.AddRange(ChoosingFile(path, Sub() Click(created, "FileSaveToolStripMenuItem")))
                    ' Disposed before reopening, so the next SingleOrDefault can only find the
                    ' reopened window.
                    created.Dispose()
                    If messages.Count > 0 OrElse Not IO.File.Exists(path) Then
                        failures.Add(name & " Save: " & String.Join(" / ", messages))
                        Continue For
                    End If
                    ' The main window lists the saved file when it shows again; open it from there.
                    window.Hide()
                    window.Show()
                    ' The first recent entry is taken to be the file just saved.
                    AnsweringMessages(messages, Sub() MenuItem(window, "FileRecentUseToolStripMenuItem").DropDownItems(0).PerformClick())
                    Dim reopened As SystemConfigurationWindow = Application.OpenForms.OfType(Of SystemConfigurationWindow)().SingleOrDefault()
                    If messages.Count > 0 OrElse reopened Is Nothing Then
                        failures.Add(name & " Reopen: " & String.Join(" / ", messages))
                    ElseIf reopened.Settings.SystemType <> CType(system, Midarel.SystemTypes) OrElse reopened.Settings.ServerType <> server OrElse reopened.Settings.SystemModelNo <> modelNo Then
                        failures.Add(String.Format("{0} reopened as {1}/{2}/{3}", name, EnumNames.GetName(reopened.Settings.SystemType), reopened.Settings.ServerType, reopened.Settings.SystemModelNo))
                    End If
                Finally
                    ' Runs after Continue For and exceptions too: every configuration window still
                    ' open is disposed and the file deleted (Delete does nothing if the file is
                    ' missing), so the next system starts with nothing left over.
                    For Each left As SystemConfigurationWindow In Application.OpenForms.OfType(Of SystemConfigurationWindow)().ToArray()
                        left.Dispose()
                    Next
                    IO.File.Delete(path)
                End Try
            Next
        End Using
        ' The failure message lists every failing system, one per line.
        Assert.That(failures, [Is].Empty, String.Join(Environment.NewLine, failures))
    End Sub

End Class

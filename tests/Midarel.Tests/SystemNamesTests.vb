Imports System.Collections.Generic
Imports System.Reflection
Imports System.Threading
Imports Midarel.SFC
Imports Midarel.SFC.Entity

''' <summary>
''' Every system File > New offers: a new settings file opens in the configuration window, is saved
''' there and opens again from the recent files.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SystemNamesTests

    ''' <summary>Runs work, answering each message box shown meanwhile with answer and keeping its text.</summary>
    Private Shared Function Answering(ByVal work As Action, ByVal answer As DialogResult) As List(Of String)
        Dim messages As New List(Of String)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                        messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.DialogResult = answer
                    Next
                End Sub
            timer.Start()
            work()
        End Using
        Return messages
    End Function

    Private Shared Function Item(ByVal window As Form, ByVal name As String) As ToolStripItem
        Return CType(window.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(window), ToolStripItem)
    End Function

    <Test>
    Public Sub MainWindow_EachSystemOfNew_OpensSavesAndReopens()
        Dim parameter As New Parameter()
        parameter.SystemModelNameEntity = New SFC.Manager.CorrespondenceModelManager().Read()
        parameter.ProjectEntity.Frequency = 50
        parameter.ProjectEntity.Customer = "Europe"
        Dim failures As New List(Of String)
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "SystemNamesTests-" & Guid.NewGuid().ToString("N") & ".msf")
        Using window As New MainWindow()
            window.Parameter = parameter
            window.SheetSetting = New SFC.Manager.SheetSettingManager().GetSheetSetting()
            window.Show()
            Dim systems As New List(Of Integer)
            Using dialog As New SystemSelectDialog() With {.Parameter = parameter}
                dialog.Show()
                For Each entry As Object In DirectCast(dialog.Controls.Find("SystemTypeComboBox", True)(0), ComboBox).Items
                    systems.Add(CInt(DirectCast(entry, PSC.Framework.Globalization.Localizer.ResourceItem).Value))
                Next
            End Using
            Assert.That(systems.Count, [Is].GreaterThan(25))
            For Each system As Integer In systems
                Dim name As String = EnumNames.GetName(CType(system, Midarel.SystemTypes))
                Try
                    ' File > New: the system select dialog is modal; choose the system there and press OK.
                    Dim created As SystemConfigurationWindow = Nothing
                    Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
                        AddHandler timer.Tick,
                            Sub()
                                Dim selecting As SystemSelectDialog = Application.OpenForms.OfType(Of SystemSelectDialog)().FirstOrDefault(Function(f) f.Visible)
                                If selecting Is Nothing Then Return
                                timer.Stop()
                                DirectCast(selecting.Controls.Find("SystemTypeComboBox", True)(0), ComboBox).SelectedValue = system
                                DirectCast(selecting.Controls.Find("OKActionButton", True)(0), Button).PerformClick()
                            End Sub
                        timer.Start()
                        Dim messages As List(Of String) = Answering(Sub() DirectCast(window.Controls.Find("CreateButton", True)(0), Button).PerformClick(), DialogResult.OK)
                        created = Application.OpenForms.OfType(Of SystemConfigurationWindow)().SingleOrDefault()
                        If messages.Count > 0 OrElse created Is Nothing Then
                            failures.Add(name & " New: " & String.Join(" / ", messages))
                            Continue For
                        End If
                    End Using
                    Dim server As Midarel.ServerTypes = created.Settings.ServerType
                    Dim modelNo As Integer = created.Settings.SystemModelNo
                    Using created
                        ' File > Save to a path (an unedited file is written without asking).
                        created.FilePath = path
                        Dim saving As List(Of String) = Answering(Sub() Item(created, "FileSaveToolStripMenuItem").PerformClick(), DialogResult.OK)
                        If saving.Count > 0 OrElse Not IO.File.Exists(path) Then failures.Add(name & " Save: " & String.Join(" / ", saving))
                    End Using
                    ' The main window lists the saved file when it shows again; open it from there.
                    window.Hide()
                    window.Show()
                    Dim opening As List(Of String) = Answering(Sub() DirectCast(Item(window, "FileRecentUseToolStripMenuItem"), ToolStripMenuItem).DropDownItems(0).PerformClick(), DialogResult.OK)
                    Dim reopened As SystemConfigurationWindow = Application.OpenForms.OfType(Of SystemConfigurationWindow)().SingleOrDefault()
                    If opening.Count > 0 OrElse reopened Is Nothing Then
                        failures.Add(name & " Reopen: " & String.Join(" / ", opening))
                        Continue For
                    End If
                    Using reopened
                        If reopened.Settings.SystemType <> CType(system, Midarel.SystemTypes) OrElse reopened.Settings.ServerType <> server OrElse reopened.Settings.SystemModelNo <> modelNo Then
                            failures.Add(String.Format("{0} reopened as {1}/{2}/{3}", name, reopened.Settings.SystemType, reopened.Settings.ServerType, reopened.Settings.SystemModelNo))
                        End If
                    End Using
                Finally
                    For Each left As SystemConfigurationWindow In Application.OpenForms.OfType(Of SystemConfigurationWindow)().ToArray()
                        left.Dispose()
                    Next
                    IO.File.Delete(path)
                End Try
            Next
        End Using
        Assert.That(failures, [Is].Empty, String.Join(Environment.NewLine, failures))
    End Sub

End Class

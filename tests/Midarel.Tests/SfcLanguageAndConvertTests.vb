Imports System.Collections.Generic
Imports System.IO
Imports System.Threading
Imports NPOI.HSSF.UserModel
Imports PSC.Framework.Globalization.Localizer
Imports Midarel.SFC
Imports Midarel.SFC.Entity

''' <summary>
''' MidarelSFC's main window tools: the model list (Tool > template > model list) and data convert
''' (Tool > data convert).
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcLanguageAndConvertTests

    <Test>
    Public Sub ModelList_UnitTypeColumn_NamesTheUnitType()
        Dim list As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        Try
            Using window As MainWindow = NewMainWindow()
                Dim messages As List(Of String) = ChoosingFile(list, Sub() Click(window, "ToolTemplateModelListToolStripMenuItem"))
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(3)}))
            End Using
            Using stream As New FileStream(list, FileMode.Open, FileAccess.Read)
                Dim book As New HSSFWorkbook(stream)
                Assert.That(book.GetSheet("Indoor").GetRow(1).GetCell(4).StringCellValue, [Is].EqualTo("SMMS"))
                Assert.That(book.GetSheet("Outdoor").GetRow(1).GetCell(0).StringCellValue, [Is].EqualTo("SMMS"))
            End Using
        Finally
            IO.File.Delete(list)
        End Try
    End Sub

    <Test>
    Public Sub DataConvert_EveryDestinationSystem_HasAModelToConvertTo()
        Dim source As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".msf")
        Dim destination As String = source & ".out.msf"
        Dim settings As New Midarel.Entity.Settings(Midarel.SystemTypes.CM)
        settings.SystemModelNo = 1
        settings.Frequency = 50
        settings.Customer = "Europe"
        Call New SFC.Manager.SettingManager().Write(source, settings)
        Dim unconvertible As New List(Of String)
        Dim messages As New List(Of String)
        Try
            Using window As MainWindow = NewMainWindow()
                AnsweringMessages(messages,
                    Sub() Click(window, "ToolDataConvertToolStripMenuItem"),
                    Sub(dialog As Form)
                        Find(Of TextBox)(dialog, "SourceFilePathTextBox").Text = source
                        Dim systems As ComboBox = Find(Of ComboBox)(dialog, "DestinationSystemComboBox")
                        Dim models As ComboBox = Find(Of ComboBox)(dialog, "DestinationModelComboBox")
                        For Each system As ResourceItem In DirectCast(systems.DataSource, List(Of ResourceItem))
                            systems.SelectedValue = system.Value
                            If models.SelectedValue Is Nothing Then unconvertible.Add(system.Content)
                        Next
                        systems.SelectedValue = CInt(Midarel.SystemTypes.Picoss_GX)
                        models.SelectedIndex = models.FindStringExact("GX terminal")
                        Find(Of TextBox)(dialog, "DestinationFilePathTextBox").Text = destination
                        Find(Of Button)(dialog, "ConvertActionButton").PerformClick()
                        dialog.Close()
                    End Sub)
                Assert.That(messages, [Is].EqualTo({window.MessageManager.GetMessage(2102)}))
            End Using
            Assert.That(unconvertible, [Is].Empty)
            Dim converted As Midarel.Entity.Settings = New SFC.Manager.SettingManager().Read(destination)
            Assert.That(converted.SystemType, [Is].EqualTo(Midarel.SystemTypes.Picoss_GX))
            Assert.That(converted.SystemModelNo, [Is].EqualTo(2))
        Finally
            IO.File.Delete(source)
            IO.File.Delete(destination)
        End Try
    End Sub

End Class

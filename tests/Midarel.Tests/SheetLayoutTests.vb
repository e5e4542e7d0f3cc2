Imports System.Collections
Imports System.Globalization
Imports System.Resources
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC.UI.Forms.Control

''' <summary>The sheet layouts and images in SFC's form resources, as the designers read them.</summary>
<TestFixture>
Public Class SheetLayoutTests

    Private Shared Function Load(ByVal baseName As String) As Dictionary(Of String, Object)
        Dim manager As New ResourceManager(baseName, GetType(SettingSheet).Assembly)
        Dim entries As New Dictionary(Of String, Object)
        For Each entry As DictionaryEntry In manager.GetResourceSet(CultureInfo.InvariantCulture, True, True)
            entries(CStr(entry.Key)) = entry.Value
        Next
        Return entries
    End Function

    ' form, sheet, columns the code indexes, rows it indexes (0 when the code sets MaxRows), header rows
    Private Shared ReadOnly Layouts As Object()() = {
        New Object() {"SystemConfigurationWindow", "shtSystem", 1, 86, 1},
        New Object() {"SystemConfigurationWindow", "shtServerSetting", 7, 15, 1},
        New Object() {"SystemConfigurationWindow", "shtInterfaceAddress", 1, 440, 1},
        New Object() {"SystemConfigurationWindow", "shtInterfaceSettingPulse", 4, 0, 2},
        New Object() {"SystemConfigurationWindow", "shtInterfaceSettingDio", 3, 0, 1},
        New Object() {"SystemConfigurationWindow", "shtOutdoor", 13, 0, 1},
        New Object() {"SystemConfigurationWindow", "shtZoneNameSetting", 5, 0, 1},
        New Object() {"SystemConfigurationWindow", "shtIndoor", 26, 0, 2},
        New Object() {"SystemConfigurationWindow", "shtCustom", 5, 0, 1},
        New Object() {"SystemConfigurationWindow", "DemandIndoorSheet", 5, 0, 1},
        New Object() {"SystemConfigurationWindow", "shtDigitalIOEquipment", 17, 0, 1},
        New Object() {"UploadWindow", "FileListSheet", 4, 0, 1},
        New Object() {"BACnetSettingDialog", "BACnetSheet", 3, 0, 1},
        New Object() {"IndoorModelSelectDialog", "shtIndoor", 1, 0, 1},
        New Object() {"OutdoorModelSelectDialog", "shtOutdoor", 1, 0, 1},
        New Object() {"MainWindow", "HistorySheet", 1, 0, 1},
        New Object() {"PulseCheckWindow", "PulseDataSheet", 1, 0, 1}}

    <Test>
    Public Sub EveryLayoutLoadsWithTheColumnsTheCodeIndexes()
        Dim dataCount As Integer = 0
        For Each form As String In {"SystemConfigurationWindow", "UploadWindow", "BACnetSettingDialog", "IndoorModelSelectDialog",
                                    "OutdoorModelSelectDialog", "MainWindow", "PulseCheckWindow"}
            For Each entry As KeyValuePair(Of String, Object) In Load("Midarel.SFC." & form)
                If entry.Key.EndsWith(".Data") Then
                    Assert.IsInstanceOf(Of SheetData)(entry.Value, form & ":" & entry.Key)
                    dataCount += 1
                End If
            Next
        Next
        ' 26 sheets in the system configuration window, one in each of the six other forms
        Assert.AreEqual(32, dataCount)
        For Each layout As Object() In Layouts
            Dim data As SheetData = CType(Load("Midarel.SFC." & CStr(layout(0)))(CStr(layout(1)) & ".Data"), SheetData)
            Dim name As String = layout(0) & "." & layout(1)
            Assert.GreaterOrEqual(data.MaxColumns, CInt(layout(2)), name)
            Assert.GreaterOrEqual(data.MaxRows, CInt(layout(3)), name)
            Assert.AreEqual(CInt(layout(4)), data.ColumnHeaderRows, name)
        Next
    End Sub

    <Test>
    Public Sub ImagesAndIconsLoad()
        Dim images As Dictionary(Of String, Object) = Load("Midarel.SFC.Resources")
        Assert.IsInstanceOf(Of Bitmap)(images("Copy16"))
        Assert.IsInstanceOf(Of Icon)(images("sfc"))
        Assert.IsInstanceOf(Of Icon)(Load("Midarel.SFC.MainWindow")("$this.Icon"))
        Assert.IsInstanceOf(Of Bitmap)(Load("Midarel.SFC.IndoorModelSelectDialog")("rdoIndoor01.Image"))
        Using list As New ImageList()
            list.ImageStream = CType(Load("Midarel.SFC.TenantSettingDialog")("NodeImageList.ImageStream"), ImageListStreamer)
            Assert.AreEqual(4, list.Images.Count)
        End Using
    End Sub

End Class

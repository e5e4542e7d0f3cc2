Imports System.Threading
Imports Midarel.SFC
Imports Midarel.SFC.Entity

''' <summary>
''' MidarelSFC's start window and what it opens: system select, model editor, engineer file.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcMainTests

    Private Shared Function Model(ByVal systemType As Midarel.SystemTypes, ByVal no As Integer, ByVal name As String, ByVal serverType As Midarel.ServerTypes, Optional ByVal isDefault As Boolean = False) As CorrespondenceModel
        Return New CorrespondenceModel With {.SystemType = systemType, .No = no, .ModelName = name, .TargetServerType = serverType, .IsDefault = isDefault}
    End Function

    <Test>
    Public Sub SystemSelectDialog_ChosenSystemAndModel_GiveModelNoAndServerType()
        Dim parameter As New Parameter()
        parameter.SystemModelNameEntity.Models.Add(Model(Midarel.SystemTypes.Picoss_GX, 1, "GX", Midarel.ServerTypes.None, True))
        parameter.SystemModelNameEntity.Models.Add(Model(Midarel.SystemTypes.BACnet, 1, "MCS", Midarel.ServerTypes.None))
        parameter.SystemModelNameEntity.Models.Add(Model(Midarel.SystemTypes.BACnet, 2, "MSS", Midarel.ServerTypes.Bac5100If, True))
        Using dialog As New SystemSelectDialog()
            dialog.Parameter = parameter
            dialog.Show()
            Dim systems As ComboBox = DirectCast(dialog.Controls.Find("SystemTypeComboBox", True)(0), ComboBox)
            Dim models As ComboBox = DirectCast(dialog.Controls.Find("ModelNameComboBox", True)(0), ComboBox)
            ' One model only: the list is locked.
            Assert.That(models.Enabled, [Is].False)
            systems.SelectedValue = CInt(Midarel.SystemTypes.BACnet)
            ' The system's default model is chosen first.
            Assert.That(models.Text, [Is].EqualTo("MSS"))
            DirectCast(dialog.Controls.Find("OKActionButton", True)(0), Button).PerformClick()
            Assert.That(dialog.SystemType, [Is].EqualTo(Midarel.SystemTypes.BACnet))
            Assert.That(dialog.SystemModelNo, [Is].EqualTo(2))
            Assert.That(dialog.ServerType, [Is].EqualTo(Midarel.ServerTypes.Bac5100If))
        End Using
    End Sub

End Class

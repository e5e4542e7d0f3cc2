Imports System.Collections.Generic
Imports System.IO
Imports System.Xml.Serialization
Imports Midarel.Entity
Imports Midarel.SFC.Entity
Imports PSC.Framework.Attribute
Imports PSC.Framework.UI.Forms.Control

''' <summary>
''' The rules of MidarelSFC's settings entities: the zone tree, families, outdoor numbering, levels,
''' file history, copies and the message tables the windows read.
''' </summary>
<TestFixture>
Public Class SfcEntityTests

    ''' <summary>Building > 1F (indoor a, b) and 2F > Tenant (indoor c).</summary>
    Private Shared Function CreateTree(ByRef a As IndoorSetting, ByRef b As IndoorSetting, ByRef c As IndoorSetting) As Midarel.Entity.Settings
        Dim settings As New Midarel.Entity.Settings(SystemTypes.CityMulti)
        settings.ZoneSetting.Name = "Building"
        Dim floor1 As New ZoneComposite("1F")
        Dim floor2 As New ZoneComposite("2F")
        Dim tenant As New ZoneComposite("Tenant")
        a = New IndoorSetting With {.UnitName = "a", .ModelID = 1, .Server = 1, .InterfaceNo = 1, .LineAddress = 1}
        b = New IndoorSetting With {.UnitName = "b", .ModelID = 2, .ParentID = 1, .IsParent = False, .Server = 1, .InterfaceNo = 2}
        c = New IndoorSetting With {.UnitName = "c", .ModelID = 3, .ParentID = 1, .IsParent = False, .Server = 2, .InterfaceNo = 1}
        floor1.Add(a)
        floor1.Add(b)
        tenant.Add(c)
        floor2.Add(tenant)
        settings.ZoneSetting.Add(floor1)
        settings.ZoneSetting.Add(floor2)
        Return settings
    End Function

    <Test>
    Public Sub ZoneTreeListsFindsAndRemovesLevels()
        Dim a, b, c As IndoorSetting
        Dim settings As Midarel.Entity.Settings = CreateTree(a, b, c)
        Dim zone As ZoneComposite = settings.ZoneSetting

        Assert.That(zone.GetIndoorList(), [Is].EqualTo({a, b, c}))
        Assert.That(zone.GetIndoorList(False), [Is].Empty)
        Assert.That(zone.GetIndoorListToServer(1), [Is].EqualTo({a, b}))
        Assert.That(zone.GetindoorListToInterface(1, 2), [Is].EqualTo({b}))
        Assert.That(zone.GetZoneList().ConvertAll(Function(z) z.Name), [Is].EqualTo({"Building", "1F", "2F", "Tenant"}))
        Assert.That(zone.GetZone(c).Name, [Is].EqualTo("Tenant"))
        Assert.That(zone.GetFullPath(c), [Is].EqualTo("Building\2F\Tenant\c"))

        ' One level left: the tenant zone goes, its indoor unit moves up to 2F.
        zone.RemoveLevel(1)
        Assert.That(zone.GetZoneList().ConvertAll(Function(z) z.Name), [Is].EqualTo({"Building", "1F", "2F"}))
        Assert.That(zone.GetZone(c).Name, [Is].EqualTo("2F"))
        Assert.That(zone.GetIndoorList(), [Is].EqualTo({a, b, c}))
    End Sub

    <Test>
    Public Sub FamilyGroupCountsOnlyTheZoneOfTheUnit()
        Dim a, b, c As IndoorSetting
        Dim zone As ZoneComposite = CreateTree(a, b, c).ZoneSetting

        ' Parent a and child b share 1F, child c of the same family is on 2F.
        Assert.That(zone.GetFamilyGroup(b), [Is].EqualTo({a, b}))
        Assert.That(zone.GetFamilyGroupAll(b), [Is].EqualTo({a, b, c}))
        ' A unit with no family is alone.
        Dim alone As New IndoorSetting With {.ModelID = 0}
        Assert.That(zone.GetFamilyGroupAll(alone), [Is].EqualTo({alone}))
    End Sub

    <Test>
    Public Sub OutdoorSerialNumbersSkipCombinedUnitsAndReachMultiIndoorUnits()
        Dim a, b, c As IndoorSetting
        Dim settings As Midarel.Entity.Settings = CreateTree(a, b, c)
        a.IsMulti = True
        Dim equipment As New EquipmentEntity()
        Dim model As New OutdoorModel With {.UnitType = UnitTypes.S_MMS}
        model.Capacity.Add(New OutdoorCapacity With {.No = 1, .Name = "Single"})
        model.Capacity.Add(New OutdoorCapacity With {.No = 2, .Name = "Twin", .CombinedModel = New List(Of String) From {"U1", "U2"}})
        equipment.Outdoor.Add(model)

        Dim twin As New OutdoorSetting With {.No = 1, .UnitType = UnitTypes.S_MMS, .CapacityNo = 2, .Server = 2}
        Dim twinChild As New OutdoorSetting With {.No = 2, .IsParent = False, .ParentID = 1}
        Dim connected As New OutdoorSetting With {.No = 3, .UnitType = UnitTypes.S_MMS, .CapacityNo = 1, .Server = 1, .InterfaceNo = 1, .LineAddress = 1}
        settings.OutdoorSettings.AddRange({twin, twinChild, connected})

        settings.ZoneSetting.SetOutdoorLocalSerialNo(settings.OutdoorSettings, equipment)
        Assert.That({twin.LocalSerialNo, twinChild.LocalSerialNo, connected.LocalSerialNo}, [Is].EqualTo({1, 1, 3}))

        settings.ZoneSetting.SetOutdoorUnitNo(settings.OutdoorSettings, equipment)
        Assert.That(settings.OutdoorSettings.GetConnectedOutdoorSetting(a), [Is].SameAs(connected))
        Assert.That(a.OutdoorUnitNo, [Is].EqualTo(3))
        Assert.That(settings.ZoneSetting.GetConnectedIndoorList(connected, False), [Is].EqualTo({a}))
        Assert.That(settings.OutdoorSettings.GetOutdoorListToInterface(1, 1), [Is].EqualTo({connected}))
    End Sub

    <Test>
    Public Sub HistoryKeepsNewestFirstWithItsOutputFolders()
        Dim histories As New HistoryCollection()
        Dim settings As New Midarel.Entity.Settings(SystemTypes.CityMulti) With {.SystemModelNo = 2}
        histories.AddFileHistory("C:\a.xml", settings)
        histories.AddFileHistory("C:\b.xml", settings)
        histories.AddFolderHistory("C:\A.XML", "D:\out1")
        histories.AddFolderHistory("c:\a.xml", "D:\out2")
        histories.AddFolderHistory("C:\a.xml", "D:\out1")
        histories.AddFileHistory("C:\a.xml", settings)

        Assert.That(histories.Count, [Is].EqualTo(2))
        Assert.That(histories(0).FileName, [Is].EqualTo("a.xml"))
        Assert.That(histories(0).SystemModelNo, [Is].EqualTo(2))
        Assert.That(histories.GetFileHistory("C:\A.xml").OutputPath, [Is].EqualTo({"D:\out1", "D:\out2"}))
        Assert.That(histories.GetFileHistory("C:\none.xml"), [Is].Null)
    End Sub

    ''' <summary>
    ''' shtSystem's rows and shtIndoor's columns 14-18 are written by the member name of their
    ''' enum (SystemConfigurationWindow.8/11): every row in those ranges needs its property.
    ''' </summary>
    <Test>
    Public Sub RowsWrittenByNameHaveTheirProperties()
        Dim rows As New List(Of Midarel.SFC.SystemSettingRows)
        Dim ranges As Midarel.SFC.SystemSettingRows(,) = {
            {Midarel.SFC.SystemSettingRows.Group128Name01, Midarel.SFC.SystemSettingRows.Group128Name08},
            {Midarel.SFC.SystemSettingRows.WhetherAirPurifierAndIsCopy, Midarel.SFC.SystemSettingRows.WhetherRescueControl},
            {Midarel.SFC.SystemSettingRows.TaskForForcePileOff, Midarel.SFC.SystemSettingRows.TaskForForcePileOn},
            {Midarel.SFC.SystemSettingRows.PriorityOfFunctionLock, Midarel.SFC.SystemSettingRows.PriorityOfEmergencyInstruction},
            {Midarel.SFC.SystemSettingRows.AllowControlSettingByCentralizedControl, Midarel.SFC.SystemSettingRows.WhetherTCPower},
            {Midarel.SFC.SystemSettingRows.AllowForcePileOffControl + 1, Midarel.SFC.SystemSettingRows.ToEnergySavingControlForThe},
            {Midarel.SFC.SystemSettingRows.AlarmEmission, Midarel.SFC.SystemSettingRows.AllowedChangeMode},
            {Midarel.SFC.SystemSettingRows.InterfaceSettingOfDemandControl, Midarel.SFC.SystemSettingRows.ClockBreakWithNoTouchAutomaticallyInReleasingTimer},
            {Midarel.SFC.SystemSettingRows.ExpansionObjectType, Midarel.SFC.SystemSettingRows.IntervalAroundTheTime}}
        For i As Integer = 0 To ranges.GetLength(0) - 1
            For row As Integer = ranges(i, 0) To ranges(i, 1)
                rows.Add(CType(row, Midarel.SFC.SystemSettingRows))
            Next
        Next
        rows.Add(Midarel.SFC.SystemSettingRows.LoadControlMax)
        rows.Add(Midarel.SFC.SystemSettingRows.LoadControlAccumulationPeriod)
        Dim settings As New Midarel.Entity.Settings()
        For Each row As Midarel.SFC.SystemSettingRows In rows
            Dim name As String = row.ToString()
            Dim target As Object = settings.SystemSetting
            If name.StartsWith("Group128Name") Then
                PSC.Framework.Util.ReflectionUtils.SetPropertyValue(name, target, "G")
            ElseIf name = "InterfaceSettingOfDemandControl" OrElse name.StartsWith("ClockBreak") Then
                PSC.Framework.Util.ReflectionUtils.SetPropertyValue(name, target, True)
            Else
                PSC.Framework.Util.ReflectionUtils.SetPropertyValue(name, target, 1)
            End If
        Next
        For Each row As Midarel.SFC.SystemSettingRows In {Midarel.SFC.SystemSettingRows.Baudrate, Midarel.SFC.SystemSettingRows.DataLength, Midarel.SFC.SystemSettingRows.StopBit, Midarel.SFC.SystemSettingRows.Parity}
            PSC.Framework.Util.ReflectionUtils.SetPropertyValue(row.ToString(), settings.BACnetSetting, 1)
        Next
        Dim indoor As New IndoorSetting()
        For column As Integer = 14 To 18
            PSC.Framework.Util.ReflectionUtils.SetPropertyValue(CType(column, Midarel.SFC.IndoorSettingColumns).ToString(), indoor, column)
        Next

        Assert.That(settings.SystemSetting.Group128Name08, [Is].EqualTo("G"))
        Assert.That(settings.SystemSetting.EventPriority, [Is].EqualTo(1))
        Assert.That(settings.SystemSetting.TaskForForcePileOn, [Is].EqualTo(ReturnMethod.Return))
        Assert.That(settings.BACnetSetting.StopBit, [Is].EqualTo(1))
        Assert.That(indoor.GeneralChannel, [Is].EqualTo(18))
    End Sub

    ''' <summary>
    ''' The settings window numbers gateway channels ((server * 4 + interface) * 8 + channel + 1,
    ''' SystemConfigurationWindow.23) and compares the units' channels with the sheets' numbers.
    ''' </summary>
    <Test>
    Public Sub InterfaceChannelNumbersFollowTheWindowsFormula()
        Dim settings As New Midarel.Entity.Settings()
        Assert.That(settings.GetInterfaceUniqueNo(1, 2, 3, IFFunctions.Dio), [Is].EqualTo(52))
        Assert.That(settings.GetInterfaceUniqueNo(1, 2, 3, IFFunctions.PulseKWH), [Is].EqualTo(52))
        ' The relays one touch screen check compares with the same unit property never share a number.
        Dim numbers As New HashSet(Of Integer)
        For Each [function] As IFFunctions In {IFFunctions.Dio, IFFunctions.ControllerRelay, IFFunctions.IoKitRelay, IFFunctions.IoControllerRelay}
            For server As Integer = 0 To Midarel.Entity.Settings.MaxGateway
                For iface As Integer = 0 To ServerSetting.MaxDigitalIOInterface - 1
                    For channel As Integer = 0 To ServerSetting.ChannelCount - 1
                        Assert.That(numbers.Add(settings.GetInterfaceUniqueNo(server, iface, channel, [function])), [Is].True)
                    Next
                Next
            Next
        Next
        Assert.That(numbers.Contains(0), [Is].False)
        ' A count above the interfaces a server has (the server sheet allows it) adds the rest.
        Dim server6 As New ServerSetting With {.DigitalIOCount = 6}
        Assert.That(server6.DigitalIOInterface(5).InterfaceNo, [Is].EqualTo(6))
        Assert.That(server6.DigitalIOInterface(5).Channels.Length, [Is].EqualTo(ServerSetting.ChannelCount))
    End Sub

    <Test>
    Public Sub IndoorCapacitiesFollowUnitTypeAndSimpleMode()
        Dim equipment As New EquipmentEntity()
        Dim model As New IndoorModel With {.No = 1}
        model.Capacity.Add(New IndoorCapacity With {.No = 1, .UnitType = UnitTypes.S_MMS Or UnitTypes.SMMS_i})
        model.Capacity.Add(New IndoorCapacity With {.No = 2, .UnitType = UnitTypes.S_HRM, .SimpleSettingAvailable = False})
        equipment.Indoor.Add(model)

        Assert.That(equipment.GetIndoorCapacityCollection(UnitTypes.SMMS_i, 1, Permissions.Prohibition).ConvertAll(Function(x) x.No), [Is].EqualTo({1}))
        Assert.That(equipment.GetIndoorCapacityCollection(0, 1, Permissions.Prohibition).Count, [Is].EqualTo(2))
        Assert.That(equipment.GetIndoorCapacityCollection(0, 1, Permissions.Permit).Count, [Is].EqualTo(1))
        Assert.That(equipment.GetIndoorCapacity(1, 2).UnitType, [Is].EqualTo(UnitTypes.S_HRM))
    End Sub

    <Test>
    Public Sub EveryMessageIdHasATextAndControllerKeysAreUnique()
        Dim manager As New MessageManager()
        Dim missing As New List(Of String)
        For Each id As Midarel.MessageCodes In [Enum].GetValues(GetType(Midarel.MessageCodes))
            If String.IsNullOrEmpty(manager.GetMessage(id)) Then missing.Add(id.ToString())
        Next
        Dim keys As New HashSet(Of String)
        For Each id As Midarel.SFC.MessageID In [Enum].GetValues(GetType(Midarel.SFC.MessageID))
            If String.IsNullOrEmpty(manager.GetMessage(id)) Then missing.Add(id.ToString())
            Dim key As Object = ValueAttribute.GetValueAttribute(id)
            ' The windows add each key to one dictionary: a repeated key would throw there.
            If key IsNot Nothing Then Assert.That(keys.Add(CStr(key)), [Is].True, CStr(key))
        Next
        For no As Integer = 0 To Midarel.Entity.Settings.MaxGateway
            If String.IsNullOrEmpty(manager.GetMessage(Midarel.SFC.MessageID.Title_TitleForServerTabPage + no)) Then missing.Add("Server " & no)
        Next
        Assert.That(missing, [Is].Empty)
        ' One text per id: a second entry would silently replace the first.
        Dim ids As New List(Of String)
        For Each element As Xml.Linq.XElement In Xml.Linq.XDocument.Load(Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath(), "Messages.xml")).Root.Elements("Message")
            ids.Add(CStr(element.Attribute("Id")))
        Next
        Assert.That(ids, [Is].Unique)
    End Sub

End Class

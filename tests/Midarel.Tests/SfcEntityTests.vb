Imports System.Collections.Generic
Imports System.IO
Imports System.Xml.Serialization
Imports Midarel.Entity
Imports Midarel.SFC
Imports Midarel.SFC.Entity
Imports PSC.Framework.Attribute
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Util

''' <summary>The rules of MidarelSFC's settings entities the windows rest on.</summary>
<TestFixture>
Public Class SfcEntityTests

    ''' <summary>Rows and columns the window writes by enum member name need their property.</summary>
    <Test>
    Public Sub RowsWrittenByNameHaveTheirProperties()
        Dim rows As New List(Of SystemSettingRows)
        Dim ranges As SystemSettingRows(,) = {
            {SystemSettingRows.Group128Name01, SystemSettingRows.Group128Name08},
            {SystemSettingRows.WhetherAirPurifierAndIsCopy, SystemSettingRows.WhetherRescueControl},
            {SystemSettingRows.TaskForForcePileOff, SystemSettingRows.TaskForForcePileOn},
            {SystemSettingRows.PriorityOfFunctionLock, SystemSettingRows.PriorityOfEmergencyInstruction},
            {SystemSettingRows.AllowControlSettingByCentralizedControl, SystemSettingRows.WhetherTCPower},
            {SystemSettingRows.AllowForcePileOffControl + 1, SystemSettingRows.ToEnergySavingControlForThe},
            {SystemSettingRows.AlarmEmission, SystemSettingRows.AllowedChangeMode},
            {SystemSettingRows.InterfaceSettingOfDemandControl, SystemSettingRows.ClockBreakWithNoTouchAutomaticallyInReleasingTimer},
            {SystemSettingRows.ExpansionObjectType, SystemSettingRows.IntervalAroundTheTime}}
        For i As Integer = 0 To ranges.GetLength(0) - 1
            For row As Integer = ranges(i, 0) To ranges(i, 1)
                rows.Add(CType(row, SystemSettingRows))
            Next
        Next
        rows.Add(SystemSettingRows.LoadControlMax)
        rows.Add(SystemSettingRows.LoadControlAccumulationPeriod)
        Dim settings As New Midarel.Entity.Settings()
        For Each row As SystemSettingRows In rows
            Dim name As String = row.ToString()
            Dim target As Object = settings.SystemSetting
            If name.StartsWith("Group128Name") Then
                ReflectionUtils.SetPropertyValue(name, target, "G")
            ElseIf name = "InterfaceSettingOfDemandControl" OrElse name.StartsWith("ClockBreak") Then
                ReflectionUtils.SetPropertyValue(name, target, True)
            Else
                ReflectionUtils.SetPropertyValue(name, target, 1)
            End If
        Next
        For Each row As SystemSettingRows In {SystemSettingRows.Baudrate, SystemSettingRows.DataLength, SystemSettingRows.StopBit, SystemSettingRows.Parity}
            ReflectionUtils.SetPropertyValue(row.ToString(), settings.BACnetSetting, 1)
        Next
        Dim indoor As New IndoorSetting()
        For column As Integer = 14 To 18
            ReflectionUtils.SetPropertyValue(CType(column, IndoorSettingColumns).ToString(), indoor, column)
        Next

        Assert.That(settings.SystemSetting.Group128Name08, [Is].EqualTo("G"))
        Assert.That(settings.SystemSetting.EventPriority, [Is].EqualTo(1))
        Assert.That(settings.SystemSetting.TaskForForcePileOn, [Is].EqualTo(ReturnMethod.Return))
        Assert.That(settings.BACnetSetting.StopBit, [Is].EqualTo(1))
        Assert.That(indoor.GeneralChannel, [Is].EqualTo(18))
    End Sub

    ''' <summary>Gateway channel numbers follow the window's formula and never repeat.</summary>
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
    Public Sub EveryMessageIdHasATextAndControllerKeysAreUnique()
        Dim manager As New MessageManager()
        Dim missing As New List(Of String)
        For Each id As Midarel.MessageCodes In [Enum].GetValues(GetType(Midarel.MessageCodes))
            If String.IsNullOrEmpty(manager.GetMessage(id)) Then missing.Add(id.ToString())
        Next
        Dim keys As New HashSet(Of String)
        For Each id As MessageID In [Enum].GetValues(GetType(MessageID))
            If String.IsNullOrEmpty(manager.GetMessage(id)) Then missing.Add(id.ToString())
            Dim key As Object = ValueAttribute.GetValueAttribute(id)
            ' The windows add each key to one dictionary: a repeated key would throw there.
            If key IsNot Nothing Then Assert.That(keys.Add(CStr(key)), [Is].True, CStr(key))
        Next
        For no As Integer = 0 To Midarel.Entity.Settings.MaxGateway
            If String.IsNullOrEmpty(manager.GetMessage(MessageID.Title_TitleForServerTabPage + no)) Then missing.Add("Server " & no)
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

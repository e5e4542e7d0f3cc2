Imports System.Collections.Generic
Imports System.IO
Imports Midarel.Entity
Imports Midarel.SFC
Imports PSC.Framework.Attribute
Imports PSC.Framework.UI.Forms.Control

''' <summary>The rules of MidarelSFC's settings entities the windows rest on.</summary>
<TestFixture>
Public Class SfcEntityTests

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

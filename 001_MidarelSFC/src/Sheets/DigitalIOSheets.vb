Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' デジタルIO設定シート
    ''' shtInterfaceSettingDio: the channels of the chosen gateway's digital I/O interfaces,
    ''' each row's Tag its Channel. Columns: 0 I/O function, 1 logic input, 2 general input.
    ''' Row header column 0 names the interface, column 1 the channel (…IN / …OUT: the first
    ''' half of an interface's channels are inputs), column 2 the channel's name, column 3 the
    ''' row's running number.
    ''' </summary>
    Public Class DigitalIOSheets
        Inherits AbstractSheets

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>
        ''' The servers whose channels the interface setting page edits for the system, numbered
        ''' from 0 as the channel checks number them: the part of the settings the window's pulse
        ''' channel edits go to (controller, compliant controller, intelligent servers), the compliant
        ''' controller of the systems whose channel check walks it, the web converter or the gateways
        ''' the server combo lists for a web-based system (as its channel check), BACnet's gateways
        ''' (where its channel check looks), else the servers (a touch screen controller's first server
        ''' is its controller).
        ''' </summary>
        Friend Shared Function ChannelServers(ByVal settings As Midarel.Entity.Settings) As ServerSetting()
            Select Case settings.SystemType
                Case SystemTypes.DC
                    If settings.CountryType = CountryTypes.China Then Return {settings.ControllerSetting}
                    Return settings.IntelligentServerSettings
                Case SystemTypes.MiniDc, SystemTypes.Esc
                    Return {settings.ControllerSetting}
                Case SystemTypes.FloorStandingCommercial, SystemTypes.WallMountedCommercial, SystemTypes.CeilingSuspendedCassette, SystemTypes.DuctConcealed,
                     SystemTypes.Compliant, SystemTypes.CompliantLarge, SystemTypes.CompliantEX, SystemTypes.CompliantLargeEX
                    Return {settings.CompliantSetting}
                Case SystemTypes.TAE_200
                    If settings.SystemSetting.IntegrationServer <> Permissions.Permission Then Return {settings.WebServerSetting}
                    Return settings.GatawayServerSettings
                Case SystemTypes.FMC, SystemTypes.BACnet
                    Return settings.GatawayServerSettings
            End Select
            Return settings.ServerSettings
        End Function

        ''' <summary>
        ''' The server of ChannelServers whose interfaces the interface setting page shows for the
        ''' gateway number (a system's only server for any number; Nothing when there is none).
        ''' </summary>
        Friend Shared Function GatewayServer(ByVal settings As Midarel.Entity.Settings, ByVal gatewayNo As Integer) As ServerSetting
            Dim servers() As ServerSetting = ChannelServers(settings)
            Return If(servers IsNot Nothing AndAlso servers.Length = 1, servers(0), ItemAt(servers, gatewayNo))
        End Function

        Private Shared Function ItemAt(ByVal servers As ServerSetting(), ByVal index As Integer) As ServerSetting
            If servers Is Nothing OrElse index < 0 OrElse index >= servers.Length Then Return Nothing
            Return servers(index)
        End Function

        Public Sub BeginSheetUpdate()
            Me.Sheet.BeginOperation()
        End Sub

        Public Sub EndSheetUpdate()
            Me.Sheet.EndOperation()
        End Sub

        ''' <summary>
        ''' Shows the channels of the gateway's digital interfaces.
        ''' </summary>
        ''' <param name="gatewayNo">The gateway.</param>
        Public Sub SetValue(ByVal gatewayNo As Integer)
            Dim channels As New List(Of Channel)
            Dim server As ServerSetting = GatewayServer(Me.Settings, gatewayNo)
            If server IsNot Nothing Then
                For Each relay As RelayInterface In server.DigitalIOInterface
                    channels.AddRange(relay.Channels)
                Next
            End If
            ShowRows(Of Channel)(channels, AddressOf WriteRow)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                ChangeEnableColumns(row, DirectCast(Me.Sheet.Rows(row).Tag, Channel).IOFunction)
            Next
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal channel As Channel)
            Put(0, row, channel.IOFunction)
            Put(1, row, channel.SignalLogic)
            Put(2, row, channel.GeneralSignal)
        End Sub

        ''' <summary>The caption of a channel of a digital interface: "1 IN" ... "5 OUT" (the first half are inputs).</summary>
        Private Shared Function ChannelCaption(ByVal index As Integer, ByVal count As Integer) As String
            Dim half As Integer = Math.Max(1, count \ 2)
            Return (index Mod half + 1).ToString() & If(index < half, " IN", " OUT")
        End Function

        ''' <summary>
        ''' Sets the interface, channel (IN/OUT) and running number captions.
        ''' </summary>
        ''' <param name="gatewayNo">The gateway.</param>
        Public Sub SetHeader(ByVal gatewayNo As Integer)
            Dim server As ServerSetting = GatewayServer(Me.Settings, gatewayNo)
            If server Is Nothing Then Return
            Dim row As Integer = 0
            For relayIndex As Integer = 0 To server.DigitalIOInterface.Length - 1
                Dim count As Integer = server.DigitalIOInterface(relayIndex).Channels.Length
                For index As Integer = 0 To count - 1
                    If row >= Me.Sheet.MaxRows Then Return
                    Me.Sheet.RowHeaders(0, row).Caption = "DIO" & (relayIndex + 1).ToString()
                    Me.Sheet.RowHeaders(1, row).Caption = ChannelCaption(index, count)
                    Me.Sheet.RowHeaders(3, row).Caption = (row + 1).ToString()
                    row += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' Names the digital channels of every channel server that have no name after their place
        ''' ("DIO1 5 OUT"); a row shows its channel's name in header column 2.
        ''' </summary>
        Public Sub SetName()
            For Each server As ServerSetting In ChannelServers(Me.Settings)
                For relayIndex As Integer = 0 To server.DigitalIOInterface.Length - 1
                    Dim channels() As Channel = server.DigitalIOInterface(relayIndex).Channels
                    For index As Integer = 0 To channels.Length - 1
                        If String.IsNullOrEmpty(channels(index).Name) Then
                            channels(index).Name = "DIO" & (relayIndex + 1).ToString() & " " & ChannelCaption(index, channels.Length)
                        End If
                    Next
                Next
            Next
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim channel As Channel = TryCast(Me.Sheet.Rows(row).Tag, Channel)
                If channel IsNot Nothing Then Me.Sheet.RowHeaders(2, row).Caption = channel.Name
            Next
        End Sub

        ''' <summary>
        ''' Hides the rows beyond the gateway's DIO count.
        ''' </summary>
        ''' <param name="gatewayNo">The gateway.</param>
        Public Sub ChangeInterfaceHidden(ByVal gatewayNo As Integer)
            Dim server As ServerSetting = GatewayServer(Me.Settings, gatewayNo)
            Dim shown As Integer = 0
            If server IsNot Nothing Then
                Dim relayIndex As Integer = 0
                For Each relay As RelayInterface In server.DigitalIOInterface
                    If relayIndex < server.DigitalIOCount Then shown += relay.Channels.Count
                    relayIndex += 1
                Next
            End If
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Me.Sheet.Rows(row).Hidden = row >= shown
            Next
        End Sub

        ''' <summary>The channels of every shown row with a function.</summary>
        Private Iterator Function RowChannels() As IEnumerable(Of KeyValuePair(Of Integer, Channel))
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim channel As Channel = TryCast(Me.Sheet.Rows(row).Tag, Channel)
                If channel IsNot Nothing Then Yield New KeyValuePair(Of Integer, Channel)(row, channel)
            Next
        End Function

        ''' <summary>Whether some channel already outputs the fault signal.</summary>
        Public Function CheckFaultSignalOutput() As Boolean
            Return CountFunction(IOFunctions.FaultSignalOutput) > 0
        End Function

        ''' <summary>Whether some channel already outputs the system alarm.</summary>
        Public Function CheckSystemAlarmOutput() As Boolean
            Return CountFunction(IOFunctions.System_Alarm_Output) > 0
        End Function

        Private Function CountFunction(ByVal ioFunction As IOFunctions) As Integer
            Dim count As Integer = 0
            For Each server As ServerSetting In ChannelServers(Me.Settings)
                For Each relay As RelayInterface In server.DigitalIOInterface
                    For Each channel As Channel In relay.Channels
                        If channel.IOFunction = ioFunction Then count += 1
                    Next
                Next
            Next
            Return count
        End Function

        ''' <summary>
        ''' Whether the row's channel, with this function, is used by an indoor unit or equipment
        ''' (its loss then needs confirmation).
        ''' </summary>
        ''' <param name="row">The row.</param>
        ''' <param name="ioFunction">The function.</param>
        ''' <returns>True when it is used.</returns>
        Public Function CheckUsedIoFunction(ByVal row As Integer, ByVal ioFunction As IOFunctions) As Boolean
            Dim channel As Channel = TryCast(Me.Sheet.Rows(row).Tag, Channel)
            If channel Is Nothing OrElse ioFunction = IOFunctions.None Then Return False
            Return IsChannelUsed(ChannelNoOf(channel))
        End Function

        ''' <summary>Whether the row's neighbour (the pair channel) already holds a combined external device.</summary>
        Public Function CheckCombineExternalDevice(ByVal row As Integer) As Boolean
            Dim pair As Integer = PairRow(row)
            If pair < 0 Then Return False
            Return DirectCast(Me.Sheet.Rows(pair).Tag, Channel).IOFunction <> IOFunctions.None
        End Function

        ''' <summary>
        ''' A combined external device takes two channels: the pair channel is set to it (on) or
        ''' cleared (off), and locked while combined.
        ''' </summary>
        ''' <param name="row">The row of the channel.</param>
        ''' <param name="combine">Whether the device is combined.</param>
        Public Sub ChangeCombineExternalDevice(ByVal row As Integer, ByVal combine As Boolean)
            Dim pair As Integer = PairRow(row)
            If pair < 0 Then Return
            Dim channel As Channel = DirectCast(Me.Sheet.Rows(pair).Tag, Channel)
            channel.IOFunction = If(combine, IOFunctions.CombinedExternalDevice, IOFunctions.None)
            Put(0, pair, channel.IOFunction)
            Me.Sheet(0, pair).Enabled = Not combine
        End Sub

        ''' <summary>The row of the channel paired with a row's (the next one; the previous for an odd row).</summary>
        Private Function PairRow(ByVal row As Integer) As Integer
            Dim pair As Integer = If(row Mod 2 = 0, row + 1, row - 1)
            If pair < 0 OrElse pair >= Me.Sheet.MaxRows OrElse Not TypeOf Me.Sheet.Rows(pair).Tag Is Channel Then Return -1
            Return pair
        End Function

        ''' <summary>Logic and general input are enabled only while the channel has a function.</summary>
        Public Sub ChangeEnableColumns(ByVal row As Integer, ByVal ioFunction As IOFunctions)
            Dim used As Boolean = (ioFunction <> IOFunctions.None)
            Me.Sheet(1, row).Enabled = used
            Me.Sheet(2, row).Enabled = used
        End Sub

        ''' <summary>Whether the row is a built-in I/O input row that has a pulse counterpart (header column 3 holds its number).</summary>
        Public Function CheckBuiltInIOInputRowTsc128(ByVal row As Integer) As Boolean
            Dim caption As String = Me.Sheet.RowHeaders(1, row).Caption
            Dim no As Integer
            Return caption IsNot Nothing AndAlso caption.EndsWith(" IN", StringComparison.Ordinal) AndAlso Integer.TryParse(Me.Sheet.RowHeaders(3, row).Caption, no)
        End Function

        ''' <summary>The row whose number (header column 3) is pulseNo is enabled or disabled.</summary>
        Public Sub ChangeBuildInIOEnable(ByVal enable As Boolean, ByVal pulseNo As Integer)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                If Me.Sheet.RowHeaders(3, row).Caption = pulseNo.ToString() Then Me.Sheet.Rows(row).Enabled = enable
            Next
        End Sub

        ''' <summary>
        ''' Checks that a server outputs the fault signal and the system alarm on one channel each
        ''' at most (message 3607 with the function).
        ''' </summary>
        Public Sub CheckSameControlLinkFunction()
            For Each server As ServerSetting In ChannelServers(Me.Settings)
                Dim seen As New HashSet(Of IOFunctions)
                For Each relay As RelayInterface In server.DigitalIOInterface
                    For Each channel As Channel In relay.Channels
                        If channel.IOFunction <> IOFunctions.FaultSignalOutput AndAlso channel.IOFunction <> IOFunctions.System_Alarm_Output Then Continue For
                        If Not seen.Add(channel.IOFunction) Then
                            Throw New ApplicationException(GetMessage(3607, channel.IOFunction.ToString()))
                        End If
                    Next
                Next
            Next
        End Sub

    End Class

End Namespace

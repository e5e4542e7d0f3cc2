Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' パルス設定シート
    ''' shtInterfaceSettingPulse: 8 rows per pulse interface of the chosen gateway (row \ 8 the
    ''' interface, row Mod 8 the channel). Columns: 0 I/O function, 1 pulse constant, 2 display
    ''' name, 3 meter serial No. Row header column 0 names the interface, column 1 the channel,
    ''' column 2 the channel's number over all interfaces.
    ''' </summary>
    Public Class PulseSheets
        Inherits AbstractSheets

        Private Const ChannelsPerInterface As Integer = 8

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        Public Sub BeginSheetUpdate()
            Me.Sheet.BeginOperation()
        End Sub

        Public Sub EndSheetUpdate()
            Me.Sheet.EndOperation()
        End Sub

        ''' <summary>The channel of an interface of the server (Nothing when there is none).</summary>
        Public Function GetChannel(ByVal server As ServerSetting, ByVal moduleNo As Integer, ByVal ioNo As Integer) As Channel
            If server Is Nothing OrElse moduleNo < 0 OrElse moduleNo >= server.PulseInterface.Length Then Return Nothing
            Dim channels() As Channel = server.PulseInterface(moduleNo).Channels
            If ioNo < 0 OrElse ioNo >= channels.Length Then Return Nothing
            Return channels(ioNo)
        End Function

        ''' <summary>
        ''' Shows 8 rows for each pulse interface of the gateway.
        ''' </summary>
        ''' <param name="gatewayNo">The gateway.</param>
        Public Sub SetValue(ByVal gatewayNo As Integer)
            Dim server As ServerSetting = DigitalIOSheets.GatewayServer(Me.Settings, gatewayNo)
            Dim count As Integer = If(server Is Nothing, 0, server.PulseInterface.Length * ChannelsPerInterface)
            Me.Sheet.BeginOperation()
            Try
                Me.Sheet.MaxRows = count
                For row As Integer = 0 To count - 1
                    Dim channel As Channel = GetChannel(server, row \ ChannelsPerInterface, row Mod ChannelsPerInterface)
                    Me.Sheet.Rows(row).Tag = channel
                    If channel Is Nothing Then Continue For
                    Put(0, row, channel.IOFunction)
                    Put(1, row, channel.PulseConstants)
                    Put(2, row, channel.DisplayName)
                    Put(3, row, channel.SerialNo)
                    Dim isPulse As Boolean = (channel.IOFunction = IOFunctions.Pulse)
                    Me.Sheet(1, row).Enabled = isPulse
                    Me.Sheet(2, row).Enabled = isPulse
                Next
            Finally
                Me.Sheet.EndOperation()
            End Try
        End Sub

        ''' <summary>
        ''' Sets the interface, channel and running number captions.
        ''' </summary>
        ''' <param name="gatewayNo">The gateway.</param>
        Public Sub SetHeader(ByVal gatewayNo As Integer)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Me.Sheet.RowHeaders(0, row).Caption = "Pulse" & (row \ ChannelsPerInterface + 1).ToString()
                Me.Sheet.RowHeaders(1, row).Caption = (row Mod ChannelsPerInterface + 1).ToString()
                Me.Sheet.RowHeaders(2, row).Caption = (row + 1).ToString()
            Next
        End Sub

        ''' <summary>
        ''' Names the channels: with no separate name column, the display name is the channel's name
        ''' where it has none.
        ''' </summary>
        Public Sub SetName()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim channel As Channel = TryCast(Me.Sheet.Rows(row).Tag, Channel)
                If channel IsNot Nothing AndAlso String.IsNullOrEmpty(channel.DisplayName) AndAlso Not String.IsNullOrEmpty(channel.Name) Then
                    Put(2, row, channel.Name)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Hides the rows of the interfaces beyond the gateway's pulse count.
        ''' </summary>
        ''' <param name="gatewayNo">The gateway.</param>
        Public Sub ChangeInterfaceHidden(ByVal gatewayNo As Integer)
            Dim server As ServerSetting = DigitalIOSheets.GatewayServer(Me.Settings, gatewayNo)
            Dim shown As Integer = If(server Is Nothing, 0, server.PulseCount * ChannelsPerInterface)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Me.Sheet.Rows(row).Hidden = row >= shown
            Next
        End Sub

        ''' <summary>Whether the row's channel is a power meter some unit uses.</summary>
        Public Function CheckUsedIoFunction(ByVal row As Integer, ByVal ioFunction As IOFunctions) As Boolean
            Dim channel As Channel = TryCast(Me.Sheet.Rows(row).Tag, Channel)
            If ioFunction <> IOFunctions.Pulse OrElse channel Is Nothing Then Return False
            Dim no As Integer = ChannelNoOf(channel)
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                If outdoor.PowerMeterChannel = no Then Return True
            Next
            Return IsChannelUsed(no)
        End Function

        ''' <summary>
        ''' Numbers the power meters of the server (pulse channels without a meter serial No.) with
        ''' the lowest free numbers.
        ''' </summary>
        ''' <param name="serverIndex">The server.</param>
        Public Sub NumberingPowerMeterNo(ByVal serverIndex As Integer)
            Dim server As ServerSetting = DigitalIOSheets.GatewayServer(Me.Settings, serverIndex)
            If server Is Nothing Then Return
            Dim meters As New List(Of Channel)
            Dim used As New HashSet(Of Integer)
            For Each relay As RelayInterface In server.PulseInterface
                For Each channel As Channel In relay.Channels
                    If channel.IOFunction <> IOFunctions.Pulse Then Continue For
                    meters.Add(channel)
                    If channel.SerialNo > 0 Then used.Add(channel.SerialNo)
                Next
            Next
            Dim no As Integer = 0
            For Each channel As Channel In meters
                If channel.SerialNo > 0 Then Continue For
                Do
                    no += 1
                Loop While used.Contains(no)
                channel.SerialNo = no
                used.Add(no)
            Next
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim channel As Channel = TryCast(Me.Sheet.Rows(row).Tag, Channel)
                If channel IsNot Nothing Then Put(3, row, channel.SerialNo)
            Next
        End Sub

        ''' <summary>Whether the row is an input that has a digital I/O counterpart (header column 2 holds its number).</summary>
        Public Function CheckBuiltInIOInputRowTsc128(ByVal row As Integer) As Boolean
            Dim no As Integer
            Return row >= 0 AndAlso row < Me.Sheet.MaxRows AndAlso Integer.TryParse(Me.Sheet.RowHeaders(2, row).Caption, no)
        End Function

        ''' <summary>The row whose number (header column 2) is pulseNo is enabled or disabled.</summary>
        Public Sub ChangeBuildInIOEnable(ByVal enable As Boolean, ByVal pulseNo As Integer)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                If Me.Sheet.RowHeaders(2, row).Caption = pulseNo.ToString() Then Me.Sheet.Rows(row).Enabled = enable
            Next
        End Sub

    End Class

End Namespace

Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.Utility

Namespace Sheets

    ''' <summary>
    ''' サーバー設定シート
    ''' shtServerSetting: row 0 the web converter, rows 1-8 the gateway converters, rows 9 on
    ''' the servers (row 14 the compliant controller where the interface page shows it); each row's
    ''' Tag is its ServerSetting. Columns: 0 name, 1 IP address,
    ''' 2 subnet mask, 3 default gateway, 4 TCS-NET count, 5 DIO count, 6 Modbus (pulse) count.
    ''' </summary>
    Public Class ServerSheets
        Inherits AbstractSheets

        Private Const WebRow As Integer = 0
        Private Const GatewayRow As Integer = 1
        Private Const ServerRow As Integer = 9
        ' 準拠機種のコントローラの行（CheckCompliant がフォーカスする ServerDisplayRowCM）
        Private Const CompliantRow As Integer = 14
        ' 未設定のアドレス
        Private Const NoAddress As String = "0.0.0.0"

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>Each shown row with its ServerSetting.</summary>
        Private Function ServerRows() As List(Of KeyValuePair(Of Integer, ServerSetting))
            Dim rows As New List(Of KeyValuePair(Of Integer, ServerSetting))
            If Me.Settings.WebServerSetting IsNot Nothing Then rows.Add(New KeyValuePair(Of Integer, ServerSetting)(WebRow, Me.Settings.WebServerSetting))
            If Me.Settings.GatawayServerSettings IsNot Nothing Then
                For i As Integer = 0 To Math.Min(Me.Settings.GatawayServerSettings.Length, ServerRow - GatewayRow) - 1
                    If Me.Settings.GatawayServerSettings(i) IsNot Nothing Then rows.Add(New KeyValuePair(Of Integer, ServerSetting)(GatewayRow + i, Me.Settings.GatawayServerSettings(i)))
                Next
            End If
            For i As Integer = 0 To Me.Settings.ServerSettings.Count - 1
                If ServerRow + i < Me.Sheet.MaxRows Then rows.Add(New KeyValuePair(Of Integer, ServerSetting)(ServerRow + i, Me.Settings.ServerSettings(i)))
            Next
            ' The interface page's compliant controller (its DIO / Modbus counts) takes that row.
            If IsCompliantPage() AndAlso CompliantRow < Me.Sheet.MaxRows Then
                rows.RemoveAll(Function(pair) pair.Key = CompliantRow)
                rows.Add(New KeyValuePair(Of Integer, ServerSetting)(CompliantRow, Me.Settings.CompliantSetting))
            End If
            Return rows
        End Function

        ''' <summary>Whether the interface setting page shows the compliant controller's channels (the compliant commercial models, Compliant and its large and EX models).</summary>
        Private Function IsCompliantPage() As Boolean
            Return DigitalIOSheets.GatewayServer(Me.Settings, 0) Is Me.Settings.CompliantSetting
        End Function

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            Me.Sheet.BeginOperation()
            Try
                For row As Integer = 0 To Me.Sheet.MaxRows - 1
                    Me.Sheet.Rows(row).Tag = Nothing
                Next
                For Each pair As KeyValuePair(Of Integer, ServerSetting) In ServerRows()
                    Dim server As ServerSetting = pair.Value
                    Me.Sheet.Rows(pair.Key).Tag = server
                    Put(0, pair.Key, server.Name)
                    Put(1, pair.Key, server.IPAddress)
                    Put(2, pair.Key, server.SubnetMask)
                    Put(3, pair.Key, server.DefaultGateway)
                    Put(4, pair.Key, server.TcsNetCount)
                    Put(5, pair.Key, server.DigitalIOCount)
                    Put(6, pair.Key, server.PulseCount)
                Next
            Finally
                Me.Sheet.EndOperation()
            End Try
        End Sub

        ''' <summary>
        ''' Shows the web converter, the gateways the system setting counts and the servers in use.
        ''' </summary>
        Public Sub ChangeSettingHidden()
            Dim shown As New HashSet(Of Integer)
            shown.Add(WebRow)
            For i As Integer = 0 To Me.Settings.SystemSetting.GatewayCount - 1
                shown.Add(GatewayRow + i)
            Next
            For i As Integer = 0 To UsedServerCount() - 1
                shown.Add(ServerRow + i)
            Next
            If IsCompliantPage() Then shown.Add(CompliantRow)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Me.Sheet.Rows(row).Hidden = Not shown.Contains(row)
            Next
        End Sub

        ''' <summary>
        ''' Sets each server row's header to its master name (or its place: Server 1...).
        ''' </summary>
        Public Sub SetName()
            For Each pair As KeyValuePair(Of Integer, ServerSetting) In ServerRows()
                If Not String.IsNullOrEmpty(pair.Value.MasterName) Then Me.Sheet.RowHeaders(0, pair.Key).Caption = pair.Value.MasterName
            Next
        End Sub

        ''' <summary>
        ''' Shows the servers' addresses; a server without a mask or gateway takes the web
        ''' converter's.
        ''' </summary>
        Public Sub SetIPAddress()
            Dim web As ServerSetting = Me.Settings.WebServerSetting
            For Each pair As KeyValuePair(Of Integer, ServerSetting) In ServerRows()
                Dim server As ServerSetting = pair.Value
                If web IsNot Nothing AndAlso server IsNot web Then
                    If String.IsNullOrEmpty(server.SubnetMask) Then server.SubnetMask = web.SubnetMask
                    If String.IsNullOrEmpty(server.DefaultGateway) Then server.DefaultGateway = web.DefaultGateway
                End If
                Put(1, pair.Key, server.IPAddress)
                Put(2, pair.Key, server.SubnetMask)
                Put(3, pair.Key, server.DefaultGateway)
            Next
        End Sub

        ''' <summary>
        ''' Lets typed text be only an address (IP, mask or gateway, as the column names), else
        ''' refuses the change (message 3604); an address is stored without leading zeros.
        ''' </summary>
        ''' <param name="e">The change of the cell.</param>
        ''' <param name="columnName">The name of the column.</param>
        ''' <param name="isEdited">Whether the cell was edited by the user.</param>
        Public Sub SetChangedIpAddress(ByVal e As ValueChangingEventArgs, ByVal columnName As String, ByVal isEdited As Boolean)
            SetChangedIpAddress(Me.Sheet, e, columnName, AddressOf GetMessage)
        End Sub

        Friend Shared Sub SetChangedIpAddress(ByVal sheet As SettingSheet, ByVal e As ValueChangingEventArgs, ByVal columnName As String, ByVal message As Func(Of Integer, Object(), String))
            Dim text As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString().Replace("_", String.Empty).Trim())
            If text.Replace(".", String.Empty).Length = 0 Then Return
            Dim valid As Boolean
            If columnName.IndexOf("Mask", StringComparison.OrdinalIgnoreCase) >= 0 Then
                valid = StringUtility.CheckValidSubnetMask(text)
            Else
                valid = StringUtility.CheckValidIpAddress(text)
            End If
            If Not valid Then
                e.Cancel = True
                Dim caption As String = sheet.ColumnHeaders(e.Position.Column, 0).Caption
                Dim owner As Form = sheet.FindForm()
                MessageBox.Show(owner, message(3604, New Object() {caption}), If(owner Is Nothing, String.Empty, owner.Text), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Dim parts() As String = text.Split("."c)
            For i As Integer = 0 To parts.Length - 1
                parts(i) = Integer.Parse(parts(i)).ToString()
            Next
            e.Value = String.Join(".", parts)
        End Sub

        ''' <summary>
        ''' Checks that each shown server has a name (message 238), a valid address and mask and,
        ''' when one is given (not 0.0.0.0), a gateway in its segment (3611), and that the addresses
        ''' are unique (3606).
        ''' </summary>
        Public Sub Check()
            Dim addresses As New HashSet(Of String)
            For Each pair As KeyValuePair(Of Integer, ServerSetting) In ServerRows()
                Dim row As Integer = pair.Key
                Dim server As ServerSetting = pair.Value
                If Me.Sheet.Rows(row).Hidden Then Continue For
                If String.IsNullOrEmpty(server.Name) OrElse server.Name.Trim().Length = 0 Then Throw Inadequate(238, 0, row)
                If Not StringUtility.CheckValidIpAddress(server.IPAddress) Then Throw Inadequate(3611, 1, row)
                If Not StringUtility.CheckValidSubnetMask(server.SubnetMask) Then Throw Inadequate(3611, 2, row)
                If Not String.IsNullOrEmpty(server.DefaultGateway) AndAlso server.DefaultGateway <> NoAddress AndAlso
                   Not StringUtility.CheckValidDefaultGateway(server.IPAddress, server.SubnetMask, server.DefaultGateway) Then
                    Throw Inadequate(3611, 3, row)
                End If
                If Not addresses.Add(server.IPAddress) Then Throw Inadequate(3606, 1, row)
            Next
        End Sub

    End Class

End Namespace

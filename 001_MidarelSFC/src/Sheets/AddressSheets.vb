Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' インターフェースアドレスシート
    ''' shtInterfaceAddress: one row per relay interface of the used servers (TCS-NET, digital
    ''' I/O, pulse, in that order), its Tag the RelayInterface, column 0 its address (0: none). Row
    ''' header column 0 names the server, column 1 the interface.
    ''' </summary>
    Public Class AddressSheets
        Inherits AbstractSheets

        Private Const AddressColumn As Integer = 0

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>
        ''' Each relay interface of the used servers with its server's index, its caption and
        ''' whether the server's counts include it.
        ''' </summary>
        Private Iterator Function Interfaces() As IEnumerable(Of Tuple(Of Integer, RelayInterface, String, Boolean))
            For server As Integer = 0 To UsedServerCount() - 1
                Dim setting As ServerSetting = Me.Settings.ServerSettings(server)
                For i As Integer = 0 To setting.TcsNetInterface.Length - 1
                    Yield Tuple.Create(server, setting.TcsNetInterface(i), "TCS-NET " & (i + 1).ToString(), i < setting.TcsNetCount)
                Next
                For i As Integer = 0 To setting.DigitalIOInterface.Length - 1
                    Yield Tuple.Create(server, setting.DigitalIOInterface(i), "DIO " & (i + 1).ToString(), i < setting.DigitalIOCount)
                Next
                For i As Integer = 0 To setting.PulseInterface.Length - 1
                    Yield Tuple.Create(server, setting.PulseInterface(i), "Pulse " & (i + 1).ToString(), i < setting.PulseCount)
                Next
            Next
        End Function

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            Me.Sheet.BeginOperation()
            Try
                Dim row As Integer = 0
                For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                    If row >= Me.Sheet.MaxRows Then Me.Sheet.MaxRows = row + 1
                    Me.Sheet.Rows(row).Tag = item.Item2
                    Put(AddressColumn, row, item.Item2.InterfaceNo)
                    Me.Sheet.RowHeaders(0, row).Caption = ServerName(item.Item1)
                    Me.Sheet.RowHeaders(1, row).Caption = item.Item3
                    row += 1
                Next
                For rest As Integer = row To Me.Sheet.MaxRows - 1
                    Me.Sheet.Rows(rest).Tag = Nothing
                    Put(AddressColumn, rest, Nothing)
                Next
            Finally
                Me.Sheet.EndOperation()
            End Try
        End Sub

        Private Function ServerName(ByVal server As Integer) As String
            Dim setting As ServerSetting = Me.Settings.ServerSettings(server)
            If Not String.IsNullOrEmpty(setting.Name) Then Return setting.Name
            Return (server + 1).ToString()
        End Function

        ''' <summary>
        ''' Writes the rows again (the counts they follow may have changed). Only the interfaces the
        ''' servers' counts include show; outside secret mode the pulse interfaces (addressed by the
        ''' controller) are hidden as well.
        ''' </summary>
        ''' <param name="isSecretMode">Whether the program is in secret mode.</param>
        Public Sub ChangeRelayHidden(ByVal isSecretMode As Boolean)
            SetValue()
            Dim shown As New HashSet(Of RelayInterface)
            For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                If item.Item4 AndAlso (isSecretMode OrElse Not item.Item3.StartsWith("Pulse", StringComparison.Ordinal)) Then shown.Add(item.Item2)
            Next
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim relay As RelayInterface = TryCast(Me.Sheet.Rows(row).Tag, RelayInterface)
                Me.Sheet.Rows(row).Hidden = relay Is Nothing OrElse Not shown.Contains(relay)
            Next
        End Sub

        ''' <summary>The kind of interface a caption names (TCS-NET, DIO, Pulse).</summary>
        Private Shared Function KindOf(ByVal caption As String) As String
            Return caption.Substring(0, caption.LastIndexOf(" "c))
        End Function

        ''' <summary>Whether another counted interface of the same kind on the row's server already has the address.</summary>
        Public Function CheckSameAddress(ByVal row As Integer, ByVal address As Integer) As Boolean
            Dim relay As RelayInterface = TryCast(Me.Sheet.Rows(row).Tag, RelayInterface)
            If relay Is Nothing OrElse address <= 0 Then Return False
            Dim server As Integer = -1
            Dim kind As String = Nothing
            For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                If item.Item2 Is relay Then
                    server = item.Item1
                    kind = KindOf(item.Item3)
                End If
            Next
            For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                If item.Item1 = server AndAlso item.Item4 AndAlso KindOf(item.Item3) = kind AndAlso item.Item2 IsNot relay AndAlso item.Item2.InterfaceNo = address Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Numbers the addresses: counted interfaces without an address take the lowest addresses
        ''' free among the interfaces of the same kind on their server.
        ''' </summary>
        Public Sub NumberingAddressData()
            Dim used As New Dictionary(Of String, HashSet(Of Integer))
            Dim missing As New List(Of Tuple(Of Integer, RelayInterface, String, Boolean))
            For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                If Not item.Item4 Then Continue For
                Dim key As String = item.Item1.ToString() & "/" & KindOf(item.Item3)
                If Not used.ContainsKey(key) Then used.Add(key, New HashSet(Of Integer))
                If item.Item2.InterfaceNo > 0 Then used(key).Add(item.Item2.InterfaceNo) Else missing.Add(item)
            Next
            For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In missing
                Dim numbers As HashSet(Of Integer) = used(item.Item1.ToString() & "/" & KindOf(item.Item3))
                Dim no As Integer = 1
                While numbers.Contains(no)
                    no += 1
                End While
                item.Item2.InterfaceNo = no
                numbers.Add(no)
            Next
            SetValue()
        End Sub

        ''' <summary>
        ''' Checks that every shown interface has an address (message 238), unique among the
        ''' interfaces of its kind on its server (message 3606).
        ''' </summary>
        Public Sub Check()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim relay As RelayInterface = TryCast(Me.Sheet.Rows(row).Tag, RelayInterface)
                If relay Is Nothing OrElse Me.Sheet.Rows(row).Hidden Then Continue For
                If relay.InterfaceNo <= 0 Then Throw Inadequate(238, AddressColumn, row)
                If CheckSameAddress(row, relay.InterfaceNo) Then Throw Inadequate(3606, AddressColumn, row)
            Next
        End Sub

    End Class

End Namespace

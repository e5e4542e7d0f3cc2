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
        ''' 中継器の表示 — only the interfaces the servers' counts include show; outside secret
        ''' mode the pulse interfaces (addressed by the controller) are hidden as well.
        ''' </summary>
        Public Sub ChangeRelayHidden(ByVal isSecretMode As Boolean)
            Dim shown As New HashSet(Of RelayInterface)
            For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                If item.Item4 AndAlso (isSecretMode OrElse Not item.Item3.StartsWith("Pulse", StringComparison.Ordinal)) Then shown.Add(item.Item2)
            Next
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim relay As RelayInterface = TryCast(Me.Sheet.Rows(row).Tag, RelayInterface)
                Me.Sheet.Rows(row).Hidden = relay Is Nothing OrElse Not shown.Contains(relay)
            Next
        End Sub

        ''' <summary>The server index of the row's interface (-1 for none).</summary>
        Private Function ServerOf(ByVal relay As RelayInterface) As Integer
            For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                If item.Item2 Is relay Then Return item.Item1
            Next
            Return -1
        End Function

        ''' <summary>Whether another interface of the row's server already has the address.</summary>
        Public Function CheckSameAddress(ByVal row As Integer, ByVal address As Integer) As Boolean
            Dim relay As RelayInterface = TryCast(Me.Sheet.Rows(row).Tag, RelayInterface)
            If relay Is Nothing OrElse address <= 0 Then Return False
            Dim server As Integer = ServerOf(relay)
            For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                If item.Item1 = server AndAlso item.Item4 AndAlso item.Item2 IsNot relay AndAlso item.Item2.InterfaceNo = address Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' 割り当て番号の採番 — counted interfaces without an address take the lowest free
        ''' addresses of their server.
        ''' </summary>
        Public Sub NumberingAddressData()
            For server As Integer = 0 To Me.Settings.ServerSettings.Count - 1
                Dim used As New HashSet(Of Integer)
                Dim relays As New List(Of RelayInterface)
                For Each item As Tuple(Of Integer, RelayInterface, String, Boolean) In Interfaces()
                    If item.Item1 <> server OrElse Not item.Item4 Then Continue For
                    relays.Add(item.Item2)
                    If item.Item2.InterfaceNo > 0 Then used.Add(item.Item2.InterfaceNo)
                Next
                Dim no As Integer = 0
                For Each relay As RelayInterface In relays
                    If relay.InterfaceNo > 0 Then Continue For
                    Do
                        no += 1
                    Loop While used.Contains(no)
                    relay.InterfaceNo = no
                    used.Add(no)
                Next
            Next
            SetValue()
        End Sub

        ''' <summary>
        ''' 入力チェック — every shown interface needs an address (message 238), unique on its
        ''' server (message 3606).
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

Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' シート操作の基底クラス
    ''' Each XxxSheets class moves values between the settings and one SettingSheet: SetValue
    ''' writes the settings into the rows (each row's Tag holds its entity), the other members
    ''' add, remove and check rows. The window writes edited cells back into the Tag entity.
    ''' </summary>
    Public MustInherit Class AbstractSheets

        Protected ReadOnly Sheet As SettingSheet
        Protected ReadOnly Settings As Midarel.Entity.Settings

        Protected Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            Me.Sheet = sheet
            Me.Settings = settings
        End Sub

        ''' <summary>A sheet that shows no settings (history, pulse readings).</summary>
        Protected Sub New(ByVal sheet As SettingSheet)
            Me.Sheet = sheet
        End Sub

#Region " Messages "

        Protected Function GetMessage(ByVal id As Integer, ByVal ParamArray args() As Object) As String
            If Me.Sheet.MessageManager Is Nothing Then Return id.ToString()
            Return Me.Sheet.MessageManager.GetMessage(id, args)
        End Function

        ''' <summary>入力不足例外 (the window shows message id with the cell's captions)</summary>
        Protected Function Inadequate(ByVal messageID As Integer, ByVal column As Integer, ByVal row As Integer) As InadequateInputException
            Return New InadequateInputException(messageID, Me.Sheet, column, row)
        End Function

        ''' <summary>入力不足例外 (a message of its own)</summary>
        Protected Function Inadequate(ByVal message As String, ByVal column As Integer, ByVal row As Integer) As InadequateInputException
            Return New InadequateInputException(message, Me.Sheet, column, row)
        End Function

#End Region

#Region " Rows "

        ''' <summary>
        ''' 行を設定する
        ''' One row per item: the item goes into the row's Tag and write fills its cells. The
        ''' rows are made anew (no editor, state or caption of an earlier item stays) and the
        ''' change events do not run (the cells are written directly).
        ''' </summary>
        Protected Sub ShowRows(Of T)(ByVal items As IEnumerable(Of T), ByVal write As Action(Of Integer, T))
            Dim list As New List(Of T)(items)
            Dim active As Position = Me.Sheet.ActivePosition
            Me.Sheet.BeginOperation()
            Try
                Me.Sheet.MaxRows = 0
                Me.Sheet.MaxRows = list.Count
                For row As Integer = 0 To list.Count - 1
                    Me.Sheet.Rows(row).Tag = list(row)
                    write(row, list(row))
                Next
                If list.Count > 0 AndAlso active.Row >= 0 AndAlso active.Row < list.Count Then
                    Me.Sheet.ActivePosition = active
                End If
            Finally
                Me.Sheet.EndOperation()
            End Try
        End Sub

        ''' <summary>Writes a cell without raising the change events.</summary>
        Protected Sub Put(ByVal column As Integer, ByVal row As Integer, ByVal value As Object)
            If column >= Me.Sheet.MaxColumns Then Return
            If value IsNot Nothing AndAlso value.GetType().IsEnum Then value = Convert.ToInt32(value)
            Me.Sheet.ShowValue(column, row, value)
        End Sub

        ''' <summary>The Tag entities of the sheet's rows, in row order.</summary>
        Protected Function RowItems(Of T As Class)() As List(Of T)
            Dim list As New List(Of T)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim item As T = TryCast(Me.Sheet.Rows(row).Tag, T)
                If item IsNot Nothing Then list.Add(item)
            Next
            Return list
        End Function

        ''' <summary>
        ''' 選択行
        ''' The rows chosen for an operation: the selected whole rows, else the active cell's row.
        ''' </summary>
        Protected Function SelectedRowIndexes() As List(Of Integer)
            Dim rows As New List(Of Integer)
            For Each range As Range In Me.Sheet.GetSelectedRows()
                For row As Integer = range.TopRow To range.BottomRow
                    If row >= 0 AndAlso row < Me.Sheet.MaxRows AndAlso Not rows.Contains(row) Then rows.Add(row)
                Next
            Next
            If rows.Count = 0 AndAlso Me.Sheet.MaxRows > 0 AndAlso Me.Sheet.ActivePosition.Row >= 0 AndAlso Me.Sheet.ActivePosition.Row < Me.Sheet.MaxRows Then
                rows.Add(Me.Sheet.ActivePosition.Row)
            End If
            rows.Sort()
            Return rows
        End Function

        ''' <summary>The Tag of the active row (Nothing when there is none).</summary>
        Protected Function ActiveItem(Of T As Class)() As T
            Dim row As Integer = Me.Sheet.ActivePosition.Row
            If row < 0 OrElse row >= Me.Sheet.MaxRows Then Return Nothing
            Return TryCast(Me.Sheet.Rows(row).Tag, T)
        End Function

        ''' <summary>Selects a row (after an add or a move) so the user sees it.</summary>
        Protected Sub SelectRow(ByVal row As Integer)
            If row < 0 OrElse row >= Me.Sheet.MaxRows Then Return
            Me.Sheet.ActivePosition = New Position(Math.Max(0, Me.Sheet.ActivePosition.Column), row)
        End Sub

#End Region

#Region " Editors "

        ''' <summary>最大値を設定する (one cell)</summary>
        Public Sub SetMaxValue(ByVal column As Integer, ByVal row As Integer, ByVal maxValue As Integer)
            If column >= Me.Sheet.MaxColumns OrElse row >= Me.Sheet.MaxRows Then Return
            Dim current As NumberEditor = TryCast(Me.Sheet(column, row).Editor, NumberEditor)
            Dim editor As New NumberEditor()
            If current IsNot Nothing Then
                editor.MinValue = current.MinValue
                editor.DecimalPlaces = current.DecimalPlaces
            End If
            editor.MaxValue = maxValue
            Me.Sheet(column, row).Editor = editor
        End Sub

        ''' <summary>最大値を設定する (the whole column)</summary>
        Public Sub SetMaxValue(ByVal column As Integer, ByVal maxValue As Integer)
            If column >= Me.Sheet.MaxColumns Then Return
            Dim editor As NumberEditor = TryCast(Me.Sheet.Columns(column).Editor, NumberEditor)
            If editor Is Nothing Then
                editor = New NumberEditor()
                Me.Sheet.Columns(column).Editor = editor
            End If
            editor.MaxValue = maxValue
        End Sub

        ''' <summary>Gives a column a combo editor with these items (value, text).</summary>
        Protected Sub SetComboItems(ByVal column As Integer, ByVal items As IEnumerable(Of ComboItem))
            If column >= Me.Sheet.MaxColumns Then Return
            Dim editor As New SuperiorComboEditor()
            editor.Items.AddRange(items)
            Me.Sheet.Columns(column).Editor = editor
        End Sub

        ''' <summary>Gives one cell a combo editor with these items.</summary>
        Protected Sub SetComboItems(ByVal column As Integer, ByVal row As Integer, ByVal items As IEnumerable(Of ComboItem))
            If column >= Me.Sheet.MaxColumns OrElse row >= Me.Sheet.MaxRows Then Return
            Dim editor As New SuperiorComboEditor()
            editor.Items.AddRange(items)
            Me.Sheet(column, row).Editor = editor
        End Sub

#End Region

#Region " Channels "

        ''' <summary>
        ''' The channels of the digital I/O (and pulse) interfaces in use of every server whose
        ''' channels the interface setting page edits, each with its unique number (the value the
        ''' units' channel properties hold), numbered as the system's channel check numbers them.
        ''' A touch screen controller's check walks the built-in I/O (one number an interface), the
        ''' IO kits, its controller's DIO and the built-in pulse; a compliant system's its compliant
        ''' controller's DIO (as an IO controller's) and pulse.
        ''' </summary>
        Protected Function AllChannels(ByVal withPulse As Boolean) As List(Of KeyValuePair(Of Integer, Midarel.Entity.Channel))
            Dim list As New List(Of KeyValuePair(Of Integer, Midarel.Entity.Channel))
            Select Case Me.Settings.SystemType
                Case SystemTypes.TSC0, SystemTypes.TSC1, SystemTypes.TSC128
                    For Each relay As Midarel.Entity.RelayInterface In Me.Settings.ControllerBuildInSetting.IOInterface
                        For Each channel As Midarel.Entity.Channel In relay.Channels
                            list.Add(New KeyValuePair(Of Integer, Midarel.Entity.Channel)(Me.Settings.GetInterfaceUniqueNo(0, 0, relay.InterfaceNo - 1, IFFunctions.ControllerRelay), channel))
                        Next
                    Next
                    For kit As Integer = 0 To Me.Settings.SystemSetting.IOKitCount - 1
                        AddChannels(list, kit, {Me.Settings.IOKitSettings(kit)}, 1, IFFunctions.IoKitRelay)
                    Next
                    Dim controller As Midarel.Entity.ServerSetting = Me.Settings.ControllerSetting
                    AddChannels(list, 0, controller.DigitalIOInterface, controller.DigitalIOCount, IFFunctions.IoControllerRelay)
                    If withPulse Then AddChannels(list, 0, Me.Settings.ControllerBuildInSetting.PulseInterface, controller.PulseCount, IFFunctions.PulseKWH)
                Case SystemTypes.Compliant, SystemTypes.CompliantLarge, SystemTypes.CompliantEX, SystemTypes.CompliantLargeEX
                    Dim compliant As Midarel.Entity.ServerSetting = Me.Settings.CompliantSetting
                    AddChannels(list, 0, compliant.DigitalIOInterface, compliant.DigitalIOCount, IFFunctions.IoControllerRelay)
                    If withPulse Then AddChannels(list, 0, compliant.PulseInterface, compliant.PulseCount, IFFunctions.PulseKWH)
                Case Else
                    Dim servers() As Midarel.Entity.ServerSetting = DigitalIOSheets.ChannelServers(Me.Settings)
                    For server As Integer = 0 To servers.Length - 1
                        Dim setting As Midarel.Entity.ServerSetting = servers(server)
                        AddChannels(list, server, setting.DigitalIOInterface, setting.DigitalIOCount, IFFunctions.Dio)
                        If withPulse Then AddChannels(list, server, setting.PulseInterface, setting.PulseCount, IFFunctions.PulseKWH)
                    Next
            End Select
            Return list
        End Function

        Private Sub AddChannels(ByVal list As List(Of KeyValuePair(Of Integer, Midarel.Entity.Channel)), ByVal server As Integer, ByVal relays() As Midarel.Entity.RelayInterface, ByVal count As Integer, ByVal kind As IFFunctions)
            For relay As Integer = 0 To Math.Min(count, relays.Length) - 1
                Dim channels() As Midarel.Entity.Channel = relays(relay).Channels
                For channel As Integer = 0 To channels.Length - 1
                    list.Add(New KeyValuePair(Of Integer, Midarel.Entity.Channel)(Me.Settings.GetInterfaceUniqueNo(server, relay, channel, kind), channels(channel)))
                Next
            Next
        End Sub

        ''' <summary>
        ''' The number of servers in use: the first server, and with server integration one more for
        ''' each integrated gateway.
        ''' </summary>
        ''' <returns>The number of servers.</returns>
        Protected Function UsedServerCount() As Integer
            Dim count As Integer = 1
            If Me.Settings.SystemSetting.IntegrationServer <> Permissions.Prohibition Then count += Me.Settings.SystemSetting.GatewayCount
            Return Math.Min(count, Me.Settings.ServerSettings.Length)
        End Function

        ''' <summary>The interface numbers of a server's TCS-NET interfaces in use, as combo items (none for an unknown server).</summary>
        Protected Function InterfaceItems(ByVal serverNo As Integer) As List(Of ComboItem)
            Dim items As New List(Of ComboItem)
            If serverNo < 0 OrElse serverNo >= Me.Settings.ServerSettings.Length Then Return items
            Dim server As Midarel.Entity.ServerSetting = Me.Settings.ServerSettings(serverNo)
            For i As Integer = 0 To Math.Min(server.TcsNetCount, server.TcsNetInterface.Length) - 1
                Dim no As Integer = server.TcsNetInterface(i).InterfaceNo
                If no > 0 Then items.Add(New ComboItem(no, no.ToString()))
            Next
            Return items
        End Function

        ''' <summary>The used servers as combo items (value: the server's No.; text: its name).</summary>
        Protected Function ServerItems() As List(Of ComboItem)
            Dim items As New List(Of ComboItem)
            For index As Integer = 0 To UsedServerCount() - 1
                Dim server As Midarel.Entity.ServerSetting = Me.Settings.ServerSettings(index)
                items.Add(New ComboItem(server.No, If(String.IsNullOrEmpty(server.Name), (index + 1).ToString(), server.Name)))
            Next
            Return items
        End Function

        ''' <summary>The unique number of a channel (0 when it is on no server's interface).</summary>
        Protected Function ChannelNoOf(ByVal channel As Midarel.Entity.Channel) As Integer
            For Each pair As KeyValuePair(Of Integer, Midarel.Entity.Channel) In AllChannels(True)
                If pair.Value Is channel Then Return pair.Key
            Next
            Return 0
        End Function

        ''' <summary>室内機・接点機器のチャンネル項目 (the properties that hold a channel's unique number)</summary>
        Private Shared ReadOnly ChannelProperties() As String = {
            "DoorLockChannel", "FireAlarmChannel", "DemandChannel", "PowerOutageChannel", "SecurityChannel",
            "PrivatePowerGenerationChannel", "GeneralChannel", "PowerMeterChannel",
            "DeviceOperationMonitoringChannel", "DeviceAlarmMonitoringChannel", "DeviceOperationOutputChannel",
            "DeviceProhibitedHandOutputChannel", "InputStopChannel", "InputOperationChannel", "OutputAlarmChannel", "OutputOperationChannel"}

        ''' <summary>Every indoor unit and digital I/O equipment.</summary>
        Private Function ChannelUsers() As List(Of Object)
            Dim users As New List(Of Object)
            users.AddRange(Me.Settings.ZoneSetting.GetIndoorList())
            users.AddRange(Me.Settings.DigitalIOEquipmentSettings)
            Return users
        End Function

        ''' <summary>Whether an indoor unit or equipment refers to the channel number.</summary>
        Protected Function IsChannelUsed(ByVal no As Integer) As Boolean
            If no = 0 Then Return False
            For Each user As Object In ChannelUsers()
                For Each name As String In ChannelProperties
                    Dim prop As System.Reflection.PropertyInfo = user.GetType().GetProperty(name)
                    If prop IsNot Nothing AndAlso CInt(prop.GetValue(user, Nothing)) = no Then Return True
                Next
            Next
            Return False
        End Function

        ''' <summary>The indoor units and equipment that refer to the channel number no longer do.</summary>
        Protected Sub ClearChannel(ByVal no As Integer)
            If no = 0 Then Return
            For Each user As Object In ChannelUsers()
                For Each name As String In ChannelProperties
                    Dim prop As System.Reflection.PropertyInfo = user.GetType().GetProperty(name)
                    If prop IsNot Nothing AndAlso CInt(prop.GetValue(user, Nothing)) = no Then prop.SetValue(user, 0, Nothing)
                Next
            Next
        End Sub

        ''' <summary>The channels with a function as combo items (value: unique number; none first).</summary>
        Protected Function ChannelItems(ByVal ioFunction As IOFunctions, ByVal withPulse As Boolean) As List(Of ComboItem)
            Dim items As New List(Of ComboItem)
            items.Add(New ComboItem(0, String.Empty))
            For Each pair As KeyValuePair(Of Integer, Midarel.Entity.Channel) In AllChannels(withPulse)
                If pair.Value.IOFunction = ioFunction Then
                    items.Add(New ComboItem(pair.Key, If(String.IsNullOrEmpty(pair.Value.Name), pair.Key.ToString(), pair.Value.Name)))
                End If
            Next
            Return items
        End Function

#End Region

#Region " Text "

        ''' <summary>UTF-8 のバイト数</summary>
        Protected Shared Function ByteCount(ByVal text As String) As Integer
            If text Is Nothing Then Return 0
            Return System.Text.Encoding.UTF8.GetByteCount(text)
        End Function

        ''' <summary>The byte limit of a text column (0: none).</summary>
        Protected Function TextLimit(ByVal column As Integer) As Integer
            Dim editor As TextEditor = TryCast(Me.Sheet.Columns(column).Editor, TextEditor)
            If editor Is Nothing Then Return 0
            Return editor.MaxLength
        End Function

        ''' <summary>
        ''' Whether text, counted up count times (the copies of a multi-copy), still fits the
        ''' column's byte limit.
        ''' </summary>
        Protected Function IncrementFits(ByVal column As Integer, ByVal text As String) As Boolean
            Return IncrementFits(column, text, Integer.MaxValue)
        End Function

        ''' <summary>The same, and the text counted up has at most maxLength characters.</summary>
        Protected Function IncrementFits(ByVal column As Integer, ByVal text As String, ByVal maxLength As Integer) As Boolean
            If String.IsNullOrEmpty(text) Then Return True
            Dim counted As String = Midarel.Common.Util.StringUtils.IncrementString(text)
            Dim limit As Integer = TextLimit(column)
            Return counted.Length <= maxLength AndAlso (limit <= 0 OrElse ByteCount(counted) <= limit)
        End Function

#End Region

    End Class

End Namespace

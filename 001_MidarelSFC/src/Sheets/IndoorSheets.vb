Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 室内機シート
    ''' shtIndoor: one row per IndoorSetting of a zone (Nothing: every zone). Columns: 0 server,
    ''' 1 interface, 2 central address, 3 line address, 4 model No., 5 model ID, 6 parent ID,
    ''' 7 model name, 8 unit name, 9 floor, 10 tenant, 11 area, 12 door lock channel, 13 fire
    ''' alarm channel, 19 power meter channel, 20 file write, 21/22 general purpose interfaces,
    ''' 23 outdoor unit No., 24 local serial No.
    ''' </summary>
    Public Class IndoorSheets
        Inherits AbstractSheets

        Private Const ModelNameColumn As Integer = 7
        Private Const UnitNameColumn As Integer = 8

        Private ReadOnly _zone As ZoneComposite

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings, ByVal zone As ZoneComposite)
            MyBase.New(sheet, settings)
            _zone = zone
        End Sub

        ''' <summary>The zone whose units the sheet shows.</summary>
        Private ReadOnly Property Zone As ZoneComposite
            Get
                Return If(_zone, Me.Settings.ZoneSetting)
            End Get
        End Property

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ChangeServerItem()
            ChangeZoneNameItem()
            SetComboItems(12, ChannelItems(IOFunctions.DC, False))
            SetComboItems(13, ChannelItems(IOFunctions.FireAlarm, False))
            SetComboItems(19, ChannelItems(IOFunctions.Pulse, True))
            ShowRows(Of IndoorSetting)(Me.Zone.GetIndoorList(), AddressOf WriteRow)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                ChangeInterfaceItem(row)
                ChangeOutdoorItem(row)
                ChangeCellEnabled(row)
            Next
            Me.Sheet.Sort()
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal indoor As IndoorSetting)
            Put(0, row, indoor.Server)
            Put(1, row, indoor.InterfaceNo)
            Put(2, row, indoor.CentralAddress)
            Put(3, row, indoor.LineAddress)
            Put(4, row, indoor.ModelNo)
            Put(5, row, indoor.ModelID)
            Put(6, row, indoor.ParentID)
            Put(7, row, indoor.ModelName)
            Put(8, row, indoor.UnitName)
            Put(9, row, indoor.FloorNo)
            Put(10, row, indoor.TenantNo)
            Put(11, row, indoor.AreaNo)
            Put(12, row, indoor.DoorLockChannel)
            Put(13, row, indoor.FireAlarmChannel)
            Put(19, row, indoor.PowerMeterChannel)
            Put(20, row, indoor.FileWrite)
            Put(21, row, indoor.GeneralPurposeInterfaceIndoor)
            Put(22, row, indoor.GeneralPurposeInterfaceOutdoor)
            Put(23, row, indoor.OutdoorUnitNo)
            Put(24, row, indoor.LocalSerialNo)
            Me.Sheet.RowHeaders(0, row).Caption = indoor.ModelID.ToString()
        End Sub

        Private Sub Refresh()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
                If indoor IsNot Nothing Then WriteRow(row, indoor)
            Next
        End Sub

        ''' <summary>
        ''' Sorts the rows by a column (a click on a header).
        ''' </summary>
        ''' <param name="column">The column to sort by.</param>
        Public Sub Sort(ByVal column As Integer)
            If Me.Sheet.SortKey = column AndAlso Me.Sheet.SortKeyOrder = SortOrder.Ascending Then
                Me.Sheet.SortKeyOrder = SortOrder.Descending
            Else
                Me.Sheet.SortKeyOrder = SortOrder.Ascending
            End If
            Me.Sheet.SortKey = column
            Me.Sheet.Sort()
        End Sub

#Region " Rows "

        ''' <summary>The zone that holds a unit (the shown zone for a unit in none).</summary>
        Private Function ParentOf(ByVal indoor As IndoorSetting) As ZoneComposite
            Return If(Me.Settings.ZoneSetting.GetZone(indoor), Me.Zone)
        End Function

        ''' <summary>
        ''' Adds a new unit at the end of the zone, on the active unit's server and interface.
        ''' </summary>
        Public Sub Add()
            Dim indoor As IndoorSetting = NewIndoor()
            Me.Zone.Add(indoor)
            NumberingModelID()
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        ''' <summary>
        ''' Inserts a new unit before the active one.
        ''' </summary>
        Public Sub Insert()
            Dim current As IndoorSetting = ActiveItem(Of IndoorSetting)()
            Dim indoor As IndoorSetting = NewIndoor()
            If current Is Nothing Then
                Me.Zone.Add(indoor)
            Else
                Dim parent As ZoneComposite = ParentOf(current)
                parent.Children.Insert(parent.Children.IndexOf(current), indoor)
            End If
            Dim row As Integer = Math.Max(0, Me.Sheet.ActivePosition.Row)
            NumberingModelID()
            SetValue()
            SelectRow(row)
        End Sub

        Private Function NewIndoor() As IndoorSetting
            Dim indoor As New IndoorSetting()
            Dim current As IndoorSetting = ActiveItem(Of IndoorSetting)()
            If current IsNot Nothing Then
                indoor.Server = current.Server
                indoor.InterfaceNo = current.InterfaceNo
            End If
            Return indoor
        End Function

        ''' <summary>
        ''' Checks that a unit is chosen.
        ''' </summary>
        Public Sub CheckCopy()
            If ActiveItem(Of IndoorSetting)() Is Nothing Then Throw New ApplicationException(GetMessage(3601))
        End Sub

        ''' <summary>
        ''' Adds copies of the active unit after the zone's last unit; a unit name that ends in a
        ''' digit counts up with each copy.
        ''' </summary>
        ''' <param name="count">The number of copies.</param>
        Public Sub Copy(ByVal count As Integer)
            Dim source As IndoorSetting = ActiveItem(Of IndoorSetting)()
            If source Is Nothing OrElse count <= 0 Then Return
            Dim parent As ZoneComposite = ParentOf(source)
            Dim name As String = source.UnitName
            For i As Integer = 1 To count
                Dim copy As New IndoorSetting()
                copy.Server = source.Server
                copy.InterfaceNo = source.InterfaceNo
                copy.LineAddress = source.LineAddress
                copy.ModelType = source.ModelType
                copy.CapacityNo = source.CapacityNo
                copy.UnitType = source.UnitType
                copy.ModelNo = source.ModelNo
                copy.ModelName = source.ModelName
                copy.IsMulti = source.IsMulti
                copy.IsGeneric = source.IsGeneric
                copy.FloorNo = source.FloorNo
                copy.TenantNo = source.TenantNo
                copy.AreaNo = source.AreaNo
                copy.FileWrite = source.FileWrite
                If Not String.IsNullOrEmpty(name) AndAlso Char.IsDigit(name(name.Length - 1)) Then
                    name = Midarel.Common.Util.StringUtils.IncrementString(name)
                End If
                copy.UnitName = name
                parent.Add(copy)
            Next
            NumberingModelID()
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        ''' <summary>
        ''' Removes the selected units from their zones.
        ''' </summary>
        Public Sub Remove()
            Dim rows As List(Of Integer) = SelectedRowIndexes()
            For Each row As Integer In rows
                Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
                If indoor IsNot Nothing Then ParentOf(indoor).Remove(indoor)
            Next
            NumberingModelID()
            SetValue()
            If rows.Count > 0 Then SelectRow(Math.Min(rows(0), Me.Sheet.MaxRows - 1))
        End Sub

        ''' <summary>
        ''' Changes the places of the active unit and the one before it in its zone.
        ''' </summary>
        Public Sub Up()
            Move(-1)
        End Sub

        ''' <summary>下へ</summary>
        Public Sub Down()
            Move(1)
        End Sub

        Private Sub Move(ByVal offset As Integer)
            Dim indoor As IndoorSetting = ActiveItem(Of IndoorSetting)()
            If indoor Is Nothing Then Return
            Dim parent As ZoneComposite = ParentOf(indoor)
            Dim index As Integer = parent.Children.IndexOf(indoor)
            Dim target As Integer = index + offset
            If target < 0 OrElse target >= parent.Children.Count Then Return
            parent.Children.RemoveAt(index)
            parent.Children.Insert(target, indoor)
            Dim row As Integer = Me.Sheet.ActivePosition.Row + offset
            NumberingModelID()
            SetValue()
            SelectRow(row)
        End Sub

        ''' <summary>Throws when a multi-copy of the active unit's name would pass the name column's byte limit.</summary>
        Public Sub CheckIncrementStringLength(ByVal kind As Const_CharacterMaxCount)
            Dim source As IndoorSetting = ActiveItem(Of IndoorSetting)()
            If source Is Nothing Then Throw New ApplicationException(GetMessage(3601))
            If Not CheckIncrementStringLength(kind, source.UnitName) Then Throw New ApplicationException(GetMessage(3602))
        End Sub

        ''' <summary>Whether the text counted up once still fits the unit name column and the kind's length.</summary>
        Public Function CheckIncrementStringLength(ByVal kind As Const_CharacterMaxCount, ByVal text As String) As Boolean
            Return IncrementFits(UnitNameColumn, text, kind)
        End Function

#End Region

#Region " Numbering "

        ''' <summary>
        ''' Numbers every unit of every zone 1, 2, 3... in tree order; the children (ParentID)
        ''' follow their parent's new ID.
        ''' </summary>
        Public Sub NumberingModelID()
            Dim all As List(Of IndoorSetting) = New List(Of IndoorSetting)(Me.Settings.ZoneSetting.GetIndoorList())
            Dim newIds As New Dictionary(Of Integer, Integer)
            For i As Integer = 0 To all.Count - 1
                If all(i).ModelID > 0 AndAlso Not newIds.ContainsKey(all(i).ModelID) Then newIds.Add(all(i).ModelID, i + 1)
            Next
            For i As Integer = 0 To all.Count - 1
                all(i).ModelID = i + 1
                Dim parentId As Integer
                If all(i).ParentID > 0 AndAlso newIds.TryGetValue(all(i).ParentID, parentId) Then all(i).ParentID = parentId
            Next
            Refresh()
        End Sub

        ''' <summary>
        ''' Numbers the serial No. of every unit 1, 2, 3... in tree order.
        ''' </summary>
        Public Sub NumberingSerialNo()
            Dim n As Integer = 0
            For Each indoor As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                n += 1
                indoor.LocalSerialNo = n
            Next
            Refresh()
        End Sub

        ''' <summary>
        ''' Numbers the units without a serial No. with the lowest free numbers.
        ''' </summary>
        Public Sub NumberingSerialNoMissing()
            Dim all As New List(Of IndoorSetting)(Me.Settings.ZoneSetting.GetIndoorList())
            Dim used As New HashSet(Of Integer)
            For Each indoor As IndoorSetting In all
                If indoor.LocalSerialNo > 0 Then used.Add(indoor.LocalSerialNo)
            Next
            Dim n As Integer = 0
            For Each indoor As IndoorSetting In all
                If indoor.LocalSerialNo > 0 Then Continue For
                Do
                    n += 1
                Loop While used.Contains(n)
                indoor.LocalSerialNo = n
                used.Add(n)
            Next
            Refresh()
        End Sub

        ''' <summary>
        ''' Clears the serial No. of the shown units (numbered again on check).
        ''' </summary>
        Public Sub ClearSerialNo()
            For Each indoor As IndoorSetting In Me.Zone.GetIndoorList()
                indoor.LocalSerialNo = 0
            Next
            Refresh()
        End Sub

#End Region

#Region " Items "

        ''' <summary>
        ''' Lets column 0 list the servers.
        ''' </summary>
        Public Sub ChangeServerItem()
            SetComboItems(0, ServerItems())
        End Sub

        ''' <summary>
        ''' Lets column 1 of a row list its server's interface numbers.
        ''' </summary>
        ''' <param name="row">The row.</param>
        Public Sub ChangeInterfaceItem(ByVal row As Integer)
            Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
            If indoor Is Nothing Then Return
            Dim items As List(Of ComboItem) = InterfaceItems(indoor.Server)
            If items.Count > 0 Then SetComboItems(1, row, items)
        End Sub

        ''' <summary>
        ''' Lets column 23 of a row list the outdoor units on its interface.
        ''' </summary>
        ''' <param name="row">The row.</param>
        Public Sub ChangeOutdoorItem(ByVal row As Integer)
            Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
            If indoor Is Nothing Then Return
            Dim items As New List(Of ComboItem)
            items.Add(New ComboItem(0, String.Empty))
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings.GetOutdoorListToInterface(indoor.Server, indoor.InterfaceNo)
                items.Add(New ComboItem(outdoor.No, If(String.IsNullOrEmpty(outdoor.UnitName), outdoor.No.ToString(), outdoor.UnitName)))
            Next
            SetComboItems(23, row, items)
        End Sub

        ''' <summary>
        ''' Lets columns 9, 10 and 11 list the floor, tenant and area names.
        ''' </summary>
        Public Sub ChangeZoneNameItem()
            SetComboItems(9, NameItems(Me.Settings.ZoneNameSetting.FloorNames))
            SetComboItems(10, NameItems(Me.Settings.ZoneNameSetting.TenantNames))
            SetComboItems(11, NameItems(Me.Settings.ZoneNameSetting.AreaNames))
        End Sub

        ''' <summary>
        ''' Makes the units follow the new numbers after a renumbering of one name list.
        ''' </summary>
        ''' <param name="item">The name list renumbered.</param>
        ''' <param name="changeNoList">Old No. to new No.</param>
        Public Sub ChangeZoneNameItem(ByVal item As ZoneNameItems, ByVal changeNoList As Dictionary(Of Integer, Integer))
            For Each indoor As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                Dim no As Integer
                Select Case item
                    Case ZoneNameItems.Floor
                        If changeNoList.TryGetValue(indoor.FloorNo, no) Then indoor.FloorNo = no
                    Case ZoneNameItems.Tenant
                        If changeNoList.TryGetValue(indoor.TenantNo, no) Then indoor.TenantNo = no
                    Case ZoneNameItems.Area
                        If changeNoList.TryGetValue(indoor.AreaNo, no) Then indoor.AreaNo = no
                End Select
            Next
            ChangeZoneNameItem()
            Refresh()
        End Sub

        Friend Shared Function NameItems(ByVal names As IEnumerable(Of ZoneNameEntity)) As List(Of ComboItem)
            Dim items As New List(Of ComboItem)
            items.Add(New ComboItem(0, String.Empty))
            If names Is Nothing Then Return items
            For Each name As ZoneNameEntity In names
                items.Add(New ComboItem(name.No, name.Name))
            Next
            Return items
        End Function

        ''' <summary>
        ''' Lets columns 12 (DC), 13 (fire alarm) and 19 (pulse) of a row list the channels of their
        ''' function, and shows the unit's channels (a channel check may have reset them).
        ''' </summary>
        ''' <param name="row">The row.</param>
        Public Sub ChangeChannelItem(ByVal row As Integer)
            SetComboItems(12, row, ChannelItems(IOFunctions.DC, False))
            SetComboItems(13, row, ChannelItems(IOFunctions.FireAlarm, False))
            SetComboItems(19, row, ChannelItems(IOFunctions.Pulse, True))
            Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
            If indoor IsNot Nothing Then WriteRow(row, indoor)
        End Sub

        ''' <summary>
        ''' Moves the units on one interface number to another.
        ''' </summary>
        ''' <param name="oldNo">The interface number before.</param>
        ''' <param name="newNo">The interface number after.</param>
        Public Sub ChangeInterfaceValue(ByVal oldNo As Integer, ByVal newNo As Integer)
            For Each indoor As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                If indoor.InterfaceNo = oldNo Then indoor.InterfaceNo = newNo
            Next
            Refresh()
        End Sub

        ''' <summary>
        ''' Lets the rows list the channels again (their captions follow the interface).
        ''' </summary>
        ''' <param name="relay">The interface changed.</param>
        Public Sub ChangeDioAddress(ByVal relay As RelayInterface)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                ChangeChannelItem(row)
            Next
        End Sub

        ''' <summary>
        ''' Clears a channel from the units that referred to it once its function went.
        ''' </summary>
        ''' <param name="channel">The channel.</param>
        Public Sub DeleteDioIndoorSetting(ByVal channel As Channel)
            ClearChannel(ChannelNoOf(channel))
            Refresh()
        End Sub

        ''' <summary>
        ''' Lists the channels again for a unit whose model changed and keeps only channels that
        ''' still exist.
        ''' </summary>
        ''' <param name="row">The row of the unit.</param>
        Public Sub ChangeDioIndoorSetting(ByVal row As Integer)
            Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
            If indoor Is Nothing Then Return
            Dim numbers As New HashSet(Of Integer)
            For Each pair As KeyValuePair(Of Integer, Channel) In AllChannels(True)
                If pair.Value.IOFunction <> IOFunctions.None Then numbers.Add(pair.Key)
            Next
            If Not numbers.Contains(indoor.DoorLockChannel) Then indoor.DoorLockChannel = 0
            If Not numbers.Contains(indoor.FireAlarmChannel) Then indoor.FireAlarmChannel = 0
            If Not numbers.Contains(indoor.PowerMeterChannel) Then indoor.PowerMeterChannel = 0
            ChangeChannelItem(row)
        End Sub

#End Region

#Region " Parents and children "

        ''' <summary>
        ''' Gives the children (ParentID = the unit's model ID) the parent's address and zone names.
        ''' </summary>
        ''' <param name="parent">The parent unit.</param>
        Public Sub ChangeChildrenValue(ByVal parent As IndoorSetting)
            If parent.ParentID > 0 Then Return
            For Each child As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                If child Is parent OrElse child.ParentID <> parent.ModelID Then Continue For
                child.Server = parent.Server
                child.InterfaceNo = parent.InterfaceNo
                child.FloorNo = parent.FloorNo
                child.TenantNo = parent.TenantNo
                child.AreaNo = parent.AreaNo
                child.PowerMeterChannel = parent.PowerMeterChannel
            Next
            Refresh()
        End Sub

        ''' <summary>
        ''' Lets the old parent keep its children only if some are left.
        ''' </summary>
        ''' <param name="setting">The unit whose parent changed.</param>
        ''' <param name="oldParentId">The model ID of the old parent.</param>
        Public Sub ChangeIdToParent(ByVal setting As IndoorSetting, ByVal oldParentId As Integer)
            If oldParentId = setting.ParentID Then Return
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
                If indoor IsNot Nothing AndAlso (indoor.ModelID = oldParentId OrElse indoor.ModelID = setting.ParentID) Then ChangeCellEnabled(row)
            Next
        End Sub

        ''' <summary>
        ''' Clears a parent ID that names no unit (or the unit itself).
        ''' </summary>
        ''' <param name="setting">The unit.</param>
        Public Sub ChangeChildExistParent(ByVal setting As IndoorSetting)
            If setting.ParentID <= 0 Then Return
            For Each indoor As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                If indoor IsNot setting AndAlso indoor.ModelID = setting.ParentID AndAlso indoor.ParentID = 0 Then Return
            Next
            setting.ParentID = 0
            Refresh()
        End Sub

        ''' <summary>
        ''' Makes a child unit's address, zone and meter cells follow its parent, locked.
        ''' </summary>
        ''' <param name="row">The row.</param>
        Public Sub ChangeCellEnabled(ByVal row As Integer)
            Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
            If indoor Is Nothing Then Return
            Dim isChild As Boolean = indoor.ParentID > 0
            For Each column As Integer In New Integer() {0, 1, 9, 10, 11, 19}
                If column < Me.Sheet.MaxColumns Then Me.Sheet(column, row).Enabled = Not isChild
            Next
        End Sub

        ''' <summary>
        ''' Sets the range of the line address: up to 31 for a Simple-mode system, up to 28
        ''' otherwise.
        ''' </summary>
        ''' <param name="row">The row.</param>
        Public Sub ChangeInputRange(ByVal row As Integer)
            SetMaxValue(3, row, If(Me.Settings.SystemSetting.SimpleSettingMode = Permissions.Enable, 31, 28))
        End Sub

        ''' <summary>
        ''' Shows the cell as a combo of the interfaces when on, as a number otherwise.
        ''' </summary>
        ''' <param name="column">The column.</param>
        ''' <param name="row">The row.</param>
        ''' <param name="isCombo">Whether the cell shows the combo.</param>
        Public Sub ChangeGeneralPurposeDisplayFormat(ByVal column As Integer, ByVal row As Integer, ByVal isCombo As Boolean)
            If column >= Me.Sheet.MaxColumns OrElse row >= Me.Sheet.MaxRows Then Return
            If isCombo Then
                Dim items As New List(Of ComboItem)
                items.Add(New ComboItem(0, String.Empty))
                For Each relay As RelayInterface In Me.Settings.ControllerBuildInSetting.IOInterface
                    items.Add(New ComboItem(relay.InterfaceNo, relay.InterfaceNo.ToString()))
                Next
                SetComboItems(column, row, items)
            Else
                Me.Sheet(column, row).Editor = New NumberEditor()
            End If
        End Sub

#End Region

    End Class

End Namespace

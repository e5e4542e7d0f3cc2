Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' デジタル入出力機器シート
    ''' shtDigitalIOEquipment: one row per DigitalIOEquipmentSetting (its Tag). Columns: 0-3
    ''' monitoring and output channels, 4 equipment name, 5 floor, 6 tenant, 7 area, 8-14 the
    ''' other channels, 15 power factor, 16 equipment No.
    ''' </summary>
    Public Class DigitalIOEquipmentSheets
        Inherits AbstractSheets

        ' 機器の上限台数
        Private Const MaxDigitalIOEquipment As Integer = 128
        Private Const NameColumn As Integer = 4
        ''' <summary>
        ''' Column that NumberingEquipmentNumber rewrites after it renumbers the equipments.
        ''' </summary>
        Private Const NumberColumn As Integer = 16
        ''' <summary>
        ''' Upper bound that CheckEquipmentNumber accepts for a typed number.
        ''' </summary>
        Private Const MaxEquipmentNumber As Integer = 9999

        ''' <summary>チャンネル列とそのプロパティ</summary>
        Private Shared ReadOnly ChannelColumns() As Integer = {0, 1, 2, 3, 8, 9, 10, 11, 12, 13, 14}

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>
        ''' Returns the list object held by Settings, so Add, Copy and Remove change
        ''' Settings.DigitalIOEquipmentSettings directly.
        ''' </summary>
        Private ReadOnly Property Equipments As List(Of DigitalIOEquipmentSetting)
            Get
                Return Me.Settings.DigitalIOEquipmentSettings
            End Get
        End Property

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ' The zone name combo items are set before the rows are shown. After that, each row's
            ' channel choices are rebuilt, because ChangeChannelItem sets its items row by row.
            ChangeZoneNameItem()
            ShowRows(Of DigitalIOEquipmentSetting)(Me.Equipments, AddressOf WriteRow)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                ChangeChannelItem(row)
            Next
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal equipment As DigitalIOEquipmentSetting)
            Put(0, row, equipment.DeviceOperationMonitoringChannel)
            Put(1, row, equipment.DeviceAlarmMonitoringChannel)
            Put(2, row, equipment.DeviceOperationOutputChannel)
            Put(3, row, equipment.DeviceProhibitedHandOutputChannel)
            Put(4, row, equipment.EquipmentName)
            Put(5, row, equipment.FloorNo)
            Put(6, row, equipment.TenantNo)
            Put(7, row, equipment.AreaNo)
            Put(8, row, equipment.DoorLockChannel)
            Put(9, row, equipment.FireAlarmChannel)
            Put(10, row, equipment.InputStopChannel)
            Put(11, row, equipment.InputOperationChannel)
            Put(12, row, equipment.OutputAlarmChannel)
            Put(13, row, equipment.OutputOperationChannel)
            Put(14, row, equipment.PowerMeterChannel)
            Put(15, row, equipment.PowerFactor)
            Put(16, row, equipment.EquipmentNumber)
        End Sub

#Region " Rows "

        ''' <summary>上限台数</summary>
        Public ReadOnly Property GetMaxDigitalIOEquipment As Integer
            Get
                Return MaxDigitalIOEquipment
            End Get
        End Property

        ''' <summary>上限チェック (message 3608)</summary>
        Public Sub CheckMaxDigitalIOEquipment()
            ' Uses >= so the check fails once the list is already full: with 127 equipments one
            ' more is allowed, and with 128 message 3608 is thrown.
            If Me.Equipments.Count >= MaxDigitalIOEquipment Then Throw New ApplicationException(GetMessage(3608, MaxDigitalIOEquipment))
        End Sub

        ''' <summary>
        ''' Checks that an equipment is chosen and the list has room.
        ''' </summary>
        Public Sub CheckCopy()
            ' Message 3601 is thrown when no equipment is active, and then the capacity check
            ' runs.
            If ActiveItem(Of DigitalIOEquipmentSetting)() Is Nothing Then Throw New ApplicationException(GetMessage(3601))
            CheckMaxDigitalIOEquipment()
        End Sub

        ''' <summary>新規</summary>
        Public Sub Add()
            Dim equipment As New DigitalIOEquipmentSetting()
            ' The new equipment takes the highest existing number plus one. After the full
            ' refresh, the last row is selected.
            equipment.EquipmentNumber = NextNumber()
            Me.Equipments.Add(equipment)
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        ''' <summary>
        ''' Adds copies of the active equipment after the last one; a name ending in a digit counts
        ''' up. Channels are not copied.
        ''' </summary>
        ''' <param name="count">The number of copies.</param>
        Public Sub Copy(ByVal count As Integer)
            Dim source As DigitalIOEquipmentSetting = ActiveItem(Of DigitalIOEquipmentSetting)()
            If source Is Nothing Then Return
            Dim name As String = source.EquipmentName
            ' The number of copies is capped by the free room. For example, with 120 equipments
            ' and a count of 20, min(20, 8) makes 8 copies; a count of 0 or less makes none.
            For i As Integer = 1 To Math.Min(count, MaxDigitalIOEquipment - Me.Equipments.Count)
                ' The name counts up from the previous copy's name, not from the source's, so each
                ' copy differs. A name that does not end in a digit is copied unchanged.
                If Not String.IsNullOrEmpty(name) AndAlso Char.IsDigit(name(name.Length - 1)) Then
                    name = Midarel.Common.Util.StringUtils.IncrementString(name)
                End If
                ' Only the name, the zone numbers and the power factor are carried over; the
                ' channels keep the values a new object has.
                Dim copy As New DigitalIOEquipmentSetting()
                copy.EquipmentName = name
                copy.FloorNo = source.FloorNo
                copy.TenantNo = source.TenantNo
                copy.AreaNo = source.AreaNo
                copy.PowerFactor = source.PowerFactor
                ' NextNumber is worked out again after each Add, so the copies get numbers in a
                ' row. For example, if the highest number is 5, three copies get 6, 7 and 8.
                copy.EquipmentNumber = NextNumber()
                Me.Equipments.Add(copy)
            Next
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        ''' <summary>
        ''' Removes the selected equipments.
        ''' </summary>
        Public Sub Remove()
            ' The row indexes are taken before anything is removed. The entities are removed by
            ' reference, then the sheet is rebuilt.
            Dim rows As List(Of Integer) = SelectedRowIndexes()
            For Each row As Integer In rows
                Dim equipment As DigitalIOEquipmentSetting = TryCast(Me.Sheet.Rows(row).Tag, DigitalIOEquipmentSetting)
                If equipment IsNot Nothing Then Me.Equipments.Remove(equipment)
            Next
            SetValue()
            ' The selection goes back to the first removed row's index, moved to the new last row
            ' if the list got shorter.
            If rows.Count > 0 Then SelectRow(Math.Min(rows(0), Me.Sheet.MaxRows - 1))
        End Sub

        ''' <summary>
        ''' Returns the highest number plus one, which is 1 for an empty list; gaps left by removed
        ''' equipments are not reused here.
        ''' </summary>
        Private Function NextNumber() As Integer
            Dim max As Integer = 0
            For Each equipment As DigitalIOEquipmentSetting In Me.Equipments
                max = Math.Max(max, equipment.EquipmentNumber)
            Next
            Return max + 1
        End Function

        ''' <summary>Throws when a multi-copy of the active equipment's name would pass the column's byte limit.</summary>
        Public Sub CheckIncrementStringLength(ByVal column As Integer)
            ' Message 3601 is thrown when nothing is active, and 3602 when the active name,
            ' counted up, would not fit the column.
            Dim source As DigitalIOEquipmentSetting = ActiveItem(Of DigitalIOEquipmentSetting)()
            If source Is Nothing Then Throw New ApplicationException(GetMessage(3601))
            If Not CheckIncrementStringLength(column, source.EquipmentName) Then Throw New ApplicationException(GetMessage(3602))
        End Sub

        ''' <summary>Whether the text counted up once still fits the column.</summary>
        Public Function CheckIncrementStringLength(ByVal column As Integer, ByVal text As String) As Boolean
            ' Hands the work to the base class's IncrementFits.
            Return IncrementFits(column, text)
        End Function

#End Region

#Region " Numbers "

        ''' <summary>
        ''' Whether a typed equipment number is 1 to 9999 and no other equipment's.
        ''' </summary>
        ''' <param name="value">The number typed.</param>
        ''' <returns>True when the number may be taken.</returns>
        Public Function CheckEquipmentNumber(ByVal value As Object) As Boolean
            ' Nothing, or a value that is not numeric, is rejected before it is converted.
            If value Is Nothing OrElse Not IsNumeric(value) Then Return False
            Dim number As Integer = Convert.ToInt32(value)
            If number < 1 OrElse number > MaxEquipmentNumber Then Return False
            ' The active equipment is left out of the duplicate search, so typing its own current
            ' number again is accepted.
            Dim current As DigitalIOEquipmentSetting = ActiveItem(Of DigitalIOEquipmentSetting)()
            For Each equipment As DigitalIOEquipmentSetting In Me.Equipments
                If equipment IsNot current AndAlso equipment.EquipmentNumber = number Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Numbers the equipments without a number (or with a repeated one) with the lowest free
        ''' numbers.
        ''' </summary>
        Public Sub NumberingEquipmentNumber()
            Dim used As New HashSet(Of Integer)
            Dim missing As New List(Of DigitalIOEquipmentSetting)
            For Each equipment As DigitalIOEquipmentSetting In Me.Equipments
                ' HashSet.Add returns False for a number already seen, so the first holder of a
                ' number keeps it and later holders are renumbered. Numbers of 0 or less are
                ' renumbered too.
                If equipment.EquipmentNumber > 0 AndAlso used.Add(equipment.EquipmentNumber) Then Continue For
                missing.Add(equipment)
            Next
            ' Each equipment in the missing list takes the lowest number not in use. For example,
            ' the numbers 1, 3, 3, 0 leave {1, 3} in use, and the second 3 becomes 2 while the 0
            ' becomes 4.
            Dim no As Integer = 0
            For Each equipment As DigitalIOEquipmentSetting In missing
                Do
                    no += 1
                Loop While used.Contains(no)
                equipment.EquipmentNumber = no
                used.Add(no)
            Next
            ' Only the number column is rewritten, not the whole sheet, so the rows stay where
            ' they are.
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim equipment As DigitalIOEquipmentSetting = TryCast(Me.Sheet.Rows(row).Tag, DigitalIOEquipmentSetting)
                If equipment IsNot Nothing Then Put(NumberColumn, row, equipment.EquipmentNumber)
            Next
        End Sub

#End Region

#Region " Items "

        ''' <summary>
        ''' Lets the channel columns of a row list the digital I/O channels.
        ''' </summary>
        ''' <param name="row">The row.</param>
        Public Sub ChangeChannelItem(ByVal row As Integer)
            ' Row indexes outside the sheet are ignored.
            If row < 0 OrElse row >= Me.Sheet.MaxRows Then Return
            Dim items As New List(Of ComboItem)
            ' Item 0 with empty text stands for no channel.
            items.Add(New ComboItem(0, String.Empty))
            For Each pair As KeyValuePair(Of Integer, Channel) In AllChannels(False)
                ' Only channels with a function are listed. An unnamed channel shows its key
                ' number instead of a name.
                If pair.Value.IOFunction <> IOFunctions.None Then items.Add(New ComboItem(pair.Key, If(String.IsNullOrEmpty(pair.Value.Name), pair.Key.ToString(), pair.Value.Name)))
            Next
            ' The same item list goes to all eleven channel columns of this one row.
            For Each column As Integer In ChannelColumns
                SetComboItems(column, row, items)
            Next
        End Sub

        ''' <summary>
        ''' Lets columns 5, 6 and 7 list the floor, tenant and area names.
        ''' </summary>
        Public Sub ChangeZoneNameItem()
            ' Columns 5, 6 and 7 hold the floor, tenant and area numbers, and these combos show
            ' their names.
            SetComboItems(5, IndoorSheets.NameItems(Me.Settings.ZoneNameSetting.FloorNames))
            SetComboItems(6, IndoorSheets.NameItems(Me.Settings.ZoneNameSetting.TenantNames))
            SetComboItems(7, IndoorSheets.NameItems(Me.Settings.ZoneNameSetting.AreaNames))
        End Sub

        ''' <summary>
        ''' Makes the equipments follow renumbered zone names.
        ''' </summary>
        ''' <param name="item">The name list renumbered.</param>
        ''' <param name="changeNoList">Old No. to new No.</param>
        Public Sub ChangeZoneNameItem(ByVal item As ZoneNameItems, ByVal changeNoList As Dictionary(Of Integer, Integer))
            ' Only the zone kind given by item is changed. Numbers in the dictionary are mapped;
            ' others are kept. For example, with {2→1, 3→2}, a FloorNo of 3 becomes 2 and a
            ' FloorNo of 5 stays 5.
            For Each equipment As DigitalIOEquipmentSetting In Me.Equipments
                Dim no As Integer
                Select Case item
                    Case ZoneNameItems.Floor
                        If changeNoList.TryGetValue(equipment.FloorNo, no) Then equipment.FloorNo = no
                    Case ZoneNameItems.Tenant
                        If changeNoList.TryGetValue(equipment.TenantNo, no) Then equipment.TenantNo = no
                    Case ZoneNameItems.Area
                        If changeNoList.TryGetValue(equipment.AreaNo, no) Then equipment.AreaNo = no
                End Select
            Next
            ' A full SetValue rebuilds the zone combos and the rows, so the sheet shows the
            ' renumbered values.
            SetValue()
        End Sub

#End Region

    End Class

End Namespace

Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 室外機シート
    ''' shtOutdoor: one row per OutdoorSetting (columns: 0 server, 1 interface, 2 line address,
    ''' 3 model, 4 model name, 5 unit name, 6 model No., 7 power meter channel, 8 file write,
    ''' 9 local serial No., 10 parent ID, 11 No., 12 power meter I/O No.).
    ''' </summary>
    Public Class OutdoorSheets
        Inherits AbstractSheets

        ' 1インターフェースあたりの室外機台数
        Private Const MaxUnitPerInterface As Integer = 24
        Private Const WarningUnitPerInterface As Integer = 16
        ' 全体の室外機台数
        Private Const MaxOutdoorUnit As Integer = 512

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ChangeServerItems()
            ChangePowerMeterChannelItem()
            ShowRows(Of OutdoorSetting)(Me.Settings.OutdoorSettings, AddressOf WriteRow)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                ChangeInterfaceItem(row)
            Next
            NumberingModelID()
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal outdoor As OutdoorSetting)
            Put(0, row, outdoor.Server)
            Put(1, row, outdoor.InterfaceNo)
            Put(2, row, outdoor.LineAddress)
            Put(3, row, outdoor.CombinatedModel)
            Put(4, row, outdoor.ModelName)
            Put(5, row, outdoor.UnitName)
            Put(6, row, outdoor.ModelNo)
            Put(7, row, outdoor.PowerMeterChannel)
            Put(8, row, outdoor.FileWrite)
            Put(9, row, outdoor.LocalSerialNo)
            Put(10, row, outdoor.ParentID)
            Put(11, row, outdoor.No)
        End Sub

        ''' <summary>実行中状態 (the window's handlers skip work while the sheet is running)</summary>
        Public Sub ChangeRunning(ByVal running As Boolean)
            Me.Sheet.IsRunning = running
        End Sub

#Region " Rows "

        ''' <summary>
        ''' Adds a new unit at the end, on the server and interface of the active row.
        ''' </summary>
        Public Sub Add()
            Dim outdoor As OutdoorSetting = NewOutdoor()
            Me.Settings.OutdoorSettings.Add(outdoor)
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        ''' <summary>
        ''' Inserts a new unit before the active row.
        ''' </summary>
        Public Sub Insert()
            Dim current As OutdoorSetting = ActiveItem(Of OutdoorSetting)()
            Dim outdoor As OutdoorSetting = NewOutdoor()
            Dim index As Integer = If(current Is Nothing, Me.Settings.OutdoorSettings.Count, Me.Settings.OutdoorSettings.IndexOf(current))
            Me.Settings.OutdoorSettings.Insert(index, outdoor)
            SetValue()
            SelectRow(index)
        End Sub

        ''' <summary>
        ''' Adds copies of the active unit after the last one; a unit name ending in a digit counts
        ''' up with each copy. Copies are new units (No. and serial No. numbered anew).
        ''' </summary>
        ''' <param name="count">The number of copies.</param>
        Public Sub Copy(ByVal count As Integer)
            Dim source As OutdoorSetting = ActiveItem(Of OutdoorSetting)()
            If source Is Nothing OrElse count <= 0 Then Return
            Dim name As String = source.UnitName
            For i As Integer = 1 To count
                Dim copy As New OutdoorSetting()
                copy.Server = source.Server
                copy.InterfaceNo = source.InterfaceNo
                copy.LineAddress = source.LineAddress
                copy.UnitType = source.UnitType
                copy.CapacityNo = source.CapacityNo
                copy.CombinatedModel = source.CombinatedModel
                copy.ModelName = source.ModelName
                copy.ModelNo = source.ModelNo
                copy.PowerMeterChannel = source.PowerMeterChannel
                copy.FileWrite = source.FileWrite
                If Not String.IsNullOrEmpty(name) AndAlso Char.IsDigit(name(name.Length - 1)) Then
                    name = Midarel.Common.Util.StringUtils.IncrementString(name)
                End If
                copy.UnitName = name
                copy.No = NextNo()
                Me.Settings.OutdoorSettings.Add(copy)
            Next
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        ''' <summary>
        ''' Removes the selected units.
        ''' </summary>
        Public Sub Remove()
            Dim rows As List(Of Integer) = SelectedRowIndexes()
            For Each row As Integer In rows
                Dim outdoor As OutdoorSetting = TryCast(Me.Sheet.Rows(row).Tag, OutdoorSetting)
                If outdoor IsNot Nothing Then Me.Settings.OutdoorSettings.Remove(outdoor)
            Next
            SetValue()
            If rows.Count > 0 Then SelectRow(Math.Min(rows(0), Me.Sheet.MaxRows - 1))
        End Sub

        Private Function NewOutdoor() As OutdoorSetting
            Dim outdoor As New OutdoorSetting()
            Dim current As OutdoorSetting = ActiveItem(Of OutdoorSetting)()
            If current IsNot Nothing Then
                outdoor.Server = current.Server
                outdoor.InterfaceNo = current.InterfaceNo
            End If
            outdoor.No = NextNo()
            Return outdoor
        End Function

        ''' <summary>The next free No. (one more than the highest).</summary>
        Private Function NextNo() As Integer
            Dim max As Integer = 0
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                max = Math.Max(max, outdoor.No)
            Next
            Return max + 1
        End Function

#End Region

#Region " Checks "

        ''' <summary>
        ''' The most outdoor units the TCS-NET lines of the server (or, for -1, of every used
        ''' server) take: 24 a line, at least one line, at most 512.
        ''' </summary>
        ''' <param name="serverIndex">The server; -1 for every used server.</param>
        ''' <returns>The number of units.</returns>
        Public Function MaxParentUnit(ByVal serverIndex As Integer) As Integer
            Dim lines As Integer = 0
            For index As Integer = 0 To UsedServerCount() - 1
                If serverIndex < 0 OrElse serverIndex = index Then lines += Math.Max(1, Me.Settings.ServerSettings(index).TcsNetCount)
            Next
            Return Math.Min(MaxOutdoorUnit, Math.Max(1, lines) * MaxUnitPerInterface)
        End Function

        ''' <summary>台数上限チェック (message 248)</summary>
        Public Sub CheckMaxOutdoor(ByVal serverIndex As Integer)
            Dim max As Integer = MaxParentUnit(serverIndex)
            If Me.Settings.OutdoorSettings.Count >= max Then
                Throw New ApplicationException(GetMessage(248, max))
            End If
        End Sub

        ''' <summary>
        ''' Refuses a copy onto an interface that has 24 units (message 274); from 16 units on gives
        ''' the question to ask (message 283).
        ''' </summary>
        ''' <param name="serverIndex">The server.</param>
        ''' <returns>The question; empty when none.</returns>
        Public Function CheckCopy(ByVal serverIndex As Integer) As String
            Dim source As OutdoorSetting = ActiveItem(Of OutdoorSetting)()
            If source Is Nothing Then Throw New ApplicationException(GetMessage(3601))
            CheckMaxOutdoor(serverIndex)
            Dim unitKind As String = GetMessage(272)
            Dim count As Integer = Me.Settings.OutdoorSettings.GetOutdoorListToInterface(source.Server, source.InterfaceNo).Count
            If count >= MaxUnitPerInterface Then
                Throw New ApplicationException(GetMessage(274, unitKind, MaxUnitPerInterface))
            ElseIf count >= WarningUnitPerInterface Then
                Return GetMessage(283, unitKind, WarningUnitPerInterface, WarningUnitPerInterface + 1)
            End If
            Return String.Empty
        End Function

        ''' <summary>
        ''' Checks that a unit is chosen (message 3601), and a chosen child unit of a combined model
        ''' only together with its parent, the row before its children (message 3612).
        ''' </summary>
        Public Sub CheckRangeInFamily()
            Dim rows As List(Of Integer) = SelectedRowIndexes()
            If Not rows.Exists(Function(row) TypeOf Me.Sheet.Rows(row).Tag Is OutdoorSetting) Then
                Throw New ApplicationException(GetMessage(3601))
            End If
            For Each row As Integer In rows
                Dim outdoor As OutdoorSetting = TryCast(Me.Sheet.Rows(row).Tag, OutdoorSetting)
                If outdoor Is Nothing OrElse outdoor.IsParent Then Continue For
                Dim parent As Integer = row - 1
                While parent >= 0 AndAlso TypeOf Me.Sheet.Rows(parent).Tag Is OutdoorSetting AndAlso Not DirectCast(Me.Sheet.Rows(parent).Tag, OutdoorSetting).IsParent
                    parent -= 1
                End While
                If parent >= 0 AndAlso Not rows.Contains(parent) Then Throw New ApplicationException(GetMessage(3612))
            Next
        End Sub

        ''' <summary>Throws when a multi-copy of the active unit's name would pass the column's byte limit (message 3602).</summary>
        Public Sub CheckIncrementStringLength(ByVal kind As Const_CharacterMaxCount)
            Dim source As OutdoorSetting = ActiveItem(Of OutdoorSetting)()
            If source Is Nothing Then Return
            If Not CheckIncrementStringLength(kind, source.UnitName) Then
                Throw New ApplicationException(GetMessage(3602))
            End If
        End Sub

        ''' <summary>Whether the text counted up once still fits the unit name column and the kind's length.</summary>
        Public Function CheckIncrementStringLength(ByVal kind As Const_CharacterMaxCount, ByVal text As String) As Boolean
            Return IncrementFits(5, text, kind)
        End Function

        ''' <summary>Whether another unit already has this local serial No.</summary>
        Public Function CheckOutdoorNo(ByVal id As Integer) As Boolean
            Dim current As OutdoorSetting = ActiveItem(Of OutdoorSetting)()
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                If outdoor IsNot current AndAlso outdoor.LocalSerialNo = id Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Checks that no interface holds more than 24 units.
        ''' </summary>
        Public Sub CheckInterfaceCount()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim outdoor As OutdoorSetting = TryCast(Me.Sheet.Rows(row).Tag, OutdoorSetting)
                If outdoor Is Nothing Then Continue For
                If Me.Settings.OutdoorSettings.GetOutdoorListToInterface(outdoor.Server, outdoor.InterfaceNo).Count > MaxUnitPerInterface Then
                    Throw Inadequate(GetMessage(274, GetMessage(272), MaxUnitPerInterface), 1, row)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Checks that every unit has a model and a name that is not blank.
        ''' </summary>
        Public Sub Check()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim outdoor As OutdoorSetting = TryCast(Me.Sheet.Rows(row).Tag, OutdoorSetting)
                If outdoor Is Nothing Then Continue For
                If String.IsNullOrEmpty(outdoor.CombinatedModel) Then Throw Inadequate(238, 3, row)
                If outdoor.UnitName IsNot Nothing AndAlso outdoor.UnitName.Length > 0 AndAlso outdoor.UnitName.Trim().Length = 0 Then
                    Throw Inadequate(238, 5, row)
                End If
            Next
        End Sub

        ''' <summary>ローカルシリアルNo.の最大値 (one for each outdoor unit that can be set)</summary>
        Public Function MaxSerialNo(ByVal systemDefault As SystemModelDefault) As Integer
            Return MaxOutdoorUnit
        End Function

#End Region

#Region " Numbering "

        ''' <summary>
        ''' Numbers the units 1, 2, 3... in the row headers, on each server.
        ''' </summary>
        Public Sub NumberingModelID()
            Dim counts As New Dictionary(Of Integer, Integer)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim outdoor As OutdoorSetting = TryCast(Me.Sheet.Rows(row).Tag, OutdoorSetting)
                If outdoor Is Nothing Then Continue For
                Dim n As Integer = 0
                counts.TryGetValue(outdoor.Server, n)
                n += 1
                counts(outdoor.Server) = n
                Me.Sheet.RowHeaders(0, row).Caption = n.ToString()
            Next
        End Sub

        ''' <summary>
        ''' Numbers the serial No. of every unit 1, 2, 3... in order.
        ''' </summary>
        Public Sub NumberingSerialNo()
            Dim n As Integer = 0
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                n += 1
                outdoor.LocalSerialNo = n
            Next
            Refresh()
        End Sub

        ''' <summary>
        ''' Numbers the units without a serial No. with the lowest free numbers.
        ''' </summary>
        Public Sub NumberingSerialNoMissing()
            Dim used As New HashSet(Of Integer)
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                If outdoor.LocalSerialNo > 0 Then used.Add(outdoor.LocalSerialNo)
            Next
            Dim n As Integer = 0
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                If outdoor.LocalSerialNo > 0 Then Continue For
                Do
                    n += 1
                Loop While used.Contains(n)
                outdoor.LocalSerialNo = n
                used.Add(n)
            Next
            Refresh()
        End Sub

        ''' <summary>Touch-screen types: the serial No. follows the No. where it is missing.</summary>
        Public Sub NumberingSerialNoMissingTsc()
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                If outdoor.LocalSerialNo <= 0 Then outdoor.LocalSerialNo = outdoor.No
            Next
            NumberingSerialNoMissing()
        End Sub

        Private Sub Refresh()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim outdoor As OutdoorSetting = TryCast(Me.Sheet.Rows(row).Tag, OutdoorSetting)
                If outdoor IsNot Nothing Then WriteRow(row, outdoor)
            Next
        End Sub

#End Region

#Region " Items "

        ''' <summary>
        ''' Lets column 0 list the servers (value: index; text: name or No.).
        ''' </summary>
        Public Sub ChangeServerItems()
            SetComboItems(0, ServerItems())
        End Sub

        ''' <summary>
        ''' Lets column 1 of a row list the interface numbers of its server.
        ''' </summary>
        ''' <param name="row">The row.</param>
        Public Sub ChangeInterfaceItem(ByVal row As Integer)
            Dim outdoor As OutdoorSetting = TryCast(Me.Sheet.Rows(row).Tag, OutdoorSetting)
            If outdoor Is Nothing Then Return
            Dim items As List(Of ComboItem) = InterfaceItems(outdoor.Server)
            If items.Count = 0 Then Return
            Dim editor As New SuperiorComboEditor()
            editor.Editable = True
            editor.Items.AddRange(items)
            Me.Sheet(1, row).Editor = editor
        End Sub

        ''' <summary>
        ''' Moves the units on one interface number to another.
        ''' </summary>
        ''' <param name="oldNo">The interface number before.</param>
        ''' <param name="newNo">The interface number after.</param>
        Public Sub ChangeInterfaceValue(ByVal oldNo As Integer, ByVal newNo As Integer)
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                If outdoor.InterfaceNo = oldNo Then outdoor.InterfaceNo = newNo
            Next
            Refresh()
        End Sub

        ''' <summary>
        ''' Lets column 7 list the power-meter pulse channels.
        ''' </summary>
        Public Sub ChangePowerMeterChannelItem()
            SetComboItems(7, ChannelItems(IOFunctions.Pulse, True))
        End Sub

        ''' <summary>
        ''' Gives the rows of a combined model's children, after the parent row, the parent's value
        ''' in the column; the rows stop at the first that is not a child (a unit of its own).
        ''' </summary>
        ''' <param name="column">The column.</param>
        ''' <param name="row">The parent's row.</param>
        ''' <param name="childCount">The number of child rows.</param>
        ''' <param name="value">The value.</param>
        Public Sub ChangeChildrenValue(ByVal column As Integer, ByVal row As Integer, ByVal childCount As Integer, ByVal value As Object)
            Me.Sheet.BeginOperation()
            Try
                For child As Integer = row + 1 To Math.Min(row + childCount, Me.Sheet.MaxRows - 1)
                    Dim unit As OutdoorSetting = TryCast(Me.Sheet.Rows(child).Tag, OutdoorSetting)
                    If unit Is Nothing OrElse unit.IsParent Then Exit For
                    Me.Sheet.SetValue(column, child, value)
                Next
            Finally
                Me.Sheet.EndOperation()
            End Try
        End Sub

        ''' <summary>
        ''' Lets column 4 of the row list the combined models of the capacity.
        ''' </summary>
        ''' <param name="row">The row.</param>
        ''' <param name="capacity">The capacity.</param>
        Public Sub InsertCombinatedModel(ByVal row As Integer, ByVal capacity As OutdoorCapacity)
            Dim items As New List(Of ComboItem)
            If capacity.CombinedModel.Count = 0 Then
                items.Add(New ComboItem(capacity.Name, capacity.Name))
            Else
                For Each model As String In capacity.CombinedModel
                    items.Add(New ComboItem(model, model))
                Next
            End If
            SetComboItems(4, row, items)
        End Sub

#End Region

    End Class

End Namespace

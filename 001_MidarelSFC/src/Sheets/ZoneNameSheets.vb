Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' ゾーン名称シート
    ''' shtZoneNameSetting: one row per ZoneNameEntity of the chosen list (floors, areas,
    ''' monthly-report tenants, tenants). Columns: 0 No., 1 name, 2 tally classification,
    ''' 3 monthly-report tenant No., 4 list display.
    ''' </summary>
    Public Class ZoneNameSheets
        Inherits AbstractSheets

        ' 1リストあたりの名称数
        Private Const MaxZoneName As Integer = 255
        Private Const NameColumn As Integer = 1

        Private ReadOnly _item As ZoneNameItems

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings, ByVal item As ZoneNameItems)
            MyBase.New(sheet, settings)
            _item = item
        End Sub

        ''' <summary>The name list the sheet shows.</summary>
        Private ReadOnly Property Names As List(Of ZoneNameEntity)
            Get
                Select Case _item
                    Case ZoneNameItems.Floor
                        Return Me.Settings.ZoneNameSetting.FloorNames
                    Case ZoneNameItems.Area
                        Return Me.Settings.ZoneNameSetting.AreaNames
                    Case ZoneNameItems.MonthlyReportTenant
                        Return Me.Settings.ZoneNameSetting.MonthlyReportTenants
                    Case Else
                        Return Me.Settings.ZoneNameSetting.TenantNames
                End Select
            End Get
        End Property

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ' 月報用テナント番号はテナントのみ
            Me.Sheet.Columns(3).Hidden = (_item <> ZoneNameItems.Tenant)
            If _item = ZoneNameItems.Tenant Then
                SetTenantNoColumn()
            End If
            ShowRows(Of ZoneNameEntity)(Me.Names, AddressOf WriteRow)
        End Sub

        ''' <summary>A tenant's monthly-report tenant is chosen from the monthly-report tenants.</summary>
        Private Sub SetTenantNoColumn()
            SetComboItems(3, IndoorSheets.NameItems(Me.Settings.ZoneNameSetting.MonthlyReportTenants))
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal name As ZoneNameEntity)
            Put(0, row, name.No)
            Put(1, row, name.Name)
            Put(2, row, name.TallyClassification)
            Put(3, row, name.MonthlyReportTenantNo)
            Put(4, row, name.ListDisplayValidity)
            Me.Sheet.RowHeaders(0, row).Caption = name.No.ToString()
        End Sub

#Region " Rows "

        ''' <summary>名称数の上限</summary>
        Public ReadOnly Property GetMaxZoneName As Integer
            Get
                Return MaxZoneName
            End Get
        End Property

        ''' <summary>
        ''' Checks that a list holds at most 255 names (message 3603 with the list's name).
        ''' </summary>
        ''' <param name="listName">The name of the list.</param>
        Public Sub CheckMaxZoneName(ByVal listName As String)
            If Me.Names.Count >= MaxZoneName Then
                Throw New ApplicationException(GetMessage(3603, listName, MaxZoneName))
            End If
        End Sub

        ''' <summary>
        ''' Checks that a name is chosen and the list has room.
        ''' </summary>
        ''' <param name="listName">The name of the list.</param>
        Public Sub CheckCopy(ByVal listName As String)
            If ActiveItem(Of ZoneNameEntity)() Is Nothing Then Throw New ApplicationException(GetMessage(3601))
            CheckMaxZoneName(listName)
        End Sub

        ''' <summary>
        ''' Adds a new name at the end with the next free No.
        ''' </summary>
        Public Sub Add()
            Me.Names.Add(NewName(String.Empty))
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        ''' <summary>
        ''' Inserts a new name before the active one.
        ''' </summary>
        Public Sub Insert()
            Dim current As ZoneNameEntity = ActiveItem(Of ZoneNameEntity)()
            Dim index As Integer = If(current Is Nothing, Me.Names.Count, Me.Names.IndexOf(current))
            Me.Names.Insert(index, NewName(String.Empty))
            SetValue()
            SelectRow(index)
        End Sub

        ''' <summary>
        ''' Adds copies of the active name after the last one; a name ending in a digit counts up.
        ''' </summary>
        ''' <param name="count">The number of copies.</param>
        Public Sub Copy(ByVal count As Integer)
            Dim source As ZoneNameEntity = ActiveItem(Of ZoneNameEntity)()
            If source Is Nothing Then Return
            Dim text As String = source.Name
            For i As Integer = 1 To Math.Min(count, MaxZoneName - Me.Names.Count)
                text = GetIncrementZoneName(text)
                Dim copy As ZoneNameEntity = NewName(text)
                copy.TallyClassification = source.TallyClassification
                copy.MonthlyReportTenantNo = source.MonthlyReportTenantNo
                copy.ListDisplayValidity = source.ListDisplayValidity
                Me.Names.Add(copy)
            Next
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        ''' <summary>
        ''' Removes the selected names.
        ''' </summary>
        Public Sub Remove()
            Dim rows As List(Of Integer) = SelectedRowIndexes()
            For Each row As Integer In rows
                Dim name As ZoneNameEntity = TryCast(Me.Sheet.Rows(row).Tag, ZoneNameEntity)
                If name IsNot Nothing Then Me.Names.Remove(name)
            Next
            SetValue()
            If rows.Count > 0 Then SelectRow(Math.Min(rows(0), Me.Sheet.MaxRows - 1))
        End Sub

        Public Sub Up()
            Move(-1)
        End Sub

        Public Sub Down()
            Move(1)
        End Sub

        Private Sub Move(ByVal offset As Integer)
            Dim name As ZoneNameEntity = ActiveItem(Of ZoneNameEntity)()
            If name Is Nothing Then Return
            Dim index As Integer = Me.Names.IndexOf(name)
            Dim target As Integer = index + offset
            If target < 0 OrElse target >= Me.Names.Count Then Return
            Me.Names.RemoveAt(index)
            Me.Names.Insert(target, name)
            SetValue()
            SelectRow(target)
        End Sub

        Private Function NewName(ByVal text As String) As ZoneNameEntity
            Dim max As Integer = 0
            For Each name As ZoneNameEntity In Me.Names
                max = Math.Max(max, name.No)
            Next
            Dim entity As New ZoneNameEntity()
            entity.No = max + 1
            entity.Name = text
            entity.ListDisplayValidity = True
            Return entity
        End Function

#End Region

#Region " Names "

        ''' <summary>The name counted up once (text ending in a digit), else the same text.</summary>
        Public Function GetIncrementZoneName(ByVal text As String) As String
            If String.IsNullOrEmpty(text) OrElse Not Char.IsDigit(text(text.Length - 1)) Then Return text
            Return Midarel.Common.Util.StringUtils.IncrementString(text)
        End Function

        ''' <summary>Whether the text fits the column's byte limit.</summary>
        Public Function CheckStringLength(ByVal column As Integer, ByVal text As String) As Boolean
            Dim limit As Integer = TextLimit(column)
            Return limit <= 0 OrElse ByteCount(text) <= limit
        End Function

        ''' <summary>Throws when the active name counted up once passes the column's byte limit.</summary>
        Public Sub CheckIncrementStringLength(ByVal column As Integer)
            Dim source As ZoneNameEntity = ActiveItem(Of ZoneNameEntity)()
            If source Is Nothing Then Throw New ApplicationException(GetMessage(3601))
            If Not CheckStringLength(column, GetIncrementZoneName(source.Name)) Then Throw New ApplicationException(GetMessage(3602))
        End Sub

        ''' <summary>
        ''' Numbers the names 1, 2, 3... in list order, so that the units can follow.
        ''' </summary>
        ''' <returns>Old No. to new No.</returns>
        Public Function AgainAllNumberingNo() As Dictionary(Of Integer, Integer)
            Dim numbers As New Dictionary(Of Integer, Integer)
            Dim no As Integer = 0
            For Each name As ZoneNameEntity In Me.Names
                no += 1
                If Not numbers.ContainsKey(name.No) Then numbers.Add(name.No, no)
                name.No = no
            Next
            If _item = ZoneNameItems.MonthlyReportTenant Then ChangeMonthlyReportTenantNo(numbers)
            SetValue()
            Return numbers
        End Function

        ''' <summary>
        ''' Makes the tenants follow renumbered monthly-report tenants.
        ''' </summary>
        ''' <param name="numbers">Old No. to new No.</param>
        Public Sub ChangeMonthlyReportTenantNo(ByVal numbers As Dictionary(Of Integer, Integer))
            For Each tenant As ZoneNameEntity In Me.Settings.ZoneNameSetting.TenantNames
                Dim no As Integer
                If numbers.TryGetValue(tenant.MonthlyReportTenantNo, no) Then tenant.MonthlyReportTenantNo = no
            Next
        End Sub

        ''' <summary>
        ''' Makes the tenants one per monthly-report tenant, with its name, and its No. as their
        ''' monthly-report tenant No.
        ''' </summary>
        Public Sub SetAutoTenantName()
            Dim tenants As List(Of ZoneNameEntity) = Me.Settings.ZoneNameSetting.TenantNames
            tenants.Clear()
            For Each monthly As ZoneNameEntity In Me.Settings.ZoneNameSetting.MonthlyReportTenants
                Dim tenant As New ZoneNameEntity()
                tenant.No = monthly.No
                tenant.Name = monthly.Name
                tenant.MonthlyReportTenantNo = monthly.No
                tenant.ListDisplayValidity = True
                tenants.Add(tenant)
            Next
            SetValue()
        End Sub

#End Region

    End Class

End Namespace

Imports System.Collections.Generic
Imports System.Reflection
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.Utility

Namespace Sheets

    ''' <summary>
    ''' 一覧シートの基底クラス
    ''' A sheet of a list of the settings (the control communication tables): one row per item
    ''' (its Tag), each column showing the item's property named in Columns. Rows are added at
    ''' the end and removed by selection; an edited cell goes back into its item.
    ''' </summary>
    Public MustInherit Class AbstractListSheets(Of T As {Class, New})
        Inherits AbstractSheets

        Protected Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>The items the sheet shows.</summary>
        Protected MustOverride ReadOnly Property Items As List(Of T)

        ''' <summary>The property each column shows, by column.</summary>
        Protected MustOverride ReadOnly Property Columns As String()

        ''' <summary>Most items the list takes.</summary>
        Protected MustOverride ReadOnly Property MaxCount As Integer

        ''' <summary>The columns holding an IP address (checked as one).</summary>
        Protected Overridable ReadOnly Property AddressColumns As Integer()
            Get
                Return New Integer() {}
            End Get
        End Property

        Private Function ColumnProperty(ByVal column As Integer) As PropertyInfo
            If column < 0 OrElse column >= Me.Columns.Length Then Return Nothing
            Return GetType(T).GetProperty(Me.Columns(column))
        End Function

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ShowRows(Of T)(Me.Items, AddressOf WriteRow)
        End Sub

        Protected Overridable Sub WriteRow(ByVal row As Integer, ByVal item As T)
            For column As Integer = 0 To Me.Columns.Length - 1
                Dim prop As PropertyInfo = ColumnProperty(column)
                If prop IsNot Nothing Then Put(column, row, prop.GetValue(item, Nothing))
            Next
            Me.Sheet.RowHeaders(0, row).Caption = (row + 1).ToString()
        End Sub

        ''' <summary>
        ''' Puts the edited cell's value into its item.
        ''' </summary>
        ''' <param name="position">The cell edited.</param>
        Public Sub GetChangedValue(ByVal position As Position)
            Dim item As T = TryCast(Me.Sheet.Rows(position.Row).Tag, T)
            Dim prop As PropertyInfo = ColumnProperty(position.Column)
            If item Is Nothing OrElse prop Is Nothing OrElse Not prop.CanWrite Then Return
            Dim value As Object = Me.Sheet(position.Column, position.Row).Value
            If prop.PropertyType Is GetType(String) Then
                value = If(value Is Nothing, String.Empty, Me.Sheet.GetText(position.Column, position.Row))
            ElseIf prop.PropertyType Is GetType(Boolean) Then
                value = GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor.IsChecked(value)
            ElseIf prop.PropertyType.IsEnum Then
                value = [Enum].ToObject(prop.PropertyType, If(value Is Nothing, 0, Convert.ToInt32(value)))
            Else
                value = Convert.ChangeType(If(value, 0), prop.PropertyType)
            End If
            prop.SetValue(item, value, Nothing)
        End Sub

        ''' <summary>
        ''' Lets an address column take only an address (message 3604).
        ''' </summary>
        ''' <param name="e">The change of the cell.</param>
        Public Sub CheckChangingValue(ByVal e As ValueChangingEventArgs)
            If Array.IndexOf(Me.AddressColumns, e.Position.Column) < 0 Then Return
            Dim text As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString().Trim())
            If text.Length = 0 Then Return
            If Not StringUtility.CheckValidIpAddress(text) Then
                Throw New ApplicationException(GetMessage(3604, Me.Sheet.ColumnHeaders(e.Position.Column, 0).Caption))
            End If
        End Sub

        ''' <summary>
        ''' Stores an address without leading zeros; another row may not have it (message 3606).
        ''' </summary>
        ''' <param name="e">The change of the cell.</param>
        ''' <param name="columnName">The name of the column.</param>
        ''' <param name="isEdited">Whether the cell was edited by the user.</param>
        Public Sub SetChangedIpAddress(ByVal e As ValueChangingEventArgs, ByVal columnName As String, ByVal isEdited As Boolean)
            Dim text As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString().Trim())
            If text.Length = 0 OrElse Not StringUtility.CheckValidIpAddress(text) Then Return
            Dim parts() As String = text.Split("."c)
            For i As Integer = 0 To parts.Length - 1
                parts(i) = Integer.Parse(parts(i)).ToString()
            Next
            e.Value = String.Join(".", parts)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                If row <> e.Position.Row AndAlso Me.Sheet.GetText(e.Position.Column, row) = CStr(e.Value) Then
                    Throw New ApplicationException(GetMessage(3606, Me.Sheet.ColumnHeaders(e.Position.Column, 0).Caption, Me.Sheet.RowHeaders(0, e.Position.Row).Caption))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Checks that the list has room for one more (message 3608).
        ''' </summary>
        Public Sub CheckAdd()
            If Me.Items.Count >= Me.MaxCount Then Throw New ApplicationException(GetMessage(3608, Me.MaxCount))
        End Sub

        ''' <summary>
        ''' Adds a new item at the end.
        ''' </summary>
        Public Sub Add()
            Me.Items.Add(NewItem())
            SetValue()
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        Protected Overridable Function NewItem() As T
            Return New T()
        End Function

        ''' <summary>
        ''' Removes the selected items.
        ''' </summary>
        Public Sub Remove()
            Dim rows As List(Of Integer) = SelectedRowIndexes()
            For Each row As Integer In rows
                Dim item As T = TryCast(Me.Sheet.Rows(row).Tag, T)
                If item IsNot Nothing Then Me.Items.Remove(item)
            Next
            SetValue()
            If rows.Count > 0 Then SelectRow(Math.Min(rows(0), Me.Sheet.MaxRows - 1))
        End Sub

        ''' <summary>
        ''' Sorts the rows by a column; the list takes the new order.
        ''' </summary>
        ''' <param name="column">The column to sort by.</param>
        Public Sub Sort(ByVal column As Integer)
            DemandSheets.Sort(Me.Sheet, column)
            Dim ordered As List(Of T) = RowItems(Of T)()
            Me.Items.Clear()
            Me.Items.AddRange(ordered)
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Me.Sheet.RowHeaders(0, row).Caption = (row + 1).ToString()
            Next
        End Sub

        ''' <summary>
        ''' Checks that every address cell holds a valid address (message 3611) and none of them
        ''' twice in a column (message 3606).
        ''' </summary>
        Public Overridable Sub Check()
            For Each column As Integer In Me.AddressColumns
                Dim seen As New HashSet(Of String)
                For row As Integer = 0 To Me.Sheet.MaxRows - 1
                    Dim text As String = Me.Sheet.GetText(column, row)
                    If Not StringUtility.CheckValidIpAddress(text) Then Throw Inadequate(3611, column, row)
                    If Not seen.Add(text) Then Throw Inadequate(3606, column, row)
                Next
            Next
        End Sub

    End Class

End Namespace

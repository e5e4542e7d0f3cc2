' Stand-in for the third-party grid GrapeCity.Win.ElTabelleSheet: rows, columns, cells and the
' header collections of a Sheet, with the members the SFC callers use.
Option Strict On

Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet.Editors

Namespace Global.GrapeCity.Win.ElTabelleSheet

    Friend Class CellData
        Public Value As Object
        Public Tag As Object
        Public Enabled As Boolean = True
        Public Locked As Boolean
        Public BackColor As Color = Color.Empty
        Public Editor As CellEditor
    End Class

    ''' <summary>A row of a sheet. It keeps its cells, so sorting moves the row as a whole.</summary>
    Public Class Row
        Friend ReadOnly Cells As New List(Of CellData)
        Friend ReadOnly Captions As New List(Of String)
        Friend Editor As CellEditor
        Private ReadOnly _sheet As Sheet
        Private _hidden As Boolean
        Private _enabled As Boolean = True
        Private _errorText As String = String.Empty
        Private _backColor As Color = Color.Empty

        Friend Sub New(ByVal sheet As Sheet, ByVal columns As Integer)
            _sheet = sheet
            For i As Integer = 0 To columns - 1
                Cells.Add(New CellData())
            Next
        End Sub

        Public Property Tag As Object
        Public Property Height As Integer = 20

        Public ReadOnly Property Index As Integer
            Get
                Return _sheet.RowList.IndexOf(Me)
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(value As Boolean)
                _hidden = value
                _sheet.Refresh2()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                _sheet.Refresh2()
            End Set
        End Property

        ''' <summary>An error text shown as a mark in the row header (and as its tooltip).</summary>
        Public Property ErrorText As String
            Get
                Return _errorText
            End Get
            Set(value As String)
                _errorText = If(value, String.Empty)
                _sheet.Refresh2()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                _sheet.Refresh2()
            End Set
        End Property
    End Class

    Public Class Column
        Friend ReadOnly Captions As New List(Of String)
        Private ReadOnly _sheet As Sheet
        Private _width As Integer = 80
        Private _hidden As Boolean
        Private _editor As CellEditor = New TextEditor()

        Friend Sub New(ByVal sheet As Sheet)
            _sheet = sheet
        End Sub

        Public Property Enabled As Boolean = True
        Public Property Lock As Boolean

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                _sheet.Refresh2()
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(value As Boolean)
                _hidden = value
                _sheet.Refresh2()
            End Set
        End Property

        Public Property Editor As CellEditor
            Get
                Return _editor
            End Get
            Set(value As CellEditor)
                _editor = value
                _sheet.Refresh2()
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly _sheet As Sheet
        Friend Sub New(ByVal sheet As Sheet)
            _sheet = sheet
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return _sheet.RowList(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _sheet.RowList.Count
            End Get
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly _sheet As Sheet
        Friend Sub New(ByVal sheet As Sheet)
            _sheet = sheet
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return _sheet.ColumnList(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _sheet.ColumnList.Count
            End Get
        End Property
    End Class

    Public Enum HeaderKind
        Column
        Row
        Corner
    End Enum

    ''' <summary>One header cell.</summary>
    Public Class Header
        Private ReadOnly _owner As HeaderCollection
        Private ReadOnly _column As Integer
        Private ReadOnly _row As Integer

        Friend Sub New(ByVal owner As HeaderCollection, ByVal column As Integer, ByVal row As Integer)
            _owner = owner
            _column = column
            _row = row
        End Sub

        Public Property Caption As String
            Get
                Return _owner.GetCaption(_column, _row)
            End Get
            Set(value As String)
                _owner.SetCaption(_column, _row, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Column headers (index = column, header row 0), row headers (index = row, header column 0)
    ''' or corner headers; (column, row) names a header cell inside the header area.
    ''' </summary>
    Public Class HeaderCollection
        Private ReadOnly _sheet As Sheet
        Private ReadOnly _kind As HeaderKind
        Private ReadOnly _corner As New Dictionary(Of String, String)
        Private _visible As Boolean = True
        Friend ReadOnly Merges As New List(Of Range)

        Public Event HeaderClick As ClickEventHandler

        Friend Sub New(ByVal sheet As Sheet, ByVal kind As HeaderKind)
            _sheet = sheet
            _kind = kind
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Header
            Get
                If _kind = HeaderKind.Row Then Return New Header(Me, 0, index)
                Return New Header(Me, index, 0)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal column As Integer, ByVal row As Integer) As Header
            Get
                Return New Header(Me, column, row)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                _sheet.Refresh2()
            End Set
        End Property

        ''' <summary>Joins the header cells of a range into one, showing the first cell's caption.</summary>
        Public Sub Merge(ByVal range As Range)
            Merges.Add(range)
            _sheet.Refresh2()
        End Sub

        Friend Function MergeAt(ByVal column As Integer, ByVal row As Integer) As Range
            For Each r As Range In Merges
                If r.Contains(column, row) Then Return r
            Next
            Return Nothing
        End Function

        Friend Function GetCaption(ByVal column As Integer, ByVal row As Integer) As String
            Dim list As List(Of String) = Nothing
            Dim index As Integer
            Select Case _kind
                Case HeaderKind.Column
                    list = _sheet.ColumnList(column).Captions
                    index = row
                Case HeaderKind.Row
                    list = _sheet.RowList(row).Captions
                    index = column
                Case Else
                    Dim s As String = Nothing
                    If _corner.TryGetValue(column & "." & row, s) Then Return s
                    Return String.Empty
            End Select
            If index < list.Count AndAlso list(index) IsNot Nothing Then Return list(index)
            Return String.Empty
        End Function

        Friend Sub SetCaption(ByVal column As Integer, ByVal row As Integer, ByVal value As String)
            Dim list As List(Of String)
            Dim index As Integer
            Select Case _kind
                Case HeaderKind.Column
                    list = _sheet.ColumnList(column).Captions
                    index = row
                Case HeaderKind.Row
                    list = _sheet.RowList(row).Captions
                    index = column
                Case Else
                    _corner(column & "." & row) = value
                    _sheet.Refresh2()
                    Return
            End Select
            While list.Count <= index
                list.Add(String.Empty)
            End While
            list(index) = value
            _sheet.Refresh2()
        End Sub

        Friend Sub OnHeaderClick(ByVal e As ClickEventArgs)
            RaiseEvent HeaderClick(_sheet, e)
        End Sub
    End Class

    ''' <summary>A cell of a sheet. While the cell is being edited, Value and Text are the editor's.</summary>
    Public Class Cell
        Private ReadOnly _sheet As Sheet
        Private ReadOnly _column As Integer
        Private ReadOnly _row As Integer

        Friend Sub New(ByVal sheet As Sheet, ByVal column As Integer, ByVal row As Integer)
            _sheet = sheet
            _column = column
            _row = row
        End Sub

        Private ReadOnly Property Data As CellData
            Get
                Return _sheet.RowList(_row).Cells(_column)
            End Get
        End Property

        Public ReadOnly Property Position As Position
            Get
                Return New Position(_column, _row)
            End Get
        End Property

        Public Property Value As Object
            Get
                If _sheet.IsEditing(_column, _row) Then Return _sheet.EditingValue()
                Return Data.Value
            End Get
            Set(value As Object)
                If _sheet.IsEditing(_column, _row) Then
                    _sheet.EditingText = Editor.Format(value)
                Else
                    ' A value set by code raises ValueChanged as a user's edit does.
                    Data.Value = value
                    _sheet.ValueSet(Position)
                End If
            End Set
        End Property

        Public Property Text As String
            Get
                If _sheet.IsEditing(_column, _row) Then Return _sheet.EditingText
                Dim typed As String = _sheet.CommittingText(_column, _row)
                If typed IsNot Nothing Then Return typed
                Return Editor.Format(Data.Value)
            End Get
            Set(value As String)
                If _sheet.IsEditing(_column, _row) Then
                    _sheet.EditingText = value
                Else
                    Data.Value = Editor.Parse(value)
                    _sheet.Refresh2()
                End If
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return Data.Enabled
            End Get
            Set(value As Boolean)
                Data.Enabled = value
                _sheet.Refresh2()
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return Data.Locked
            End Get
            Set(value As Boolean)
                Data.Locked = value
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return Data.BackColor
            End Get
            Set(value As Color)
                Data.BackColor = value
                _sheet.Refresh2()
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return Data.Tag
            End Get
            Set(value As Object)
                Data.Tag = value
            End Set
        End Property

        ''' <summary>The cell's own editor, else its row's (from the layout), else its column's.</summary>
        Public Property Editor As CellEditor
            Get
                Return _sheet.EditorAt(_column, _row)
            End Get
            Set(value As CellEditor)
                Data.Editor = value
                _sheet.Refresh2()
            End Set
        End Property
    End Class

End Namespace

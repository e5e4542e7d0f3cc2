' Stand-in for the third-party grid GrapeCity.Win.ElTabelleSheet: the Sheet control. It draws its
' headers and cells, lets the user select blocks, edit cells (text, number, combo, check box) and
' fill a block downward (Ctrl+D), and raises the grid's events as the user does so.
Option Strict On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports GrapeCity.Win.ElTabelleSheet.Editors

Namespace Global.GrapeCity.Win.ElTabelleSheet

    Public Class Sheet
        Inherits Control
        Implements ISupportInitialize

        Private Const HeaderRowHeight As Integer = 20

        Friend ReadOnly RowList As New List(Of Row)
        Friend ReadOnly ColumnList As New List(Of Column)
        Private ReadOnly _rowHeaderWidths As New List(Of Integer)
        Private _columnHeaderRows As Integer = 1
        Private ReadOnly _rows As RowCollection
        Private ReadOnly _columns As ColumnCollection
        Private ReadOnly _columnHeaders As HeaderCollection
        Private ReadOnly _rowHeaders As HeaderCollection
        Private ReadOnly _cornerHeaders As HeaderCollection
        Private _data As SheetData
        Private _active As New Position(0, 0)
        Private ReadOnly _blocks As New List(Of Range)
        Private _anchor As Position = Position.Empty
        Private _firstRow As Integer
        Private _firstColumn As Integer
        Private _updateCount As Integer
        Private _cellPosition As Position = Position.Empty
        Private _crossCursor As Cursor
        Private _dragging As Boolean
        Private ReadOnly _vScroll As New VScrollBar()
        Private ReadOnly _hScroll As New HScrollBar()
        Private ReadOnly _toolTip As New ToolTip()

        ' The open editor (Nothing when no cell is being edited).
        Private _editBox As TextBox
        Private _editCombo As ComboBox
        Private _editPosition As Position = Position.Empty
        Private _ending As Boolean
        Private _dropDownPending As Boolean

        ''' <summary>Whether a combo cell's list drops down as its editor opens.</summary>
        Protected Property DropDownOnEdit As Boolean

        Public Event ValueChanging(ByVal sender As Object, ByVal e As ValueChangingEventArgs)
        Public Event ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs)
        Public Event CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs)
        Public Event EnterEdit(ByVal sender As Object, ByVal e As EnterEditEventArgs)
        Public Event LeaveEdit(ByVal sender As Object, ByVal e As LeaveEditEventArgs)
        Public Event CellClick As ClickEventHandler
        Public Event CellDoubleClick As ClickEventHandler
        Public Event BlockSelected(ByVal sender As Object, ByVal e As BlockSelectedEventArgs)
        Public Event FillingData(ByVal sender As Object, ByVal e As FillingDataEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.Selectable Or ControlStyles.ResizeRedraw, True)
            TabStop = True
            BackColor = SystemColors.Window
            _rows = New RowCollection(Me)
            _columns = New ColumnCollection(Me)
            _columnHeaders = New HeaderCollection(Me, HeaderKind.Column)
            _rowHeaders = New HeaderCollection(Me, HeaderKind.Row)
            _cornerHeaders = New HeaderCollection(Me, HeaderKind.Corner)
            _rowHeaderWidths.Add(40)
            _vScroll.Dock = DockStyle.Right
            _hScroll.Dock = DockStyle.Bottom
            ' The scroll bars count shown rows and columns only.
            AddHandler _vScroll.ValueChanged, Sub(s, a)
                                                  Dim shown As List(Of Integer) = ShownRows()
                                                  If _vScroll.Value < shown.Count Then _firstRow = shown(_vScroll.Value)
                                                  Invalidate()
                                              End Sub
            AddHandler _hScroll.ValueChanged, Sub(s, a)
                                                  Dim shown As List(Of Integer) = ShownColumns()
                                                  If _hScroll.Value < shown.Count Then _firstColumn = shown(_hScroll.Value)
                                                  Invalidate()
                                              End Sub
            Controls.Add(_vScroll)
            Controls.Add(_hScroll)
        End Sub

#Region " Size and layout "

        Public Property MaxColumns As Integer
            Get
                Return ColumnList.Count
            End Get
            Set(value As Integer)
                While ColumnList.Count < value
                    ColumnList.Add(New Column(Me))
                    For Each r As Row In RowList
                        r.Cells.Add(New CellData())
                    Next
                End While
                While ColumnList.Count > value
                    ColumnList.RemoveAt(ColumnList.Count - 1)
                    For Each r As Row In RowList
                        r.Cells.RemoveAt(r.Cells.Count - 1)
                    Next
                End While
                ClampPositions()
                Refresh2()
            End Set
        End Property

        Public Property MaxRows As Integer
            Get
                Return RowList.Count
            End Get
            Set(value As Integer)
                If value < RowList.Count Then CancelEdit()
                While RowList.Count < value
                    RowList.Add(New Row(Me, ColumnList.Count))
                End While
                If RowList.Count > value Then RowList.RemoveRange(value, RowList.Count - value)
                ClampPositions()
                Refresh2()
            End Set
        End Property

        ''' <summary>The layout: size, headers, column widths and editors, row captions.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Data As SheetData
            Get
                Return _data
            End Get
            Set(value As SheetData)
                _data = value
                If value Is Nothing Then Return
                CancelEdit()
                BeginUpdate()
                Try
                    RowList.Clear()
                    ColumnList.Clear()
                    _blocks.Clear()
                    _columnHeaderRows = Math.Max(0, value.ColumnHeaderRows)
                    _rowHeaderWidths.Clear()
                    For i As Integer = 1 To Math.Max(0, value.RowHeaderColumns)
                        _rowHeaderWidths.Add(value.RowHeaderWidth)
                    Next
                    _rowHeaders.Visible = value.RowHeaderVisible
                    MaxColumns = value.MaxColumns
                    MaxRows = value.MaxRows
                    For Each pair As KeyValuePair(Of Integer, SheetData.ColumnLayout) In value.Columns
                        If pair.Key >= ColumnList.Count Then Continue For
                        Dim c As Column = ColumnList(pair.Key)
                        c.Captions.AddRange(pair.Value.Captions)
                        c.Width = pair.Value.Width
                        c.Editor = SheetData.CreateEditor(pair.Value.EditorText)
                        c.Hidden = pair.Value.Hidden
                        c.Lock = pair.Value.Locked
                        c.Enabled = Not pair.Value.Disabled
                    Next
                    For Each pair As KeyValuePair(Of Integer, SheetData.RowLayout) In value.Rows
                        If pair.Key >= RowList.Count Then Continue For
                        Dim r As Row = RowList(pair.Key)
                        r.Captions.AddRange(pair.Value.Captions)
                        If pair.Value.EditorText IsNot Nothing Then r.Editor = SheetData.CreateEditor(pair.Value.EditorText)
                        r.Hidden = pair.Value.Hidden
                    Next
                    For Each pair As KeyValuePair(Of String, String) In value.Corner
                        Dim p() As String = pair.Key.Split("."c)
                        _cornerHeaders(Integer.Parse(p(0)), Integer.Parse(p(1))).Caption = pair.Value
                    Next
                    _active = New Position(0, 0)
                    _firstRow = 0
                    _firstColumn = 0
                Finally
                    EndUpdate()
                End Try
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal column As Integer, ByVal row As Integer) As Cell
            Get
                CheckCell(column, row)
                Return New Cell(Me, column, row)
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property Rows As RowCollection
            Get
                Return _rows
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property Columns As ColumnCollection
            Get
                Return _columns
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property ColumnHeaders As HeaderCollection
            Get
                Return _columnHeaders
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property RowHeaders As HeaderCollection
            Get
                Return _rowHeaders
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property CornerHeaders As HeaderCollection
            Get
                Return _cornerHeaders
            End Get
        End Property

        Friend Function EditorAt(ByVal column As Integer, ByVal row As Integer) As CellEditor
            Dim r As Row = RowList(row)
            If r.Cells(column).Editor IsNot Nothing Then Return r.Cells(column).Editor
            If r.Editor IsNot Nothing Then Return r.Editor
            Return ColumnList(column).Editor
        End Function

        ''' <summary>Whether the user may change a cell.</summary>
        Protected Function IsEditable(ByVal column As Integer, ByVal row As Integer) As Boolean
            If column < 0 OrElse row < 0 OrElse column >= ColumnList.Count OrElse row >= RowList.Count Then Return False
            Dim c As Column = ColumnList(column)
            Dim r As Row = RowList(row)
            Dim d As CellData = r.Cells(column)
            Return c.Enabled AndAlso Not c.Lock AndAlso r.Enabled AndAlso d.Enabled AndAlso Not d.Locked
        End Function

        Private Sub CheckCell(ByVal column As Integer, ByVal row As Integer)
            If column < 0 OrElse column >= ColumnList.Count OrElse row < 0 OrElse row >= RowList.Count Then
                Throw New ArgumentOutOfRangeException(String.Format("({0},{1})", column, row), "The cell is outside the sheet.")
            End If
        End Sub

        Private Sub ClampPositions()
            If _active.Row >= RowList.Count Then _active = New Position(_active.Column, Math.Max(0, RowList.Count - 1))
            If _active.Column >= ColumnList.Count Then _active = New Position(Math.Max(0, ColumnList.Count - 1), _active.Row)
            _blocks.RemoveAll(Function(b) b.TopRow >= RowList.Count OrElse b.LeftColumn >= ColumnList.Count)
            If _firstRow >= RowList.Count Then _firstRow = Math.Max(0, RowList.Count - 1)
            If _firstColumn >= ColumnList.Count Then _firstColumn = Math.Max(0, ColumnList.Count - 1)
        End Sub

        ''' <summary>Removes count rows from row on.</summary>
        Public Sub RemoveRow(ByVal row As Integer, ByVal count As Integer, ByVal redraw As Boolean)
            CancelEdit()
            count = Math.Min(count, RowList.Count - row)
            If count > 0 Then RowList.RemoveRange(row, count)
            ClampPositions()
            If redraw Then Refresh2()
        End Sub

        ''' <summary>Puts the rows in a new order (rows keep their cells, tags and captions).</summary>
        Protected Sub SortRows(ByVal comparison As Comparison(Of Row))
            CancelEdit()
            ' A stable sort: equal rows keep their order.
            Dim ordered As List(Of Row) = New List(Of Row)(RowList)
            Dim indexed As New List(Of KeyValuePair(Of Integer, Row))
            For i As Integer = 0 To ordered.Count - 1
                indexed.Add(New KeyValuePair(Of Integer, Row)(i, ordered(i)))
            Next
            indexed.Sort(Function(a, b)
                             Dim r As Integer = comparison(a.Value, b.Value)
                             If r = 0 Then r = a.Key.CompareTo(b.Key)
                             Return r
                         End Function)
            RowList.Clear()
            For Each pair As KeyValuePair(Of Integer, Row) In indexed
                RowList.Add(pair.Value)
            Next
            Refresh2()
        End Sub

        Public Sub BeginUpdate()
            _updateCount += 1
        End Sub

        Public Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            If _updateCount = 0 Then Refresh2()
        End Sub

        ''' <summary>Whether the sheet draws changes now (False between BeginUpdate and EndUpdate).</summary>
        <Browsable(False)>
        Public Property Redraw As Boolean
            Get
                Return _updateCount = 0
            End Get
            Set(value As Boolean)
                If value Then
                    _updateCount = 0
                    Refresh2()
                Else
                    _updateCount = Math.Max(1, _updateCount)
                End If
            End Set
        End Property

        Friend Sub Refresh2()
            If _updateCount > 0 Then Return
            UpdateScrollBars()
            Invalidate()
        End Sub

        ''' <summary>Makes a row as high as its tallest text.</summary>
        Public Sub AutofitRowHeight(ByVal row As Integer)
            Dim r As Row = RowList(row)
            Dim lines As Integer = 1
            For c As Integer = 0 To ColumnList.Count - 1
                Dim text As String = EditorAt(c, row).Format(r.Cells(c).Value)
                lines = Math.Max(lines, text.Split(ControlChars.Lf).Length)
            Next
            For Each caption As String In r.Captions
                lines = Math.Max(lines, If(caption, "").Split(ControlChars.Lf).Length)
            Next
            r.Height = Math.Max(20, lines * (Font.Height + 2) + 4)
            Refresh2()
        End Sub

        ''' <summary>Fits every row's height to its text.</summary>
        Public Sub AutofitRowHeightFix()
            BeginUpdate()
            Try
                For row As Integer = 0 To RowList.Count - 1
                    AutofitRowHeight(row)
                Next
            Finally
                EndUpdate()
            End Try
        End Sub

#End Region

#Region " Active cell, blocks "

        <Browsable(False)>
        Public Property ActivePosition As Position
            Get
                Return _active
            End Get
            Set(value As Position)
                If _editPosition.Column >= 0 Then EndEdit(True)
                _active = value
                _anchor = value
                _blocks.Clear()
                If Not value.IsEmpty AndAlso value.Row < RowList.Count AndAlso value.Column < ColumnList.Count Then
                    _blocks.Add(New Range(value.Column, value.Row, value.Column, value.Row))
                    ScrollTo(value)
                End If
                Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property ActiveCell As Cell
            Get
                Return Me(_active.Column, _active.Row)
            End Get
        End Property

        ''' <summary>The first cell shown at the top left.</summary>
        <Browsable(False)>
        Public Property TopLeft As Position
            Get
                Return New Position(_firstColumn, _firstRow)
            End Get
            Set(value As Position)
                _firstRow = Math.Max(0, Math.Min(value.Row, RowList.Count - 1))
                _firstColumn = Math.Max(0, Math.Min(value.Column, ColumnList.Count - 1))
                Refresh2()
            End Set
        End Property

        ''' <summary>The cell CellValue and CellEnabled work on.</summary>
        <Browsable(False)>
        Public Property CellPosition As Position
            Get
                Return _cellPosition
            End Get
            Set(value As Position)
                _cellPosition = value
            End Set
        End Property

        ''' <summary>The value stored in the cell at CellPosition (not the open editor's).</summary>
        <Browsable(False)>
        Public ReadOnly Property CellValue As Object
            Get
                Return RowList(_cellPosition.Row).Cells(_cellPosition.Column).Value
            End Get
        End Property

        <Browsable(False)>
        Public Property CellEnabled As Boolean
            Get
                Return RowList(_cellPosition.Row).Cells(_cellPosition.Column).Enabled
            End Get
            Set(value As Boolean)
                RowList(_cellPosition.Row).Cells(_cellPosition.Column).Enabled = value
                Refresh2()
            End Set
        End Property

        ''' <summary>The selected blocks, clipped to the sheet.</summary>
        Public Function GetBlocks() As Range()
            Dim list As New List(Of Range)
            For Each b As Range In _blocks
                list.Add(Clip(b))
            Next
            Return list.ToArray()
        End Function

        Private Function Clip(ByVal b As Range) As Range
            Dim r As New Range(Math.Max(0, b.LeftColumn), Math.Max(0, b.TopRow),
                               Math.Min(ColumnList.Count - 1, b.RightColumn), Math.Min(RowList.Count - 1, b.BottomRow), b.Style)
            r.IsRows = b.IsRows OrElse (r.LeftColumn = 0 AndAlso r.RightColumn = ColumnList.Count - 1)
            Return r
        End Function

        ''' <summary>Selects a range as the user would, and raises BlockSelected.</summary>
        Public Sub UIReSelection(ByVal range As Range)
            SelectBlock(range, False)
            OnBlockSelected(New BlockSelectedEventArgs(Clip(range)))
        End Sub

        ''' <summary>Performs a key action on the selection: RowSelectBlock widens every block to whole rows.</summary>
        Public Sub KeyAction(ByVal action As GrapeCity.Win.ElTabelleSheet.KeyAction)
            If (action And GrapeCity.Win.ElTabelleSheet.KeyAction.RowSelectBlock) <> 0 Then
                For i As Integer = 0 To _blocks.Count - 1
                    Dim b As Range = _blocks(i)
                    _blocks(i) = New Range(0, b.TopRow, Math.Max(0, ColumnList.Count - 1), b.BottomRow) With {.IsRows = True}
                Next
                Invalidate()
            End If
        End Sub

        Private Sub SelectBlock(ByVal range As Range, ByVal add As Boolean)
            If _editPosition.Column >= 0 Then EndEdit(True)
            If Not add Then _blocks.Clear()
            _blocks.Add(range)
            Dim c As Range = Clip(range)
            If c.TopRow >= 0 AndAlso c.LeftColumn >= 0 Then _active = New Position(c.LeftColumn, c.TopRow)
            Invalidate()
        End Sub

        Private Function IsSelected(ByVal column As Integer, ByVal row As Integer) As Boolean
            For Each b As Range In _blocks
                If b.Contains(column, row) Then Return True
            Next
            Return False
        End Function

        ''' <summary>The first cell whose text equals the text, else an empty position.</summary>
        Public Function FindText(ByVal text As String) As Position
            For row As Integer = 0 To RowList.Count - 1
                For column As Integer = 0 To ColumnList.Count - 1
                    If EditorAt(column, row).Format(RowList(row).Cells(column).Value) = text Then Return New Position(column, row)
                Next
            Next
            Return Position.Empty
        End Function

#End Region

#Region " Values and events "

        ''' <summary>
        ''' Changes a cell's value as a user edit does: ValueChanging (may cancel or replace the value),
        ''' then the store, ValueChanged and CellNotify. Returns False when cancelled.
        ''' </summary>
        Protected Function ChangeValue(ByVal column As Integer, ByVal row As Integer, ByVal value As Object) As Boolean
            CheckCell(column, row)
            Dim d As CellData = RowList(row).Cells(column)
            Dim e As New ValueChangingEventArgs(New Position(column, row), d.Value, value)
            OnValueChanging(e)
            ' From here the cell holds e.Value (ValueChanging may have changed it): its Text is the stored value's.
            _commitPosition = Position.Empty
            If e.Cancel Then
                Invalidate()
                Return False
            End If
            d.Value = e.Value
            OnValueChanged(New ValueChangedEventArgs(e.Position))
            Refresh2()
            Return True
        End Function

        ''' <summary>A cell's Value was set by code: ValueChanged runs for it.</summary>
        Friend Sub ValueSet(ByVal position As Position)
            OnValueChanged(New ValueChangedEventArgs(position))
            Refresh2()
        End Sub

        Protected Overridable Sub OnValueChanging(ByVal e As ValueChangingEventArgs)
            RaiseEvent ValueChanging(Me, e)
        End Sub

        Protected Overridable Sub OnValueChanged(ByVal e As ValueChangedEventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Protected Overridable Sub OnCellNotify(ByVal e As CellNotifyEventArgs)
            RaiseEvent CellNotify(Me, e)
        End Sub

        Protected Overridable Sub OnEnterEdit(ByVal e As EnterEditEventArgs)
            RaiseEvent EnterEdit(Me, e)
        End Sub

        Protected Overridable Sub OnLeaveEdit(ByVal e As LeaveEditEventArgs)
            RaiseEvent LeaveEdit(Me, e)
        End Sub

        Protected Overridable Sub OnCellClick(ByVal e As ClickEventArgs)
            RaiseEvent CellClick(Me, e)
        End Sub

        Protected Overridable Sub OnCellDoubleClick(ByVal e As ClickEventArgs)
            RaiseEvent CellDoubleClick(Me, e)
        End Sub

        Protected Overridable Sub OnBlockSelected(ByVal e As BlockSelectedEventArgs)
            RaiseEvent BlockSelected(Me, e)
        End Sub

        Protected Overridable Sub OnFillingData(ByVal e As FillingDataEventArgs)
            RaiseEvent FillingData(Me, e)
        End Sub

        ''' <summary>Called when a column header is clicked (after its HeaderClick).</summary>
        Protected Overridable Sub OnColumnHeaderClick(ByVal e As ClickEventArgs)
        End Sub

        ''' <summary>Fills the selected block downward from its top row (Ctrl+D).</summary>
        Private Sub FillDown()
            If _blocks.Count = 0 Then Return
            Dim current As Range = Clip(_blocks(_blocks.Count - 1))
            If current.BottomRow <= current.TopRow Then Return
            Dim original As New Range(current.LeftColumn, current.TopRow, current.RightColumn, current.TopRow)
            Dim e As New FillingDataEventArgs(original, current)
            OnFillingData(e)
            If e.Cancel Then Return
            If e.ActionType <> ActionType.UpdateHidden Then
                For column As Integer = current.LeftColumn To current.RightColumn
                    Dim value As Object = RowList(original.TopRow).Cells(column).Value
                    For row As Integer = current.TopRow + 1 To current.BottomRow
                        If RowList(row).Hidden OrElse Not IsEditable(column, row) Then Continue For
                        If Not Object.Equals(RowList(row).Cells(column).Value, value) Then ChangeValue(column, row, value)
                    Next
                Next
            End If
            Refresh2()
        End Sub

        Private Sub ClearSelection()
            For Each b As Range In GetBlocks()
                For row As Integer = b.TopRow To b.BottomRow
                    For column As Integer = b.LeftColumn To b.RightColumn
                        If IsEditable(column, row) AndAlso RowList(row).Cells(column).Value IsNot Nothing Then ChangeValue(column, row, Nothing)
                    Next
                Next
            Next
        End Sub

#End Region

#Region " Editing "

        ''' <summary>Whether the active cell's editor is open. False closes it, keeping its value.</summary>
        <Browsable(False)>
        Public Property EditState As Boolean
            Get
                Return _editPosition.Column >= 0
            End Get
            Set(value As Boolean)
                If value Then
                    BeginEdit(Nothing)
                ElseIf _editPosition.Column >= 0 Then
                    EndEdit(True)
                End If
            End Set
        End Property

        Private _commitPosition As Position = Position.Empty
        Private _commitText As String

        ''' <summary>The text typed into the cell whose edit is being committed, or Nothing.</summary>
        Friend Function CommittingText(ByVal column As Integer, ByVal row As Integer) As String
            If _commitPosition.Column = column AndAlso _commitPosition.Row = row AndAlso _commitPosition.Column >= 0 Then Return _commitText
            Return Nothing
        End Function

        Friend Function IsEditing(ByVal column As Integer, ByVal row As Integer) As Boolean
            Return _editPosition.Column = column AndAlso _editPosition.Row = row AndAlso _editPosition.Column >= 0
        End Function

        Friend Property EditingText As String
            Get
                If _editCombo IsNot Nothing Then Return _editCombo.Text
                Return _editBox.Text
            End Get
            Set(value As String)
                If _editCombo IsNot Nothing Then
                    _editCombo.Text = value
                Else
                    _editBox.Text = value
                End If
            End Set
        End Property

        Friend Function EditingValue() As Object
            Dim editor As CellEditor = EditorAt(_editPosition.Column, _editPosition.Row)
            If _editCombo IsNot Nothing AndAlso _editCombo.SelectedItem IsNot Nothing Then Return CType(_editCombo.SelectedItem, ComboItem).Value
            Return editor.Parse(EditingText)
        End Function

        Private Sub BeginEdit(ByVal firstChar As String)
            If _editPosition.Column >= 0 OrElse _active.IsEmpty OrElse RowList.Count = 0 OrElse ColumnList.Count = 0 Then Return
            If Not IsEditable(_active.Column, _active.Row) Then Return
            Dim editor As CellEditor = EditorAt(_active.Column, _active.Row)
            If TypeOf editor Is CheckBoxEditor Then Return
            _dragging = False
            Dim enter As New EnterEditEventArgs(_active)
            OnEnterEdit(enter)
            If enter.Cancel Then Return
            ScrollTo(_active)
            Dim bounds As Rectangle = CellBounds(_active.Column, _active.Row)
            Dim value As Object = RowList(_active.Row).Cells(_active.Column).Value
            Dim box As Control
            If TypeOf editor Is SuperiorComboEditor Then
                Dim combo As New ComboBox()
                Dim ce As SuperiorComboEditor = CType(editor, SuperiorComboEditor)
                combo.DropDownStyle = If(ce.Editable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
                For Each item As ComboItem In ce.Items
                    combo.Items.Add(item)
                Next
                combo.SelectedItem = ce.FindItem(value)
                _dropDownPending = DropDownOnEdit
                If ce.Editable AndAlso combo.SelectedItem Is Nothing Then combo.Text = editor.Format(value)
                AddHandler combo.SelectedIndexChanged, AddressOf EditorTextChanged
                AddHandler combo.TextChanged, AddressOf EditorTextChanged
                _editCombo = combo
                box = combo
            Else
                Dim tb As New TextBox()
                tb.BorderStyle = BorderStyle.None
                tb.Text = If(firstChar, editor.Format(value))
                Dim te As TextEditor = TryCast(editor, TextEditor)
                If te IsNot Nothing Then
                    If te.MaxLength > 0 Then tb.MaxLength = te.MaxLength
                    te.EditBox = tb
                End If
                AddHandler tb.TextChanged, AddressOf EditorTextChanged
                _editBox = tb
                box = tb
            End If
            _editPosition = _active
            box.Font = Font
            box.Bounds = New Rectangle(bounds.X + 1, bounds.Y + 1, Math.Max(10, bounds.Width - 1), Math.Max(10, bounds.Height - 1))
            AddHandler box.KeyDown, AddressOf EditorKeyDown
            AddHandler box.KeyUp, Sub(s, a) OnKeyUp(a)
            Controls.Add(box)
            box.Focus()
            If _editBox IsNot Nothing Then _editBox.SelectionStart = _editBox.TextLength
            If _editCombo IsNot Nothing AndAlso _dropDownPending Then _editCombo.DroppedDown = True
            _dropDownPending = False
            Invalidate()
        End Sub

        Private Sub EditorTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _editPosition.Column < 0 OrElse _ending Then Return
            OnCellNotify(New CellNotifyEventArgs(CellNotifyEvents.ValueChanged, _editPosition))
        End Sub

        Private Sub EditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            OnKeyDown(e)
            If e.Handled Then Return
            Select Case e.KeyCode
                Case Keys.Enter
                    If EndEdit(True) Then MoveActive(0, 1, False)
                    e.Handled = True
                    e.SuppressKeyPress = True
                Case Keys.Tab
                    If EndEdit(True) Then MoveActive(If(e.Shift, -1, 1), 0, False)
                    e.Handled = True
                    e.SuppressKeyPress = True
                Case Keys.Escape
                    CancelEdit()
                    e.Handled = True
                    e.SuppressKeyPress = True
                Case Keys.Up, Keys.Down
                    If _editBox IsNot Nothing AndAlso EndEdit(True) Then MoveActive(0, If(e.KeyCode = Keys.Up, -1, 1), False)
            End Select
        End Sub

        ''' <summary>Closes the editor. With commit, LeaveEdit may keep it open; returns whether it closed.</summary>
        Private Function EndEdit(ByVal commit As Boolean) As Boolean
            If _editPosition.Column < 0 Then Return True
            Dim pos As Position = _editPosition
            If commit Then
                Dim leave As New LeaveEditEventArgs(pos)
                OnLeaveEdit(leave)
                If leave.Cancel Then Return False
            End If
            Dim newValue As Object = EditingValue()
            Dim newText As String = EditingText
            CloseEditor()
            If commit AndAlso pos.Row < RowList.Count AndAlso pos.Column < ColumnList.Count Then
                Dim oldValue As Object = RowList(pos.Row).Cells(pos.Column).Value
                Dim editor As CellEditor = EditorAt(pos.Column, pos.Row)
                ' A number that cannot be read (or is out of range) leaves the old value.
                Dim refused As Boolean = TypeOf editor Is NumberEditor AndAlso newValue Is Nothing AndAlso newText.Trim().Length > 0
                If Not refused AndAlso Not Object.Equals(oldValue, newValue) AndAlso editor.Format(oldValue) <> newText Then
                    ' While ValueChanging runs, the active cell's Text is still the typed text.
                    _commitPosition = pos
                    _commitText = newText
                    Try
                        ChangeValue(pos.Column, pos.Row, newValue)
                    Finally
                        _commitPosition = Position.Empty
                    End Try
                End If
                OnCellNotify(New CellNotifyEventArgs(CellNotifyEvents.Fix, pos))
            End If
            If Not Focused Then Focus()
            Return True
        End Function

        Private Sub CancelEdit()
            If _editPosition.Column >= 0 Then CloseEditor()
        End Sub

        Private Sub CloseEditor()
            _ending = True
            Try
                Dim box As Control = If(CType(_editCombo, Control), _editBox)
                Dim te As TextEditor = TryCast(EditorAt(_editPosition.Column, _editPosition.Row), TextEditor)
                If te IsNot Nothing Then te.EditBox = Nothing
                _editPosition = Position.Empty
                _editBox = Nothing
                _editCombo = Nothing
                If box IsNot Nothing Then
                    Controls.Remove(box)
                    box.Dispose()
                End If
            Finally
                _ending = False
            End Try
            Invalidate()
        End Sub

        Private Sub ToggleCheck(ByVal column As Integer, ByVal row As Integer)
            If Not IsEditable(column, row) Then Return
            Dim value As Object = RowList(row).Cells(column).Value
            Dim newValue As Object = Not CheckBoxEditor.IsChecked(value)
            If TypeOf value Is Integer Then newValue = If(CheckBoxEditor.IsChecked(value), 0, 1)
            If ChangeValue(column, row, newValue) Then
                OnCellNotify(New CellNotifyEventArgs(CellNotifyEvents.Fix, New Position(column, row)))
            End If
        End Sub

#End Region

#Region " Geometry "

        Private ReadOnly Property RowHeaderWidth As Integer
            Get
                If Not _rowHeaders.Visible Then Return 0
                Dim w As Integer = 0
                For Each x As Integer In _rowHeaderWidths
                    w += x
                Next
                Return w
            End Get
        End Property

        Private ReadOnly Property ColumnHeaderHeight As Integer
            Get
                If Not _columnHeaders.Visible Then Return 0
                Return _columnHeaderRows * HeaderRowHeight
            End Get
        End Property

        Private ReadOnly Property CellArea As Rectangle
            Get
                Dim w As Integer = ClientSize.Width - If(_vScroll.Visible, _vScroll.Width, 0)
                Dim h As Integer = ClientSize.Height - If(_hScroll.Visible, _hScroll.Height, 0)
                Return New Rectangle(RowHeaderWidth, ColumnHeaderHeight, Math.Max(0, w - RowHeaderWidth), Math.Max(0, h - ColumnHeaderHeight))
            End Get
        End Property

        Private Function ColumnLeft(ByVal column As Integer) As Integer
            Dim x As Integer = RowHeaderWidth
            If column < _firstColumn Then Return -10000
            For c As Integer = _firstColumn To column - 1
                If Not ColumnList(c).Hidden Then x += ColumnList(c).Width
            Next
            Return x
        End Function

        Private Function RowTop(ByVal row As Integer) As Integer
            Dim y As Integer = ColumnHeaderHeight
            If row < _firstRow Then Return -10000
            For r As Integer = _firstRow To row - 1
                If Not RowList(r).Hidden Then y += RowList(r).Height
            Next
            Return y
        End Function

        Private Function CellBounds(ByVal column As Integer, ByVal row As Integer) As Rectangle
            Return New Rectangle(ColumnLeft(column), RowTop(row), ColumnList(column).Width, RowList(row).Height)
        End Function

        Private Sub ScrollTo(ByVal p As Position)
            If p.Row < 0 OrElse p.Row >= RowList.Count Then Return
            If p.Row < _firstRow Then
                _firstRow = p.Row
            Else
                While _firstRow < p.Row AndAlso RowTop(p.Row) + RowList(p.Row).Height > CellArea.Bottom
                    _firstRow += 1
                End While
            End If
            If p.Column >= 0 AndAlso p.Column < ColumnList.Count Then
                If p.Column < _firstColumn Then
                    _firstColumn = p.Column
                Else
                    While _firstColumn < p.Column AndAlso ColumnLeft(p.Column) + ColumnList(p.Column).Width > CellArea.Right
                        _firstColumn += 1
                    End While
                End If
            End If
            Refresh2()
        End Sub

        Private Sub UpdateScrollBars()
            If RowList Is Nothing Then Return
            Dim rows As List(Of Integer) = ShownRows()
            _vScroll.Maximum = Math.Max(0, rows.Count - 1)
            _vScroll.LargeChange = 1
            _vScroll.Visible = RowList.Count > 0 AndAlso RowTop(RowList.Count - 1) + RowList(RowList.Count - 1).Height > ClientSize.Height - _hScroll.Height OrElse _firstRow > 0
            Dim rowValue As Integer = rows.FindIndex(Function(r) r >= _firstRow)
            If rowValue >= 0 AndAlso _vScroll.Value <> rowValue Then _vScroll.Value = rowValue
            Dim columns As List(Of Integer) = ShownColumns()
            _hScroll.Maximum = Math.Max(0, columns.Count - 1)
            _hScroll.LargeChange = 1
            _hScroll.Visible = ColumnList.Count > 0 AndAlso ColumnLeft(ColumnList.Count - 1) + ColumnList(ColumnList.Count - 1).Width > ClientSize.Width - _vScroll.Width OrElse _firstColumn > 0
            Dim columnValue As Integer = columns.FindIndex(Function(c) c >= _firstColumn)
            If columnValue >= 0 AndAlso _hScroll.Value <> columnValue Then _hScroll.Value = columnValue
        End Sub

        Private Function ShownRows() As List(Of Integer)
            Dim list As New List(Of Integer)
            For r As Integer = 0 To RowList.Count - 1
                If Not RowList(r).Hidden Then list.Add(r)
            Next
            Return list
        End Function

        Private Function ShownColumns() As List(Of Integer)
            Dim list As New List(Of Integer)
            For c As Integer = 0 To ColumnList.Count - 1
                If Not ColumnList(c).Hidden Then list.Add(c)
            Next
            Return list
        End Function



        ''' <summary>Which area a point is over; range gets the cell (or header) under it.</summary>
        Public Function HitTest(ByVal point As Point, ByRef range As Range) As SheetArea
            Dim column As Integer = -1
            Dim row As Integer = -1
            Dim x As Integer = RowHeaderWidth
            For c As Integer = _firstColumn To ColumnList.Count - 1
                If ColumnList(c).Hidden Then Continue For
                If point.X >= x AndAlso point.X < x + ColumnList(c).Width Then
                    column = c
                    Exit For
                End If
                x += ColumnList(c).Width
            Next
            Dim y As Integer = ColumnHeaderHeight
            For r As Integer = _firstRow To RowList.Count - 1
                If RowList(r).Hidden Then Continue For
                If point.Y >= y AndAlso point.Y < y + RowList(r).Height Then
                    row = r
                    Exit For
                End If
                y += RowList(r).Height
            Next
            Dim inRowHeader As Boolean = point.X >= 0 AndAlso point.X < RowHeaderWidth
            Dim inColumnHeader As Boolean = point.Y >= 0 AndAlso point.Y < ColumnHeaderHeight
            If inRowHeader AndAlso inColumnHeader Then
                range = New Range(0, 0, 0, 0)
                Return SheetArea.CornerHeader
            ElseIf inColumnHeader AndAlso column >= 0 Then
                range = New Range(column, Math.Min(point.Y \ HeaderRowHeight, _columnHeaderRows - 1), column, 0)
                range.TopRow = Math.Max(0, point.Y \ HeaderRowHeight)
                range.BottomRow = range.TopRow
                Return SheetArea.ColumnHeader
            ElseIf inRowHeader AndAlso row >= 0 Then
                range = New Range(0, row, 0, row)
                Return SheetArea.RowHeader
            ElseIf column >= 0 AndAlso row >= 0 Then
                range = New Range(column, row, column, row)
                Return SheetArea.Cell
            End If
            range = New Range()
            Return SheetArea.None
        End Function

        ''' <summary>The cursor shown over the cells; Nothing gives the default cursor.</summary>
        <Browsable(False)>
        Public Property CrossCursor As Cursor
            Get
                Return _crossCursor
            End Get
            Set(value As Cursor)
                _crossCursor = value
                Cursor = If(value, Cursors.Default)
            End Set
        End Property

#End Region

#Region " Painting "

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(SystemColors.AppWorkspace)
            Dim area As Rectangle = CellArea
            Dim fmt As New StringFormat() With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
            Dim headerFmt As New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center}
            Using gridPen As New Pen(SystemColors.ControlDark), activePen As New Pen(SystemColors.Highlight, 2)
                ' cells
                Dim y As Integer = ColumnHeaderHeight
                For r As Integer = _firstRow To RowList.Count - 1
                    Dim row As Row = RowList(r)
                    If row.Hidden Then Continue For
                    If y > area.Bottom Then Exit For
                    Dim x As Integer = RowHeaderWidth
                    For c As Integer = _firstColumn To ColumnList.Count - 1
                        Dim col As Column = ColumnList(c)
                        If col.Hidden Then Continue For
                        If x > area.Right Then Exit For
                        Dim rect As New Rectangle(x, y, col.Width, row.Height)
                        Dim d As CellData = row.Cells(c)
                        Dim back As Color = SystemColors.Window
                        If Not row.BackColor.IsEmpty Then back = row.BackColor
                        If Not d.BackColor.IsEmpty Then back = d.BackColor
                        If Not (col.Enabled AndAlso row.Enabled AndAlso d.Enabled) Then back = SystemColors.Control
                        If IsSelected(c, r) AndAlso Not (_active.Column = c AndAlso _active.Row = r) Then back = Color.FromArgb(200, 220, 245)
                        Using b As New SolidBrush(back)
                            g.FillRectangle(b, rect)
                        End Using
                        Dim editor As CellEditor = EditorAt(c, r)
                        If TypeOf editor Is CheckBoxEditor Then
                            Dim box As New Rectangle(rect.X + (rect.Width - 13) \ 2, rect.Y + (rect.Height - 13) \ 2, 13, 13)
                            ControlPaint.DrawCheckBox(g, box, If(CheckBoxEditor.IsChecked(d.Value), ButtonState.Checked, ButtonState.Normal) Or
                                                      If(IsEditable(c, r), ButtonState.Normal, ButtonState.Inactive))
                        Else
                            Dim fore As Color = If(col.Enabled AndAlso row.Enabled AndAlso d.Enabled, ForeColor, SystemColors.GrayText)
                            Using b As New SolidBrush(fore)
                                g.DrawString(editor.Format(d.Value), Font, b, New RectangleF(rect.X + 2, rect.Y, rect.Width - 4, rect.Height), fmt)
                            End Using
                        End If
                        g.DrawRectangle(gridPen, rect)
                        x += col.Width
                    Next
                    y += row.Height
                Next
                ' column headers
                If _columnHeaders.Visible Then
                    Dim x As Integer = RowHeaderWidth
                    For c As Integer = _firstColumn To ColumnList.Count - 1
                        Dim col As Column = ColumnList(c)
                        If col.Hidden Then Continue For
                        If x > area.Right Then Exit For
                        For hr As Integer = 0 To _columnHeaderRows - 1
                            DrawHeader(g, _columnHeaders, c, hr, New Rectangle(x, hr * HeaderRowHeight, col.Width, HeaderRowHeight), headerFmt)
                        Next
                        x += col.Width
                    Next
                End If
                ' row headers
                If _rowHeaders.Visible Then
                    Dim yy As Integer = ColumnHeaderHeight
                    For r As Integer = _firstRow To RowList.Count - 1
                        Dim row As Row = RowList(r)
                        If row.Hidden Then Continue For
                        If yy > area.Bottom Then Exit For
                        Dim x As Integer = 0
                        For hc As Integer = 0 To _rowHeaderWidths.Count - 1
                            Dim rect As New Rectangle(x, yy, _rowHeaderWidths(hc), row.Height)
                            Dim caption As String = _rowHeaders.GetCaption(hc, r)
                            If hc = 0 AndAlso caption.Length = 0 AndAlso _rowHeaderWidths.Count = 1 Then caption = (r + 1).ToString()
                            DrawHeaderCell(g, rect, caption, headerFmt)
                            x += _rowHeaderWidths(hc)
                        Next
                        If row.ErrorText.Length > 0 Then
                            g.FillEllipse(Brushes.Red, 2, yy + (row.Height - 8) \ 2, 8, 8)
                        End If
                        yy += row.Height
                    Next
                    ' corner
                    If _columnHeaders.Visible Then
                        Dim x As Integer = 0
                        For hc As Integer = 0 To _rowHeaderWidths.Count - 1
                            For hr As Integer = 0 To _columnHeaderRows - 1
                                DrawHeader(g, _cornerHeaders, hc, hr, New Rectangle(x, hr * HeaderRowHeight, _rowHeaderWidths(hc), HeaderRowHeight), headerFmt)
                            Next
                            x += _rowHeaderWidths(hc)
                        Next
                    End If
                End If
                ' active cell
                If Not _active.IsEmpty AndAlso _active.Row < RowList.Count AndAlso _active.Column < ColumnList.Count AndAlso
                   Not RowList(_active.Row).Hidden AndAlso Not ColumnList(_active.Column).Hidden AndAlso
                   _active.Row >= _firstRow AndAlso _active.Column >= _firstColumn Then
                    g.DrawRectangle(activePen, CellBounds(_active.Column, _active.Row))
                End If
            End Using
        End Sub

        Private Sub DrawHeader(ByVal g As Graphics, ByVal headers As HeaderCollection, ByVal column As Integer, ByVal row As Integer, ByVal rect As Rectangle, ByVal fmt As StringFormat)
            Dim merge As Range = headers.MergeAt(column, row)
            Dim caption As String = headers.GetCaption(column, row)
            If merge IsNot Nothing AndAlso Not (merge.LeftColumn = column AndAlso merge.TopRow = row) Then caption = String.Empty
            DrawHeaderCell(g, rect, caption, fmt)
        End Sub

        Private Sub DrawHeaderCell(ByVal g As Graphics, ByVal rect As Rectangle, ByVal caption As String, ByVal fmt As StringFormat)
            g.FillRectangle(SystemBrushes.Control, rect)
            ControlPaint.DrawBorder3D(g, rect, Border3DStyle.Etched)
            g.DrawString(caption, Font, SystemBrushes.ControlText, New RectangleF(rect.X, rect.Y, rect.Width, rect.Height), fmt)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Refresh2()
        End Sub

#End Region

#Region " Mouse and keys "

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            If _editPosition.Column >= 0 AndAlso Not EndEdit(True) Then Return
            Focus()
            Dim hit As Range = Nothing
            Select Case HitTest(e.Location, hit)
                Case SheetArea.Cell
                    Dim p As New Position(hit.LeftColumn, hit.TopRow)
                    If (ModifierKeys And Keys.Shift) = Keys.Shift AndAlso Not _anchor.IsEmpty Then
                        SelectBlock(New Range(_anchor.Column, _anchor.Row, p.Column, p.Row), False)
                        _active = p
                        OnBlockSelected(New BlockSelectedEventArgs(GetBlocks()(0)))
                    Else
                        SelectBlock(New Range(p.Column, p.Row, p.Column, p.Row), (ModifierKeys And Keys.Control) = Keys.Control)
                        _anchor = p
                        _dragging = True
                    End If
                Case SheetArea.ColumnHeader
                    If RowList.Count > 0 Then
                        SelectBlock(New Range(hit.LeftColumn, 0, hit.LeftColumn, RowList.Count - 1), False)
                        OnBlockSelected(New BlockSelectedEventArgs(GetBlocks()(0)))
                    End If
                    _columnHeaders.OnHeaderClick(New ClickEventArgs(hit.LeftColumn, hit.TopRow))
                    OnColumnHeaderClick(New ClickEventArgs(hit.LeftColumn, hit.TopRow))
                Case SheetArea.RowHeader
                    If ColumnList.Count > 0 Then
                        Dim top As Integer = hit.TopRow
                        If (ModifierKeys And Keys.Shift) = Keys.Shift AndAlso Not _anchor.IsEmpty Then top = _anchor.Row Else _anchor = New Position(0, hit.TopRow)
                        SelectBlock(New Range(0, top, ColumnList.Count - 1, hit.TopRow) With {.IsRows = True}, (ModifierKeys And Keys.Control) = Keys.Control)
                        OnBlockSelected(New BlockSelectedEventArgs(GetBlocks()(_blocks.Count - 1)))
                    End If
                    _rowHeaders.OnHeaderClick(New ClickEventArgs(-1, hit.TopRow))
                Case SheetArea.CornerHeader
                    _cornerHeaders.OnHeaderClick(New ClickEventArgs(-1, -1))
            End Select
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If e.Button <> MouseButtons.Left Then _dragging = False
            If Not _dragging OrElse _anchor.IsEmpty Then Return
            Dim hit As Range = Nothing
            If HitTest(e.Location, hit) = SheetArea.Cell Then
                Dim b As Range = _blocks(_blocks.Count - 1)
                Dim nb As New Range(_anchor.Column, _anchor.Row, hit.LeftColumn, hit.TopRow)
                If nb.LeftColumn <> b.LeftColumn OrElse nb.RightColumn <> b.RightColumn OrElse nb.TopRow <> b.TopRow OrElse nb.BottomRow <> b.BottomRow Then
                    _blocks(_blocks.Count - 1) = nb
                    Invalidate()
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Not _dragging Then Return
            _dragging = False
            Dim hit As Range = Nothing
            Dim b As Range = _blocks(_blocks.Count - 1)
            If b.LeftColumn <> b.RightColumn OrElse b.TopRow <> b.BottomRow Then
                OnBlockSelected(New BlockSelectedEventArgs(Clip(b)))
            ElseIf HitTest(e.Location, hit) = SheetArea.Cell AndAlso hit.LeftColumn = _anchor.Column AndAlso hit.TopRow = _anchor.Row Then
                If TypeOf EditorAt(hit.LeftColumn, hit.TopRow) Is CheckBoxEditor Then ToggleCheck(hit.LeftColumn, hit.TopRow)
                OnCellClick(New ClickEventArgs(hit.LeftColumn, hit.TopRow))
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim hit As Range = Nothing
            If HitTest(e.Location, hit) = SheetArea.Cell Then
                OnCellDoubleClick(New ClickEventArgs(hit.LeftColumn, hit.TopRow))
                If _active.Column = hit.LeftColumn AndAlso _active.Row = hit.TopRow AndAlso Not IsDisposed Then BeginEdit(Nothing)
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Dim shown As List(Of Integer) = ShownRows()
            If shown.Count = 0 Then Return
            Dim index As Integer = shown.FindIndex(Function(r) r >= _firstRow)
            If index < 0 Then index = shown.Count - 1
            _firstRow = shown(Math.Max(0, Math.Min(shown.Count - 1, index - Math.Sign(e.Delta) * 3)))
            Refresh2()
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Tab, Keys.Enter, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse _editPosition.Column >= 0 Then Return
            Select Case e.KeyCode
                Case Keys.Up : MoveActive(0, -1, e.Shift)
                Case Keys.Down : MoveActive(0, 1, e.Shift)
                Case Keys.Left : MoveActive(-1, 0, e.Shift)
                Case Keys.Right : MoveActive(1, 0, e.Shift)
                Case Keys.Tab : MoveActive(If(e.Shift, -1, 1), 0, False)
                Case Keys.Enter : MoveActive(0, 1, False)
                Case Keys.F2 : BeginEdit(Nothing)
                Case Keys.Delete : ClearSelection()
                Case Keys.Space
                    If RowList.Count > 0 AndAlso TypeOf EditorAt(_active.Column, _active.Row) Is CheckBoxEditor Then ToggleCheck(_active.Column, _active.Row)
                Case Keys.D
                    If e.Control Then FillDown()
                Case Else
                    Return
            End Select
            e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse _editPosition.Column >= 0 OrElse Char.IsControl(e.KeyChar) Then Return
            If RowList.Count = 0 OrElse ColumnList.Count = 0 Then Return
            If TypeOf EditorAt(_active.Column, _active.Row) Is SuperiorComboEditor Then
                BeginEdit(Nothing)
            Else
                BeginEdit(e.KeyChar.ToString())
            End If
            e.Handled = True
        End Sub

        Private Sub MoveActive(ByVal dx As Integer, ByVal dy As Integer, ByVal extend As Boolean)
            If RowList.Count = 0 OrElse ColumnList.Count = 0 Then Return
            Dim c As Integer = _active.Column
            Dim r As Integer = _active.Row
            Do
                c += dx
                r += dy
            Loop While c >= 0 AndAlso c < ColumnList.Count AndAlso r >= 0 AndAlso r < RowList.Count AndAlso
                       (ColumnList(c).Hidden OrElse RowList(r).Hidden)
            If c < 0 OrElse c >= ColumnList.Count OrElse r < 0 OrElse r >= RowList.Count Then Return
            Dim p As New Position(c, r)
            If extend AndAlso Not _anchor.IsEmpty Then
                SelectBlock(New Range(_anchor.Column, _anchor.Row, c, r), False)
                _active = p
                ScrollTo(p)
                OnBlockSelected(New BlockSelectedEventArgs(GetBlocks()(0)))
            Else
                ActivePosition = p
            End If
        End Sub

        Protected Overrides Sub OnMouseHover(ByVal e As EventArgs)
            MyBase.OnMouseHover(e)
            Dim hit As Range = Nothing
            Dim pt As Point = PointToClient(MousePosition)
            If HitTest(pt, hit) = SheetArea.RowHeader AndAlso RowList(hit.TopRow).ErrorText.Length > 0 Then
                _toolTip.Show(RowList(hit.TopRow).ErrorText, Me, pt.X + 10, pt.Y + 10, 3000)
            End If
        End Sub

#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

    End Class

End Namespace

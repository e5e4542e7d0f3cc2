Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet
Imports PSC.Framework.UI.Forms.Control

Namespace UI.Forms.Control

    ''' <summary>
    ''' 設定シート
    ''' The sheet every setting table of the program is shown in. On top of the grid it keeps the
    ''' program's rules: typed text with an excluded character is refused (the old value stays),
    ''' values written by the program raise the change events unless Reentrant is off, bulk
    ''' operations (BeginOperation/EndOperation), sorting by a key column, whole-row selection and
    ''' dragging selected rows out, and the per-system input limits and column widths of the
    ''' SheetSetting.
    ''' </summary>
    Public Class SettingSheet
        Inherits AbstractSheet

        ' 除外文字メッセージ (message 208: "{0}" contains a character that cannot be used)
        Private Const ExclusionMessageId As Integer = 208

        Private _sheetSetting As Entity.SheetSetting
        Private _operationCount As Integer
        Private _reentrantBeforeOperation As Boolean
        Private _settingValue As Boolean
        Private _showingValue As Boolean
        Private _dragPending As Boolean
        Private _dragStart As MouseEventArgs

        Public Sub New()
            MyBase.New()
            Me.Reentrant = True
            Me.SortKey = -1
            Me.ExclusionString = String.Empty
        End Sub

#Region " Properties "

        ''' <summary>Set by callers while they change many cells; their handlers skip work while it is on.</summary>
        Public Property IsRunning As Boolean

        ''' <summary>Whether the change handlers take changes; off while the program writes values itself.</summary>
        Public Property Reentrant As Boolean

        ''' <summary>Characters typed text may not hold.</summary>
        Public Property ExclusionString As String

        Public Property MessageManager As MessageManager

        Public Property SystemType As SystemTypes

        ''' <summary>Whether a click on a column header sorts the rows by that column.</summary>
        Public Property SortEnabled As Boolean

        ''' <summary>The column the rows are sorted by; -1 for none.</summary>
        Public Property SortKey As Integer

        Public Property SortKeyOrder As SortOrder

        Public Property SortKeyCompare As ColumnCompare

        ''' <summary>Whether selected whole rows can be dragged out of the sheet (as a DragDropRangeItem).</summary>
        Public Property AllowDragDropRange As Boolean

        ''' <summary>Whether a combo cell's list opens as its editing starts.</summary>
        Public Property AllowDropDown As Boolean
            Get
                Return Me.DropDownOnEdit
            End Get
            Set(value As Boolean)
                Me.DropDownOnEdit = value
            End Set
        End Property

        ''' <summary>Input limits and column widths per system; applied to this sheet's columns.</summary>
        Public Property SheetSetting As Entity.SheetSetting
            Get
                Return _sheetSetting
            End Get
            Set(value As Entity.SheetSetting)
                _sheetSetting = value
                ApplySheetSetting()
            End Set
        End Property

        ''' <summary>Whether any row shows an error text.</summary>
        Public ReadOnly Property HasErrorText As Boolean
            Get
                For row As Integer = 0 To Me.MaxRows - 1
                    If Not String.IsNullOrEmpty(Me.Rows(row).ErrorText) Then Return True
                Next
                Return False
            End Get
        End Property

#End Region

#Region " Values "

        Public Function GetValue(ByVal position As Position) As Object
            Return Me(position.Column, position.Row).Value
        End Function

        Public Function GetText(ByVal position As Position) As String
            Return Me(position.Column, position.Row).Text
        End Function

        Public Function GetText(ByVal column As Integer, ByVal row As Integer) As String
            Return Me(column, row).Text
        End Function

        ''' <summary>
        ''' 値を設定する
        ''' Writes a value as an edit does, so ValueChanging/ValueChanged run (their handlers
        ''' look at Reentrant). The excluded characters are not checked for the program's own values.
        ''' </summary>
        Public Sub SetValue(ByVal column As Integer, ByVal row As Integer, ByVal value As Object)
            _settingValue = True
            Try
                Me.ChangeValue(column, row, value)
            Finally
                _settingValue = False
            End Try
        End Sub

        Public Sub SetValue(ByVal position As Position, ByVal value As Object)
            Me.SetValue(position.Column, position.Row, value)
        End Sub

        ''' <summary>
        ''' 値を表示する
        ''' Writes a value the settings already hold (filling the sheet): no change event runs.
        ''' </summary>
        Public Sub ShowValue(ByVal column As Integer, ByVal row As Integer, ByVal value As Object)
            _showingValue = True
            Try
                Me(column, row).Value = value
            Finally
                _showingValue = False
            End Try
        End Sub

        Protected Overrides Sub OnValueChanged(ByVal e As ValueChangedEventArgs)
            If _showingValue Then Return
            MyBase.OnValueChanged(e)
        End Sub

        Protected Overrides Sub OnValueChanging(ByVal e As ValueChangingEventArgs)
            ' 入力された文字列に除外文字が含まれている場合は変更しない
            If Not _settingValue AndAlso TypeOf e.Value Is String AndAlso HasExclusionCharacter(CStr(e.Value)) Then
                e.Cancel = True
                ShowExclusionMessage(e.Position)
                Return
            End If
            MyBase.OnValueChanging(e)
        End Sub

        Private Function HasExclusionCharacter(ByVal text As String) As Boolean
            Return PSC.Framework.Util.StringUtils.HasExclusionCharacter(Me.ExclusionString, text)
        End Function

        Private Sub ShowExclusionMessage(ByVal position As Position)
            If Me.MessageManager Is Nothing Then Return
            Dim caption As String = Me.ColumnHeaders(position.Column).Caption
            Dim owner As Form = Me.FindForm()
            MessageBox.Show(owner, Me.MessageManager.GetMessage(ExclusionMessageId, caption), If(owner Is Nothing, String.Empty, owner.Text),
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

#End Region

#Region " Operations "

        ''' <summary>
        ''' 一括操作開始
        ''' Starts a bulk change: drawing waits and the change handlers are kept out (Reentrant
        ''' off) until the matching EndOperation. Operations may nest.
        ''' </summary>
        Public Sub BeginOperation()
            If _operationCount = 0 Then
                _reentrantBeforeOperation = Me.Reentrant
                Me.Reentrant = False
            End If
            _operationCount += 1
            Me.BeginUpdate()
        End Sub

        ''' <summary>一括操作終了</summary>
        Public Sub EndOperation()
            If _operationCount = 0 Then Return
            _operationCount -= 1
            If _operationCount = 0 Then Me.Reentrant = _reentrantBeforeOperation
            Me.EndUpdate()
        End Sub

        ''' <summary>Sorts the rows by SortKey in SortKeyOrder (nothing for no key or no order).</summary>
        Public Sub Sort()
            If Me.SortKey < 0 OrElse Me.SortKey >= Me.MaxColumns OrElse Me.SortKeyOrder = SortOrder.None Then Return
            Dim comparer As IComparer = If(Me.SortKeyCompare, New ColumnCompare())
            Dim key As Integer = Me.SortKey
            Dim sign As Integer = If(Me.SortKeyOrder = SortOrder.Descending, -1, 1)
            Dim values As New Dictionary(Of Row, Object)
            For row As Integer = 0 To Me.MaxRows - 1
                values(Me.Rows(row)) = Me(key, row).Value
            Next
            Me.SortRows(Function(a, b) sign * comparer.Compare(values(a), values(b)))
        End Sub

        Protected Overrides Sub OnColumnHeaderClick(ByVal e As ClickEventArgs)
            MyBase.OnColumnHeaderClick(e)
            If Not Me.SortEnabled Then Return
            ' 同じ列なら昇順と降順を切り替える
            If Me.SortKey = e.Column AndAlso Me.SortKeyOrder = SortOrder.Ascending Then
                Me.SortKeyOrder = SortOrder.Descending
            Else
                Me.SortKeyOrder = SortOrder.Ascending
            End If
            Me.SortKey = e.Column
            Me.Sort()
        End Sub

#End Region

#Region " Selection "

        ''' <summary>選択行 — the selected blocks that are whole rows.</summary>
        Public Overrides Function GetSelectedRows() As Range()
            Dim rows As New List(Of Range)
            For Each block As Range In Me.GetBlocks()
                If block.IsRows Then rows.Add(New Range(0, block.TopRow, Me.MaxColumns - 1, block.BottomRow))
            Next
            Return rows.ToArray()
        End Function

        ''' <summary>Whether a key may have moved or released the selection.</summary>
        Public Function CheckPossibilityReleseSelection(ByVal e As KeyEventArgs) As Boolean
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Tab, Keys.Enter, Keys.Escape,
                     Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.ShiftKey, Keys.ControlKey
                    Return True
            End Select
            Return False
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            ' 選択済みの行の行ヘッダーからドラッグを始める
            If Me.AllowDragDropRange AndAlso e.Button = MouseButtons.Left Then
                Dim hit As Range = Nothing
                If Me.HitTest(e.Location, hit) = SheetArea.RowHeader Then
                    For Each rows As Range In Me.GetSelectedRows()
                        If rows.TopRow <= hit.TopRow AndAlso hit.TopRow <= rows.BottomRow Then
                            _dragPending = True
                            _dragStart = e
                            Return
                        End If
                    Next
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If _dragPending Then
                Dim size As Size = SystemInformation.DragSize
                If Math.Abs(e.X - _dragStart.X) > size.Width \ 2 OrElse Math.Abs(e.Y - _dragStart.Y) > size.Height \ 2 Then
                    _dragPending = False
                    Me.DoDragDrop(New DragDropRangeItem(Me, Me.GetSelectedRows()), DragDropEffects.Copy)
                End If
                Return
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If _dragPending Then
                ' No drag: the press was a plain click on the row header.
                _dragPending = False
                MyBase.OnMouseDown(_dragStart)
            End If
            MyBase.OnMouseUp(e)
        End Sub

#End Region

#Region " Sheet setting "

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            ApplySheetSetting()
        End Sub

        ''' <summary>Puts the SheetSetting's column widths and byte limits for this sheet on its columns.</summary>
        Private Sub ApplySheetSetting()
            Dim form As Form = Me.FindForm()
            If _sheetSetting Is Nothing OrElse form Is Nothing Then Return
            For Each size As Entity.SheetSize In _sheetSetting.SheetSizeCollection
                If size.FormName = form.Name AndAlso size.ControlName = Me.Name AndAlso size.Column < Me.MaxColumns AndAlso
                   (Not size.SystemType.HasValue OrElse size.SystemType.Value = Me.SystemType) Then
                    Me.Columns(size.Column).Width = size.Width
                End If
            Next
            For column As Integer = 0 To Me.MaxColumns - 1
                Dim editor As Editors.TextEditor = TryCast(Me.Columns(column).Editor, Editors.TextEditor)
                If editor Is Nothing Then Continue For
                Dim limit As Entity.SheetInput = _sheetSetting.GetInputLimit(form.Name, Me.Name, column, Nothing, Me.SystemType)
                If limit IsNot Nothing Then editor.MaxLength = limit.LimitInputByte
            Next
        End Sub

#End Region

    End Class

End Namespace

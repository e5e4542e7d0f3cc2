' Stand-in for the third-party grid GrapeCity.Win.ElTabelleSheet: positions, ranges, enums and
' event arguments, with the members the SFC callers use.
Option Strict On

Namespace Global.GrapeCity.Win.ElTabelleSheet

    ''' <summary>A cell position (column, row). Empty when either index is below 0.</summary>
    Public Structure Position
        Private _column As Integer
        Private _row As Integer

        Public Sub New(ByVal column As Integer, ByVal row As Integer)
            _column = column
            _row = row
        End Sub

        Public Shared ReadOnly Property Empty As Position
            Get
                Return New Position(-1, -1)
            End Get
        End Property

        Public Property Column As Integer
            Get
                Return _column
            End Get
            Set(value As Integer)
                _column = value
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                _row = value
            End Set
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return _column < 0 OrElse _row < 0
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return String.Format("({0},{1})", _column, _row)
        End Function
    End Structure

    Public Enum RangeStyle
        Normal = 0
        Template = 1
    End Enum

    ''' <summary>A block of cells from (LeftColumn, TopRow) to (RightColumn, BottomRow).</summary>
    Public Class Range
        Public Property LeftColumn As Integer = -1
        Public Property TopRow As Integer = -1
        Public Property RightColumn As Integer = -1
        Public Property BottomRow As Integer = -1
        Public Property Style As RangeStyle = RangeStyle.Normal
        ''' <summary>Whole rows ("3:5") or whole columns; resolved against a sheet's size.</summary>
        Public Property IsRows As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal leftColumn As Integer, ByVal topRow As Integer, ByVal rightColumn As Integer, ByVal bottomRow As Integer)
            Me.LeftColumn = Math.Min(leftColumn, rightColumn)
            Me.TopRow = Math.Min(topRow, bottomRow)
            Me.RightColumn = Math.Max(leftColumn, rightColumn)
            Me.BottomRow = Math.Max(topRow, bottomRow)
        End Sub

        Public Sub New(ByVal leftColumn As Integer, ByVal topRow As Integer, ByVal rightColumn As Integer, ByVal bottomRow As Integer, ByVal style As RangeStyle)
            Me.New(leftColumn, topRow, rightColumn, bottomRow)
            Me.Style = style
        End Sub

        ''' <summary>"n:m" names whole rows n to m, counted from 1.</summary>
        Public Sub New(ByVal text As String)
            Dim parts() As String = text.Split(":"c)
            Dim first As Integer = Integer.Parse(parts(0).Trim()) - 1
            Dim last As Integer = Integer.Parse(parts(parts.Length - 1).Trim()) - 1
            Me.TopRow = Math.Min(first, last)
            Me.BottomRow = Math.Max(first, last)
            Me.LeftColumn = 0
            Me.RightColumn = Integer.MaxValue
            Me.IsRows = True
        End Sub

        ''' <summary>The top-left cell.</summary>
        Public ReadOnly Property Position As Position
            Get
                Return New Position(LeftColumn, TopRow)
            End Get
        End Property

        Public Function Contains(ByVal column As Integer, ByVal row As Integer) As Boolean
            Return column >= LeftColumn AndAlso column <= RightColumn AndAlso row >= TopRow AndAlso row <= BottomRow
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("({0},{1})-({2},{3})", LeftColumn, TopRow, RightColumn, BottomRow)
        End Function
    End Class

    Public Enum SortOrder
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    ''' <summary>Which part of the sheet a point is over.</summary>
    Public Enum SheetArea
        None = 0
        Cell = 1
        ' Both spellings are used by callers for the cell area.
        CellsArea = 1
        ColumnHeader = 2
        RowHeader = 3
        CornerHeader = 4
    End Enum

    ''' <summary>What the sheet does with a fill after FillingData.</summary>
    Public Enum ActionType
        ''' <summary>Copies the original cells' values into the range.</summary>
        Value = 0
        ''' <summary>Copies the same values (as Value).</summary>
        EqualCopyCell = 1
        ''' <summary>The handler wrote the cells; the sheet only redraws.</summary>
        UpdateHidden = 2
    End Enum

    Public Enum CellNotifyEvents
        ValueChanged = 0
        TextChanged = 1
        Fix = 2
    End Enum

    <Flags()>
    Public Enum KeyAction
        None = 0
        Control = 1
        RowSelectBlock = 2
    End Enum

    Public Class ValueChangingEventArgs
        Inherits EventArgs
        Public Sub New(ByVal position As Position, ByVal oldValue As Object, ByVal value As Object)
            Me.Position = position
            Me.OldValue = oldValue
            Me.Value = value
        End Sub
        Public ReadOnly Property Position As Position
        Public ReadOnly Property OldValue As Object
        Public Property Value As Object
        Public Property Cancel As Boolean
    End Class

    Public Class ValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal position As Position)
            Me.Position = position
        End Sub
        Public ReadOnly Property Position As Position
    End Class

    Public Class CellNotifyEventArgs
        Inherits EventArgs
        Public Sub New(ByVal name As CellNotifyEvents, ByVal position As Position)
            Me.Name = name
            Me.Position = position
        End Sub
        Public ReadOnly Property Name As CellNotifyEvents
        Public ReadOnly Property Position As Position
    End Class

    Public Class EnterEditEventArgs
        Inherits EventArgs
        Public Sub New(ByVal position As Position)
            Me.Position = position
        End Sub
        Public ReadOnly Property Position As Position
        Public Property Cancel As Boolean
    End Class

    Public Class LeaveEditEventArgs
        Inherits EventArgs
        Public Sub New(ByVal position As Position)
            Me.Position = position
        End Sub
        Public ReadOnly Property Position As Position
        Public Property Cancel As Boolean
    End Class

    Public Class ClickEventArgs
        Inherits EventArgs
        Public Sub New(ByVal column As Integer, ByVal row As Integer)
            Me.Column = column
            Me.Row = row
        End Sub
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property Row As Integer
    End Class

    Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As ClickEventArgs)

    Public Class BlockSelectedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal range As Range)
            Me.Range = range
        End Sub
        Public ReadOnly Property Range As Range
    End Class

    Public Class FillingDataEventArgs
        Inherits EventArgs
        Public Sub New(ByVal originalRange As Range, ByVal currentRange As Range)
            Me.OriginalRange = originalRange
            Me.CurrentRange = currentRange
        End Sub
        Public ReadOnly Property OriginalRange As Range
        Public ReadOnly Property CurrentRange As Range
        Public Property ActionType As ActionType = ActionType.Value
        Public Property Cancel As Boolean
    End Class

End Namespace

' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.DragDropRangeItem, the data a
' sheet drags out: the ranges of the dragged rows. It is also their comparer (top row first).
Option Strict On

Imports System.Collections
Imports GrapeCity.Win.ElTabelleSheet

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class DragDropRangeItem
        Implements IComparer

        Public Sub New(ByVal sender As Object, ByVal range() As Range)
            Me.Sender = sender
            Me.Range = range
        End Sub

        ''' <summary>The sheet the rows come from.</summary>
        Public ReadOnly Property Sender As Object
        Public ReadOnly Property Range As Range()

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return CType(x, Range).TopRow.CompareTo(CType(y, Range).TopRow)
        End Function
    End Class

End Namespace

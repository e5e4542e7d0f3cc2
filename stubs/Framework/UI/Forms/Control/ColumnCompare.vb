' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.ColumnCompare, the comparer a
' sheet sorts a column's values with.
Option Strict On

Imports System.Collections
Imports System.Globalization

Namespace Global.PSC.Framework.UI.Forms.Control

    ''' <summary>Compares two cell values: numbers by value, dates by time, other values by their text; empty cells last.</summary>
    Public Class ColumnCompare
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim xEmpty As Boolean = x Is Nothing OrElse x Is DBNull.Value OrElse TypeOf x Is String AndAlso CStr(x).Length = 0
            Dim yEmpty As Boolean = y Is Nothing OrElse y Is DBNull.Value OrElse TypeOf y Is String AndAlso CStr(y).Length = 0
            If xEmpty OrElse yEmpty Then Return If(xEmpty, 1, 0) - If(yEmpty, 1, 0)
            Dim dx, dy As Double
            If Double.TryParse(Convert.ToString(x, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, dx) AndAlso
               Double.TryParse(Convert.ToString(y, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, dy) Then
                Return dx.CompareTo(dy)
            End If
            If TypeOf x Is Date AndAlso TypeOf y Is Date Then Return CDate(x).CompareTo(CDate(y))
            Return String.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCulture)
        End Function
    End Class

End Namespace

Imports System.Collections.Generic
Imports Midarel.Entity

Namespace Entity

    ''' <summary>
    ''' 室内機の容量を容量の番号の順に並べる。
    ''' </summary>
    Public Class CompareIndoorSeriesNo
        Implements IComparer(Of IndoorCapacity)

        Public Function Compare(ByVal x As IndoorCapacity, ByVal y As IndoorCapacity) As Integer Implements IComparer(Of IndoorCapacity).Compare
            ' Sorts in ascending order of No, so 3 comes before 5. Equal numbers compare as 0, and
            ' List.Sort does not keep their original order.
            Return x.No.CompareTo(y.No)
        End Function

    End Class

End Namespace

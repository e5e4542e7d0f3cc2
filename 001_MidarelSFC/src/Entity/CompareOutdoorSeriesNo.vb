Imports System.Collections.Generic
Imports Midarel.Entity

Namespace Entity

    ''' <summary>
    ''' 室外機の容量を容量の番号の順に並べる。
    ''' </summary>
    Public Class CompareOutdoorSeriesNo
        Implements IComparer(Of OutdoorCapacity)

        Public Function Compare(ByVal x As OutdoorCapacity, ByVal y As OutdoorCapacity) As Integer Implements IComparer(Of OutdoorCapacity).Compare
            ' Sorts in ascending order of No, so 2 comes before 4. Equal numbers compare as 0, and
            ' List.Sort does not keep their original order.
            Return x.No.CompareTo(y.No)
        End Function

    End Class

End Namespace

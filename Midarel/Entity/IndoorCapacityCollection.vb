Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 室内機の容量の一覧。
    ''' </summary>
    Public Class IndoorCapacityCollection
        Inherits List(Of IndoorCapacity)
    End Class

End Namespace

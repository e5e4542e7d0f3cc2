Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 室外機の容量（形式）。組み合わせ機種は組み合わせる室外機の形式を CombinedModel に持つ。
    ''' </summary>
    <Serializable()>
    Public Class OutdoorCapacity
        Inherits Capacity

        ''' <summary>
        ''' Starts as an empty list, never Nothing, so it can be enumerated even when nothing is
        ''' combined.
        ''' </summary>
        Public Property CombinedModel As New List(Of String)

    End Class

End Namespace

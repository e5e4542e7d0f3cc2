Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 室内機の機種（ModelTypes の番号）とその容量。
    ''' </summary>
    <Serializable()>
    Public Class IndoorModel

        ''' <summary>機種番号（ModelTypes の値）</summary>
        Public Property No As Integer

        ''' <summary>
        ''' Name starts as an empty string.
        ''' </summary>
        Public Property Name As String = String.Empty

        ''' <summary>
        ''' Starts empty; EquipmentEntity searches this list for capacities, so a model with no
        ''' entries offers none.
        ''' </summary>
        Public Property Capacity As New List(Of IndoorCapacity)

    End Class

End Namespace

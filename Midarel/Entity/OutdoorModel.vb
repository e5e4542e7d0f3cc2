Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 室外機の機種（ユニット種別）とその容量。
    ''' </summary>
    <Serializable()>
    Public Class OutdoorModel

        ''' <summary>ユニット種別（UnitTypes の値）</summary>
        Public Property UnitType As UnitTypes = UnitTypes.None

        ''' <summary>
        ''' Name starts as an empty string.
        ''' </summary>
        Public Property Name As String = String.Empty

        ''' <summary>
        ''' Starts empty; EquipmentEntity reads this list for capacities, so a model without entries
        ''' contributes nothing.
        ''' </summary>
        Public Property Capacity As New List(Of OutdoorCapacity)

    End Class

End Namespace

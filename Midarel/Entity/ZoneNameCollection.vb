Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' ゾーン名称の一覧。
    ''' </summary>
    <Serializable()>
    Public Class ZoneNameCollection
        Inherits List(Of ZoneNameEntity)

        ''' <summary>番号の名称。無ければ Nothing。</summary>
        Public Function GetEntity(ByVal no As Integer) As ZoneNameEntity
            ' Linear search by No; with duplicate numbers the first in list order wins, and
            ' Nothing comes back when none match.
            Return Me.Find(Function(entity) entity.No = no)
        End Function

    End Class

End Namespace

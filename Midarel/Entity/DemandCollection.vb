Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 請求先（デマンド）の一覧。
    ''' </summary>
    <Serializable()>
    Public Class DemandCollection

        ''' <summary>
        ''' Starts as an empty list, never Nothing.
        ''' </summary>
        Public Property Demands As New List(Of DemandEntity)

        Public Function Clone() As DemandCollection
            ' Deep copy through binary serialization, so editing the returned demands never
            ' touches this collection.
            Return EntityCloner.Clone(Me)
        End Function

    End Class

End Namespace

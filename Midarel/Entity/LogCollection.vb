Imports System.Collections.ObjectModel

Namespace Entity

    ''' <summary>
    ''' Ordered collection of log rows that adds no members to Collection.
    ''' </summary>
    Public Class LogCollection
        Inherits Collection(Of LogEntity)
    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' The class only wraps a list.
    ''' </summary>
    Public Class BmsCollection

        ''' <summary>
        ''' The list is created with the object and never replaced. Items returns this same mutable
        ''' list, so callers add and remove directly.
        ''' </summary>
        Private ReadOnly _items As New List(Of BmsEntity)

        Public ReadOnly Property Items As List(Of BmsEntity)
            Get
                Return _items
            End Get
        End Property

    End Class

End Namespace

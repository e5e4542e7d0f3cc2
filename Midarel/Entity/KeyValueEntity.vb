Namespace Entity

    ''' <summary>
    ''' Both properties start as Nothing, unlike the empty-string defaults of the other entities.
    ''' </summary>
    Public Class KeyValueEntity

        Public Property Key As String

        Public Property Value As String

    End Class

End Namespace

Imports System.Collections.ObjectModel

Namespace Entity

    ''' <summary>
    ''' Ordered list of key/value pairs; duplicate keys are allowed, and lookups ignore case.
    ''' </summary>
    Public Class KeyValueCollection
        Inherits Collection(Of KeyValueEntity)

        ''' <summary>
        ''' キーが一致する最初の項目を返す。無ければ Nothing。
        ''' </summary>
        Public Function GetKeyValueEntity(ByVal key As String) As KeyValueEntity
            For Each item As KeyValueEntity In Me
                ' Ordinal, case-insensitive match: "Port" finds an item stored as "PORT"; a
                ' Nothing key matches only an item whose Key is Nothing.
                If String.Equals(item.Key, key, StringComparison.OrdinalIgnoreCase) Then
                    Return item
                End If
            Next
            Return Nothing
        End Function

    End Class

End Namespace

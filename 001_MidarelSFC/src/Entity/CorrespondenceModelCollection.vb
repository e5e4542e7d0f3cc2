Imports System.Collections.Generic
Imports System.Collections.ObjectModel

Namespace Entity

    ''' <summary>
    ''' 1 つのシステム種別の機種一覧。
    ''' </summary>
    Public Class CorrespondenceModelCollection
        Inherits Collection(Of CorrespondenceModel)

        ''' <summary>
        ''' 一覧の機種（コンボの DataSource）。
        ''' </summary>
        Public Function ToList() As List(Of CorrespondenceModel)
            ' Returns a new list, so adding or removing items in it does not change this
            ' collection.
            Return New List(Of CorrespondenceModel)(Me)
        End Function

        ''' <summary>
        ''' 既定の機種を返す。既定が無ければ Nothing。
        ''' </summary>
        Public Function GetDefaultModel() As CorrespondenceModel
            ' Searches in collection order; if several models are marked IsDefault, the first one
            ' is returned.
            For Each model As CorrespondenceModel In Me
                If model.IsDefault Then
                    Return model
                End If
            Next
            Return Nothing
        End Function

    End Class

End Namespace

Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 対応機種表の全体（全システム種別の機種）。
    ''' </summary>
    Public Class SystemModelNameEntity

        ''' <summary>仕向け地</summary>
        Public Property CountryType As CountryTypes = CountryTypes.Japan

        ''' <summary>
        ''' The field is ReadOnly, so Models always returns this same list instance. It is filled or
        ''' cleared in place.
        ''' </summary>
        Private ReadOnly _models As New List(Of CorrespondenceModel)

        Public ReadOnly Property Models As List(Of CorrespondenceModel)
            Get
                Return _models
            End Get
        End Property

        ''' <summary>
        ''' 指定したシステム種別の機種を表の順に返す。無ければ空のコレクション。
        ''' </summary>
        Public Function GetCorrespondenceModelCollection(ByVal systemType As SystemTypes) As CorrespondenceModelCollection
            ' A new collection is built on each call, so adding to or removing from the result
            ' leaves the table unchanged. The model objects themselves are shared.
            Dim collection As New CorrespondenceModelCollection
            For Each model As CorrespondenceModel In _models
                If model.SystemType = systemType Then
                    collection.Add(model)
                End If
            Next
            Return collection
        End Function

        ''' <summary>
        ''' システム種別と番号の機種。無ければ Nothing。
        ''' </summary>
        Public Function GetCorrespondenceModel(ByVal systemType As SystemTypes, ByVal no As Integer) As CorrespondenceModel
            ' List.Find returns the first match in table order. If two entries share a system type
            ' and number, only the earlier one is returned.
            Return _models.Find(Function(model) model.SystemType = systemType AndAlso model.No = no)
        End Function

    End Class

End Namespace

Imports System.Collections.ObjectModel

Namespace Entity

    ''' <summary>
    ''' アップロード定義の一覧（UploaderManager が読む）。
    ''' </summary>
    Public Class UploaderCollection
        Inherits Collection(Of UploaderEntity)

        ''' <summary>
        ''' システム種別・サーバ種別・更新番号の定義。無ければ Nothing。
        ''' </summary>
        Public Function GetUploader(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes, ByVal update As Integer) As UploaderEntity
            ' Scans in insertion order. All three keys must match exactly, and the first match
            ' wins if definitions are duplicated. Nothing is returned when no definition matches,
            ' and a result of Nothing has no Process list to read.
            For Each uploader As UploaderEntity In Me
                If uploader.SystemType = systemType AndAlso uploader.ServerType = serverType AndAlso uploader.Update = update Then
                    Return uploader
                End If
            Next
            Return Nothing
        End Function

    End Class

End Namespace

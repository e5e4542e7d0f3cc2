Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' アップロード定義（システム種別・サーバ種別・更新番号ごとの処理）。
    ''' </summary>
    Public Class UploaderEntity

        Public Property SystemType As SystemTypes

        Public Property ServerType As ServerTypes

        ''' <summary>
        ''' Update number. Together with SystemType and ServerType it forms the key that
        ''' UploaderCollection.GetUploader matches on.
        ''' </summary>
        Public Property Update As Integer

        ''' <summary>
        ''' Starts as an empty list of processes.
        ''' </summary>
        Public Property Process As New List(Of ProcessEntity)

    End Class

End Namespace

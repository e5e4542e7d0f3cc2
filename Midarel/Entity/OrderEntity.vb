Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' アップロード定義の 1 件（送るファイルまたはフォルダの名前のパターン）。
    ''' </summary>
    <Serializable()>
    Public Class OrderEntity

        ''' <summary>
        ''' Defaults to a single file; SubValue starts as an empty list for folder entries.
        ''' </summary>
        Public Property ObjectType As ObjectTypes = ObjectTypes.File

        ''' <summary>名前（正規表現）</summary>
        Public Property Name As String = String.Empty

        ''' <summary>フォルダの中のファイルの名前（正規表現）</summary>
        Public Property SubValue As New List(Of String)

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' ファイル一覧のログの 1 行。
    ''' </summary>
    Public Class LogEntity

        ''' <summary>
        ''' ログのあるフォルダからの相対パス（区切りは "/"）。
        ''' </summary>
        Public Property FileName As String

        ''' <summary>
        ''' ファイルのサイズ（バイト）。
        ''' </summary>
        Public Property Size As Long

        ''' <summary>
        ''' ファイルの最終更新日時。
        ''' </summary>
        Public Property LastWriteDate As Date

    End Class

End Namespace

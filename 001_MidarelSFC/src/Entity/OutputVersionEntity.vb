Namespace Entity

    ''' <summary>
    ''' 出力するファイルに書く版の情報（元の設定ファイルとシステム名）。
    ''' </summary>
    Public Class OutputVersionEntity

        ''' <summary>
        ''' Path of the settings file the output was made from. It starts empty rather than Nothing.
        ''' </summary>
        Public Property FilePath As String = String.Empty

        Public Property SystemName As String = String.Empty

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' パルス確認の 1 件（1 チャンネルの 1 回の計数）。
    ''' </summary>
    Public Class PulseCheckEntity

        ''' <summary>チャンネルの番号</summary>
        Public Property No As Integer

        ''' <summary>チャンネルの表示名</summary>
        Public Property Name As String = String.Empty

        ''' <summary>パルスの計数</summary>
        Public Property PulseCount As Long

        ''' <summary>計数した日時</summary>
        Public Property CheckTime As Date

    End Class

End Namespace

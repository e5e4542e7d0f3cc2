Namespace Entity

    ''' <summary>
    ''' 機種ごとの既定値（サーバ種別、既定アドレス、初期化で扱うファイル）。
    ''' </summary>
    Public Class SystemModelDefault

        Public Property SystemType As SystemTypes

        Public Property No As Integer

        Public Property ServerType As ServerTypes

        Public Property DefaultIpAddress As String

        ''' <summary>
        ''' 初期設定・初期化でレイアウトファイルも削除する。
        ''' </summary>
        Public Property ShouldDeleteLayoutFile As Boolean

        ''' <summary>
        ''' 初期設定・初期化でトレンドファイルも削除する。
        ''' </summary>
        Public Property ShouldDeleteTrendFile As Boolean

        Public Property TrendFileEnabled As Boolean

        Public Property DeleteControllerBackupFileEnabled As Boolean

        Public Property LayoutFileEnabled As Boolean

        Public Property PositionFileEnabled As Boolean

        Public Property SearchObjectLogDownloadEnabled As Boolean

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' システム種別ごとの機種（対応機種表の 1 行）。
    ''' </summary>
    Public Class CorrespondenceModel

        Public Property SystemType As SystemTypes

        ''' <summary>
        ''' Model number within the system type; ConvertController matches it against
        ''' Settings.SystemModelNo.
        ''' </summary>
        Public Property No As Integer

        Public Property ModelName As String

        ''' <summary>
        ''' そのシステム種別で最初に選ぶ機種なら True。
        ''' </summary>
        Public Property IsDefault As Boolean

        ''' <summary>機種の接続先のサーバ種別</summary>
        Public Property TargetServerType As ServerTypes = ServerTypes.None

        ''' <summary>アップロード定義の更新番号</summary>
        Public Property Update As Integer

        ''' <summary>
        ''' Each model gets its own DefaultSetting instance.
        ''' </summary>
        Public Property DefaultSetting As New CorrespondenceModelDefaultSetting()

        Public Overrides Function ToString() As String
            ' Returns ModelName so a combo bound to these models shows their names.
            Return Me.ModelName
        End Function

    End Class

End Namespace

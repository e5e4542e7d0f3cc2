Namespace Entity

    ''' <summary>
    ''' ゾーンの階層（使うかどうかと名前）。
    ''' </summary>
    <Serializable()>
    Public Class LevelEntity

        ''' <summary>
        ''' A new level is unused with an empty name; LevelSetting sets its defaults.
        ''' </summary>
        Public Property Use As Boolean

        Public Property Name As String = String.Empty

    End Class

End Namespace

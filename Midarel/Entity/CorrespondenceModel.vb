Namespace Entity

    ''' <summary>
    ''' システム種別ごとの機種（対応機種表の 1 行）。
    ''' </summary>
    Public Class CorrespondenceModel

        Public Property SystemType As SystemTypes

        Public Property No As Integer

        Public Property ModelName As String

        ''' <summary>
        ''' そのシステム種別で最初に選ぶ機種なら True。
        ''' </summary>
        Public Property IsDefault As Boolean

    End Class

End Namespace

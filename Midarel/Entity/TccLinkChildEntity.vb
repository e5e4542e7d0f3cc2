Namespace Entity

    ''' <summary>
    ''' タッチコントローラ連携の子機。
    ''' </summary>
    <Serializable()>
    Public Class TccLinkChildEntity

        Public Property No As Integer

        Public Property Enabled As Boolean

        Public Property Address As Integer

    End Class

End Namespace

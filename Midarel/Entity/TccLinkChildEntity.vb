Namespace Entity

    ''' <summary>
    ''' TCC-LINK の子機（使うかどうかとアドレス 1 ～ 64）。
    ''' </summary>
    <Serializable()>
    Public Class TccLinkChildEntity

        ''' <summary>
        ''' 1-based; TccLinkSetting numbers children from 1 upward.
        ''' </summary>
        Public Property No As Integer

        Public Property Enabled As Boolean

        ''' <summary>
        ''' TccLinkSetting initially sets it equal to No.
        ''' </summary>
        Public Property Address As Integer

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' 室内機の制御連携の設定。
    ''' </summary>
    <Serializable()>
    Public Class ControlLinkEntity

        ''' <summary>
        ''' Created with each instance, so Mode is never Nothing on a new link.
        ''' </summary>
        Public Property Mode As New ControlModeEntity()

    End Class

End Namespace

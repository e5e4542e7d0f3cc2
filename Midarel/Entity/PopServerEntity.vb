Namespace Entity

    ''' <summary>
    ''' POP before SMTP の POP サーバ。
    ''' </summary>
    <Serializable()>
    Public Class PopServerEntity

        Public Property IPAddress As String = String.Empty

        Public Property PortNumber As Integer = 110

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' メール送信の SMTP サーバ。
    ''' </summary>
    <Serializable()>
    Public Class SmtpServerEntity

        Public Property IPAddress As String = String.Empty

        ''' <summary>
        ''' Starts at 25, the standard SMTP port; PortNumberCustomize marks a changed value.
        ''' </summary>
        Public Property PortNumber As Integer = 25

        ''' <summary>ポート番号を既定から変える</summary>
        Public Property PortNumberCustomize As Boolean

        ''' <summary>
        ''' Defaults to no connection security.
        ''' </summary>
        Public Property UseConnectionSecurity As MailServerConnectionSecurity = MailServerConnectionSecurity.None

    End Class

End Namespace

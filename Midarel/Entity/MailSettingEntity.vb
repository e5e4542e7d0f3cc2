Namespace Entity

    ''' <summary>
    ''' メールの設定（宛先、件名、本文、SMTP サーバ、認証）。
    ''' </summary>
    <Serializable()>
    Public Class MailSettingEntity

        ''' <summary>
        ''' Text fields start as empty strings, not Nothing.
        ''' </summary>
        Public Property Address As String = String.Empty

        Public Property Subject As String = String.Empty

        Public Property Body As String = String.Empty

        ''' <summary>
        ''' Server objects are created with each instance, so SmtpServer and PopServer are never
        ''' Nothing on a new setting.
        ''' </summary>
        Public Property SmtpServer As New SmtpServerEntity()

        ''' <summary>
        ''' Starts as None (0); the POP server and account fields exist whatever type is chosen.
        ''' </summary>
        Public Property AuthenticationType As MailAuthenticationTypes = MailAuthenticationTypes.None

        Public Property PopServer As New PopServerEntity()

        Public Property AccountID As String = String.Empty

        Public Property Password As String = String.Empty

    End Class

End Namespace

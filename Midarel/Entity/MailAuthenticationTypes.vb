Namespace Entity

    ''' <summary>
    ''' メール送信の認証方式（MultiAuthenticationControl の一覧の順）。
    ''' </summary>
    Public Enum MailAuthenticationTypes
        ''' <summary>
        ''' Values are explicit, so each name keeps its number even if members are reordered.
        ''' </summary>
        None = 0
        PopBeforeSmtp = 1
        SmtpAuthentication = 2
    End Enum

End Namespace

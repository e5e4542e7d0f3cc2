''' <summary>
''' SMTP サーバーへの接続の保護。
''' </summary>
Public Enum MailServerConnectionSecurity
    None = 0
    Ssl = 1
    StartTls = 2
End Enum

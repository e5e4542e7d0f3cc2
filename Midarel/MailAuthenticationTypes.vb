''' <summary>
''' メール送信時の認証（メール設定ダイアログの一覧の順）。
''' </summary>
Public Enum MailAuthenticationTypes
    None = 0
    PopBeforeSmtp = 1
    SmtpAuthentication = 2
End Enum

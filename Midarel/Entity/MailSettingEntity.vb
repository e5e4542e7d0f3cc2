Namespace Entity

    ''' <summary>
    ''' メールの設定（宛先、件名、本文、SMTP サーバ）。
    ''' </summary>
    <Serializable()>
    Public Class MailSettingEntity

        Public Property Address As String = String.Empty

        Public Property Subject As String = String.Empty

        Public Property Body As String = String.Empty

        Public Property SmtpServer As New SmtpServerEntity()

    End Class

End Namespace

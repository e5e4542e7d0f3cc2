Namespace UI.Forms.Control

    ''' <summary>
    ''' メール認証設定（POP before SMTP のみ）
    ''' For models that support only POP before SMTP: a check box turns it on or off.
    ''' </summary>
    Public Class PopBeforeSmtpOnlyControl
        Inherits AbstractMailSettingControl

        Private ReadOnly PopBeforeSmtpCheckBox As New CheckBox With {.Text = "Use POP before SMTP", .AutoSize = True}

        Public Sub New()
            AddRow("Authentication", PopBeforeSmtpCheckBox)
            AddAccountRows()
            AddHandler PopBeforeSmtpCheckBox.CheckedChanged, Sub(s, e)
                                                                 ChangeEnabled()
                                                                 OnEdited()
                                                             End Sub
        End Sub

        Protected Overrides Property Authentication As MailAuthenticationTypes
            Get
                Return If(PopBeforeSmtpCheckBox.Checked, MailAuthenticationTypes.PopBeforeSmtp, MailAuthenticationTypes.None)
            End Get
            Set(ByVal value As MailAuthenticationTypes)
                PopBeforeSmtpCheckBox.Checked = (value = MailAuthenticationTypes.PopBeforeSmtp)
            End Set
        End Property

    End Class

End Namespace

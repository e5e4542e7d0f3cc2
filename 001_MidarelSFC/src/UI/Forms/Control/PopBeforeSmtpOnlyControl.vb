Namespace UI.Forms.Control

    ''' <summary>
    ''' メール認証設定（POP before SMTP のみ）
    ''' For models that support only POP before SMTP: a check box turns it on or off.
    ''' </summary>
    Public Class PopBeforeSmtpOnlyControl
        Inherits AbstractMailSettingControl

        Private ReadOnly PopBeforeSmtpCheckBox As New CheckBox With {.Name = "PopBeforeSmtpCheckBox", .AutoSize = True}

        Public Sub New()
            AddRow("AuthenticationLabel", PopBeforeSmtpCheckBox)
            AddAccountRows()
            ' Setting Checked through the Authentication setter raises CheckedChanged too when the
            ' state differs, so loading a value also refreshes the enabled fields and reports an
            ' edit.
            AddHandler PopBeforeSmtpCheckBox.CheckedChanged, Sub(s, e)
                                                                 ChangeEnabled()
                                                                 OnEdited()
                                                             End Sub
        End Sub

        Protected Overrides Property Authentication As Midarel.Entity.MailAuthenticationTypes
            Get
                Return If(PopBeforeSmtpCheckBox.Checked, Midarel.Entity.MailAuthenticationTypes.PopBeforeSmtp, Midarel.Entity.MailAuthenticationTypes.None)
            End Get
            Set(ByVal value As Midarel.Entity.MailAuthenticationTypes)
                ' Only PopBeforeSmtp checks the box; None and every other value, such as SMTP
                ' authentication, leave it unchecked and so read back as None.
                PopBeforeSmtpCheckBox.Checked = (value = Midarel.Entity.MailAuthenticationTypes.PopBeforeSmtp)
            End Set
        End Property

    End Class

End Namespace

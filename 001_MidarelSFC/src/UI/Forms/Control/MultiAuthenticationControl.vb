Namespace UI.Forms.Control

    ''' <summary>
    ''' メール認証設定（複数の認証方式）
    ''' For models that send with several authentications: none, POP before SMTP or SMTP
    ''' authentication is chosen from a list.
    ''' </summary>
    Public Class MultiAuthenticationControl
        Inherits AbstractMailSettingControl

        ''' <summary>
        ''' DropDownList lets the user only pick an item and never type one, so SelectedIndex is the
        ''' only source of the chosen authentication.
        ''' </summary>
        Private ReadOnly AuthenticationComboBox As New ComboBox With {.Name = "AuthenticationComboBox", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 200}

        Public Sub New()
            ' 一覧の項目はコントロールリソースから読まれます。
            AddRow("AuthenticationLabel", AuthenticationComboBox)
            AddAccountRows()
            ' Setting SelectedIndex in the Authentication setter also raises this event when the
            ' index changes, so loading a value refreshes which account fields are enabled and
            ' reports an edit, just as a user's choice does.
            AddHandler AuthenticationComboBox.SelectedIndexChanged, Sub(s, e)
                                                                        ChangeEnabled()
                                                                        OnEdited()
                                                                    End Sub
        End Sub

        ''' <summary>一覧の順は Midarel.Entity.MailAuthenticationTypes の値の順です。</summary>
        Protected Overrides Property Authentication As Midarel.Entity.MailAuthenticationTypes
            Get
                Return CType(AuthenticationComboBox.SelectedIndex, Midarel.Entity.MailAuthenticationTypes)
            End Get
            Set(ByVal value As Midarel.Entity.MailAuthenticationTypes)
                ' The value is used as a list index, so the list needs an item for every
                ' enumeration value; an index outside the list throws ArgumentOutOfRangeException.
                AuthenticationComboBox.SelectedIndex = CInt(value)
            End Set
        End Property

    End Class

End Namespace

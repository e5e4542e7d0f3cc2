Imports PSC.Framework.UI.Forms.Control

Namespace UI.Forms.Control

    ''' <summary>
    ''' メール認証設定コントロール（基底）
    ''' The authentication part of the mail setting dialog: POP server, account ID and password.
    ''' The derived control chooses the authentication; MailSettingDialog sets SystemDefault,
    ''' Settings and MessageManager, then calls Initialize, and on OK calls Check and Execute.
    ''' </summary>
    Public MustInherit Class AbstractMailSettingControl
        Inherits System.Windows.Forms.UserControl

        ''' <summary>ID・パスワードに使用できない文字</summary>
        Private Const InvalidIdPassCharacters As String = "[^A-Za-z0-9_\!\#\$\%\&\'\*\+\-\/\=\?\^\`\{\|\}\~\@\.]+"

        ''' <summary>
        ''' Derived controls put these inputs on the layout through AddRow. Initialize, Check and
        ''' Execute use them whether or not they were added.
        ''' </summary>
        Protected ReadOnly AuthenticationLayout As New TableLayoutPanel
        Protected ReadOnly PopIpAddressTextBox As New NetworkBox
        Protected ReadOnly PopPortNumberNumericUpDown As New NumericUpDown
        Protected ReadOnly AccountTextBox As New TextBox
        Protected ReadOnly PasswordTextBox As New TextBox

        ''' <summary>設定が変更された時</summary>
        Public Event Edited As EventHandler

        Public Property SystemDefault As Midarel.SFC.Entity.SystemModelDefault

        Public Property Settings As Midarel.Entity.Settings

        Public Property MessageManager As MessageManager

        Protected Sub New()
            ' Labels sit in a fixed 150-pixel column, and the inputs take the rest of the width.
            AuthenticationLayout.ColumnCount = 2
            AuthenticationLayout.Dock = DockStyle.Fill
            AuthenticationLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 150))
            AuthenticationLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            PopIpAddressTextBox.Name = "PopIpAddressTextBox"
            PopPortNumberNumericUpDown.Name = "PopPortNumberNumericUpDown"
            AccountTextBox.Name = "AccountTextBox"
            PasswordTextBox.Name = "PasswordTextBox"
            ' NumericUpDown's default Maximum is 100, so this raises it to the highest TCP port.
            ' The minimum stays 0.
            PopPortNumberNumericUpDown.Maximum = 65535
            PopPortNumberNumericUpDown.Width = 80
            AccountTextBox.Width = 200
            ' MaxLength only limits typing. Check does not test length, so text set from code can
            ' be longer.
            AccountTextBox.MaxLength = 64
            PasswordTextBox.Width = 200
            PasswordTextBox.MaxLength = 64
            PasswordTextBox.UseSystemPasswordChar = True
            Controls.Add(AuthenticationLayout)
            ' ダイアログのパネルの幅に合わせる（高さは行の数で決まる）
            Me.Dock = DockStyle.Top
            ' Every input change raises Edited. This includes the changes Initialize makes when it
            ' loads the stored settings.
            AddHandler PopIpAddressTextBox.FieldChanged, Sub(s, e) OnEdited()
            AddHandler PopPortNumberNumericUpDown.ValueChanged, Sub(s, e) OnEdited()
            AddHandler AccountTextBox.TextChanged, Sub(s, e) OnEdited()
            AddHandler PasswordTextBox.TextChanged, Sub(s, e) OnEdited()
        End Sub

        ''' <summary>選択されている認証方式</summary>
        Protected MustOverride Property Authentication As Midarel.Entity.MailAuthenticationTypes

        ''' <summary>
        ''' 1 行（ラベルとコントロール）を追加します。ラベルの文字は MailSettingDialog のコントロール
        ''' リソース（Resources\言語\MailSettingDialog.xml）から、ラベルの名前で読まれます。
        ''' </summary>
        ''' <param name="labelName">ラベルの名前</param>
        ''' <param name="control">入力欄</param>
        Protected Sub AddRow(ByVal labelName As String, ByVal control As System.Windows.Forms.Control)
            ' Each call adds one 26-pixel row. With ColumnCount 2, the panel places controls in
            ' order, so the label lands in column 0 and the input in column 1.
            AuthenticationLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 26))
            AuthenticationLayout.Controls.Add(New Label With {.Name = labelName, .AutoSize = True, .Anchor = AnchorStyles.Left})
            AuthenticationLayout.Controls.Add(control)
            ' The height follows the row count. After the four rows from AddAccountRows it is 4 *
            ' 26 + 6 = 110 pixels.
            Me.Height = AuthenticationLayout.RowStyles.Count * 26 + 6
        End Sub

        ''' <summary>POP サーバ、アカウント ID、パスワードの行を追加します。</summary>
        Protected Sub AddAccountRows()
            ' The call order fixes the order of the rows on screen.
            AddRow("PopIpAddressLabel", PopIpAddressTextBox)
            AddRow("PopPortNumberLabel", PopPortNumberNumericUpDown)
            AddRow("AccountLabel", AccountTextBox)
            AddRow("PasswordLabel", PasswordTextBox)
        End Sub

        Protected Sub OnEdited()
            RaiseEvent Edited(Me, EventArgs.Empty)
        End Sub

        ''' <summary>設定値を表示します。</summary>
        Public Sub Initialize()
            With Settings.MailSetting
                ' Authentication is set before ChangeEnabled, which reads it back to decide which
                ' inputs are enabled.
                Authentication = .AuthenticationType
                PopIpAddressTextBox.Text = .PopServer.IPAddress
                ' Value throws ArgumentOutOfRangeException if the stored port is outside 0 to
                ' 65535.
                PopPortNumberNumericUpDown.Value = .PopServer.PortNumber
                AccountTextBox.Text = .AccountID
                PasswordTextBox.Text = .Password
            End With
            ChangeEnabled()
        End Sub

        ''' <summary>認証方式に合わせて入力欄の有効・無効を切り替えます。</summary>
        Protected Sub ChangeEnabled()
            ' PopBeforeSmtp enables all four inputs and None disables all four. Any other type
            ' enables only the account and password.
            Dim pop As Boolean = (Authentication = Midarel.Entity.MailAuthenticationTypes.PopBeforeSmtp)
            PopIpAddressTextBox.Enabled = pop
            PopPortNumberNumericUpDown.Enabled = pop
            AccountTextBox.Enabled = (Authentication <> Midarel.Entity.MailAuthenticationTypes.None)
            PasswordTextBox.Enabled = AccountTextBox.Enabled
        End Sub

        ''' <summary>
        ''' 入力チェック。誤りは入力欄にフォーカスして ApplicationException にします。
        ''' </summary>
        Public Sub Check()
            ' With None nothing is checked, so invalid or empty values pass, and Execute still
            ' writes them.
            If Authentication = Midarel.Entity.MailAuthenticationTypes.None Then
                Return
            End If
            If Authentication = Midarel.Entity.MailAuthenticationTypes.PopBeforeSmtp Then
                Dim address As System.Net.IPAddress = Nothing
                ' IPAddress.TryParse accepts IPv4 or IPv6 text, but a host name fails, so the POP
                ' server must be entered as an address.
                If Not System.Net.IPAddress.TryParse(PopIpAddressTextBox.Text, address) Then
                    PopIpAddressTextBox.Focus()
                    Throw New ApplicationException(MessageManager.GetMessage(701))
                End If
            End If
            For Each box As TextBox In New TextBox() {AccountTextBox, PasswordTextBox}
                ' The pattern matches any run of characters outside the allowed letters, digits
                ' and listed symbols. A single space or non-ASCII character therefore fails, and
                ' an empty box fails the length test instead. The account is tested before the
                ' password, so it gets the focus when both are wrong.
                If box.Text.Length = 0 OrElse System.Text.RegularExpressions.Regex.IsMatch(box.Text, InvalidIdPassCharacters) Then
                    box.Focus()
                    Throw New ApplicationException(MessageManager.GetMessage(715))
                End If
            Next
        End Sub

        ''' <summary>入力値を設定に書き込みます。</summary>
        Public Sub Execute()
            With Settings.MailSetting
                ' Every field is written whatever the authentication type, so values in disabled
                ' inputs are kept as displayed, not cleared.
                .AuthenticationType = Authentication
                .PopServer.IPAddress = PopIpAddressTextBox.Text
                ' Value is a Decimal. With the default 0 decimal places and the 0 to 65535 range,
                ' it converts to Integer without loss.
                .PopServer.PortNumber = CInt(PopPortNumberNumericUpDown.Value)
                .AccountID = AccountTextBox.Text
                .Password = PasswordTextBox.Text
            End With
        End Sub

    End Class

End Namespace

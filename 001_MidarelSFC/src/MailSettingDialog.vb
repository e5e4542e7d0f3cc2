' Modal dialog that edits the mail settings held in Settings.MailSetting: recipient address,
' subject, body and the SMTP server's IP address, port and connection security, with the
' authentication part handled by a child control. The caller must assign SystemDefault and
' Settings before the form loads. OnLoad chooses the child control from a SystemDefault capability
' flag, and Initialize lays out the form and copies the stored values into the controls. Change
' handlers raise a shared _isEdited flag that FormClosing reads to ask before discarding edits. OK
' validates with Check, then writes back with Execute; Clear replaces the whole mail setting
' instead, and both end with DialogResult.OK.
Imports PSC.Framework
Imports SFC = Midarel.SFC
Imports Midarel
Imports Midarel.SFC.Utility
Imports Midarel.SFC.UI.Forms

''' <summary>
''' メール設定ダイアログ
''' </summary>
''' <remarks></remarks>
Public Class MailSettingDialog
    Inherits BaseWindow

    Dim _systemDefault As SFC.Entity.SystemModelDefault
    Dim _settings As Midarel.Entity.Settings
    ''' <summary>
    ''' Set by every change handler and by the child control's Edited event; cleared at the end of
    ''' Initialize and by OK and Clear, so closing asks for confirmation only while there are
    ''' unsaved edits.
    ''' </summary>
    Dim _isEdited As Boolean
    ''' <summary>
    ''' Created in OnLoad and placed in MailSettingControlPanel; Check and Execute forward to it, so
    ''' validation and saving of the authentication part happen only through this object.
    ''' </summary>
    Dim _mailSettingControl As Control.AbstractMailSettingControl

    ''' <summary>
    ''' システム余剰設定を取得、設定します。
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property SystemDefault() As SFC.Entity.SystemModelDefault
        Get
            SystemDefault = _systemDefault
        End Get
        Set(ByVal value As SFC.Entity.SystemModelDefault)
            _systemDefault = value
        End Set
    End Property

    ''' <summary>
    ''' 全体設定情報を取得、設定します。
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Settings() As Midarel.Entity.Settings
        Get
            Settings = _settings
        End Get
        Set(ByVal value As Midarel.Entity.Settings)
            _settings = value
        End Set
    End Property

    ''' <summary>
    ''' 表示時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MailSettingDialog_Shown(ByVal sender As Object, _
                             ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Puts the caret at the start of the address box with nothing selected, rather than
        ' leaving the focused text highlighted.
        Me.MailAddressTextBox.Focus()
        Me.MailAddressTextBox.SelectionStart = 0
        Me.MailAddressTextBox.SelectionLength = 0

    End Sub

    ''' <summary>
    ''' 閉じるとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MailSettingDialog_FormClosing(ByVal sender As Object, _
                                              ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                              Handles MyBase.FormClosing
        Try
            ' The confirmation is shown only when something changed; choosing Cancel keeps the
            ' dialog open with its edits.
            If _isEdited Then
                If MessageManager.Show(712, Windows.Forms.MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ポート番号設定変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SmtpPortNumberCheckBox_CheckedChanged(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles SmtpPortNumberCheckBox.CheckedChanged

        Try

            ' An unchecked box means the default port is used, so the number box is locked and
            ' forced back to SystemDefault.DefaultSmtpPort; setting Value here also fires
            ' ValueChanged, which marks the form edited.
            Me.SmtpPortNumberNumericUpDown.Enabled = Me.SmtpPortNumberCheckBox.Checked

            If Me.SmtpPortNumberNumericUpDown.Enabled = False Then
                Me.SmtpPortNumberNumericUpDown.Value = Me.SystemDefault.DefaultSmtpPort
            End If
            _isEdited = True
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 接続のセキュリティ選択時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SmtpConnectionSecurityComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SmtpConnectionSecurityComboBox.SelectedIndexChanged
        _isEdited = True
    End Sub

    ''' <summary>
    ''' 設定変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Setting_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
               Handles MailAddressTextBox.TextChanged, MailSubjectTextBox.TextChanged, MailBodyTextBox.TextChanged

        Try
            _isEdited = True
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 設定変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Setting_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
           Handles SmtpPortNumberNumericUpDown.ValueChanged
        Try
            _isEdited = True
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ポート番号テキスト変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PortNumberNumericUpDown_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmtpPortNumberNumericUpDown.TextChanged

        Try
            Dim tNumericUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
            ' Clearing the box's text is not left blank: it is refilled with the control's
            ' Minimum, so the port box always shows a number.
            If String.IsNullOrEmpty(tNumericUpDown.Text) Then
                tNumericUpDown.Text = tNumericUpDown.Minimum.ToString
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' IPアドレス変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub IpAddressTextBox_FieldChanged(ByVal sender As System.Object, ByVal e As PSC.Framework.UI.Forms.Control.NetworkBoxFieldChangedEventArgs) Handles SmtpIpAddressTextBox.FieldChanged
        Try
            _isEdited = True
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' OK
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OKActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKActionButton.Click

        Try
            ' Check throws an ApplicationException at the first invalid field, after focusing it,
            ' so Execute runs only when every check, including the child control's, has passed.
            Check()
            Execute()
            ' Cleared before DialogResult is set, because setting it closes the dialog and
            ' FormClosing would otherwise ask about discarding the changes just saved.
            _isEdited = False
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' クリア
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ClearActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearActionButton.Click

        Try
            ' Anything but OK at the confirmation leaves the settings and the dialog as they were.
            If MessageManager.Show(713, Windows.Forms.MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ' The current MailSetting is replaced by a fresh entity; nothing typed in the form is
            ' written back, and the dialog closes with OK so the caller can save the cleared
            ' settings.
            Me.Settings.MailSetting = New Midarel.Entity.MailSettingEntity()
            _isEdited = False
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 読み込み時
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' In the designer, SystemDefault is not assigned, so the child control setup is skipped
        ' and only the base load runs.
        If System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime Then
            MyBase.OnLoad(e)
            Exit Sub
        End If

        ' SystemDefault must already be set here. _mailSettingControl has to exist before
        ' InitializeLayout, which configures it and reads its size.
        If SystemDefault.IsSupportedMulthSendAuthentication Then
            _mailSettingControl = New Control.MultiAuthenticationControl()
        Else
            _mailSettingControl = New Control.PopBeforeSmtpOnlyControl()
        End If
        Me.MailSettingControlPanel.Controls.Add(_mailSettingControl)
        ' The panel takes the child control's height so the form height computed in
        ' InitializeLayout fits whichever control was chosen.
        Me.MailSettingControlPanel.Height = _mailSettingControl.Height

        MyBase.OnLoad(e)

    End Sub

    ''' <summary>
    ''' 初期化時
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()

        MyBase.Initialize()

        InitializeLayout()

        'SMTP設定
        With Me.Settings.MailSetting.SmtpServer
            Me.SmtpIpAddressTextBox.Text = .IPAddress
            ' Assigning these values fires the change handlers and sets _isEdited, which is why
            ' the flag is reset at the end of this method.
            Me.SmtpPortNumberNumericUpDown.Value = .PortNumber
            Me.SmtpPortNumberCheckBox.Checked = .PortNumberCustomize
            ' The combo box's values are integers matching the connection security setting;
            ' Execute converts the selected value back the same way.
            Me.SmtpConnectionSecurityComboBox.SelectedValue = Convert.ToInt32(.UseConnectionSecurity)
        End With

        'メール表示設定
        With Settings.MailSetting
            Me.MailAddressTextBox.Text = .Address
            Me.MailSubjectTextBox.Text = .Subject
            Me.MailBodyTextBox.Text = .Body
        End With


        'ポート
        Me.SmtpPortNumberNumericUpDown.Enabled = Me.SmtpPortNumberCheckBox.Checked

        ' CheckedChanged fires only when the state actually changes, so the default-port rule is
        ' applied again here for a box loaded unchecked.
        If Me.SmtpPortNumberCheckBox.Checked = False Then
            Me.SmtpPortNumberNumericUpDown.Value = Me.SystemDefault.DefaultSmtpPort
        End If

        _isEdited = False

    End Sub

    ''' <summary>
    ''' レイアウトの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeLayout()

        'SMTP
        Me.SmtpConnectionSecurityLabel.Visible = Me.SystemDefault.IsSupportedSmtpConnectionSecurity
        Me.SmtpConnectionSecurityComboBox.Visible = Me.SystemDefault.IsSupportedSmtpConnectionSecurity

        If Me.SmtpConnectionSecurityLabel.Visible = False Then
            With Me.SmtpServerGroupBox
                ' When connection security is unsupported, the group box shrinks by the hidden
                ' label's height plus its top and bottom margins; this runs before the form height
                ' below is computed so the smaller box is counted.
                .Height -= (Me.SmtpConnectionSecurityLabel.Margin.Top + Me.SmtpConnectionSecurityLabel.Height) + Me.SmtpConnectionSecurityLabel.Margin.Bottom
            End With
        End If

        'レイアウト
        Dim height, dif As Integer
        _mailSettingControl.SystemDefault = SystemDefault()
        _mailSettingControl.Settings = Settings()
        _mailSettingControl.MessageManager = MessageManager
        _mailSettingControl.Initialize()
        ' Edits inside the child control raise the same unsaved-changes flag as the form's own
        ' fields.
        AddHandler _mailSettingControl.Edited, Sub(s, e) _isEdited = True

        height = Me.Height

        ' The form height is rebuilt from the window frame, caption, the stacked group boxes and
        ' panels with their margins, the button panel and the status bar, so hidden or resized
        ' parts leave no gap.
        Me.Height = System.Windows.Forms.SystemInformation.FrameBorderSize.Height + 10 + _
            System.Windows.Forms.SystemInformation.CaptionHeight + _
            Me.MainFlowLayoutPanel.Padding.Top + _
            Me.MailSettingGroupBox.Margin.Top + Me.MailSettingGroupBox.Height + Me.MailSettingGroupBox.Margin.Bottom + _
            Me.SmtpServerGroupBox.Margin.Top + Me.SmtpServerGroupBox.Height + Me.SmtpServerGroupBox.Margin.Bottom + _
            Me.MailSettingControlPanel.Margin.Top + Me.MailSettingControlPanel.Height + Me.MailSettingControlPanel.Margin.Bottom + _
            Me.ButtonPanel.Margin.Top + Me.ButtonPanel.Height + Me.ButtonPanel.Margin.Bottom + _
            Me.MainFlowLayoutPanel.Padding.Bottom + Me.BasicStatusBar1.Height + _
             System.Windows.Forms.SystemInformation.FrameBorderSize.Height

        ' If the form grew, it moves up by half the growth to stay centred on its old position;
        ' for example, 400 to 460 gives dif 60 and a 30-pixel shift. Convert.ToInt32 rounds halves
        ' to even, so dif 61 moves 30 and dif 63 moves 32.
        dif = Me.Height - height
        If dif > 0 Then
            'Y座標移動
            Me.Location = New Point(Me.Location.X, Me.Location.Y - Convert.ToInt32(dif / 2))
        End If


    End Sub

    ''' <summary>
    ''' チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Check()

        'メール設定
        'メールアドレス
        If CheckMailAddressString(Me.MailAddressTextBox.Text) = False Then
            Me.MailAddressTextBox.Focus()
            ' The character check runs before the format check, so an address with a forbidden
            ' character gets this message rather than the format message.
            Throw New ApplicationException(MessageManager.GetMessage(711))
        Else
            If System.Text.RegularExpressions.Regex.IsMatch(MailAddressTextBox.Text, "^[A-Za-z0-9_\-][A-Za-z0-9_\.\-]*@([A-Za-z0-9_\-]+\.)+[A-Za-z0-9_\-]+$") = False Then
                Me.MailAddressTextBox.Focus()
                Throw New ApplicationException(MessageManager.GetMessage(710))
            End If
        End If

        '件名
        If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, Me.MailSubjectTextBox.Text, Me.Settings.SystemType) Then
            Me.MailSubjectTextBox.Focus()
            Throw New ApplicationException(MessageManager.GetMessage(711))
        End If

        '本文
        If StringUtility.HasExclusionCharacter(Me.SystemDefault.ExclusionString, Me.MailBodyTextBox.Text, Me.Settings.SystemType) Then
            Me.MailBodyTextBox.Focus()
            Throw New ApplicationException(MessageManager.GetMessage(711))
        End If

        'SMTPサーバ
        Dim tIpAddress As String = Me.SmtpIpAddressTextBox.Text
        Dim tAddress As System.Net.IPAddress = Nothing
        ' The SMTP server must be a literal IP address; a host name fails to parse and is
        ' rejected.
        If Not System.Net.IPAddress.TryParse(tIpAddress, tAddress) Then
            Me.SmtpIpAddressTextBox.Focus()
            Throw New ApplicationException(MessageManager.GetMessage(701))
        End If

        '認証設定
        _mailSettingControl.Check()

    End Sub

    ''' <summary>
    ''' 実行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Execute()

        'メール表示情報
        With Settings.MailSetting
            ' Values are written into the objects held by Settings, so the caller reads the result
            ' from the same Settings instance it passed in.
            .Address = Me.MailAddressTextBox.Text
            .Subject = Me.MailSubjectTextBox.Text
            .Body = Me.MailBodyTextBox.Text
        End With

        'SMTP設定
        With Me.Settings.MailSetting.SmtpServer
            .IPAddress = Me.SmtpIpAddressTextBox.Text
            .PortNumber = CInt(Me.SmtpPortNumberNumericUpDown.Value)
            .PortNumberCustomize = Me.SmtpPortNumberCheckBox.Checked
            .UseConnectionSecurity = DirectCast(Me.SmtpConnectionSecurityComboBox.SelectedValue, MailServerConnectionSecurity)
        End With

        '認証設定
        _mailSettingControl.Execute()

    End Sub

    ''' <summary>
    ''' ID,パスワードの文字列が使用可能かチェックする関数
    ''' </summary>
    ''' <param name="value">設定値</param>
    ''' <returns>使用可能:True 使用不可能:False</returns>
    ''' <remarks></remarks>
    Private Overloads Function CheckIdPassString(ByVal value As String) As Boolean

        ' The pattern matches any run of characters outside the allowed set, so a match means at
        ' least one character is not allowed; an empty string matches nothing and counts as
        ' usable.
        Dim invalidChar As String = "[^A-Za-z0-9_\!\#\$\%\&\'\*\+\-\/\=\?\^\`\{\|\}\~\@\.]+"
        Dim result As Boolean = System.Text.RegularExpressions.Regex.IsMatch(value, invalidChar)

        Return Not result

    End Function

    ''' <summary>
    ''' メールアドレス（アカウントID）の文字列が使用可能かチェックする関数
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Overloads Function CheckMailAddressString(ByVal value As String) As Boolean

        ' The fixed punctuation list and the system exclusion string are joined, and the value is
        ' usable only if it contains none of those characters; "@" and "." are not in the fixed
        ' list, so normal addresses get through to the format check.
        Dim exclusionStr As String = "/!" & """" & "#$%'()=~|\^:*+?`[]{} "
        exclusionStr = exclusionStr & Me.SystemDefault.ExclusionString

        Return Not StringUtility.HasExclusionCharacter(exclusionStr, value, Me.Settings.SystemType)

    End Function

    ''' <summary>
    ''' メール本文,件名の文字列が使用可能かチェックする関数
    ''' </summary>
    ''' <param name="value">設定値</param>
    ''' <returns>使用可能:True 使用不可能:False</returns>
    ''' <remarks></remarks>
    Private Overloads Function CheckMailInputString(ByVal value As String) As Boolean

        ' This uses only its own fixed set of forbidden characters, and the result is inverted so
        ' True means the text is usable.
        Dim exclusionStr As String = "\/:;*?""'&<>|"

        Return Not Util.StringUtils.HasExclusionCharacter(exclusionStr, value)

    End Function


End Class

' Dialog for entering a demand name; DemandName reads and writes the text box, and SystemDefault
' is only held for callers. Enter or OK runs Check, which throws ApplicationException for an empty
' name or one with excluded characters. On success the edit flag is cleared and setting
' DialogResult to OK closes the form. TextChanged sets the flag, and FormClosing asks for
' confirmation with message 304 while it is set, cancelling the close on Cancel.
Imports PSC.Framework.Json
Imports Midarel.SFC.Entity

Public Class DemandNameSettingDialog
    Inherits BaseWindow

#Region "フィールド"

    ''' <summary>
    ''' システムデフォルト
    ''' </summary>
    Private _systemDefault As SystemModelDefault
    Private _isEdited As Boolean = False

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' システムデフォルトプロパティ
    ''' </summary>
    Public Property SystemDefault() As SystemModelDefault
        Get
            Return _systemDefault
        End Get
        Set(ByVal value As SystemModelDefault)
            _systemDefault = value
        End Set
    End Property

    Public Property DemandName() As String
        Get

            Return txtDemandName.Text
        End Get
        Set(ByVal value As String)
            txtDemandName.Text = value
        End Set
    End Property

#End Region

#Region "メソッド"

#Region "初期処理"

    '初期処理
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Starts the dialog as unedited; any later TextChanged sets the flag again.
        _isEdited = False
    End Sub

#End Region


#Region "入力チェック"

    '入力チェック
    Private Sub Check()
        If String.IsNullOrEmpty(txtDemandName.Text) Then
            ' An empty or Nothing name fails first with message 401. The excluded-character check,
            ' message 904, runs only on non-empty text.
            Throw New ApplicationException(MessageManager.GetMessage(401))
        End If
        ''禁則文字チェック
        If Common.Util.StringUtils.HasExclusionCharacter(txtDemandName.Text) Then
            Throw New ApplicationException(MessageManager.GetMessage(904))
        End If

    End Sub

#End Region

#Region "キーイベント"

    Private Sub txtDemandName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDemandName.KeyDown

        '実行
        Try
            'Enter押されたら閉じる
            If e.KeyCode = Keys.Enter Then

                Call Check()
                ' Cleared before setting DialogResult, because setting it closes the form and
                ' FormClosing would otherwise ask about unsaved edits.
                _isEdited = False
                DialogResult = DialogResult.OK
            End If

            'エラーメッセージの表示
        Catch ex As ApplicationException
            ' Validation failures are shown as application messages. The dialog stays open because
            ' DialogResult was not set.
            ShowApplicationException(ex)

        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    Private Sub DemandNameSettingDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim result As DialogResult

        '編集されていない場合は終了
        If _isEdited Then
            result = MessageManager.Show(304, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If result = DialogResult.Cancel Then
                ' Cancel keeps the dialog open; OK lets any close go ahead, whether from the close
                ' box or elsewhere.
                e.Cancel = True
            End If
        End If
    End Sub

#End Region

#Region "テキスト変更イベント"

    Private Sub txtDemandName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDemandName.TextChanged
        _isEdited = True
    End Sub

#End Region

#Region "OKボタン"

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            '入力チェック
            Call Check()
            _isEdited = False
            'DialogResultをセットし、自身を閉じる
            DialogResult = DialogResult.OK
        Catch ex As ApplicationException
            ShowApplicationException(ex)

        Catch ex As Exception
            ShowException(ex)

        End Try
    End Sub

#End Region

#End Region

End Class

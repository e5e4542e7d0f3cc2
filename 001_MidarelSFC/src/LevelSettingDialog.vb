' Edits the level settings: which numbered levels are in use, their names and, on the display
' system, which level subtotals are taken at. Initialize copies the settings into a clone and
' binds each chkZone{n}/txtZone{n}Name pair to its level entity through Tag, so the handlers edit
' only that copy and rebuild the subtotal combo box from it. On OK, Check validates the names and
' Execute asks for confirmation of destructive changes. Execute then prunes or realigns the zone
' data and writes the control values back into Settings.LevelSetting. _isEdited tracks unsaved
' changes between those steps and decides whether closing asks for confirmation.
Imports PSC.Framework.Common
Imports Midarel.Entity
Public Class LevelSettingDialog

#Region "メンバ変数"
    ''' <summary>システムデフォルト</summary>
    Private _systemDefault As SFC.Entity.SystemModelDefault

    ''' <summary>データベース設定</summary>
    Private _settings As Midarel.Entity.Settings

    ''' <summary>編集設定</summary>
    Private _editSetting As Midarel.Entity.LevelSetting

    ''' <summary>編集フラグ</summary>
    Private _isEdited As Boolean = False

    ''' <summary>以下の変数は、テキストボックスに入力された際に、
    ''' フォーカスを失った時に入力されてた値との同一性をチェックし
    ''' 値の変更を確認するのに使う</summary>
    Private _oldInputValue As String = String.Empty
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' システムデフォルト
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SystemDefault() As SFC.Entity.SystemModelDefault
        Get
            Return Me._systemDefault
        End Get
        Set(ByVal value As SFC.Entity.SystemModelDefault)
            Me._systemDefault = value
        End Set
    End Property

    ''' <summary>
    ''' 設定データ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Settings() As Midarel.Entity.Settings
        Get
            Return Me._settings
        End Get
        Set(ByVal value As Midarel.Entity.Settings)
            Me._settings = value
        End Set
    End Property
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' フォームクローズイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LevelSettingDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Execute clears _isEdited before setting DialogResult, so closing after a successful OK
        ' skips this prompt; cancelling the prompt keeps the dialog open with its edits.
        If Me._isEdited AndAlso Me.MessageManager.Show(304, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "コントロールイベント"
    ''' <summary>
    ''' チェックボックスチェックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkZone_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim chk As CheckBox = DirectCast(sender, CheckBox)

        ' The zone number is only the last character of the name, so "chkZone3" gives 3; this
        ' works for levels 1 to 9.
        Dim zone As Integer = Integer.Parse(chk.Name.Substring(chk.Name.Length - 1))

        DirectCast(Me.Controls(String.Format("txtZone{0}Name", zone)), TextBox).Enabled = chk.Checked

        ' Unchecking cascades: clearing the next box raises this handler for that box, which
        ' clears the one after it. Unchecking level 2 therefore clears 3, 4 and 5, because a level
        ' can be used only if every level above it is. When no next box exists, Controls returns
        ' Nothing and the chain stops.
        If Not chk.Checked Then
            Dim nextChk As CheckBox = DirectCast(Me.Controls(String.Format("chkZone{0}", zone + 1)), CheckBox)
            If nextChk IsNot Nothing Then
                nextChk.Checked = False
            End If
        End If

        ' Initialize attaches this handler before it assigns Tag, so setting Checked there runs no
        ' entity update and sets no edit flag.
        If TypeOf chk.Tag Is LevelEntity Then
            DirectCast(chk.Tag, LevelEntity).Use = chk.Checked
            Me._isEdited = True

            ' UpdateLevelList rebinds the combo box, which loses the selection. The old index is
            ' restored when still in range, else the last item is chosen. Example: index 2
            ' selected and level 3 unchecked leaves 2 items, so index 1.
            Dim backUpIndex As Integer = Me.cmbSubTotalLevel.SelectedIndex
            Me.UpdateLevelList()

            If Me.cmbSubTotalLevel.Items.Count > backUpIndex Then
                Me.cmbSubTotalLevel.SelectedIndex = backUpIndex
            ElseIf 0 < Me.cmbSubTotalLevel.Items.Count Then
                Me.cmbSubTotalLevel.SelectedIndex = Me.cmbSubTotalLevel.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' テキストボックスエンターイベント
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub txtZoneName_Enter(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim txt As TextBox = DirectCast(sender, TextBox)
            ' _oldInputValue is shared by every zone text box; Leave compares against it, so it is
            ' correct only because Enter for a box always comes before that box's Leave.
            Me._oldInputValue = txt.Text                        'エンター前の初期値として入力されてる値をセット
        Catch ex As Exception
            ' 例外処理
            ShowException(ex)                                   '例外が発生した時の処理
        End Try
    End Sub

    ''' <summary>
    ''' ゾーン名称テキストボックステキスト変更イベント
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub txtZoneName_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim txt As TextBox = DirectCast(sender, TextBox)

            If TypeOf txt.Tag Is LevelEntity Then
                ' The name goes into the cloned entity immediately, so the combo box shows it at
                ' once. The saved settings receive it only in Execute.
                DirectCast(txt.Tag, LevelEntity).Name = txt.Text
                Me._isEdited = True

                ' Same selection restore as in chkZone_CheckedChanged, needed because renaming
                ' also rebinds the list.
                Dim backUpIndex As Integer = Me.cmbSubTotalLevel.SelectedIndex
                Me.UpdateLevelList()

                If Me.cmbSubTotalLevel.Items.Count > backUpIndex Then
                    Me.cmbSubTotalLevel.SelectedIndex = backUpIndex
                ElseIf 0 < Me.cmbSubTotalLevel.Items.Count Then
                    Me.cmbSubTotalLevel.SelectedIndex = Me.cmbSubTotalLevel.Items.Count - 1
                End If


            End If

        Catch ex As Exception
            ' 例外処理
            ShowException(ex)                                   '例外が発生した時の処理
        End Try
    End Sub

    ''' <summary>
    ''' 変更対象項目テキストボックスフォーカスアウトイベント
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub txtZoneName_Leave(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim txt As TextBox = DirectCast(sender, TextBox)                '送り元オブジェクトを取得

            ' An unchanged value skips the byte check, so leaving a box without editing never
            ' shows the message.
            If _oldInputValue.Equals(txt.Text, StringComparison.Ordinal) Then Return

            ' MaxLength holds a byte limit set by ChangeInputLimit, so the text is measured in
            ' UTF-8 bytes rather than characters.
            Dim newInputValue = System.Text.Encoding.UTF8.GetByteCount(txt.Text)

            If txt.MaxLength < newInputValue Then
                '入力されている値が最大文字数を超てる時はメッセージを表示して最大文字数以下にする
                ShowMessage(223, MessageBoxIcon.Exclamation)

                '入力されている値が最大数を超す場合、文字列を1文字づつ減らして
                '使用バイト数に達するまで実施する
                For i As Integer = txt.Text.Length - 1 To 1 Step -1
                    ' Example: MaxLength 10 and four characters of 3 UTF-8 bytes each (12 bytes):
                    ' i = 3 gives 9 bytes, so the first three characters are kept. Assigning Text
                    ' raises TextChanged, which updates the entity name.
                    Dim substringByteCount = System.Text.Encoding.UTF8.GetByteCount(txt.Text.Substring(0, i))

                    ' When even one character exceeds the limit the loop ends without a match and
                    ' the text stays as it is.
                    If txt.MaxLength >= substringByteCount Then
                        '文字列が最大文字数を下回った時、数合わせが終了する。
                        txt.Text = txt.Text.Substring(0, i)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' 例外処理
            ShowException(ex)                                   '例外が発生した時の処理
        End Try
    End Sub

    ''' <summary>
    ''' 小計レベルセレクトインデックス変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbSubTotalLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSubTotalLevel.SelectedIndexChanged
        '編集フラグセット
        Me._isEdited = True
    End Sub

    ''' <summary>
    ''' OKボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Check throws ApplicationException for invalid input, so Execute runs only when every
            ' checked level passes.
            Me.Check()
            Me.Execute()
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#End Region

#Region "メソッド"
    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' Working on a clone lets Cancel or close discard every edit; Execute writes to the
        ' original Settings.LevelSetting directly.
        Me._editSetting = Me.Settings.LevelSetting.Clone()

        For i As Integer = 0 To Me._editSetting.Levels.Length - 1
            Dim chkZone As CheckBox = CType(Me.Controls(String.Format("chkZone{0}", (i + 1))), CheckBox)
            ' Controls named chkZone{n} and txtZone{n}Name must exist for every entry in Levels,
            ' or the cast result is Nothing and the next line fails.
            AddHandler chkZone.CheckedChanged, AddressOf chkZone_CheckedChanged
            chkZone.Checked = Me._editSetting.Levels(i).Use
            chkZone.Tag = Me._editSetting.Levels(i)

            Dim txtZone As TextBox = CType(Me.Controls(String.Format("txtZone{0}Name", (i + 1))), TextBox)

            AddHandler txtZone.Enter, AddressOf txtZoneName_Enter       'フォーカス獲得イベント
            AddHandler txtZone.TextChanged, AddressOf txtZoneName_TextChanged
            AddHandler txtZone.Leave, AddressOf txtZoneName_Leave       'フォーカスが離れる瞬間のイベント

            txtZone.Text = Me._editSetting.Levels(i).Name
            txtZone.Tag = Me._editSetting.Levels(i)
        Next

        ' Populating the boxes has already set names and use flags, so the list is built once from
        ' the final state.
        Me.UpdateLevelList()

        ' SubTotalLevel is 1-based and the combo index 0-based; a level beyond the enabled count
        ' leaves the current selection.
        If Me.Settings.LevelSetting.SubTotalLevel <= Me.cmbSubTotalLevel.Items.Count Then
            Me.cmbSubTotalLevel.SelectedIndex = Me.Settings.LevelSetting.SubTotalLevel - 1
        End If

        '表示システムでない場合は小計レベル選択グループ非表示
        If Me.Settings.SystemType <> SystemTypes.Hyoujiki Then
            ' The subtotal level is chosen only on the display system; elsewhere the combo box
            ' still exists and Execute still reads it.
            Me.grpSubTotalLevel.Visible = False
        End If

        '各テキストボックスmaxLength変更
        Me.ChangeInputLimit(Me.txtZone1Name)
        Me.ChangeInputLimit(Me.txtZone2Name)
        Me.ChangeInputLimit(Me.txtZone3Name)

        ' Filling the controls raised TextChanged, CheckedChanged and SelectedIndexChanged, which
        ' all set the flag, so it is reset here.
        Me._isEdited = False
    End Sub

    ''' <summary>
    ''' チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Check()
        ' Only the first three levels are checked here, and unchecked levels are skipped entirely.
        For i As Integer = 0 To 2
            Dim chkZone As CheckBox = CType(Me.Controls(String.Format("chkZone{0}", (i + 1))), CheckBox)

            If chkZone.Checked Then
                Dim txtZone As TextBox = CType(Me.Controls(String.Format("txtZone{0}Name", (i + 1))), TextBox)

                ' Rules run in order and stop at the first failure: empty (302), blank after
                ' trimming (308), excluded characters (303), then the display-system length rule
                ' (305). Each message receives the level number, and focus moves to the box first.
                If String.IsNullOrEmpty(txtZone.Text) Then
                    txtZone.Focus()
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(302), i + 1))
                End If

                If String.IsNullOrEmpty(txtZone.Text.Trim) Then
                    txtZone.Focus()
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(308), i + 1))
                End If

                If Utility.StringUtility.HasExclusionCharacter(SystemDefault.ExclusionString, txtZone.Text, Settings.SystemType) Then
                    txtZone.Focus()
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(303), i + 1))
                End If

                ' A byte count differing from the length means the name has multi-byte characters;
                ' on the display system such names may hold at most 6 characters.
                If System.Text.Encoding.Default.GetByteCount(txtZone.Text) <> txtZone.Text.Length AndAlso _
                            Settings.SystemType = SystemTypes.Hyoujiki AndAlso txtZone.Text.Length > 6 Then
                    txtZone.Focus()
                    Throw New ApplicationException(String.Format(Me.MessageManager.GetMessage(305), i + 1))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 処理実行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Execute()
        ' The count covers levels 1 to 3 only and is compared with the saved EnableLevel, not the
        ' clone.
        Dim enableLevelCount As Integer = 0

        For i As Integer = 1 To 3
            Dim chk As CheckBox = DirectCast(Me.Controls(String.Format("chkZone{0}", i)), CheckBox)
            If chk.Checked Then enableLevelCount += 1
        Next

        ' Both confirmations come before any change, so cancelling either leaves Settings
        ' untouched and the dialog open with _isEdited still set.
        If Settings.LevelSetting.EnableLevel > enableLevelCount Then
            Dim mgrResult As DialogResult = Me.MessageManager.Show(301, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

            If mgrResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The saved level is 1-based, so SelectedIndex + 1 compares like with like; example: saved
        ' 3, index 1 means level 2, a lower subtotal.
        If Settings.LevelSetting.SubTotalLevel > Me.cmbSubTotalLevel.SelectedIndex + 1 Then
            Dim mgrResult As DialogResult = Me.MessageManager.Show(306, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

            If mgrResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' RemoveLevel receives the new count of used levels, so zone data deeper than that is
        ' dropped.
        If Settings.LevelSetting.EnableLevel > enableLevelCount Then
            '入居階層数が削減される場合は入居情報内の超過階層数の情報を削除する
            Settings.ZoneSetting.RemoveLevel(enableLevelCount)
        End If

        ' Lowering the subtotal level also resets demand numbers and tally classification on every
        ' zone and its indoor settings, not only their subtotal level.
        If Settings.LevelSetting.SubTotalLevel > Me.cmbSubTotalLevel.SelectedIndex + 1 Then
            '小計階層より小さい階層が設定された場合は小計階層以下の情報を全てクリア
            For Each zone As ZoneComposite In Settings.ZoneSetting.GetZoneList()
                zone.DemandNo = 0
                zone.TallyClassification = TallyClassifications.NoAim
                zone.SubTotalZoneLevel = Me.cmbSubTotalLevel.SelectedIndex + 1

                For Each indoor As IndoorSetting In zone.GetIndoorList(False)
                    indoor.DemandNo = 0
                    indoor.TallyClassification = TallyClassifications.NoAim
                    indoor.SubTotalZoneLevel = Me.cmbSubTotalLevel.SelectedIndex + 1
                Next
            Next
        ElseIf Settings.LevelSetting.SubTotalLevel <> Me.cmbSubTotalLevel.SelectedIndex + 1 Then
            '小計階層より大きい階層に設定された場合は全てのゾーンを小計階層に揃える
            For Each zone As ZoneComposite In Settings.ZoneSetting.GetZoneList()
                ' Raising the level only realigns SubTotalZoneLevel and keeps demand numbers and
                ' classifications; example: saved 1, new 2.
                zone.SubTotalZoneLevel = Me.cmbSubTotalLevel.SelectedIndex + 1

                For Each indoor As IndoorSetting In zone.GetIndoorList(False)
                    indoor.SubTotalZoneLevel = Me.cmbSubTotalLevel.SelectedIndex + 1
                Next
            Next
        End If

        ' Values come from the controls, not the clone, and all five levels are written.
        With Settings.LevelSetting
            .Levels(0).Use = chkZone1.Checked
            .Levels(1).Use = chkZone2.Checked
            .Levels(2).Use = chkZone3.Checked
            .Levels(3).Use = chkZone4.Checked
            .Levels(4).Use = chkZone5.Checked
            .Levels(0).Name = txtZone1Name.Text
            .Levels(1).Name = txtZone2Name.Text
            .Levels(2).Name = txtZone3Name.Text
            .Levels(3).Name = txtZone4Name.Text
            .Levels(4).Name = txtZone5Name.Text

            .SubTotalLevel = Me.cmbSubTotalLevel.SelectedIndex + 1
        End With

        ' Clearing the flag first keeps FormClosing from asking again when DialogResult closes the
        ' form.
        Me._isEdited = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' 小計階層選択コンボボックス更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateLevelList()
        ' Clearing DataSource first makes the combo box rebind and reread names and use flags the
        ' handlers just changed. DisplayMember is set between so the new binding shows Name.
        Me.cmbSubTotalLevel.DataSource = Nothing
        '小計階層表示項目設定
        Me.cmbSubTotalLevel.DisplayMember = "Name"
        ' Only used levels appear, so the item count equals the number of checked levels and an
        ' index i means level i + 1.
        Me.cmbSubTotalLevel.DataSource = Me._editSetting.EnableLevelCollection
    End Sub

    ''' <summary>
    ''' 入力フィールドに対する入力制御セット
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Private Sub ChangeInputLimit(control As TextBox)
        ' The limit is looked up by form name and control name; a control on no form uses an empty
        ' form name.
        Dim inputLimitEntity = Me.SheetSetting.GetInputLimit(If(Not (control.FindForm() Is Nothing), control.FindForm().Name, ""), control.Name, Nothing, Nothing, Nothing)
        ' Without a stored limit MaxLength keeps its existing value, which Leave then treats as a
        ' byte limit.
        If inputLimitEntity IsNot Nothing Then control.MaxLength = inputLimitEntity.LimitInputByte
    End Sub
#End Region
End Class

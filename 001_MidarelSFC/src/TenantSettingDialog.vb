' Maintains a list of billing recipients and assigns them to the zones and indoor units of a zone
' tree. It works on the EditSettings copy and copies the result into MasterSettings only on save.
' Initialize binds the combo boxes and builds the root level of ZoneTreeView. The tree then loads
' lazily: GetChild builds child nodes, and BeforeExpand swaps a placeholder for real children.
' Clicking a node toggles its check. ChangeDemand pushes the selected recipient down to
' descendants, ChangeParentDemand recomputes the ancestors, and ShowDemandInfomation redraws
' checks, icons and colours from the model. IsEdited drives the save buttons and the close prompt,
' _isRun mutes it during programmatic combo changes, and _isUpdated makes the dialog return OK.
' Initialize reads EditSettings, so it must be assigned before Initialize runs.
Imports PSC.Framework.Common.Collection

''' <summary>請求先名称設定を行うダイアログクラス</summary>
Public Class TenantSettingDialog
    Inherits BaseWindow

    ''' <summary>
    ''' Passed to DemandNameSettingDialog whenever a recipient is added or renamed.
    ''' </summary>
    Private _systemDefault As Entity.SystemModelDefault
    ''' <summary>
    ''' Written only by Save, which copies the recipient list and the per-zone assignments into it
    ''' from EditSettings.
    ''' </summary>
    Private _masterSettings As Midarel.Entity.Settings
    ''' <summary>
    ''' Working copy that every handler changes. Its ZoneSetting supplies the tree node tags, and
    ''' its Demands list is the data source of cmbDemandList.
    ''' </summary>
    Private _editSettings As Midarel.Entity.Settings
    Private _isEdited As Boolean = False
    ''' <summary>
    ''' Set by Save and never cleared. FormClosed turns it into DialogResult OK, so any save during
    ''' the dialog's life reports OK to the caller.
    ''' </summary>
    Private _isUpdated As Boolean = False
    ''' <summary>
    ''' While True, writes to IsEdited are ignored. cmbDemandList_SelectedIndexChanged sets it
    ''' around its programmatic change of cmbTallyClassification, whose handler would otherwise mark
    ''' the settings as edited.
    ''' </summary>
    Private _isRun As Boolean = False

#Region "公開プロパティ"

    ''' <summary>初期システム設定を取得または設定します。</summary>
    Public Property SystemDefault() As Entity.SystemModelDefault
        Get
            Return _systemDefault
        End Get
        Set(ByVal value As Entity.SystemModelDefault)
            _systemDefault = value
        End Set
    End Property
    ''' <summary>マスタのファイル設定を取得または設定します。</summary>
    Public Property MasterSettings() As Midarel.Entity.Settings
        Get
            Return _masterSettings
        End Get
        Set(ByVal value As Midarel.Entity.Settings)
            _masterSettings = value
        End Set
    End Property
    ''' <summary>編集するファイル設定を取得または設定します。</summary>
    Public Property EditSettings() As Midarel.Entity.Settings
        Get
            Return _editSettings
        End Get
        Set(ByVal value As Midarel.Entity.Settings)
            _editSettings = value
        End Set
    End Property

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' Besides storing the flag, the setter enables or disables both save commands, so they are
    ''' usable only while unsaved changes exist.
    ''' </summary>
    Private Property IsEdited() As Boolean
        Get
            Return _isEdited
        End Get
        Set(ByVal value As Boolean)
            ' Skipped entirely while _isRun is set, so the buttons keep their state as well.
            If _isRun = False Then
                _isEdited = value
                Me.FileSaveToolStripMenuItem.Enabled = value
                Me.tsbSave.Enabled = value
            End If
        End Set
    End Property

#End Region

#Region "フォームイベント"

    ''' <summary>フォームの終了時に保存確認のダイアログボックスを表示します。</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub TenantSettingDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' With unsaved edits the user gets Yes/No/Cancel. Cancel keeps the form open, Yes saves
        ' first, and No closes and leaves the edits only in EditSettings.
        If Me.IsEdited = True Then

            Dim result As DialogResult = Me.MessageManager.Show(402, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If result = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
            ElseIf result = Windows.Forms.DialogResult.Yes Then
                ' Saving here sets _isUpdated before FormClosed runs, so closing with Yes still
                ' returns OK.
                Me.tsbSave_Click(sender, e)
            End If
        End If
    End Sub
    ''' <summary>フォームの破棄時にOKならば更新を反映し、結果を返します</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub TenantSettingDialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The result is forced to OK only after a save; otherwise it is left as it is.
            If _isUpdated Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#End Region

#Region "ファイルメニューイベント"

    ''' <summary>保存メニューを実行します</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub FileSaveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FileSaveToolStripMenuItem.Click
        Try
            Me.Save()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>ファイル終了メニューを実行します。</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub FileExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FileExitToolStripMenuItem.Click
        ' Close goes through FormClosing, so unsaved edits are still prompted for.
        Me.Close()
    End Sub

#End Region

#Region "ツリーメニューイベント"

    ''' <summary>ツリー追加メニューを実行します。</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub TreeAppendToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TreeAppendToolStripMenuItem.Click
        ' The tree menu commands reuse the toolbar handlers, so both paths share the same
        ' exception handling.
        Me.tsbAppend_Click(sender, e)
    End Sub

    ''' <summary>ツリー編集メニューを実行します。</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub TreeEditToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TreeEditToolStripMenuItem.Click
        Me.tsbEdit_Click(sender, e)
    End Sub

    ''' <summary>ツリー削除メニューを実行します。</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub TreeDeleteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TreeDeleteToolStripMenuItem.Click
        Me.tsbDelete_Click(sender, e)
    End Sub

#End Region

#Region "ヘルプメニューイベント"

    ''' <summary>ヘルプバージョン情報メニューを実行します。</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub HelpVersionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpVersionToolStripMenuItem.Click
        ' The version window is shown modally and disposed by the Using block.
        Using dialog As SplashWindow = New SplashWindow()
            dialog.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "項目コントロールイベント"

    ''' <summary>上書保存ツールボタンをクリックする時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub tsbSave_Click(sender As System.Object, e As System.EventArgs) Handles tsbSave.Click
        Try
            Me.Save()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>ツールバーメニュー追加をクリックする時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub tsbAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAppend.Click
        Try
            Me.AppendDemand()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>ツールバーメニュー編集をクリックする時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        Try
            Me.EditDemand()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>ツールバーメニュー削除をクリックする時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        Try
            Me.DeleteDemand()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>ツールバーメニュー閉じるをクリックする時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub tsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExit.Click
        Me.Close()
    End Sub

    ''' <summary>請求先リストの選択が変わる時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub cmbDemandList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDemandList.SelectedIndexChanged
        Try
            ' With no recipient selected, edit and delete are disabled, and the tally combo is set
            ' to index 1 and locked.
            If Me.cmbDemandList.SelectedIndex < 0 Then
                Me.TreeEditToolStripMenuItem.Enabled = False
                Me.TreeDeleteToolStripMenuItem.Enabled = False
                Me.tsbEdit.Enabled = False
                Me.tsbDelete.Enabled = False
                Me.cmbTallyClassification.SelectedIndex = 1
                Me.cmbTallyClassification.Enabled = False
            Else
                Me.TreeEditToolStripMenuItem.Enabled = True
                Me.TreeDeleteToolStripMenuItem.Enabled = True
                Me.tsbEdit.Enabled = True
                Me.tsbDelete.Enabled = True
                Me.cmbTallyClassification.Enabled = True
                ' The tally combo is about to be changed from code. Its handler would call
                ' ChangeTallyClassification and mark the data edited, so IsEdited is muted and
                ' restored afterwards.
                _isRun = True
                Dim state As Boolean = Me.IsEdited
                Dim demand As Midarel.Entity.DemandEntity = Me.cmbDemandList.SelectedValue
                ' TallyClassification is stored one higher than the combo index; for example, a
                ' stored value of 2 selects index 1.
                Me.cmbTallyClassification.SelectedIndex = demand.TallyClassification - 1
                _isRun = False
                Me.IsEdited = state
            End If
            ' Redrawn in both branches so greyed-out nodes follow the newly selected recipient.
            Me.ShowDemandInfomation()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>集計区分の選択が変わる時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub cmbTallyClassification_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTallyClassification.SelectedIndexChanged
        Try
            ' Only with a recipient selected: the chosen value is stored on the recipient and then
            ' pushed through the whole zone model, starting at the root node's tag, to every zone
            ' assigned to that recipient.
            If Me.cmbDemandList.SelectedIndex >= 0 Then
                Dim demand As Midarel.Entity.DemandEntity = Me.cmbDemandList.SelectedValue
                demand.TallyClassification = Me.cmbTallyClassification.SelectedValue
                Me.ChangeTallyClassification(Me.ZoneTreeView.Nodes(0))
            End If
            Me.ShowDemandInfomation()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>小計レベルコンボボックスの選択する時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub cmbSubTotalLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSubTotalLevel.SelectedIndexChanged
    End Sub

    ''' <summary>ノードをマウスクリックする時に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub ZoneTreeView_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles ZoneTreeView.NodeMouseClick
        Try
            ' Grey nodes belong to another recipient or contain mixed recipients, so clicks on
            ' them are ignored.
            If e.Node.ForeColor = Drawing.SystemColors.GrayText Then Exit Sub
            ' Checking a node needs both a recipient and a tally classification selected; an
            ' already checked node may always go on to be unchecked.
            If Not e.Node.Checked Then
                If Me.cmbDemandList.SelectedIndex < 0 OrElse Me.cmbTallyClassification.SelectedIndex < 0 Then
                    Exit Sub
                End If
            End If
            ' Only hits on the label or the icon toggle the node and propagate the change; other
            ' hit locations do nothing here.
            Dim info As TreeViewHitTestInfo = Me.ZoneTreeView.HitTest(e.Location)
            If info.Location = TreeViewHitTestLocations.Label OrElse info.Location = TreeViewHitTestLocations.Image Then

                e.Node.Checked = Not e.Node.Checked

                'TreeNodeMouseClickEventArgsクラスのNodeプロパティが
                'マウスで選択されたノードを表していると仮定している  
                '以下はマウスでクリックした場所が、
                'ノードのテキストが表示されている場所か、
                'その右側であればという条件だが、
                'TreeNodeMouseClickEventArgsクラスのLocationプロパティが
                '何を示しているかが不明
                '(クリックしたNodeのテキストの左上からの位置を表しているのか、
                'Nodeの描画領域の左上からの位置を表しているのかが不明)

                Me.ZoneTreeView.BeginUpdate()
                ' The order matters. ChangeDemand applies the new check state to this zone and all
                ' model descendants. ChangeParentDemand then recomputes each ancestor from its
                ' children. ShowDemandInfomation last rewrites the node states from the model, so
                ' the model stays the source of truth.
                Me.ChangeDemand(e.Node)
                Me.ChangeParentDemand(e.Node)
                Me.ShowDemandInfomation()
                Me.IsEdited = True
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Me.ZoneTreeView.EndUpdate()
        End Try
    End Sub

    ''' <summary>ノードのチェックが変わる前に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub ZoneTreeView_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ZoneTreeView.BeforeCheck

    End Sub

    ''' <summary>ノードのチェックボックスが選択された後に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub ZoneTreeView_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ZoneTreeView.AfterCheck

    End Sub


    ''' <summary>ノード展開前に発生するイベントです</summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    Private Sub ZoneTreeView_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ZoneTreeView.BeforeExpand
        Try
            Me.ZoneTreeView.BeginUpdate()
            ' Children are rebuilt from the model on every expand, replacing the placeholder
            ' GetChild added. The states of nodes collapsed earlier therefore never go stale.
            e.Node.Nodes.Clear()
            e.Node.Nodes.AddRange(Me.GetChild(e.Node))
            ' ShowDemandInfomation にて子ノードの状態を表記するため追加
            Me.ShowDemandInfomation()
        Catch ex As Exception
            Me.ShowApplicationException(ex)
        Finally
            Me.ZoneTreeView.EndUpdate()
        End Try
    End Sub
#End Region

#Region "関数"

    ''' <summary>請求先を追加します</summary>
    Private Sub AppendDemand()
        ' The new recipient needs a name; if the dialog is cancelled, nothing changes.
        Using dialog As DemandNameSettingDialog = New DemandNameSettingDialog()
            dialog.SystemDefault = SystemDefault
            If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' A name equal to an existing recipient's name is dropped without any message.
            For Each item As Midarel.Entity.DemandEntity In Me.EditSettings.DemandCollection.Demands
                If String.Equals(item.Name, dialog.DemandName) Then
                    Exit Sub
                End If
            Next

            ' The new number is Count + 1, which keeps recipient numbers equal to list position +
            ' 1. ShowDemandInfomation relies on this for its tooltip lookup. For example, with
            ' three recipients the new one gets No 4 and sits at index 3.
            Dim demand As Midarel.Entity.DemandEntity = New Midarel.Entity.DemandEntity(Me.EditSettings.DemandCollection.Demands.Count + 1, dialog.DemandName)

            Me.EditSettings.DemandCollection.Demands.Add(demand)
        End Using
        Me.UpdateDemandList()
        ' Resetting to -1 first makes the following assignment raise SelectedIndexChanged. The new
        ' last item, which is the added recipient, then gets the edit state and tree redraw.
        Me.cmbDemandList.SelectedIndex = -1
        Me.cmbDemandList.SelectedIndex = Me.cmbDemandList.Items.Count - 1

        Me.IsEdited = True
    End Sub

    ''' <summary>初期設定を行います</summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' The tally combo starts at its first entry before any recipient is bound.
        Me.cmbTallyClassification.SelectedIndex = 0

        ' The root node is tagged with the whole ZoneSetting composite. Every recursive walk
        ' starts from this tag, and GetChild uses it to build the first level.
        Me.ZoneTreeView.Nodes(0).Tag = Me.EditSettings.ZoneSetting
        Me.ZoneTreeView.Nodes(0).Text = Me.EditSettings.ZoneSetting.ToString
        Me.ZoneTreeView.Nodes(0).Nodes.AddRange(Me.GetChild(Me.ZoneTreeView.Nodes(0)))
        Me.ZoneTreeView.SelectedNode = Me.ZoneTreeView.Nodes(0)
        Me.ZoneTreeView.TopNode = Me.ZoneTreeView.Nodes(0)

        Me.cmbSubTotalLevel.DisplayMember = "Name"
        Me.cmbSubTotalLevel.DataSource = Me.EditSettings.LevelSetting.EnableLevelCollection
        ' SubTotalLevel is 1-based and selected only if the combo has that many entries; for
        ' example, level 3 selects index 2 when at least three levels exist.
        If Me.EditSettings.LevelSetting.SubTotalLevel <= Me.cmbSubTotalLevel.Items.Count Then
            Me.cmbSubTotalLevel.SelectedIndex = Me.EditSettings.LevelSetting.SubTotalLevel - 1
        End If

        Me.cmbDemandList.DisplayMember = "Name"
        ' The recipient list is bound last. Combo event handlers raised by the setup above may
        ' touch IsEdited, so it is reset afterwards and the dialog opens with nothing to save.
        Me.cmbDemandList.DataSource = Me.EditSettings.DemandCollection.Demands
        Me.IsEdited = False
    End Sub

    ''' <summary>請求先情報をクリアします</summary>
    ''' <param name="demand">対象の請求先</param>
    ''' <param name="node">検索対象ノード</param>
    Private Sub ClearDemandInfomation(demand As Midarel.Entity.DemandEntity, node As System.Windows.Forms.TreeNode)
        ' This walks the zone model, so zones and units without a node are visited too.
        If TypeOf node.Tag Is Midarel.Entity.ZoneComposite Then

            For Each zone As Midarel.Entity.ZoneComposite In Me.EditSettings.ZoneSetting.GetZoneList
                Me.ClearZoneDemand(demand, zone)
            Next

            For Each indoor As Midarel.Entity.IndoorSetting In Me.EditSettings.ZoneSetting.GetIndoorList
                Me.ClearZoneDemand(demand, indoor)
            Next
        End If
    End Sub

    ''' <summary>ゾーン設定の請求先情報をクリアします</summary>
    ''' <param name="demand">対象の請求先</param>
    ''' <param name="zone">対象のゾーン設定</param>
    Private Sub ClearZoneDemand(demand As Midarel.Entity.DemandEntity, zone As Midarel.Entity.ZoneComponent)
        ' Zones of the deleted recipient become unassigned with default settings. Zones with
        ' higher numbers shift down by one to match the renumbering in DeleteDemand. For example,
        ' deleting No 2 of 4 turns 2 into 0, 3 into 2 and 4 into 3.
        If zone.DemandNo = demand.No Then
            zone.DemandNo = 0
            zone.TallyClassification = Midarel.TallyClassifications.なし
            zone.SubTotalZoneLevel = 1
        ElseIf zone.DemandNo > demand.No Then
            zone.DemandNo -= 1
        End If
    End Sub

    ''' <summary>要求項目を編集するため再帰処理を行います(ノード用)</summary>
    ''' <param name="node">編集するノード</param>
    Private Sub ChangeDemand(ByVal node As System.Windows.Forms.TreeNode)
        ' Uses the node's state after the click, so a checked node assigns the selected recipient
        ' and an unchecked one removes it.
        Dim zone As Midarel.Entity.ZoneComponent = node.Tag
        Me.ChangeDemand(zone, node.Checked)
    End Sub

    ''' <summary>要求項目を編集するため再帰処理を行います(ゾーン設定用)</summary>
    ''' <param name="zone">編集するゾーン設定</param>
    ''' <param name="isClear">クリアする場合、真（初期値）</param>
    Private Sub ChangeDemand(ByVal zone As Midarel.Entity.ZoneComponent, ByVal isClear As Boolean)
        ' isClear True assigns and False unassigns, despite its name.
        Dim demand As Midarel.Entity.DemandEntity = Me.cmbDemandList.SelectedValue

        If isClear Then
            ' Assigning touches only unassigned zones and zones already held by the selected
            ' recipient; zones of other recipients keep their owner. The subtotal level is stored
            ' as combo index + 1.
            If zone.DemandNo = 0 OrElse zone.DemandNo = demand.No Then
                zone.DemandNo = demand.No
                zone.TallyClassification = Me.cmbTallyClassification.SelectedValue
                zone.SubTotalZoneLevel = Me.cmbSubTotalLevel.SelectedIndex + 1
            End If
        Else
            ' Unassigning likewise resets only the recipient's own or unassigned zones.
            If zone.DemandNo = 0 OrElse zone.DemandNo = demand.No Then
                zone.DemandNo = 0
                zone.TallyClassification = Midarel.TallyClassifications.なし
                zone.SubTotalZoneLevel = 1
            End If
        End If

        ' Recursion follows the model's Children, not the tree nodes, so collapsed or never-loaded
        ' zones change too.
        If TypeOf zone Is Midarel.Entity.ZoneComposite Then
            Dim composite As Midarel.Entity.ZoneComposite = zone

            For Each item As Midarel.Entity.ZoneComponent In composite.Children
                Me.ChangeDemand(item, isClear)
            Next

        End If
    End Sub

    ''' <summary>親子関係の請求先を編集するため再帰処理を行います(ノード用)</summary>
    ''' <param name="node">編集するノード</param>
    Private Sub ChangeParentDemand(ByVal node As System.Windows.Forms.TreeNode)
        Dim zone As Midarel.Entity.ZoneComponent = node.Tag
        Me.ChangeParentDemand(zone, node.Checked)
    End Sub

    ''' <summary>親子関係の請求先を編集するため再帰処理を行います(ゾーン設定用)</summary>
    ''' <param name="zone">編集するゾーン設定</param>
    ''' <param name="isClear">クリアする場合、真（初期値）</param>
    Private Sub ChangeParentDemand(ByVal zone As Midarel.Entity.ZoneComponent, ByVal isClear As Boolean)
        ' Runs upward from a group. GetZone is used here to find the group's parent, and the walk
        ' ends when it returns Nothing at the top.
        If TypeOf zone Is Midarel.Entity.ZoneComposite Then
            Dim composite As Midarel.Entity.ZoneComposite = zone
            Dim parent As Midarel.Entity.ZoneComposite = Me.EditSettings.ZoneSetting.GetZone(composite)

            If parent IsNot Nothing Then

                Dim isMixDemand As Boolean = False
                Dim frontChild As Midarel.Entity.ZoneComponent = Nothing

                ' frontChild is the first sibling with a recipient. isMixDemand turns True once a
                ' later sibling holds a different one. For example, siblings 0, 2, 2 give
                ' frontChild No 2 and no mix, while siblings 2, 3 give a mix.
                For Each item As Midarel.Entity.ZoneComponent In parent.Children

                    If TypeOf item Is Midarel.Entity.ZoneComponent AndAlso item.DemandNo <> 0 Then
                        If frontChild Is Nothing Then
                            frontChild = item
                        End If

                        If frontChild.DemandNo <> item.DemandNo Then
                            isMixDemand = True
                            Exit For
                        End If

                    End If
                Next

                ' When assigning, the parent copies frontChild's recipient, tally and level if it
                ' is unassigned, already matches, or its children are not mixed. A mixed parent
                ' holding a third recipient keeps it.
                If isClear Then
                    If parent.DemandNo = 0 OrElse _
                        parent.DemandNo = frontChild.DemandNo OrElse _
                        Not isMixDemand Then

                        parent.DemandNo = frontChild.DemandNo
                        parent.TallyClassification = frontChild.TallyClassification
                        parent.SubTotalZoneLevel = frontChild.SubTotalZoneLevel
                    End If
                Else
                    ' When unassigning, the parent takes the first remaining assigned child's
                    ' values, or is reset when no child has a recipient left.
                    If frontChild Is Nothing Then
                        parent.DemandNo = 0
                        parent.TallyClassification = Midarel.TallyClassifications.なし
                        parent.SubTotalZoneLevel = 1
                    Else
                        parent.DemandNo = frontChild.DemandNo
                        parent.TallyClassification = frontChild.TallyClassification
                        parent.SubTotalZoneLevel = frontChild.SubTotalZoneLevel
                    End If
                End If

                ' Indoor units directly under the parent receive the same assign or unassign as
                ' the clicked group.
                For Each item As Midarel.Entity.ZoneComponent In parent.Children
                    If TypeOf item Is Midarel.Entity.IndoorSetting Then
                        Me.ChangeDemand(item, isClear)
                    End If
                Next

                ' Repeats the recomputation one level higher, up to the root.
                Me.ChangeParentDemand(parent, isClear)
            End If
        End If
    End Sub

    ''' <summary>小計レベルを編集するため再帰処理を行います(ノード用)</summary>
    ''' <param name="node">編集するノード</param>
    Private Sub ChangeSubTotalLevel(ByVal node As System.Windows.Forms.TreeNode)
        Dim zone As Midarel.Entity.ZoneComponent = node.Tag
        Me.ChangeSubTotalLevel(zone)
    End Sub

    ''' <summary>小計レベルを編集するため再帰処理を行います(ゾーン設定用)</summary>
    ''' <param name="zone">編集するゾーン設定</param>
    Private Sub ChangeSubTotalLevel(ByVal zone As Midarel.Entity.ZoneComponent)
        ' Same pattern as ChangeTallyClassification: only zones assigned to the selected recipient
        ' get the combo's level, stored as index + 1.
        Dim demand As Midarel.Entity.DemandEntity = Me.cmbDemandList.SelectedValue

        If zone.DemandNo = demand.No Then
            zone.SubTotalZoneLevel = Me.cmbSubTotalLevel.SelectedIndex + 1
        End If

        If TypeOf zone Is Midarel.Entity.ZoneComposite Then
            Dim composite As Midarel.Entity.ZoneComposite = zone

            For Each item As Midarel.Entity.ZoneComponent In composite.Children
                Me.ChangeSubTotalLevel(item)
            Next

        End If

        ' Set at every recursion level; the last write wins, and it has no effect while _isRun is
        ' set.
        Me.IsEdited = True
    End Sub

    ''' <summary>集計区分を編集するため再帰処理を行います(ノード用)</summary>
    ''' <param name="node">編集するノード</param>
    Private Sub ChangeTallyClassification(ByVal node As System.Windows.Forms.TreeNode)
        Dim zone As Midarel.Entity.ZoneComponent = node.Tag
        Me.ChangeTallyClassification(zone)
    End Sub

    ''' <summary>集計区分を編集するため再帰処理を行います(ゾーン設定用)</summary>
    ''' <param name="zone">編集するゾーン設定</param>
    Private Sub ChangeTallyClassification(ByVal zone As Midarel.Entity.ZoneComponent)
        ' Reads the selected recipient on every call, so the caller must ensure one is selected.
        Dim demand As Midarel.Entity.DemandEntity = Me.cmbDemandList.SelectedValue

        If zone.DemandNo = demand.No Then
            zone.TallyClassification = Me.cmbTallyClassification.SelectedValue
        End If

        If TypeOf zone Is Midarel.Entity.ZoneComposite Then
            Dim composite As Midarel.Entity.ZoneComposite = zone

            For Each item As Midarel.Entity.ZoneComponent In composite.Children
                Me.ChangeTallyClassification(item)
            Next

        End If

        ' Marks the data edited, unless cmbDemandList_SelectedIndexChanged has muted the flag
        ' through _isRun.
        Me.IsEdited = True
    End Sub

    ''' <summary>請求先情報を削除します</summary>
    Private Sub DeleteDemand()
        ' Deletion needs a selection and confirmation with OK through the message manager.
        If Me.cmbDemandList.SelectedIndex >= 0 AndAlso Me.MessageManager.Show(301, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            Try
                Me.ZoneTreeView.BeginUpdate()

                Dim demand As Midarel.Entity.DemandEntity = Me.cmbDemandList.SelectedValue

                ' Clears and renumbers the zones before the recipient list changes, while
                ' demand.No still refers to the deleted recipient.
                Me.ClearDemandInfomation(demand, Me.ZoneTreeView.Nodes(0))
                Me.EditSettings.DemandCollection.Demands.Remove(demand)

                ' Closes the gap in numbering so numbers stay equal to list position + 1, matching
                ' the zone shift done by ClearZoneDemand.
                For Each item As Midarel.Entity.DemandEntity In Me.EditSettings.DemandCollection.Demands
                    If item.No > demand.No Then
                        item.No -= 1
                    End If
                Next

                ' Keeps the selection at the same position after the list is refreshed. For
                ' example, deleting index 2 of three items leaves two, so index 1, the new last
                ' item, is selected. An empty list stays at -1.
                Dim index As Integer = Me.cmbDemandList.SelectedIndex
                Me.UpdateDemandList()
                Me.cmbDemandList.SelectedIndex = -1

                If Me.cmbDemandList.Items.Count > index Then
                    Me.cmbDemandList.SelectedIndex = index
                ElseIf Me.cmbDemandList.Items.Count > 0 Then
                    Me.cmbDemandList.SelectedIndex = Me.cmbDemandList.Items.Count - 1
                End If
                Me.IsEdited = True
            Finally
                Me.ZoneTreeView.EndUpdate()
            End Try
        End If
    End Sub

    ''' <summary>請求先情報を編集します</summary>
    Private Sub EditDemand()
        Using dialog As DemandNameSettingDialog = New DemandNameSettingDialog()

            dialog.SystemDefault = SystemDefault

            ' Renaming requires a selected recipient; the dialog opens with its current name.
            Dim demand As Midarel.Entity.DemandEntity = Me.cmbDemandList.SelectedValue
            dialog.DemandName = demand.Name
            ' A cancelled dialog or an unchanged name ends here without marking anything edited.
            If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK OrElse _
                String.Equals(demand.Name, dialog.DemandName) Then
                Exit Sub
            End If

            ' A name already used by any recipient is rejected without a message.
            For Each item As Midarel.Entity.DemandEntity In Me.EditSettings.DemandCollection.Demands
                If String.Equals(item.Name, dialog.DemandName) Then
                    Exit Sub
                End If
            Next
            demand.Name = dialog.DemandName
        End Using
        ' The position is read after the rename and restored after the list refresh, so the
        ' renamed recipient stays selected.
        Dim index As Integer = Me.cmbDemandList.SelectedIndex
        Me.UpdateDemandList()
        Me.cmbDemandList.SelectedIndex = index

        Me.IsEdited = True
    End Sub

    ''' <summary>指定した親ノードの子供ノードを生成して返します。</summary>
    ''' <param name="node">親ノード</param>
    ''' <returns>子供ノード</returns>
    Private Function GetChild(ByVal node As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNode()
        ' Only group children of a ZoneComposite tag produce nodes. A group is added only if its
        ' depth, the parent's Level + 1, is within SubTotalLevel. For example, with SubTotalLevel
        ' 2 the root's children and grandchildren appear, but nothing deeper.
        Dim parent As Midarel.Entity.ZoneComposite = node.Tag
        Dim groupNodes As List(Of System.Windows.Forms.TreeNode) = New List(Of System.Windows.Forms.TreeNode)
        Dim indoorNodes As List(Of System.Windows.Forms.TreeNode) = New List(Of System.Windows.Forms.TreeNode)

        If TypeOf parent Is Midarel.Entity.ZoneComposite Then
            Dim composite As Midarel.Entity.ZoneComposite = parent

            For Each item As Midarel.Entity.ZoneComponent In composite.Children
                Dim child As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode
                child.Text = item.ToString
                child.Tag = item

                If TypeOf item Is Midarel.Entity.ZoneComposite Then
                    Dim group As Midarel.Entity.ZoneComposite = item
                    If (node.Level + 1) <= Me.EditSettings.LevelSetting.SubTotalLevel Then
                        ' A group gets a placeholder child only when its GetZoneList has more than
                        ' one entry. The placeholder makes the node expandable, and BeforeExpand
                        ' replaces it. Because it has no Tag, ShowDemandInfomation skips it.
                        If group.GetZoneList.Count > 1 Then
                            '展開可能にするためダミーノードを追加
                            child.Nodes.Add(String.Empty)
                        End If
                        groupNodes.Add(child)
                    End If
                End If
            Next
        End If

        groupNodes.AddRange(indoorNodes)

        Return groupNodes.ToArray
    End Function

    ''' <summary>ファイルを保存します。</summary>
    Private Sub Save()
        ' The recipient list is copied as a clone, so later edits to EditSettings do not reach the
        ' master until the next save.
        Me.MasterSettings.DemandCollection = Me.EditSettings.DemandCollection.Clone

        ' Zones are paired by index, which assumes both GetZoneList calls return the same zones in
        ' the same order. The edit list must also be at least as long as the master list.
        Dim masterList As List(Of Midarel.Entity.ZoneComposite) = Me.MasterSettings.ZoneSetting.GetZoneList
        Dim editList As List(Of Midarel.Entity.ZoneComposite) = Me.EditSettings.ZoneSetting.GetZoneList
        Dim count As Integer = masterList.Count - 1

        For index As Integer = 0 To count
            masterList.Item(index).DemandNo = editList.Item(index).DemandNo
            masterList.Item(index).TallyClassification = editList.Item(index).TallyClassification
            masterList.Item(index).SubTotalZoneLevel = editList.Item(index).SubTotalZoneLevel
        Next

        ' Indoor units are copied the same way, paired by index, carrying recipient, tally and
        ' subtotal level.
        Dim masterIndoors As List(Of Midarel.Entity.IndoorSetting) = Me.MasterSettings.ZoneSetting.GetIndoorList
        Dim editIndoors As List(Of Midarel.Entity.IndoorSetting) = Me.EditSettings.ZoneSetting.GetIndoorList
        count = masterIndoors.Count - 1

        For index As Integer = 0 To count
            masterIndoors.Item(index).DemandNo = editIndoors.Item(index).DemandNo
            masterIndoors.Item(index).TallyClassification = editIndoors.Item(index).TallyClassification
            masterIndoors.Item(index).SubTotalZoneLevel = editIndoors.Item(index).SubTotalZoneLevel
        Next

        Me.MasterSettings.DemandCollection = Me.EditSettings.DemandCollection.Clone
        ' After saving, the save buttons are disabled and the dialog is marked to return OK when
        ' it closes.
        Me.IsEdited = False
        _isUpdated = True
    End Sub

    ''' <summary>請求先情報をツリービューに表示します</summary>
    Private Sub ShowDemandInfomation()

        ' With no selection, SelectedValue is not a recipient, so the tree is drawn with no target
        ' and nothing is greyed out for another owner.
        If TypeOf Me.cmbDemandList.SelectedValue Is Midarel.Entity.DemandEntity Then
            Dim demand As Midarel.Entity.DemandEntity = Me.cmbDemandList.SelectedValue
            Me.ShowDemandInfomation(Me.ZoneTreeView.Nodes(0), demand)
        Else
            Me.ShowDemandInfomation(Me.ZoneTreeView.Nodes(0), Nothing)
        End If
    End Sub

    ''' <summary>ノードに請求先情報を表示します</summary>
    ''' <param name="node">対象ノード</param>
    ''' <param name="demand">請求先情報</param>
    Private Sub ShowDemandInfomation(ByVal node As System.Windows.Forms.TreeNode, ByVal demand As Midarel.Entity.DemandEntity)

        If TypeOf node.Tag Is Midarel.Entity.ZoneComponent Then
            Dim zone As Midarel.Entity.ZoneComponent = node.Tag

            ' An assigned zone shows its recipient's name, looked up at DemandNo - 1 on the
            ' assumption that numbers equal list position + 1. For example, DemandNo 3 reads item
            ' 2.
            If zone.DemandNo <> 0 Then
                node.Checked = True
                node.ToolTipText = Me.EditSettings.DemandCollection.Demands.Item(zone.DemandNo - 1).Name
                node.ImageKey = "on"
            Else
                node.Checked = False
                node.ToolTipText = String.Empty
                node.ImageKey = "off"
            End If

            ' Zones owned by a recipient other than the selected one are greyed out with the
            ' "none" icon; NodeMouseClick ignores grey nodes.
            If demand IsNot Nothing _
                AndAlso zone.DemandNo <> 0 _
                AndAlso zone.DemandNo <> demand.No Then
                node.ForeColor = System.Drawing.SystemColors.GrayText
                node.ImageKey = "none"
            Else
                node.ForeColor = System.Drawing.SystemColors.WindowText
            End If

            If TypeOf zone Is Midarel.Entity.ZoneComposite Then
                Dim composite As Midarel.Entity.ZoneComposite = zone
                Dim isChildMix As Boolean = False
                Dim isTargetDemand As Boolean = False

                ' Every sub-zone in GetZoneList except the group itself is compared with the
                ' group's first direct child. A mix is flagged only when both numbers are non-zero
                ' and differ. isTargetDemand records whether any sub-zone belongs to the selected
                ' recipient.
                For Each item As Midarel.Entity.ZoneComposite In composite.GetZoneList
                    If Not Object.ReferenceEquals(item, composite) Then
                        If Not isChildMix Then
                            If composite.Children.Item(0).DemandNo <> item.DemandNo _
                                AndAlso composite.Children.Item(0).DemandNo <> 0 _
                                AndAlso item.DemandNo <> 0 Then
                                isChildMix = True
                            End If
                        End If

                        If Not isTargetDemand Then
                            If demand IsNot Nothing Then
                                If item.DemandNo = demand.No Then
                                    isTargetDemand = True
                                End If
                            End If
                        End If
                    End If
                Next

                ' A mixed group is shown checked and grey. Its icon is "mix" when the selected
                ' recipient owns part of it and "none" when it does not.
                If isChildMix Then
                    node.Checked = True
                    node.ForeColor = System.Drawing.SystemColors.GrayText
                    If isTargetDemand Then
                        node.ImageKey = "mix"
                    Else
                        node.ImageKey = "none"
                    End If
                End If
            End If

            ' Copied so the node keeps the same icon when it is selected.
            node.SelectedImageKey = node.ImageKey

            ' Recursion covers only nodes already loaded into the tree; children of collapsed
            ' groups are redrawn when BeforeExpand rebuilds them.
            For Each item As System.Windows.Forms.TreeNode In node.Nodes
                Me.ShowDemandInfomation(item, demand)
            Next

        End If
    End Sub

    ''' <summary>請求先情報をリストボックスに更新します</summary>
    Private Sub UpdateDemandList()
        ' Refreshing the list's currency manager makes the combo reread the recipient list after
        ' an add, delete or rename (a suspend and resume of the binding does not under Mono).
        With DirectCast(Me.cmbDemandList.BindingContext.Item(Me.EditSettings.DemandCollection.Demands), CurrencyManager)
            .Refresh()
        End With
    End Sub

#End Region


End Class

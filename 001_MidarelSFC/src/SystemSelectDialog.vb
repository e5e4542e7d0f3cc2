' A dialog for picking a system type and then one of that type's corresponding models. Initialize
' reads the initial type, fills the model combo and only then attaches the type-change handler,
' which refills the models on each later change. On OK, Execute copies the chosen model's number
' and target server type into fields that the caller reads through the read-only properties. Until
' OK succeeds, those values stay at their defaults.
Imports PSC.Framework.Util
Imports Midarel.Common.Util.ParsingUtils
Imports Midarel.SFC.Utility
Imports Midarel.SFC.Sheets
Imports PSC.Framework.UI.Forms
Imports PSC.Framework.Common
Imports Midarel.SFC.Common
Imports Midarel.Common
Imports Midarel.Entity

''' <summary>
''' システム選択画面
''' </summary>
''' <remarks></remarks>
Partial Public Class SystemSelectDialog
    Inherits BaseWindow

#Region " フィールド "
    ''' <summary>
    ''' -1 is the value until Initialize reads the combo box.
    ''' </summary>
    Private _systemType As SystemTypes = -1      'システム形式
    Private _serverType As ServerTypes = ServerTypes.None    '設定ファイル形式
    Private _systemModelNo As Integer = 0        '対応機種No 
#End Region

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#Region " プロパティ "
    ''' <summary>
    ''' システム形式を返す
    ''' </summary>
    ''' <value>システム形式</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SystemType() As SystemTypes
        Get
            Return _systemType
        End Get
    End Property

    ''' <summary>
    ''' サーバータイプを返す
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ServerType() As ServerTypes
        Get
            Return _serverType
        End Get
    End Property

    ''' <summary>
    ''' システム機種No
    ''' </summary>
    ''' <value>システム機種No</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SystemModelNo() As Integer
        Get
            Return _systemModelNo
        End Get
    End Property

#End Region

#Region " イベントハンドラ "
    ''' <summary>
    ''' システム形式変更イベントハンドラ
    ''' </summary>
    ''' <param name="sender">システム形式コンボボックス</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SystemTypeComboBox_SelectedIndexChanged(ByVal sender As Object, _
        ByVal e As EventArgs)
        ' Failures are shown to the user instead of propagating out of the event.
        Try
            'システム形式選択時処理
            _systemType = CType(SystemTypeComboBox.SelectedValue, SystemTypes)

            'システム形式に応じてシステム機種コンボボックス内容を変更する
            ChangeModelName()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' OKボタンクリック時処理
    ''' </summary>
    ''' <param name="sender">ボタン</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OKActionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKActionButton.Click
        Try
            'OK処理実行
            Execute()

            'ウィンドウを閉じる
            Me.Close()

        Catch ex As Exception
            ShowException(ex)
            ' The DialogResult is reset to None so that a failed OK is not reported as a confirmed
            ' choice.
            Me.DialogResult = System.Windows.Forms.DialogResult.None

        End Try
    End Sub
#End Region

#Region " 機能 "

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        ' The handler is attached after the first ChangeModelName call, so the initial fill does
        ' not run through it.
        MyBase.Initialize()

        'ステータスバー非表示
        Me.BasicStatusBar1.Visible = False

        'システム形式を設定
        _systemType = CType(SystemTypeComboBox.SelectedValue, SystemTypes)

        'システム形式に応じて、対応機種名を設定する
        ChangeModelName()

        'システム形式変更時イベントを設定
        AddHandler SystemTypeComboBox.SelectedIndexChanged, AddressOf SystemTypeComboBox_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' システム形式に応じてシステム機種コンボボックス内容を変更する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeModelName()
        ' Each type change rebinds the model combo to a fresh list for the current _systemType.
        Dim correspondenceModels As Entity.CorrespondenceModelCollection = Parameter.SystemModelNameEntity.GetCorrespondenceModelCollection(_systemType)
        Me.ModelNameComboBox.DataSource = correspondenceModels.ToList()
        Me.ModelNameComboBox.DisplayMember = "ModelName"
        ' With one model or none the combo stays disabled, and no default selection is applied.
        Me.ModelNameComboBox.Enabled = correspondenceModels.Count > 1

        If Me.ModelNameComboBox.Enabled Then
            SetModelName(correspondenceModels.GetDefaultModel())
        End If

    End Sub

    ''' <summary>
    ''' システム機種を設定する
    ''' </summary>
    ''' <param name="setModel">設定する情報</param>
    ''' <remarks></remarks>
    Private Sub SetModelName(ByVal setModel As Entity.CorrespondenceModel)

        If setModel Is Nothing Then
            Exit Sub
        End If

        ' The cast relies on DataSource being the List assigned in ChangeModelName.
        Dim datas As List(Of Entity.CorrespondenceModel) = DirectCast(ModelNameComboBox.DataSource, List(Of Entity.CorrespondenceModel))
        For i As Integer = 0 To datas.Count - 1
            ' Models are matched by No. If none matches, the current selection is left unchanged.
            If datas(i).No = setModel.No Then
                ModelNameComboBox.SelectedIndex = i
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' 選択されたシステムに応じた既定ファイルを開く
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Execute()

        'システム形式を設定
        Dim selectedModel As Entity.CorrespondenceModel = CType(Me.ModelNameComboBox.SelectedValue, Entity.CorrespondenceModel)
        ' With no ValueMember set, SelectedValue is the bound model item itself. If it is Nothing,
        ' this line throws, and the OK handler reports the error.
        _systemModelNo = selectedModel.No
        _serverType = selectedModel.TargetServerType

    End Sub
#End Region

End Class

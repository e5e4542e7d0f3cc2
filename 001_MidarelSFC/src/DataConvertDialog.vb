' Converts a settings file from one system model to another. Choosing a source path (typed or
' browsed) reads that file's settings and checks that its model exists, matches the country and
' may be used as a source. It then selects the file's system type and model in the source combos,
' and that system type is copied into the destination system combo. Each system and model combo
' lists only entries whose default setting carries the needed source or destination flag. The
' convert button is enabled only when the source file exists, a destination path is given and the
' two paths differ. A successful run sets IsConverted.
Option Explicit On 
Option Strict On

Imports PSC.Framework.Globalization
Imports PSC.Framework.Globalization.Localizer
Imports PSC.Framework.Collections.CollectionExtensions
Imports Midarel.Components.ObjectExtensions
Imports Midarel.SFC.CollectionExtensions
Imports Midarel.SFC.Logging
Imports Midarel.SFC.Entity

Public Partial Class DataConvertDialog
    Inherits BaseWindow

#Region "フィールド"
    ''' <summary>
    ''' Changed only through IsSelectedValidSource, so that every change also refreshes the convert
    ''' button.
    ''' </summary>
    Private _isSelectedValidSource As Boolean = False
#End Region

#Region "プロパティ"
    Private Property IsSelectedValidSource() As Boolean
        Get
            Return Me._isSelectedValidSource
        End Get
        Set(ByVal value As Boolean)
            ' The button is recomputed only on a real change, so setting the same value twice does
            ' no extra work.
            If Me._isSelectedValidSource <> value Then
                Me._isSelectedValidSource = value
                ChangeConvertionEnabled()
            End If
        End Set
    End Property
    ''' <summary>
    ''' 変換が実行されたかどうかを得ます。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property IsConverted() As Boolean = False
#End Region

    ''' <summary>
    ''' DataConvertDialogオブジェクトを生成します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

    End Sub

#Region "システム種類やモデルの設定"
    ''' <summary>
    ''' システム種類を選択したら、対応するモデル名一覧を設定します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SourceSystemComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceSystemComboBox.SelectedIndexChanged
        ' While the list is being bound, SelectedValue can be Nothing or not yet an Int32; the
        ' check keeps the DirectCast to SystemTypes from running on such a value.
        If Me.SourceSystemComboBox.SelectedValue IsNot Nothing AndAlso TypeOf Me.SourceSystemComboBox.SelectedValue Is Int32 Then
            ChangeModelName(Me.SourceModelComboBox, DirectCast(Me.SourceSystemComboBox.SelectedValue, SystemTypes), ConvertionUses.Source)
            ' If this value is in the destination list and the selection changes,
            ' DestinationSystemComboBox_SelectedIndexChanged runs and refills the destination
            ' models to match.
            Me.DestinationSystemComboBox.SelectedValue = Me.SourceSystemComboBox.SelectedValue
        End If
    End Sub

    ''' <summary>
    ''' 変換元ファイル名が変わったら、システム選択状態を初期化し、再設定します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SourceFilePathTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceFilePathTextBox.TextChanged
        ' Cleared before the check so the button stays disabled while it runs; if
        ' CheckSourceFilePath throws, the assignment below is never reached and the exception goes to
        ' whatever code set the path text.
        Me.IsSelectedValidSource = False
        ' May throw if the file's settings cannot be read, its model or country does not match, or
        ' the model is not allowed as a source.
        CheckSourceFilePath()
        ' Reached only when the check did not throw, so an unusable file leaves the flag False
        ' even though the file exists.
        Me.IsSelectedValidSource = System.IO.File.Exists(Me.SourceFilePathTextBox.Text)
    End Sub

    ''' <summary>
    ''' Setting the path text raises SourceFilePathTextBox_TextChanged, so exceptions from
    ''' CheckSourceFilePath also end up here. ApplicationException goes to ShowApplicationException;
    ''' anything else goes to ShowException.
    ''' </summary>
    Private Sub SourceBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceBrowseButton.Click
        Try
            Using dialog As New OpenFileDialog
                dialog.Filter = GetFileDialogFilter(Me.SourceModelComboBox)
                dialog.FileName = Me.SourceFilePathTextBox.Text
                If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    Me.SourceFilePathTextBox.Text = dialog.FileName
                End If
            End Using
        Catch ex As ApplicationException
            Me.ShowApplicationException(ex)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub DestinationSystemComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationSystemComboBox.SelectedIndexChanged
        If Me.DestinationSystemComboBox.SelectedValue IsNot Nothing AndAlso TypeOf Me.DestinationSystemComboBox.SelectedValue Is Int32 Then
            ChangeModelName(Me.DestinationModelComboBox, DirectCast(Me.DestinationSystemComboBox.SelectedValue, SystemTypes), ConvertionUses.Destination)
        End If
    End Sub

    ''' <summary>
    ''' The destination path is part of the enabling rule (not empty, not equal to the source), so
    ''' every edit rechecks the button.
    ''' </summary>
    Private Sub DestinationFilePathTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationFilePathTextBox.TextChanged
        ChangeConvertionEnabled()
    End Sub

    Private Sub DestinationBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationBrowseButton.Click
        Try
            Using dialog As New SaveFileDialog
                dialog.Filter = GetFileDialogFilter(Me.DestinationModelComboBox)
                dialog.FileName = Me.DestinationFilePathTextBox.Text
                If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    Me.DestinationFilePathTextBox.Text = dialog.FileName
                End If
            End Using
        Catch ex As System.Exception
            Me.ShowException(ex)
            ' Clearing the path raises TextChanged, so the convert button is switched off after
            ' any failure, including a missing model selection.
            Me.DestinationFilePathTextBox.Clear()
        End Try
    End Sub

#End Region

#Region "コマンドの実行"
    ''' <summary>
    ''' If Convert throws, Execute stops before setting IsConverted, so the property stays False.
    ''' </summary>
    Private Sub ConvertActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConvertActionButton.Click
        '変換実行
        Try
            Execute()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' コントロールの初期化処理を行います。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' At this point IsSelectedValidSource is still False, so the button always starts
        ' disabled.
        ChangeConvertionEnabled()

        ' The combo's DataSource must already be a List(Of ResourceItem) here, or the DirectCast
        ' inside SetSupportedSystemTypes throws.
        ' 変換先も変換先に使える機種のあるシステム種類だけ（変換元の選択が変換先を選ぶので先に絞る）
        SetSupportedSystemTypes(Me.DestinationSystemComboBox, ConvertionUses.Destination)
        ' Replacing the DataSource can select the first entry. That fills the source models and
        ' copies the system type into the destination combo, which has already been filtered.
        SetSupportedSystemTypes(Me.SourceSystemComboBox, ConvertionUses.Source)

    End Sub

    ''' <summary>
    ''' 選択されたシステム種類に対応したモデル名をコンボボックスに設定します。
    ''' </summary>
    ''' <param name="modelComboBox"></param>
    ''' <param name="selectedSystemType"></param>
    ''' <remarks></remarks>
    Private Sub ChangeModelName(ByVal modelComboBox As ComboBox, ByVal selectedSystemType As Midarel.SystemTypes, ByVal convertion As ConvertionUses)
        ' Only models whose default setting allows this use, source or destination, are listed.
        Dim models As CorrespondenceModelCollection = GetSupportedModels(selectedSystemType, convertion)
        modelComboBox.DataSource = models.ToList()
        modelComboBox.DisplayMember = "ModelName"
        ' A list with one model is shown but locked, and an empty list is disabled too; the user
        ' can choose only when there are at least two models.
        modelComboBox.Enabled = models.Count > 1
    End Sub

    ''' <summary>
    ''' システム種類に応じてサポートしている型番のリストを返します。
    ''' </summary>
    ''' <param name="systemType">システムの種類</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSupportedModels(ByVal systemType As SystemTypes, ByVal convertion As ConvertionUses) As CorrespondenceModelCollection
        Dim correspondenceModels As CorrespondenceModelCollection = Parameter.SystemModelNameEntity.GetCorrespondenceModelCollection(systemType)
        Dim supportedModels As New CorrespondenceModelCollection()
        For Each model As CorrespondenceModel In correspondenceModels
            ' This is a flag test: the model passes only if every bit of convertion is set in its
            ' Convertion. A model flagged only for Destination is therefore left out when Source
            ' is asked for.
            If (model.DefaultSetting.Convertion And convertion) = convertion Then
                supportedModels.Add(model)
            End If
        Next
        Return supportedModels
    End Function

    ''' <summary>
    ''' 変換可能なシステム種類のコンボボックス要素を変換可能なもののみ残す
    ''' </summary>
    ''' <param name="systemComboBox">システム種類コンボボックス</param>
    ''' <remarks></remarks>
    Private Sub SetSupportedSystemTypes(ByVal systemComboBox As ComboBox, ByVal convertion As ConvertionUses)
        Dim supportedItems As New List(Of ResourceItem)
        '全てのシステム種類の中から、変換可能なもののみを抽出
        '全てのシステム種類はシステム種類コンボのアイテム（対応する型番が０の時は除外）
        For Each item As ResourceItem In DirectCast(systemComboBox.DataSource, List(Of ResourceItem))
            ' A system type stays listed only if at least one of its models supports this use.
            If GetSupportedModels(DirectCast(item.Value, SystemTypes), convertion).Count > 0 Then
                supportedItems.Add(item)
            End If
        Next
        systemComboBox.DataSource = supportedItems
        ' As with the model combo, the system combo is editable only when there is more than one
        ' choice.
        systemComboBox.Enabled = supportedItems.Count > 1
    End Sub

    ''' <summary>
    ''' ファイルダイアログのフィルターに設定する文字列を得ます。
    ''' </summary>
    ''' <param name="modelComboBox"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFileDialogFilter(ByVal modelComboBox As ComboBox) As String
        ' With no ValueMember set, SelectedValue is the CorrespondenceModel item itself. If
        ' nothing is selected, model is Nothing and the next line throws, which the browse
        ' handlers catch.
        Dim model As CorrespondenceModel = DirectCast(modelComboBox.SelectedValue, CorrespondenceModel)
        Dim setting As SystemModelDefault = New Manager.SystemModelDefaultManager().GetSystemModelDefault(model.SystemType, model.No, True)
        '拡張子で判断
        Dim extensions As New List(Of String)
        extensions.Add(String.Format("*.{0}", setting.FileExtension))
        ' A single pattern is built, for example "*.abc" for extension "abc". It is inserted into
        ' the display text of message 5 to form the dialog filter.
        Return String.Format(Me.MessageManager.GetMessage(5), String.Join(";", extensions.ToArray))
    End Function

    ''' <summary>
    ''' 変換元（ファイル）の設定内容をチェックし、それにあった設定にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckSourceFilePath()
        '変換元の設定内容をチェックし、それにあった設定にする
        If String.IsNullOrEmpty(Me.SourceFilePathTextBox.Text) Then
            ' With no path, the combos keep their selection and the caller marks the source as
            ' invalid.
            Return
        End If
        If Not System.IO.File.Exists(Me.SourceFilePathTextBox.Text) Then
            Return
        End If
        Dim setting As Midarel.Entity.Settings = New Manager.SettingManager().Read(Me.SourceFilePathTextBox.Text)
        If setting Is Nothing Then
            ' This is InvalidOperationException, not ApplicationException, so the browse handler
            ' shows it through ShowException.
            Throw New InvalidOperationException(Me.MessageManager.GetMessage(2)) '設定が取得できない
        End If
        Dim systemModel As Entity.SystemModelDefault = New Manager.SystemModelDefaultManager().GetSystemModelDefault(setting.SystemType, setting.SystemModelNo, False)
        ' The file's country type must equal the country of its model's default setting; a missing
        ' model fails here too.
        If systemModel Is Nothing OrElse (systemModel.CountryType <> setting.CountryType) Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(111))  '設定がロードできない、または仕向け地が不整合
        End If
        ' A model that exists and matches can still be refused as a conversion source.
        If systemModel.AllowConvertionAsSource = False Then
            Throw New ApplicationException(Me.MessageManager.GetMessage(2101))
        End If
        '=== 元のコンボ設定
        Me.SourceSystemComboBox.SelectedValue = Convert.ToInt32(setting.SystemType)
        ' Called directly because setting SelectedValue to an already selected value raises no
        ' event. This way the source models are still reloaded and the destination system still
        ' synchronised.
        SourceSystemComboBox_SelectedIndexChanged(Me.SourceSystemComboBox, EventArgs.Empty) '変換先を同一に設定
        '型番を指定
        Me.SetModelName(Me.SourceModelComboBox, setting.SystemType, setting.SystemModelNo)
    End Sub

    ''' <summary>
    ''' 変換ボタンの有効設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeConvertionEnabled()
        ' The paths are compared as text ignoring case, so "C:\Data\A.set" and "c:\data\a.SET"
        ' count as the same file and keep the button disabled.
        Me.ConvertActionButton.Enabled = Me.IsSelectedValidSource AndAlso _
                                    (Not String.IsNullOrEmpty(Me.DestinationFilePathTextBox.Text)) AndAlso _
                                    (Not System.String.Equals(Me.SourceFilePathTextBox.Text, Me.DestinationFilePathTextBox.Text, StringComparison.InvariantCultureIgnoreCase))
    End Sub

    ''' <summary>
    ''' システム種類とモデルNOに応じてモデル名を設定します。
    ''' </summary>
    ''' <param name="modelComboBox"></param>
    ''' <param name="systemType"></param>
    ''' <param name="modelNo"></param>
    ''' <remarks></remarks>
    Private Sub SetModelName(ByVal modelComboBox As ComboBox, ByVal systemType As SystemTypes, ByVal modelNo As Int32)
        ' If no model matches the type and number, this gives Nothing and the overload below
        ' leaves the selection as it is.
        Dim model As CorrespondenceModel = Parameter.SystemModelNameEntity.GetCorrespondenceModel(systemType, modelNo)
        SetModelName(modelComboBox, model)
    End Sub

    ''' <summary>
    ''' モデルに指定したモデル名を設定します。
    ''' </summary>
    ''' <param name="modelComboBox"></param>
    ''' <param name="setModel"></param>
    ''' <remarks></remarks>
    Private Sub SetModelName(ByVal modelComboBox As ComboBox, ByVal setModel As CorrespondenceModel)
        If setModel Is Nothing Then
            Return
        End If
        ' The DataSource must be the List(Of CorrespondenceModel) assigned in ChangeModelName, or
        ' this DirectCast throws.
        Dim dataSource As List(Of CorrespondenceModel) = DirectCast(modelComboBox.DataSource, List(Of CorrespondenceModel))
        For i As Integer = 0 To dataSource.Count - 1
            ' Matching is by model No only; the first match wins, and with no match the current
            ' selection stays.
            If dataSource(i).No = setModel.No Then
                '発見
                modelComboBox.SelectedIndex = i
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' 選択された内容で変換を実行します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Execute()
        '選択されたシステムのモデル
        Dim linkSystemModel As CorrespondenceModel = DirectCast(Me.SourceModelComboBox.SelectedValue, CorrespondenceModel)
        ' Both models come from the combo selections, which CheckSourceFilePath and the system
        ' combos set up beforehand.
        Dim linkDestinationSystemModel As CorrespondenceModel = DirectCast(Me.DestinationModelComboBox.SelectedValue, CorrespondenceModel)
        '変換実行
        Dim controller As New Midarel.SFC.Controller.ConvertController(Parameter)
        ' The arguments are source path, source model, destination path and destination model, in
        ' that order; any exception goes back to ConvertActionButton_Click.
        controller.Convert(Me.SourceFilePathTextBox.Text, _
                           linkSystemModel, _
                           Me.DestinationFilePathTextBox.Text, _
                           linkDestinationSystemModel)
        '完了してから値を再表示
        Me.MessageManager.Show(2102, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Set only after Convert returns and the completion message is shown, so callers can tell
        ' that a conversion finished.
        Me.IsConverted = True
        Return
    End Sub

End Class

Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' 機種エディタ画面
''' 機種モデル対応表（CorrespondenceModelManager が読む XML）の機種を 1 行ずつ、属性を列にして編集します。
''' 保存すると対応表を読み直し、パラメータの機種モデル対応表を置き換えます。
''' </summary>
''' <remarks></remarks>
Partial Public Class ModelEditorMainWindow
    Inherits BaseWindow

#Region " 定数 "
    ''' <summary>対応表の 1 機種の要素名</summary>
    Private Const ModelElementName As String = "Model"
#End Region

#Region " フィールド "
    ''' <summary>編集中の対応表</summary>
    Private _document As XDocument
    ''' <summary>対応表のファイル</summary>
    Private _filePath As String
#End Region

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#Region " イベントハンドラ "
    ''' <summary>
    ''' 保存ボタンクリック時処理
    ''' </summary>
    Private Sub SaveActionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveActionButton.Click
        Try
            Save()
            MessageManager.Show(3, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じるボタンクリック時処理
    ''' </summary>
    Private Sub CloseActionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseActionButton.Click
        Me.Close()
    End Sub
#End Region

#Region " 機能 "
    ''' <summary>
    ''' 初期化（対応表を読み込んで一覧に展開）
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' Save writes back to this same path, so the editor always edits the file the manager
        ' reads.
        _filePath = Manager.CorrespondenceModelManager.FilePath
        _document = XDocument.Load(_filePath)

        '全ての機種の属性を列にする（最初に現れた順）
        Me.ModelGridView.Columns.Clear()
        ' Columns are the union of attribute names in first-seen order; for example, models with
        ' attributes a,b and b,c give columns a,b,c.
        For Each element As XElement In _document.Root.Elements(ModelElementName)
            For Each attribute As XAttribute In element.Attributes()
                Dim name As String = attribute.Name.LocalName
                If Not Me.ModelGridView.Columns.Contains(name) Then
                    Me.ModelGridView.Columns.Add(name, name)
                End If
            Next
        Next

        ' Each row's Tag holds its XElement, so Save edits that element in place and keeps its
        ' child elements.
        Me.ModelGridView.Rows.Clear()
        '行の Tag に元の要素を持つ（子要素は保存時にそのまま残す）
        For Each element As XElement In _document.Root.Elements(ModelElementName)
            Dim index As Integer = Me.ModelGridView.Rows.Add()
            Me.ModelGridView.Rows(index).Tag = element
            For Each attribute As XAttribute In element.Attributes()
                ' A cell whose column the model lacks stays empty, and Save then leaves that
                ' attribute absent.
                Me.ModelGridView.Rows(index).Cells(attribute.Name.LocalName).Value = attribute.Value
            Next
        Next
    End Sub

    ''' <summary>
    ''' 一覧の内容で対応表を書き換え、読み直します。
    ''' 読み直せない内容（システム種別の誤りなど）や既定値の無い機種があれば元の対応表に戻し、メッセージ 1901 を返します。
    ''' </summary>
    Public Sub Save()
        ' Commits a cell still being edited, so its value is read below.
        Me.ModelGridView.EndEdit()

        Dim models As New List(Of XElement)
        For Each row As DataGridViewRow In Me.ModelGridView.Rows
            If row.IsNewRow Then
                Continue For
            End If
            '追加した行は新しい要素、元からある行は元の要素の属性を書き換える
            Dim element As XElement = TryCast(row.Tag, XElement)
            ' Rows the user added have no Tag and become new Model elements.
            If element Is Nothing Then
                element = New XElement(ModelElementName)
            End If
            For Each column As DataGridViewColumn In Me.ModelGridView.Columns
                '空欄の属性は消す
                Dim value As String = Convert.ToString(row.Cells(column.Index).Value)
                ' SetAttributeValue with Nothing removes the attribute. A whitespace-only cell is
                ' not empty, so it is trimmed and stored as an empty attribute.
                If String.IsNullOrEmpty(value) Then
                    element.SetAttributeValue(column.Name, Nothing)
                Else
                    element.SetAttributeValue(column.Name, value.Trim())
                End If
            Next
            models.Add(element)
        Next

        '機種の要素だけを一覧の順に入れ替える（削除した行の要素は消える。コメントなどは残す）
        Dim original As String = System.IO.File.ReadAllText(_filePath)
        ' Root.Add appends the Model elements after the root's other children, so they end up in
        ' grid order after any comments.
        _document.Root.Elements(ModelElementName).Remove()
        _document.Root.Add(models)
        _document.Save(_filePath)

        Try
            ' A fresh manager re-reads the file just written, so any content it cannot parse
            ' raises here and lands in the Catch.
            Dim table As Entity.SystemModelNameEntity = New Manager.CorrespondenceModelManager().Read()
            '既定値（SystemModelDefault.xml）の無い機種は新規作成で作れない
            Dim defaults As New Manager.SystemModelDefaultManager()
            ' Every model is checked, so one model without a default fails the whole save.
            For Each model As Entity.CorrespondenceModel In table.Models
                defaults.GetSystemModelDefault(model.SystemType, model.No, True)
            Next
            ' The shared table is replaced only after the re-read and every check succeed.
            Parameter.SystemModelNameEntity = table
        Catch ex As Exception
            ' Only the file is restored. _document and the grid keep the edited content, so the
            ' user can correct it and save again.
            System.IO.File.WriteAllText(_filePath, original)
            ' Message 1901 carries the inner message. The Save button handler shows it through its
            ' ApplicationException branch, and completion message 3 is not shown.
            Throw New ApplicationException(MessageManager.GetMessage(1901, ex.Message), ex)
        End Try
    End Sub
#End Region

End Class

Imports System.IO
Imports System.Text
Imports System.Xml.Linq
Imports System.Xml.Serialization

''' <summary>
''' エンジニアファイル画面
''' 設定ファイルの全ての設定値を項目の木で表示し、テキストファイル（エンジニアファイル）に出力します。
''' </summary>
''' <remarks></remarks>
Partial Public Class EngineerFileMainWindow
    Inherits BaseWindow

#Region " フィールド "
    ''' <summary>表示中の設定ファイル</summary>
    Private _filePath As String = String.Empty
#End Region

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#Region " イベントハンドラ "
    ''' <summary>
    ''' 開くボタンクリック時処理
    ''' </summary>
    Private Sub OpenActionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenActionButton.Click
        ' The ApplicationException raised by OpenFile for an unreadable file is shown with
        ' ShowApplicationException; anything else is shown with ShowException.
        Try
            Using dialog As New OpenFileDialog
                dialog.Filter = MessageManager.GetMessage(6)
                ' Cancelling leaves the current tree and file path unchanged.
                If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                OpenFile(dialog.FileName)
            End Using
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 出力ボタンクリック時処理
    ''' </summary>
    Private Sub OutputActionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OutputActionButton.Click
        Try
            Using dialog As New SaveFileDialog
                dialog.Filter = MessageManager.GetMessage(7)
                dialog.DefaultExt = "txt"
                ' Suggests the opened file's name with .txt: "C:\data\site.xml" → "site.txt".
                dialog.FileName = Path.GetFileNameWithoutExtension(_filePath) & ".txt"
                If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                ' Writes the text of the tree as it is shown now, in UTF-8.
                System.IO.File.WriteAllText(dialog.FileName, MakeText(), Encoding.UTF8)
            End Using
            ' Shown only after the write succeeded, because an exception jumps straight to the
            ' Catch.
            MessageManager.Show(3, MessageBoxButtons.OK, MessageBoxIcon.Information)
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
    ''' 初期化
    ''' </summary>
    Protected Overrides Sub Initialize()
        ' Output stays disabled until OpenFile has built a tree.
        MyBase.Initialize()
        ' ファイルを開くまで出力できない
        Me.OutputActionButton.Enabled = False
    End Sub

    ''' <summary>
    ''' 設定ファイルを読み込み、設定値の木を作ります。
    ''' </summary>
    ''' <param name="filePath">設定ファイル</param>
    Public Sub OpenFile(ByVal filePath As String)
        ' Read returns Nothing when the file cannot be read as settings. The check comes before
        ' any field or control changes, so a failed open keeps the previous file on screen.
        Dim settings As Midarel.Entity.Settings = New Manager.SettingManager().Read(filePath)
        If settings Is Nothing Then
            '設定が取得できない
            Throw New ApplicationException(MessageManager.GetMessage(2))
        End If

        _filePath = filePath
        Me.FilePathLabel.Text = filePath
        ' BeginUpdate, with EndUpdate in Finally, keeps the tree from redrawing for each added
        ' node and makes sure drawing resumes even if building fails.
        Me.SettingTreeView.BeginUpdate()
        Try
            Me.SettingTreeView.Nodes.Clear()
            '読み込んだ設定値を設定ファイルと同じ XML にして項目にする
            Dim text As New StringWriter
            Dim serializer As New XmlSerializer(GetType(Midarel.Entity.Settings))
            ' XmlSerializer turns the settings object into XML text, which XDocument parses so the
            ' tree can follow its elements and attributes.
            serializer.Serialize(text, settings)
            AddNode(Me.SettingTreeView.Nodes, XDocument.Parse(text.ToString()).Root)
            ' AddNode always adds exactly one node for the root, so Nodes(0) exists; only the
            ' first level is opened.
            Me.SettingTreeView.Nodes(0).Expand()
        Finally
            Me.SettingTreeView.EndUpdate()
        End Try
        Me.OutputActionButton.Enabled = True
    End Sub

    ''' <summary>
    ''' 要素を木の項目にします。値だけの要素は「名前 = 値」、属性は「名前 = 値」の子項目です。
    ''' </summary>
    ''' <param name="nodes">追加先</param>
    ''' <param name="element">設定値の要素</param>
    Private Shared Sub AddNode(ByVal nodes As TreeNodeCollection, ByVal element As XElement)
        ' A leaf element with no attributes becomes one line: <Port>502</Port> gives "Port = 502".
        If Not element.HasElements AndAlso Not element.HasAttributes Then
            nodes.Add(String.Format("{0} = {1}", element.Name.LocalName, element.Value))
            Return
        End If
        Dim node As TreeNode = nodes.Add(element.Name.LocalName)
        For Each attribute As XAttribute In element.Attributes()
            ' 名前空間の宣言は設定値ではない
            If attribute.IsNamespaceDeclaration Then
                Continue For
            End If
            node.Nodes.Add(String.Format("{0} = {1}", attribute.Name.LocalName, attribute.Value))
        Next
        ' Children are added after the element's attributes, so attribute lines come first under
        ' each node.
        For Each child As XElement In element.Elements()
            AddNode(node.Nodes, child)
        Next
    End Sub

    ''' <summary>
    ''' 設定値の木をエンジニアファイルのテキスト（1 行 1 項目、階層は字下げ）にします。
    ''' </summary>
    Public Function MakeText() As String
        Dim text As New StringBuilder
        ' Starts at level 0 with the top-level nodes.
        AppendText(text, Me.SettingTreeView.Nodes, 0)
        Return text.ToString()
    End Function

    Private Shared Sub AppendText(ByVal text As StringBuilder, ByVal nodes As TreeNodeCollection, ByVal level As Integer)
        For Each node As TreeNode In nodes
            ' Indents two spaces per level: root "Settings", its child "  Port = 502", the next
            ' level four spaces.
            text.Append(New String(" "c, level * 2)).AppendLine(node.Text)
            AppendText(text, node.Nodes, level + 1)
        Next
    End Sub
#End Region

End Class

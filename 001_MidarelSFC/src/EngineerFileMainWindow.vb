Imports System.Collections
Imports System.IO
Imports System.Reflection
Imports System.Text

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
        Try
            Using dialog As New OpenFileDialog
                dialog.Filter = MessageManager.GetMessage(6)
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
                dialog.FileName = Path.GetFileNameWithoutExtension(_filePath) & ".txt"
                If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                System.IO.File.WriteAllText(dialog.FileName, MakeText(), Encoding.UTF8)
            End Using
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
        MyBase.Initialize()
        ' ファイルを開くまで出力できない
        Me.OutputActionButton.Enabled = False
    End Sub

    ''' <summary>
    ''' 設定ファイルを読み込み、設定値の木を作ります。
    ''' </summary>
    ''' <param name="filePath">設定ファイル</param>
    Public Sub OpenFile(ByVal filePath As String)
        Dim settings As Midarel.Entity.Settings = New Manager.SettingManager().Read(filePath)
        If settings Is Nothing Then
            '設定が取得できない
            Throw New ApplicationException(MessageManager.GetMessage(2))
        End If

        _filePath = filePath
        Me.FilePathLabel.Text = filePath
        Me.SettingTreeView.BeginUpdate()
        Try
            Me.SettingTreeView.Nodes.Clear()
            Dim root As TreeNode = Me.SettingTreeView.Nodes.Add(Path.GetFileName(filePath))
            AddNodes(root.Nodes, settings, New ArrayList)
            root.Expand()
        Finally
            Me.SettingTreeView.EndUpdate()
        End Try
        Me.OutputActionButton.Enabled = True
    End Sub

    ''' <summary>
    ''' オブジェクトの公開プロパティを木の項目にします。
    ''' </summary>
    ''' <param name="nodes">追加先</param>
    ''' <param name="target">オブジェクト</param>
    ''' <param name="parents">親のオブジェクト（循環参照を辿らないため）</param>
    Private Sub AddNodes(ByVal nodes As TreeNodeCollection, ByVal target As Object, ByVal parents As ArrayList)
        If TypeOf target Is IEnumerable Then
            Dim index As Integer = 0
            For Each item As Object In DirectCast(target, IEnumerable)
                AddNode(nodes, String.Format("[{0}]", index), item, parents)
                index += 1
            Next
            Return
        End If
        For Each prop As PropertyInfo In target.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            If prop.GetIndexParameters().Length > 0 OrElse Not prop.CanRead Then
                Continue For
            End If
            AddNode(nodes, prop.Name, prop.GetValue(target, Nothing), parents)
        Next
    End Sub

    ''' <summary>
    ''' 値を一つの項目にします。値が単純な型なら「名前 = 値」、そうでなければ子項目を持つ項目です。
    ''' </summary>
    Private Sub AddNode(ByVal nodes As TreeNodeCollection, ByVal name As String, ByVal value As Object, ByVal parents As ArrayList)
        If IsSimple(value) Then
            nodes.Add(String.Format("{0} = {1}", name, FormatValue(value)))
            Return
        End If
        ' 親と同じオブジェクトは辿らない
        For Each parent As Object In parents
            If Object.ReferenceEquals(parent, value) Then
                Return
            End If
        Next
        Dim node As TreeNode = nodes.Add(name)
        parents.Add(value)
        AddNodes(node.Nodes, value, parents)
        parents.RemoveAt(parents.Count - 1)
        If TypeOf value Is ICollection Then
            node.Text = String.Format("{0} ({1})", name, DirectCast(value, ICollection).Count)
        End If
    End Sub

    Private Shared Function IsSimple(ByVal value As Object) As Boolean
        Return value Is Nothing OrElse TypeOf value Is String OrElse value.GetType().IsPrimitive _
            OrElse value.GetType().IsEnum OrElse TypeOf value Is Decimal OrElse TypeOf value Is DateTime _
            OrElse TypeOf value Is System.Net.IPAddress
    End Function

    Private Shared Function FormatValue(ByVal value As Object) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 設定値の木をエンジニアファイルのテキスト（1 行 1 項目、階層は字下げ）にします。
    ''' </summary>
    Public Function MakeText() As String
        Dim text As New StringBuilder
        AppendText(text, Me.SettingTreeView.Nodes, 0)
        Return text.ToString()
    End Function

    Private Shared Sub AppendText(ByVal text As StringBuilder, ByVal nodes As TreeNodeCollection, ByVal level As Integer)
        For Each node As TreeNode In nodes
            text.Append(New String(" "c, level * 2)).AppendLine(node.Text)
            AppendText(text, node.Nodes, level + 1)
        Next
    End Sub
#End Region

End Class

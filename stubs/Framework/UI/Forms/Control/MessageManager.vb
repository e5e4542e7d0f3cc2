' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.MessageManager
' (the program's message table: id -> text, and message boxes showing those texts).
' The table is Messages.xml beside the exe:
'   <Messages><Message Id="1601">text {0}</Message>...</Messages>
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class MessageManager
        Inherits Component

        ''' <summary>既定のメッセージファイル名（実行ファイルと同じフォルダ）</summary>
        Public Const DefaultFileName As String = "Messages.xml"

        ' 読み込み済みのメッセージ表（ファイルパスごと）
        Private Shared ReadOnly _tables As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

        Private _resource As String
        Private _owner As IWin32Window

        ''' <summary>
        ''' メッセージファイルのパス。Nothing または空なら実行ファイルと同じフォルダの Messages.xml。
        ''' </summary>
        <DefaultValue(CStr(Nothing))>
        Public Property Resource() As String
            Get
                Return _resource
            End Get
            Set(ByVal value As String)
                _resource = value
            End Set
        End Property

        ''' <summary>メッセージボックスの親ウィンドウ（タイトルにはそのテキストを使います）</summary>
        <Browsable(False)>
        Public Property Owner() As IWin32Window
            Get
                Return _owner
            End Get
            Set(ByVal value As IWin32Window)
                _owner = value
            End Set
        End Property

        ''' <summary>
        ''' メッセージ ID のテキストを返します。args があれば String.Format で埋め込みます。
        ''' 表に無い ID は Nothing を返します。
        ''' </summary>
        ''' <param name="id">整数、列挙体のメンバー、または文字列の ID</param>
        Public Function GetMessage(ByVal id As Object, ByVal ParamArray args() As Object) As String
            Dim text As String = Nothing
            If Not GetTable().TryGetValue(ToKey(id), text) Then
                Return Nothing
            End If
            If args IsNot Nothing AndAlso args.Length > 0 Then
                Return String.Format(text, args)
            End If
            Return text
        End Function

        ''' <summary>メッセージ ID のテキストをメッセージボックスで表示し、押されたボタンを返します。</summary>
        Public Function Show(ByVal id As Object,
                             Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK,
                             Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None,
                             Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
            Dim caption As String = Application.ProductName
            Dim ownerControl As System.Windows.Forms.Control = TryCast(_owner, System.Windows.Forms.Control)
            If ownerControl IsNot Nothing Then
                caption = ownerControl.Text
            End If
            Return MessageBox.Show(_owner, GetMessage(id), caption, buttons, icon, defaultButton)
        End Function

        Private Shared Function ToKey(ByVal id As Object) As String
            If id Is Nothing Then
                Return String.Empty
            End If
            If TypeOf id Is String Then
                Return DirectCast(id, String)
            End If
            ' 列挙体と数値は数値の ID
            Return Convert.ToInt64(id, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Function GetTable() As Dictionary(Of String, String)
            Dim path As String = _resource
            If String.IsNullOrEmpty(path) Then
                path = IO.Path.Combine(Util.AppUtils.GetAppPath(), DefaultFileName)
            End If
            SyncLock _tables
                Dim table As Dictionary(Of String, String) = Nothing
                If Not _tables.TryGetValue(path, table) Then
                    table = Load(path)
                    _tables.Add(path, table)
                End If
                Return table
            End SyncLock
        End Function

        Private Shared Function Load(ByVal path As String) As Dictionary(Of String, String)
            Dim table As New Dictionary(Of String, String)
            ' ファイルが無ければ空の表（どの ID も Nothing）
            If Not File.Exists(path) Then
                Return table
            End If
            Dim doc As New XmlDocument()
            doc.Load(path)
            For Each node As XmlElement In doc.SelectNodes("/Messages/Message")
                table(node.GetAttribute("Id")) = node.InnerText
            Next
            Return table
        End Function

    End Class

End Namespace

' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.PositionManager
' (a window's position and size kept in the user's data folder between runs).
Imports System.IO

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class PositionManager

        Private ReadOnly _form As Form

        Public Sub New(ByVal form As Form)
            _form = form
        End Sub

        ''' <summary>保存ファイル（ユーザーのデータフォルダ\会社名\製品名\フォーム名.position.xml）</summary>
        Public ReadOnly Property FilePath() As String
            Get
                Dim root As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                Return Path.Combine(root, Application.CompanyName, Application.ProductName, _form.Name & ".position.xml")
            End Get
        End Property

        ''' <summary>保存された位置とサイズを戻します。保存が無ければ何もしません。</summary>
        Public Sub Load()
            If Not File.Exists(FilePath) Then
                Return
            End If
            Dim entity As PositionEntity = New Serialization.XmlFileSerializer(Of PositionEntity)().Deserialize(FilePath)
            _form.StartPosition = FormStartPosition.Manual
            _form.Location = New Point(entity.Left, entity.Top)
            If _form.FormBorderStyle = FormBorderStyle.Sizable OrElse _form.FormBorderStyle = FormBorderStyle.SizableToolWindow Then
                _form.Size = New Size(entity.Width, entity.Height)
            End If
            If entity.Maximized Then
                _form.WindowState = FormWindowState.Maximized
            End If
        End Sub

        ''' <summary>現在の位置とサイズ（最大化・最小化中は元の位置とサイズ）を保存します。</summary>
        Public Sub Save()
            Dim bounds As Rectangle = If(_form.WindowState = FormWindowState.Normal, _form.Bounds, _form.RestoreBounds)
            Dim entity As New PositionEntity With {
                .Left = bounds.Left, .Top = bounds.Top, .Width = bounds.Width, .Height = bounds.Height,
                .Maximized = (_form.WindowState = FormWindowState.Maximized)}
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
            Call New Serialization.XmlFileSerializer(Of PositionEntity)().Serialize(FilePath, entity)
        End Sub

        ''' <summary>保存する位置とサイズ</summary>
        Public Class PositionEntity
            Public Left As Integer
            Public Top As Integer
            Public Width As Integer
            Public Height As Integer
            Public Maximized As Boolean
        End Class

    End Class

End Namespace

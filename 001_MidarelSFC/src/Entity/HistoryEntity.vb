Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 開いた・保存した設定ファイルの履歴の 1 件と、その出力先フォルダ（新しい順）。
    ''' </summary>
    Public Class HistoryEntity

        ''' <summary>
        ''' Full path of the opened or saved settings file. FileName is derived from it.
        ''' </summary>
        Public Property FilePath As String = String.Empty

        Public ReadOnly Property FileName As String
            Get
                ' Computed on every read from FilePath, so it always follows the current path. For
                ' example, "C:\work\site.xml" gives "site.xml".
                Return IO.Path.GetFileName(Me.FilePath)
            End Get
        End Property

        ''' <summary>
        ''' SystemType and ServerType both start as None until the entry is filled in.
        ''' </summary>
        Public Property SystemType As SystemTypes = SystemTypes.None

        Public Property ServerType As ServerTypes = ServerTypes.None

        Public Property SystemModelNo As Integer

        ''' <summary>最後に開いた・保存した日時</summary>
        Public Property UpdateDate As Date

        ''' <summary>出力先フォルダ（新しい順）</summary>
        Public Property OutputPath As New List(Of String)

    End Class

End Namespace

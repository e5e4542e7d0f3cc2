Imports System.IO
Imports System.Text
Imports Midarel.Entity

Namespace File

    ''' <summary>
    ''' ファイル一覧のログ（trend.txt など）を読む。1 行に「ファイル名 タブ サイズ」。
    ''' ファイル名はログのあるフォルダからの相対パスで、区切りは "/"。
    ''' </summary>
    Public Class LogStream
        Implements IDisposable

        Private ReadOnly _reader As StreamReader

        ''' <param name="path">ログファイルのパス</param>
        ''' <param name="systemType">ログを書いたシステム種別（書式はどのシステムも同じ）</param>
        Public Sub New(ByVal path As String, ByVal systemType As SystemTypes)
            _reader = New StreamReader(path, Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' 全行を読んで logs に加える。空行は読み飛ばす。
        ''' </summary>
        Public Sub Read(ByVal logs As LogCollection)
            Dim line As String = _reader.ReadLine()
            While line IsNot Nothing
                If line.Trim().Length > 0 Then
                    Dim fields() As String = line.Split(ControlChars.Tab)
                    logs.Add(New LogEntity With {.FileName = fields(0), .Size = Long.Parse(fields(1).Trim())})
                End If
                line = _reader.ReadLine()
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _reader.Dispose()
        End Sub

    End Class

End Namespace

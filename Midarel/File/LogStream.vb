Imports System.IO
Imports System.Text
Imports Midarel.Entity

Namespace File

    ''' <summary>
    ''' ファイル一覧のログ（trend.txt、追加ファイルのログなど）を読み書きする。1 行に
    ''' 「ファイル名 タブ サイズ」（書く時は続けて タブ 最終更新日時）。
    ''' ファイル名はログのあるフォルダからの相対パス（追加ファイルのログでは絶対パス）で、区切りは "/"。
    ''' </summary>
    Public Class LogStream
        Implements IDisposable

        ''' <summary>
        ''' Only one of these is opened: the reading constructor sets _reader, the writing one
        ''' _writer, and the other stays Nothing.
        ''' </summary>
        Private ReadOnly _reader As StreamReader
        Private ReadOnly _writer As StreamWriter

        ''' <param name="path">ログファイルのパス</param>
        ''' <param name="systemType">ログを書いたシステム種別（書式はどのシステムも同じ）</param>
        Public Sub New(ByVal path As String, ByVal systemType As SystemTypes)
            ' Opens the existing file as UTF-8; a missing file raises FileNotFoundException here.
            _reader = New StreamReader(path, Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' 書き出し用に開く（ファイルは作り直す）。
        ''' </summary>
        ''' <param name="path">ログファイルのパス</param>
        ''' <param name="templatePath">機種のテンプレート（書式はどの機種も同じ）</param>
        Public Sub New(ByVal path As String, ByVal templatePath As String)
            ' Append is False, so any existing file is truncated; UTF8Encoding(False) writes no
            ' byte order mark.
            _writer = New StreamWriter(path, False, New UTF8Encoding(False))
        End Sub

        ''' <summary>
        ''' logs を 1 件 1 行で書く。
        ''' </summary>
        Public Sub Write(ByVal logs As LogCollection)
            For Each log As LogEntity In logs
                ' Fields are tab-separated; in the date format, '/' and ':' are replaced by the
                ' current culture's date and time separators.
                _writer.WriteLine(String.Join(ControlChars.Tab, log.FileName, log.Size.ToString(), log.LastWriteDate.ToString("yyyy/MM/dd HH:mm:ss")))
            Next
        End Sub

        ''' <summary>
        ''' 全行を読んで logs に加える。空行は読み飛ばす。
        ''' </summary>
        Public Sub Read(ByVal logs As LogCollection)
            Dim line As String = _reader.ReadLine()
            While line IsNot Nothing
                ' Lines that are empty or only whitespace are skipped.
                If line.Trim().Length > 0 Then
                    Dim fields() As String = line.Split(ControlChars.Tab)
                    ' Only name and size are read and any date field is ignored; a line without a
                    ' tab raises IndexOutOfRangeException, and a non-numeric size raises
                    ' FormatException.
                    logs.Add(New LogEntity With {.FileName = fields(0), .Size = Long.Parse(fields(1).Trim())})
                End If
                line = _reader.ReadLine()
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposes whichever of the two was opened.
            If _reader IsNot Nothing Then _reader.Dispose()
            If _writer IsNot Nothing Then _writer.Dispose()
        End Sub

    End Class

End Namespace

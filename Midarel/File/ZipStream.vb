Imports System.IO
Imports System.IO.Compression

Namespace File

    ''' <summary>
    ''' zip ファイルを読み取り専用で開き、エントリの有無を調べる。
    ''' </summary>
    Public Class ZipStream
        Implements IDisposable

        Private ReadOnly _archive As ZipArchive

        Public Sub New(ByVal path As String)
            ' The archive stays open, holding the file, until Dispose.
            _archive = ZipFile.OpenRead(path)
        End Sub

        ''' <summary>
        ''' 指定した名前のエントリがあれば True。区切りは "/" と "\" のどちらでもよく、大文字小文字は区別しない。
        ''' </summary>
        Public Function Exists(ByVal entryName As String) As Boolean
            ' Both sides are normalized to '/' and compared ordinally ignoring case, so
            ' 'Logs\Trend.txt' matches 'logs/trend.txt'; a folder entry stored as 'logs/' does not
            ' match 'logs'.
            Dim name As String = entryName.Replace("\"c, "/"c)
            ' Every call scans all entries.
            For Each entry As ZipArchiveEntry In _archive.Entries
                If String.Equals(entry.FullName.Replace("\"c, "/"c), name, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _archive.Dispose()
        End Sub

    End Class

End Namespace

Imports System.IO
Imports System.Text

Namespace Common

    ''' <summary>
    ''' 例外をトレースログ（実行フォルダの Trace.log）に追記します。
    ''' </summary>
    Public NotInheritable Class Trace

        ''' <summary>
        ''' The file name is combined with the application's folder on each write.
        ''' </summary>
        Private Const FileName As String = "Trace.log"

        ''' <summary>
        ''' A single shared lock serializes appends from all threads in the process, so entries do
        ''' not interleave.
        ''' </summary>
        Private Shared ReadOnly _lock As New Object

        Private Sub New()
        End Sub

        ''' <summary>例外を日時付きでトレースログに書き込みます。</summary>
        Public Shared Sub Write(ByVal ex As Exception)
            Dim path As String = IO.Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath(), FileName)
            Dim sb As New StringBuilder
            ' Each entry starts with a local timestamp. ex.ToString adds the exception type,
            ' message, stack trace and inner exceptions.
            sb.AppendFormat("[{0:yyyy/MM/dd HH:mm:ss}] ", DateTime.Now)
            sb.AppendLine(ex.ToString())
            SyncLock _lock
                ' AppendAllText creates the file if it is missing. Any I/O exception reaches the
                ' caller.
                System.IO.File.AppendAllText(path, sb.ToString(), Encoding.UTF8)
            End SyncLock
        End Sub

    End Class

End Namespace

' Turns each reported script action into a timestamped text entry showing its service and request.
' If the action failed, it adds the exception details and writes the exception to the trace. The
' entry is then appended to DebugTextBox.
Imports System.Text
Imports PSC.Framework.Net.Scripts

Public Class DebugWindow
    Inherits BaseWindow

#Region "メソッド"

    ''' <summary>
    ''' アクションの実行時を処理する
    ''' </summary>
    Public Sub ActionExecution(ByVal sender As Object, ByVal e As PSC.Framework.Net.Scripts.ActionExecutionEventArgs)
        Try
            Dim sb As StringBuilder = New StringBuilder
            ' In VB the "\n" here is a literal backslash-n marker, not a line break; the replace
            ' calls below turn it into CrLf.
            sb.AppendFormat("[{0}]\n", DateTime.Now)
            sb.AppendFormat(" Service={0}", e.Action.Service)
            sb.AppendFormat(" Request={0}", e.Action.Request)
            sb.Append("\n")

            'フォーマット変換
            sb = sb.Replace(ControlChars.CrLf, String.Empty)
            ' Line breaks inside Service or Request were stripped just before this, so the header
            ' stays on one line. Running this swap first would let the strip remove these breaks
            ' too.
            sb = sb.Replace("\n", ControlChars.CrLf)

            ' Exception lines are added after the strip, so CrLf inside the message or stack trace
            ' is kept.
            If e.Exception IsNot Nothing Then
                sb.AppendFormat("(HashCode)  0x{0:X}\n", e.Exception.GetHashCode)
                sb.AppendFormat("(Source)    {0}\n", e.Exception.Source)
                sb.AppendFormat("(Name)      {0}\n", e.Exception.TargetSite.Name)
                sb.AppendFormat("(Exception) {0}\n", e.Exception.Message)
                sb.AppendFormat("(StackTrace)\n{0}\n", e.Exception.StackTrace)

                'フォーマット変換
                sb = sb.Replace("\n", ControlChars.CrLf)

                'トレース出力
                Common.Trace.Write(e.Exception)
            End If

            DebugTextBox.AppendText(sb.ToString)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
    End Sub

#End Region

End Class

''' <summary>
''' Logs script action executions into DebugTextBox. Each entry is a timestamped line with the
''' service and request, followed by exception details when the action failed. Those failures are
''' also written to the trace, and any error while building the entry is reported through
''' ShowException.
''' </summary>
Public Class DebugWindow

#Region " Constructors "

    Public Sub New()
        MyBase.New()
        '此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
#End Region

#Region " Other Methods "

    Public Sub ActionExecution(ByVal sender As Object, ByVal e As PSC.Framework.Net.Scripts.ActionExecutionEventArgs)

        Try
            Dim message As New System.Text.StringBuilder
            message.AppendFormat("[{0}]\n", Date.Now)

            message.AppendFormat(" Service={0}", e.Action.Service)
            message.AppendFormat(" Request={0}", e.Action.Request)
            message.Append("\n")

            ' In VB "\n" is a literal backslash-n, used here as a line marker. Real CR/LF pairs
            ' inside the service or request text are stripped first, so "a" CRLF "b" becomes "ab".
            ' Only then do the markers become line breaks.
            message = message.Replace(vbCrLf, String.Empty)
            message = message.Replace("\n", vbCrLf)

            If Not e.Exception Is Nothing Then

                message.AppendFormat("(HashCode)  0x{0:X}\n", e.Exception.GetHashCode)
                message.AppendFormat("(Source)    {0}\n", e.Exception.Source)
                message.AppendFormat("(Name)      {0}\n", e.Exception.TargetSite.Name)
                message.AppendFormat("(Exception) {0}\n", e.Exception.Message)
                message.AppendFormat("(StackTrace)\n{0}\n", e.Exception.StackTrace)

                ' The exception lines were appended after the first pass, so their markers need a
                ' second replacement. Line breaks inside StackTrace survive because this pass
                ' strips nothing.
                message = message.Replace("\n", vbCrLf)

                Midarel.Common.Trace.Write(e.Exception)
            End If

            Me.DebugTextBox.AppendText(message.ToString)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region
End Class

Imports System.IO
Imports System.Net
Imports System.Text
Imports PSC.Framework.Net.Scripts

Namespace Net.Scripts

    ''' <summary>
    ''' Sends actions to a controller: each action is a POST to http://address:port/Service.
    ''' The body is the request text, or, for an action that sends a file, the file itself (then
    ''' the request names the file in the path: /Service/request). The reply body is the result;
    ''' for an action that receives a file it is written to that file. A controller that refuses
    ''' answers with an error status and its reason as the body.
    ''' </summary>
    Public Class ActionClient

        Private Const BlockSize As Integer = 65536
        Private ReadOnly _baseAddress As String

        Public Sub New(ByVal address As String, ByVal port As Integer)
            _baseAddress = String.Format("http://{0}:{1}/", address, port)
        End Sub

        ''' <summary>
        ''' Runs one action. started gets the byte count of a file transfer before it begins,
        ''' transferred the bytes of each block as it goes. Returns the reply text ("" for a
        ''' received file). Any failure comes back as ScriptException for the action.
        ''' </summary>
        Public Function Execute(ByVal action As ActionEntity, ByVal request As String, ByVal sendPath As String, ByVal receivePath As String,
                                ByVal started As Action(Of Long), ByVal transferred As Action(Of Long)) As String
            Try
                Dim url As String = _baseAddress & action.Service
                If Not String.IsNullOrEmpty(sendPath) Then
                    url &= "/" & Uri.EscapeDataString(request)
                End If

                Dim web As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                web.Method = "POST"
                web.Proxy = Nothing
                web.Timeout = Threading.Timeout.Infinite
                web.ReadWriteTimeout = 600000
                web.AllowWriteStreamBuffering = False

                If Not String.IsNullOrEmpty(sendPath) Then
                    Using file As New FileStream(sendPath, FileMode.Open, FileAccess.Read)
                        web.ContentType = "application/octet-stream"
                        web.ContentLength = file.Length
                        started(file.Length)
                        Using body As Stream = web.GetRequestStream()
                            Copy(file, body, transferred)
                        End Using
                    End Using
                Else
                    Dim bytes As Byte() = Encoding.UTF8.GetBytes(request)
                    web.ContentType = "text/plain; charset=utf-8"
                    web.ContentLength = bytes.Length
                    Using body As Stream = web.GetRequestStream()
                        body.Write(bytes, 0, bytes.Length)
                    End Using
                End If

                Using response As HttpWebResponse = CType(web.GetResponse(), HttpWebResponse)
                    Using reply As Stream = response.GetResponseStream()
                        If Not String.IsNullOrEmpty(receivePath) Then
                            Directory.CreateDirectory(Path.GetDirectoryName(receivePath))
                            started(response.ContentLength)
                            Using file As New FileStream(receivePath, FileMode.Create, FileAccess.Write)
                                CheckLength(Copy(reply, file, transferred), response.ContentLength)
                            End Using
                            Return String.Empty
                        End If
                        Using text As New MemoryStream()
                            CheckLength(Copy(reply, text, Sub(count As Long)
                                                              End Sub), response.ContentLength)
                            Return Encoding.UTF8.GetString(text.ToArray())
                        End Using
                    End Using
                End Using

            Catch ex As WebException When ex.Response IsNot Nothing
                ' 拒否: the controller's reason is the body of the error reply.
                Using response As WebResponse = ex.Response
                    Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                        Throw New ScriptException(action, reader.ReadToEnd(), ex)
                    End Using
                End Using
            Catch ex As ScriptException
                Throw
            Catch ex As Exception
                Throw New ScriptException(action, ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Copies source to its end; returns the bytes copied.
        ''' </summary>
        Private Shared Function Copy(ByVal source As Stream, ByVal destination As Stream, ByVal transferred As Action(Of Long)) As Long
            Dim buffer(BlockSize - 1) As Byte
            Dim total As Long = 0
            Dim count As Integer = source.Read(buffer, 0, buffer.Length)
            Do While count > 0
                destination.Write(buffer, 0, count)
                transferred(count)
                total += count
                count = source.Read(buffer, 0, buffer.Length)
            Loop
            Return total
        End Function

        ''' <summary>
        ''' 途中で切れた応答: a reply that ends before its Content-Length (-1: not given) fails.
        ''' </summary>
        Private Shared Sub CheckLength(ByVal received As Long, ByVal contentLength As Long)
            If contentLength >= 0 AndAlso received < contentLength Then
                Throw New IOException(String.Format("The reply ended after {0} of {1} bytes.", received, contentLength))
            End If
        End Sub

    End Class

End Namespace

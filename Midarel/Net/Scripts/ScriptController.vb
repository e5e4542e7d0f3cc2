Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Midarel.Entity
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Util

Namespace Net.Scripts

    ''' <summary>
    ''' What both programs' OperationController share: an operation's action script (one Script
    ''' of a file in Scripts\ beside the program) runs in the background, action by action,
    ''' against server.Address on the port of app setting ControllerPort. The events are raised
    ''' on the thread of SynchronizingObject.
    ''' </summary>
    Public MustInherit Class ScriptController

        ''' <summary>
        ''' Progress texts by key (an action's Message names its key).
        ''' </summary>
        Public Property Messages As Dictionary(Of String, String)
        Public Property SynchronizingObject As System.ComponentModel.ISynchronizeInvoke

        Public Event ProcessStateChanged As EventHandler(Of ProcessStateChangedEventArgs)
        Public Event ProgressChanged As EventHandler(Of ProgressChangedEventArgs)
        ''' <summary>
        ''' The program's own event numbers (see each OperationController).
        ''' </summary>
        Public Event StatusChanged As EventHandler(Of StatusChangedEventArgs)
        Public Event ActionExecution As EventHandler(Of ActionExecutionEventArgs)

        ''' <summary>
        ''' Runs run on a background thread.
        ''' </summary>
        Public Shared Sub BeginRun(ByVal run As Action)
            Dim worker As New Thread(Sub() run())
            worker.IsBackground = True
            worker.Start()
        End Sub

        ''' <summary>
        ''' The actions of Script scriptName of Scripts\fileName beside the program.
        ''' </summary>
        Protected Function ReadScript(ByVal fileName As String, ByVal scriptName As String) As List(Of ActionEntity)
            Dim folder As String = Path.GetDirectoryName(Me.GetType().Assembly.Location)
            Return ScriptFile.Read(Path.Combine(folder, "Scripts", fileName), scriptName)
        End Function

        Protected Shared Function NewClient(ByVal server As ServerEntity) As ActionClient
            Return New ActionClient(server.Address, Integer.Parse(AppUtils.GetAppSetting("ControllerPort")))
        End Function

        ''' <summary>
        ''' Runs one action through execute and keeps its reply (trimmed) under its identifier.
        ''' ActionExecution tells how it went, with the action as it was sent (its Request with the
        ''' values of getValue filled in); a failure goes on to the caller.
        ''' </summary>
        Protected Function RunAction(ByVal action As ActionEntity, ByVal getValue As Func(Of String, String), ByVal replies As Dictionary(Of String, String), ByVal execute As Func(Of String)) As String
            Dim reply As String
            Dim sent As ActionEntity = action
            Try
                sent = New ActionEntity(action.Identifier, action.Service, Resolve(action.Request, getValue)) With {
                    .Message = action.Message, .Send = action.Send, .Receive = action.Receive, .Condition = action.Condition,
                    .Pack = action.Pack, .Extract = action.Extract, .Commit = action.Commit}
                reply = execute()
            Catch ex As Exception
                Raise(Sub() RaiseEvent ActionExecution(Me, New ActionExecutionEventArgs(sent, ex)))
                Throw
            End Try
            Raise(Sub() RaiseEvent ActionExecution(Me, New ActionExecutionEventArgs(sent, Nothing)))
            replies(action.Identifier) = reply.Trim()
            Return reply
        End Function

#Region " Script values "

        ''' <summary>
        ''' Replaces each {Name} of a script text by the operation's value of that name.
        ''' </summary>
        Protected Shared Function Resolve(ByVal text As String, ByVal getValue As Func(Of String, String)) As String
            If String.IsNullOrEmpty(text) Then Return text
            Return Regex.Replace(text, "\{(\w+)\}", Function(m As Match) getValue(m.Groups(1).Value))
        End Function

        Protected Shared Function ResolvePath(ByVal text As String, ByVal getValue As Func(Of String, String)) As String
            If String.IsNullOrEmpty(text) Then Return Nothing
            Return Resolve(text, getValue).Replace("/"c, Path.DirectorySeparatorChar)
        End Function

        ''' <summary>
        ''' An action runs when its condition is empty, is identifier=reply of an earlier action
        ''' that answered so, or is a name isSet holds.
        ''' </summary>
        Protected Shared Function IsWanted(ByVal condition As String, ByVal replies As Dictionary(Of String, String), ByVal isSet As Func(Of String, Boolean)) As Boolean
            If String.IsNullOrEmpty(condition) Then Return True
            If condition.Contains("=") Then
                Dim parts As String() = condition.Split("="c)
                Dim reply As String = Nothing
                Return replies.TryGetValue(parts(0), reply) AndAlso reply = parts(1)
            End If
            Return isSet(condition)
        End Function

        Protected Function GetMessage(ByVal key As String) As String
            Dim text As String = Nothing
            If key IsNot Nothing AndAlso Messages IsNot Nothing Then
                Messages.TryGetValue(key, text)
            End If
            Return text
        End Function

#End Region

#Region " Files "

        ''' <summary>
        ''' A temporary zip of the files (path, name in the zip); the caller deletes it.
        ''' </summary>
        Protected Shared Function PackFiles(ByVal files As IEnumerable(Of KeyValuePair(Of String, String))) As String
            Dim zipPath As String = Path.GetTempFileName()
            System.IO.File.Delete(zipPath)
            Using archive As ZipArchive = ZipFile.Open(zipPath, ZipArchiveMode.Create)
                For Each file As KeyValuePair(Of String, String) In files
                    archive.CreateEntryFromFile(file.Key, file.Value)
                Next
            End Using
            Return zipPath
        End Function

        ''' <summary>
        ''' Unpacks a zip received into its folder (over files of the same name) and removes it.
        ''' </summary>
        Protected Shared Sub ExtractFiles(ByVal zipPath As String)
            Dim folder As String = Path.GetDirectoryName(zipPath)
            Using archive As ZipArchive = ZipFile.OpenRead(zipPath)
                For Each entry As ZipArchiveEntry In archive.Entries.Where(Function(x) x.Name.Length > 0)
                    Dim target As String = Path.Combine(folder, entry.FullName.Replace("/"c, Path.DirectorySeparatorChar))
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    entry.ExtractToFile(target, True)
                Next
            End Using
            System.IO.File.Delete(zipPath)
        End Sub

        ''' <summary>
        ''' A reply of KEY=value lines.
        ''' </summary>
        Protected Shared Function ReadValues(ByVal reply As String) As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)
            For Each line As String In reply.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim index As Integer = line.IndexOf("="c)
                If index > 0 Then result(line.Substring(0, index)) = line.Substring(index + 1)
            Next
            Return result
        End Function

#End Region

#Region " Events "

        Protected Sub OnProcessStateChanged(ByVal state As ProcessState, ByVal message As String, ByVal ex As Exception)
            Raise(Sub() RaiseEvent ProcessStateChanged(Me, New ProcessStateChangedEventArgs(state, message, ex)))
        End Sub

        Protected Sub OnProgressChanged(ByVal percentage As Integer, ByVal message As String)
            Raise(Sub() RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(percentage, message)))
        End Sub

        Protected Sub OnStatusChanged(ByVal eventType As Integer, ByVal server As ServerEntity, Optional ByVal ex As Exception = Nothing)
            Raise(Sub() RaiseEvent StatusChanged(Me, New StatusChangedEventArgs(eventType, server, ex)))
        End Sub

        ''' <summary>
        ''' Raises on the SynchronizingObject's thread and waits, so a handler reads what the
        ''' event's objects hold (e.g. the server's "size" and "traffic") before they change.
        ''' </summary>
        Protected Sub Raise(ByVal raiser As Action)
            Raise(SynchronizingObject, raiser)
        End Sub

        ''' <summary>
        ''' Raises on the thread of synchronizingObject (if any) and waits.
        ''' </summary>
        Public Shared Sub Raise(ByVal synchronizingObject As System.ComponentModel.ISynchronizeInvoke, ByVal raiser As Action)
            If synchronizingObject IsNot Nothing AndAlso synchronizingObject.InvokeRequired Then
                synchronizingObject.Invoke(raiser, Nothing)
            Else
                raiser()
            End If
        End Sub

#End Region

    End Class

End Namespace

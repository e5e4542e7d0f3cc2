Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Midarel.Entity
Imports Midarel.File
Imports Midarel.Net.Scripts
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Util

Namespace Controller

    ''' <summary>
    ''' Runs an operation on a controller in the background: the operation's action script
    ''' (Scripts\Operations.xml, one Script per OperationTypes name) is sent action by action
    ''' to server.Address on the port of app setting ControllerPort. The events are raised on
    ''' the thread of SynchronizingObject.
    ''' </summary>
    Public Class OperationController

        Private Const ScriptFileName As String = "Operations.xml"

        ''' <summary>
        ''' Progress texts by key (an action's Message names its key).
        ''' </summary>
        Public Property Messages As Dictionary(Of String, String)
        Public Property SynchronizingObject As System.ComponentModel.ISynchronizeInvoke

        Public Event ProcessStateChanged As EventHandler(Of ProcessStateChangedEventArgs)
        Public Event ProgressChanged As EventHandler(Of ProgressChangedEventArgs)
        ''' <summary>
        ''' 18 cancel allowed, 19 cancel no longer allowed, 20 a transfer of GetParameter("size")
        ''' bytes starts, 21 GetParameter("traffic") more bytes went.
        ''' </summary>
        Public Event StatusChanged As EventHandler(Of StatusChangedEventArgs)
        ''' <summary>
        ''' Before each action; Cancel stops the operation there (Canceled, then Failed).
        ''' </summary>
        Public Event ActionExecuting As EventHandler(Of ActionCancelEventArgs)
        Public Event ActionExecution As EventHandler(Of ActionExecutionEventArgs)

#Region " Operations "

        Public Sub BeginSetting(ByVal server As ServerEntity)
            Begin(OperationTypes.Setting, server)
        End Sub

        Public Sub BeginTruncate(ByVal server As ServerEntity)
            Begin(OperationTypes.Truncate, server)
        End Sub

        Public Sub BeginInitialize(ByVal server As ServerEntity)
            Begin(OperationTypes.Initialize, server)
        End Sub

        Public Sub BeginBackup(ByVal server As ServerEntity)
            Begin(OperationTypes.Backup, server)
        End Sub

        Public Sub BeginRestore(ByVal server As ServerEntity)
            Begin(OperationTypes.Restore, server)
        End Sub

        ''' <summary>
        ''' The upgrade: puts the "Upgrades" versions (key, {old, new}) into the server.
        ''' </summary>
        Public Sub BeginUpdate(ByVal server As ServerEntity)
            Begin(OperationTypes.Upgrade, server)
        End Sub

        ''' <summary>
        ''' Download or SearchObjectLogDownload, as server.Operation says.
        ''' </summary>
        Public Sub BeginDownload(ByVal server As ServerEntity)
            Begin(server.Operation, server)
        End Sub

        Private Sub Begin(ByVal operation As OperationTypes, ByVal server As ServerEntity)
            Dim worker As New Thread(Sub() Run(operation, server))
            worker.IsBackground = True
            worker.Start()
        End Sub

#End Region

        Private Sub Run(ByVal operation As OperationTypes, ByVal server As ServerEntity)
            Try
                Dim folder As String = Path.GetDirectoryName(GetType(OperationController).Assembly.Location)
                Dim script As List(Of ActionEntity) = ScriptFile.Read(Path.Combine(folder, "Scripts", ScriptFileName), operation.ToString())
                Dim client As New ActionClient(server.Address, Integer.Parse(AppUtils.GetAppSetting("ControllerPort")))

                OnStatusChanged(18, server)
                Dim committed As Boolean = False
                Dim replies As New Dictionary(Of String, String)
                For index As Integer = 0 To script.Count - 1
                    Dim action As ActionEntity = script(index)
                    If Not IsWanted(action.Condition, server, replies) Then
                        Continue For
                    End If
                    If action.Commit AndAlso Not committed Then
                        committed = True
                        OnStatusChanged(19, server)
                    End If

                    Dim executing As New ActionCancelEventArgs(action)
                    Raise(Sub() RaiseEvent ActionExecuting(Me, executing))
                    If executing.Cancel Then
                        Raise(Sub() RaiseEvent ProcessStateChanged(Me, New ProcessStateChangedEventArgs(ProcessState.Canceled, Nothing, Nothing)))
                        Raise(Sub() RaiseEvent ProcessStateChanged(Me, New ProcessStateChangedEventArgs(ProcessState.Failed, Nothing, New OperationCanceledException())))
                        Return
                    End If

                    Dim percentage As Integer = index * 100 \ script.Count
                    Raise(Sub() RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(percentage, GetMessage(action.Message))))

                    Dim reply As String
                    Try
                        reply = Execute(client, action, server)
                    Catch ex As Exception
                        Raise(Sub() RaiseEvent ActionExecution(Me, New ActionExecutionEventArgs(action, ex)))
                        Throw
                    End Try
                    Raise(Sub() RaiseEvent ActionExecution(Me, New ActionExecutionEventArgs(action, Nothing)))
                    replies(action.Identifier) = reply.Trim()

                    If action.Service = "upgrade" Then
                        server.SetParameter("Upgrades", ReadUpgrades(reply))
                    End If
                Next

                Raise(Sub() RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(100, GetMessage("Complete"))))
                Raise(Sub() RaiseEvent ProcessStateChanged(Me, New ProcessStateChangedEventArgs(ProcessState.Completed, GetMessage("Complete"), Nothing)))
            Catch ex As Exception
                Raise(Sub() RaiseEvent ProcessStateChanged(Me, New ProcessStateChangedEventArgs(ProcessState.Failed, ex.Message, ex)))
            End Try
        End Sub

        ''' <summary>
        ''' Sends one action. A file sent or received is announced (Restoring with its name, then
        ''' 20 with its size) and followed block by block (21).
        ''' </summary>
        Private Function Execute(ByVal client As ActionClient, ByVal action As ActionEntity, ByVal server As ServerEntity) As String
            Dim request As String = Resolve(action.Request, server)
            Dim sendPath As String = ResolvePath(action.Send, server)
            Dim receivePath As String = ResolvePath(action.Receive, server)
            If sendPath IsNot Nothing OrElse receivePath IsNot Nothing Then
                Dim name As String = If(sendPath IsNot Nothing, request, Path.GetFileName(receivePath))
                Raise(Sub() RaiseEvent ProcessStateChanged(Me, New ProcessStateChangedEventArgs(ProcessState.Restoring, name, Nothing)))
            End If
            If action.Pack Then
                sendPath = PackFiles(sendPath)
            End If

            Try
                Dim reply As String = client.Execute(action, request, sendPath, receivePath,
                                                     Sub(size As Long)
                                                         server.SetParameter("size", size)
                                                         OnStatusChanged(20, server)
                                                     End Sub,
                                                     Sub(traffic As Long)
                                                         server.SetParameter("traffic", traffic)
                                                         OnStatusChanged(21, server)
                                                     End Sub)
                If action.Extract Then
                    ExtractFiles(receivePath)
                End If
                Return reply
            Finally
                If action.Pack Then System.IO.File.Delete(sendPath)
            End Try
        End Function

        ''' <summary>
        ''' The files a list names (trend.txt: name, tab, size per line, names relative to the
        ''' list's folder with "/"), packed under those names into a temporary zip.
        ''' </summary>
        Private Shared Function PackFiles(ByVal listPath As String) As String
            Dim folder As String = Path.GetDirectoryName(listPath)
            Dim logs As New LogCollection
            Using stream As New LogStream(listPath, SystemTypes.OV)
                stream.Read(logs)
            End Using

            Dim zipPath As String = Path.GetTempFileName()
            System.IO.File.Delete(zipPath)
            Using archive As ZipArchive = ZipFile.Open(zipPath, ZipArchiveMode.Create)
                For Each log As LogEntity In logs
                    archive.CreateEntryFromFile(Path.Combine(folder, log.FileName.Replace("/"c, Path.DirectorySeparatorChar)), log.FileName)
                Next
            End Using
            Return zipPath
        End Function

        ''' <summary>
        ''' Unpacks a zip received into its folder (over files of the same name) and removes it.
        ''' </summary>
        Private Shared Sub ExtractFiles(ByVal zipPath As String)
            Dim folder As String = Path.GetDirectoryName(zipPath)
            Using archive As ZipArchive = ZipFile.OpenRead(zipPath)
                For Each entry As ZipArchiveEntry In archive.Entries
                    Dim target As String = Path.Combine(folder, entry.FullName.Replace("/"c, Path.DirectorySeparatorChar))
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    entry.ExtractToFile(target, True)
                Next
            End Using
            System.IO.File.Delete(zipPath)
        End Sub

        ''' <summary>
        ''' The upgrade's reply: KEY=old,new per line.
        ''' </summary>
        Private Shared Function ReadUpgrades(ByVal reply As String) As Dictionary(Of String, String())
            Dim upgrades As New Dictionary(Of String, String())
            For Each line As String In reply.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim index As Integer = line.IndexOf("="c)
                If index > 0 Then
                    upgrades(line.Substring(0, index)) = line.Substring(index + 1).Split(","c)
                End If
            Next
            Return upgrades
        End Function

#Region " Script values "

        ''' <summary>
        ''' Replaces each {Name} of a script text by the server's value of that name.
        ''' </summary>
        Private Shared Function Resolve(ByVal text As String, ByVal server As ServerEntity) As String
            If String.IsNullOrEmpty(text) Then Return text
            Return Regex.Replace(text, "\{(\w+)\}", Function(m As Match) GetValue(m.Groups(1).Value, server))
        End Function

        ''' <summary>
        ''' An action runs when its condition is empty, is identifier=reply of an earlier action
        ''' that answered so, names a group the server's TruncateGroup holds, or names a value
        ''' that is set.
        ''' </summary>
        Private Shared Function IsWanted(ByVal condition As String, ByVal server As ServerEntity, ByVal replies As Dictionary(Of String, String)) As Boolean
            If String.IsNullOrEmpty(condition) Then Return True
            If condition.Contains("=") Then
                Dim parts As String() = condition.Split("="c)
                Dim reply As String = Nothing
                Return replies.TryGetValue(parts(0), reply) AndAlso reply = parts(1)
            End If
            If [Enum].IsDefined(GetType(TruncateGroup), condition) Then
                Return server.TruncateGroup.HasFlag(CType([Enum].Parse(GetType(TruncateGroup), condition), TruncateGroup))
            End If
            Return Not String.IsNullOrEmpty(GetValue(condition, server))
        End Function

        Private Shared Function ResolvePath(ByVal text As String, ByVal server As ServerEntity) As String
            If String.IsNullOrEmpty(text) Then Return Nothing
            Return Resolve(text, server).Replace("/"c, Path.DirectorySeparatorChar)
        End Function

        Private Shared Function GetValue(ByVal name As String, ByVal server As ServerEntity) As String
            Select Case name
                Case "TruncateGroup"
                    ' The group names, e.g. "Script, Alarm"; none gives "".
                    Return If(server.TruncateGroup = 0, String.Empty, server.TruncateGroup.ToString())
                Case "Language"
                    Return If(server.Language, String.Empty)
                Case "DeleteMode"
                    ' Set under the server type's name (Utility initialize).
                    Return Convert.ToString(server.GetParameter(server.ServerType.ToString()))
                Case "BackupDirectory"
                    Return If(server.BackupDirectory, String.Empty)
                Case "RestoreDirectory"
                    Return If(server.RestoreDirectory, String.Empty)
                Case "BackupFolder"
                    Return If(String.IsNullOrEmpty(server.BackupDirectory), Path.Combine(AppUtils.GetAllUsersAppDataPath(), "backup"), server.BackupDirectory)
                Case "DownloadFolder"
                    Return If(String.IsNullOrEmpty(server.BackupDirectory), Path.Combine(AppUtils.GetAllUsersAppDataPath(), "download"), server.BackupDirectory)
                Case Else
                    Throw New InvalidOperationException("Unknown script value {" & name & "}")
            End Select
        End Function

        Private Function GetMessage(ByVal key As String) As String
            Dim text As String = Nothing
            If key IsNot Nothing AndAlso Messages IsNot Nothing Then
                Messages.TryGetValue(key, text)
            End If
            Return text
        End Function

#End Region

#Region " Events "

        Private Sub OnStatusChanged(ByVal eventType As Integer, ByVal server As ServerEntity)
            Raise(Sub() RaiseEvent StatusChanged(Me, New StatusChangedEventArgs(eventType, server, Nothing)))
        End Sub

        ''' <summary>
        ''' Raises on the SynchronizingObject's thread and waits, so a handler reads the server's
        ''' "size" and "traffic" before the next block changes them.
        ''' </summary>
        Private Sub Raise(ByVal raiser As Action)
            If SynchronizingObject IsNot Nothing AndAlso SynchronizingObject.InvokeRequired Then
                SynchronizingObject.Invoke(raiser, Nothing)
            Else
                raiser()
            End If
        End Sub

#End Region

    End Class

End Namespace

Imports System.IO
Imports Midarel.Entity
Imports Midarel.File
Imports Midarel.Net.Scripts
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.Util

Namespace Controller

    ''' <summary>
    ''' Runs an operation on a controller in the background: the operation's action script
    ''' (Scripts\Operations.xml, one Script per OperationTypes name) is sent action by action
    ''' to server.Address on the port of app setting ControllerPort (ScriptController).
    ''' StatusChanged: 18 cancel allowed, 19 cancel no longer allowed, 20 a transfer of
    ''' GetParameter("size") bytes starts, 21 GetParameter("traffic") more bytes went.
    ''' </summary>
    Public Class OperationController
        Inherits ScriptController

        Private Const ScriptFileName As String = "Operations.xml"

        ''' <summary>
        ''' Before each action; Cancel stops the operation there (Canceled, then Failed).
        ''' </summary>
        Public Event ActionExecuting As EventHandler(Of ActionCancelEventArgs)

#Region " Operations "

        Public Sub BeginSetting(ByVal server As ServerEntity)
            Begin(OperationTypes.Setting, server)
        End Sub

        ''' <summary>
        ''' The same actions as the setting (Script "Setting").
        ''' </summary>
        Public Sub BeginTruncate(ByVal server As ServerEntity)
            Begin(OperationTypes.Setting, server)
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
            BeginRun(Sub() Run(operation, server))
        End Sub

#End Region

        Private Sub Run(ByVal operation As OperationTypes, ByVal server As ServerEntity)
            Try
                Dim script As List(Of ActionEntity) = ReadScript(ScriptFileName, operation.ToString())
                Dim client As ActionClient = NewClient(server)

                OnStatusChanged(18, server)
                Dim committed As Boolean = False
                Dim replies As New Dictionary(Of String, String)
                For index As Integer = 0 To script.Count - 1
                    Dim action As ActionEntity = script(index)
                    If Not IsWanted(action.Condition, replies, Function(name) IsSet(name, server)) Then
                        Continue For
                    End If
                    If action.Commit AndAlso Not committed Then
                        committed = True
                        OnStatusChanged(19, server)
                    End If

                    Dim executing As New ActionCancelEventArgs(action)
                    Raise(Sub() RaiseEvent ActionExecuting(Me, executing))
                    If executing.Cancel Then
                        OnProcessStateChanged(ProcessState.Canceled, Nothing, Nothing)
                        OnProcessStateChanged(ProcessState.Failed, Nothing, New OperationCanceledException())
                        Return
                    End If

                    OnProgressChanged(index * 100 \ script.Count, GetMessage(action.Message))

                    Dim reply As String = RunAction(action, Function(name) GetValue(name, server), replies, Function() Execute(client, action, server))

                    If action.Service = "upgrade" Then
                        server.SetParameter("Upgrades", ReadUpgrades(reply))
                    End If
                Next

                OnProgressChanged(100, GetMessage("Complete"))
                OnProcessStateChanged(ProcessState.Completed, GetMessage("Complete"), Nothing)
            Catch ex As Exception
                OnProcessStateChanged(ProcessState.Failed, ex.Message, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Sends one action. A file sent or received is announced (Restoring with its name, then
        ''' 20 with its size) and followed block by block (21).
        ''' </summary>
        Private Function Execute(ByVal client As ActionClient, ByVal action As ActionEntity, ByVal server As ServerEntity) As String
            Dim lookup As Func(Of String, String) = Function(name) GetValue(name, server)
            Dim request As String = Resolve(action.Request, lookup)
            Dim sendPath As String = ResolvePath(action.Send, lookup)
            Dim receivePath As String = ResolvePath(action.Receive, lookup)
            If sendPath IsNot Nothing OrElse receivePath IsNot Nothing Then
                OnProcessStateChanged(ProcessState.Restoring, If(sendPath IsNot Nothing, request, Path.GetFileName(receivePath)), Nothing)
            End If
            If action.Pack Then
                sendPath = PackList(sendPath)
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
        Private Shared Function PackList(ByVal listPath As String) As String
            Dim folder As String = Path.GetDirectoryName(listPath)
            Dim logs As New LogCollection
            Using stream As New LogStream(listPath, SystemTypes.OV)
                stream.Read(logs)
            End Using
            Return PackFiles(logs.Cast(Of LogEntity)().Select(Function(log) New KeyValuePair(Of String, String)(Path.Combine(folder, log.FileName.Replace("/"c, Path.DirectorySeparatorChar)), log.FileName)))
        End Function

        ''' <summary>
        ''' The upgrade's reply: KEY=old,new per line.
        ''' </summary>
        Private Shared Function ReadUpgrades(ByVal reply As String) As Dictionary(Of String, String())
            Return ReadValues(reply).ToDictionary(Function(x) x.Key, Function(x) x.Value.Split(","c))
        End Function

#Region " Script values "

        ''' <summary>
        ''' A condition that is no identifier=reply holds when it names a group the server's
        ''' TruncateGroup holds, or a value that is set.
        ''' </summary>
        Private Shared Function IsSet(ByVal condition As String, ByVal server As ServerEntity) As Boolean
            If [Enum].IsDefined(GetType(TruncateGroup), condition) Then
                Return server.TruncateGroup.HasFlag(CType([Enum].Parse(GetType(TruncateGroup), condition), TruncateGroup))
            End If
            Return Not String.IsNullOrEmpty(GetValue(condition, server))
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

#End Region

    End Class

End Namespace

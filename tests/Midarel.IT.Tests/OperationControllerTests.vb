Imports System.IO
Imports System.IO.Compression
Imports System.Threading
Imports Midarel
Imports Midarel.Entity
Imports Midarel.IT.Controller
Imports PSC.Framework.Net.Scripts

''' <summary>MidarelIT's OperationController against the controller stand-in on 127.0.0.1.</summary>
<TestFixture>
Public Class OperationControllerTests
    Inherits ControllerFixture

    Private Function NewServer(ByVal operation As OperationTypes, ByVal groups As TruncateGroup) As ServerEntity
        Dim server As New ServerEntity("127.0.0.1")
        server.Address = "127.0.0.1"
        server.Operation = operation
        server.TruncateGroup = groups
        server.BackupDirectory = String.Empty
        Return server
    End Function

    Private Function MakeZip(ByVal name As String, ByVal entry As String, ByVal text As String) As String
        Dim folder As String = Path.Combine(_folder, "local")
        Directory.CreateDirectory(folder)
        Using archive As ZipArchive = ZipFile.Open(Path.Combine(folder, name), ZipArchiveMode.Create)
            Using writer As New StreamWriter(archive.CreateEntry(entry).Open())
                writer.Write(text)
            End Using
        End Using
        Return folder
    End Function

    ''' <summary>Runs begin and waits for the last state; returns every state event.</summary>
    Private Function Run(ByVal begin As Action(Of OperationController, ServerEntity), ByVal server As ServerEntity,
                         Optional ByVal prepare As Action(Of OperationController) = Nothing) As List(Of ProcessStateChangedEventArgs)
        Dim states As New List(Of ProcessStateChangedEventArgs)
        Dim finished As New ManualResetEvent(False)
        Dim operation As New OperationController()
        operation.Messages = New Dictionary(Of String, String) From {{"Connect", "connecting"}, {"Complete", "done"}}
        AddHandler operation.ProcessStateChanged, Sub(sender, e)
                                                      states.Add(e)
                                                      If e.State = ProcessState.Completed OrElse e.State = ProcessState.Failed Then finished.Set()
                                                  End Sub
        If prepare IsNot Nothing Then prepare(operation)
        begin(operation, server)
        Assert.That(finished.WaitOne(30000), "the operation did not end")
        Return states
    End Function

    Private Shared Function FailedAction(ByVal states As List(Of ProcessStateChangedEventArgs)) As String
        Dim last As ProcessStateChangedEventArgs = states.Last()
        Assert.That(last.State, [Is].EqualTo(ProcessState.Failed))
        Assert.That(last.Exception, [Is].InstanceOf(Of ScriptException))
        Return DirectCast(last.Exception, ScriptException).Action.Identifier
    End Function

    <Test>
    Public Sub Initialize_DeletesGroupsAndTakesLanguage()
        PutFile(_data, "groups/Groups/g.dat", "g")
        Dim server = NewServer(OperationTypes.Initialize, TruncateGroup.Groups)
        server.Language = "ja"

        Run(Sub(o, s) o.BeginInitialize(s), server)

        Assert.That(DeviceFile(_data, "groups/Groups/g.dat"), [Is].Null)
        Assert.That(DeviceFile(_data, "language.txt"), [Is].EqualTo("ja"))
    End Sub

    <Test>
    Public Sub Backup_ThenRestore_PutsTheDataBack()
        PutFile(_data, "versions.txt", "ROM=1.0")
        PutFile(_data, "groups/Script/main.scr", "one")
        PutFile(_data, "groups/Trend1/day.trd", "t1")
        Dim backup As ServerEntity = NewServer(OperationTypes.Backup, CType(0, TruncateGroup))
        backup.BackupDirectory = Path.Combine(_folder, "bk")
        Dim sizes As New List(Of Long), traffic As Long = 0
        Run(Sub(o, s) o.BeginBackup(s), backup,
            Sub(o) AddHandler o.StatusChanged, Sub(sender, e)
                                                   Dim device As ServerEntity = CType(e.Device, ServerEntity)
                                                   If e.EventType = 20 Then sizes.Add(CLng(device.GetParameter("size")))
                                                   If e.EventType = 21 Then traffic += CLng(device.GetParameter("traffic"))
                                               End Sub)
        Dim zipPath As String = Path.Combine(_folder, "bk", "backup.zip")
        Assert.That(sizes(0), [Is].EqualTo(New FileInfo(zipPath).Length))
        Assert.That(traffic, [Is].EqualTo(sizes.Sum()))
        Using archive As ZipArchive = ZipFile.OpenRead(zipPath)
            Assert.That(archive.GetEntry("backup.txt"), [Is].Not.Null)
        End Using

        PutFile(_data, "groups/Script/main.scr", "two")
        PutFile(_data, "groups/Trend1/day.trd", "t2")
        Dim restore As ServerEntity = NewServer(OperationTypes.Restore, TruncateGroup.Script Or TruncateGroup.Trend1 Or TruncateGroup.Trend2)
        restore.RestoreDirectory = Path.Combine(_folder, "bk")
        Dim states = Run(Sub(o, s) o.BeginRestore(s), restore)

        Assert.That(states.Any(Function(x) x.State = ProcessState.Restoring AndAlso x.Message = "backup.zip"))
        Assert.That(states.Last().State, [Is].EqualTo(ProcessState.Completed))
        Assert.That(DeviceFile(_data, "groups/Script/main.scr"), [Is].EqualTo("one"))
        Assert.That(DeviceFile(_data, "groups/Trend1/day.trd"), [Is].EqualTo("t1"))
    End Sub

    ''' <summary>As ProgressDialog does when the same-version question is answered No.</summary>
    <Test>
    Public Sub Cancel_AtCheckUpgradeVersion_EndsCanceledThenFailed()
        PutFile(_data, "versions.txt", "ROM=1.0" & vbLf & "WEB=2.0")
        Dim server = NewServer(OperationTypes.Upgrade, TruncateGroup.Utility)
        server.RestoreDirectory = MakeZip("versionup.zip", "version.txt", "ROM=1.1" & vbLf & "WEB=2.0")
        Dim ran As New List(Of String)

        Dim states = Run(Sub(o, s) o.BeginUpdate(s), server,
                         Sub(o)
                             AddHandler o.ActionExecuting, Sub(sender, e) e.Cancel = (e.Action.Identifier = "check_upgrade_version")
                             AddHandler o.ActionExecution, Sub(sender, e) ran.Add(e.Action.Identifier)
                         End Sub)

        Assert.That(states.Select(Function(x) x.State).Skip(states.Count - 2), [Is].EqualTo({ProcessState.Canceled, ProcessState.Failed}))
        Assert.That(ran, Does.Not.Contain("check_upgrade_version").And.Not.Contain("upgrade"))
        Assert.That(DeviceFile(_data, "versions.txt"), [Is].EqualTo("ROM=1.0" & vbLf & "WEB=2.0"))
    End Sub

    <Test>
    Public Sub NoControllerAtTheAddress_FailsAtConnect()
        _device.Close()
        _device = StartController(_data, 1)

        Assert.That(FailedAction(Run(Sub(o, s) o.BeginTruncate(s), NewServer(OperationTypes.Truncate, TruncateGroup.Alarm))), [Is].EqualTo("connect"))
    End Sub

End Class

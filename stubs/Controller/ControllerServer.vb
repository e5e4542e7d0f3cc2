' Stand-in for the controller device both programs talk to. It serves the actions of the
' programs' scripts over HTTP on 127.0.0.1 and keeps its state in a data folder:
'   versions.txt          installed versions, one KEY=version per line
'   language.txt          the controller's language (set by initialize)
'   groups\<Group>\...    the data groups (Script, Web, Alarm, ... as the programs name them);
'                         groups\DeleteControllerBackup holds the backups the controller keeps
'   upload\               files received (backup.zip and trend.zip to restore, versionup.zip to upgrade)
'   download\, searchlog\ files served by download
'   groups\Setting\...    the setting MidarelSFC uploaded (its package as sent), with setting.txt
'                         (DefNo, File, Outline) and history\<DefNo>\ for settings kept when a
'                         new one did not overwrite them
'   pulse.txt             the pulse meters: number, tab, name, tab, pulse count per line
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class ControllerServer

    Private Const BackupGroup As String = "DeleteControllerBackup"
    Private Shared ReadOnly TrendGroups As String() = {"Trend1", "Trend2"}
    ''' <summary>
    ''' Groups a backup.zip leaves out.
    ''' </summary>
    Private Shared ReadOnly SeparateGroups As String() = {BackupGroup, "Trend1", "Trend2"}
    Private _listener As HttpListener
    Private _thread As Thread

    Public Sub New(ByVal dataFolder As String, ByVal port As Integer)
        Me.DataFolder = Path.GetFullPath(dataFolder)
        Me.Port = port
    End Sub

    Public ReadOnly Property DataFolder As String
    Public ReadOnly Property Port As Integer

    Public Sub Start()
        Directory.CreateDirectory(GroupsFolder)
        _listener = New HttpListener()
        _listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", Port))
        _listener.Start()
        _thread = New Thread(AddressOf Listen)
        _thread.IsBackground = True
        _thread.Start()
    End Sub

    Public Sub Close()
        _listener.Close()
        _thread.Join()
    End Sub

    Private ReadOnly Property GroupsFolder As String
        Get
            Return Path.Combine(DataFolder, "groups")
        End Get
    End Property

    Private ReadOnly Property UploadFolder As String
        Get
            Return Path.Combine(DataFolder, "upload")
        End Get
    End Property

    Private Sub Listen()
        Do
            Dim context As HttpListenerContext
            Try
                context = _listener.GetContext()
            Catch ex As Exception
                ' Close() ends the wait.
                Exit Do
            End Try
            Handle(context)
        Loop
    End Sub

    Private Sub Handle(ByVal context As HttpListenerContext)
        Dim status As Integer = 200
        Dim reply As Byte()
        Try
            Dim segments As String() = context.Request.Url.AbsolutePath.Trim("/"c).Split("/"c)
            Dim service As String = segments(0)
            Dim body As Byte()
            Using buffer As New MemoryStream()
                context.Request.InputStream.CopyTo(buffer)
                body = buffer.ToArray()
            End Using
            Dim request As String = Encoding.UTF8.GetString(body)
            Console.WriteLine("{0} {1}", context.Request.Url.AbsolutePath, If(request.Length > 80, String.Empty, request))

            Select Case service
                Case "connect"
                    reply = Text(ReadVersions().Select(Function(x) x.Key & "=" & x.Value))
                Case "truncate"
                    reply = Text(Truncate(request))
                Case "initialize"
                    reply = Initialize(request)
                Case "backup"
                    reply = If(request = "trend", BackupTrend(), Backup())
                Case "upload"
                    If segments.Length <> 2 OrElse Not IsName(Uri.UnescapeDataString(segments(1)).Replace(".", "")) Then
                        Throw New ArgumentException("upload needs a file name")
                    End If
                    Directory.CreateDirectory(UploadFolder)
                    File.WriteAllBytes(Path.Combine(UploadFolder, Uri.UnescapeDataString(segments(1))), body)
                    reply = Text({body.Length.ToString()})
                Case "confirm"
                    reply = Text({Confirm(request)})
                Case "restore"
                    reply = Text(Restore(request))
                Case "upgrade"
                    reply = Text(Upgrade(request))
                Case "download"
                    If request = "setting" Then
                        reply = ZipSetting()
                    ElseIf request = "download" OrElse request = "searchlog" Then
                        reply = ZipFolder(Path.Combine(DataFolder, request), Nothing)
                    Else
                        Throw New ArgumentException("unknown download " & request)
                    End If
                Case "setting"
                    reply = Text(If(request = "info", SettingInfo().Select(Function(x) x.Key & "=" & x.Value), ApplySetting(request)))
                Case "pulse"
                    Dim pulsePath As String = Path.Combine(DataFolder, "pulse.txt")
                    If Not File.Exists(pulsePath) Then
                        Throw New RefusedException("no pulse meter")
                    End If
                    reply = File.ReadAllBytes(pulsePath)
                Case Else
                    status = 404
                    reply = Text({"unknown service " & service})
            End Select
        Catch ex As RefusedException
            status = 409
            reply = Text({ex.Message})
        Catch ex As ArgumentException
            status = 400
            reply = Text({ex.Message})
        Catch ex As Exception
            status = 500
            reply = Text({ex.Message})
        End Try

        Try
            context.Response.StatusCode = status
            context.Response.ContentLength64 = reply.Length
            context.Response.OutputStream.Write(reply, 0, reply.Length)
            context.Response.Close()
        Catch ex As Exception
            ' The program went away, or the controller is closing.
        End Try
    End Sub

    Private Shared Function Text(ByVal lines As IEnumerable(Of String)) As Byte()
        Return Encoding.UTF8.GetBytes(String.Join(vbLf, lines))
    End Function

    Private Shared Function IsName(ByVal name As String) As Boolean
        Return name.Length > 0 AndAlso name.All(Function(c) Char.IsLetterOrDigit(c) OrElse c = "_"c)
    End Function

    ''' <summary>
    ''' The group names of a request such as "Script, Alarm, Trend1". "" and "0" name none.
    ''' </summary>
    Private Shared Function ParseGroups(ByVal request As String) As List(Of String)
        Dim groups As New List(Of String)
        For Each item As String In request.Split(","c)
            Dim name As String = item.Trim()
            If name.Length = 0 OrElse name = "0" Then Continue For
            If Not IsName(name) Then
                Throw New ArgumentException("bad group " & name)
            End If
            groups.Add(name)
        Next
        Return groups
    End Function

    ''' <summary>
    ''' Deletes every file of each group named; answers Group=number of files deleted.
    ''' </summary>
    Private Function Truncate(ByVal request As String) As List(Of String)
        Dim result As New List(Of String)
        For Each group As String In ParseGroups(request)
            Dim folder As String = Path.Combine(GroupsFolder, group)
            Dim count As Integer = 0
            If Directory.Exists(folder) Then
                count = Directory.GetFiles(folder, "*", SearchOption.AllDirectories).Length
                Directory.Delete(folder, True)
            End If
            Directory.CreateDirectory(folder)
            result.Add(group & "=" & count)
        Next
        Return result
    End Function

    ''' <summary>
    ''' "groups;language;mode": deletes the groups, then takes the language when one is given.
    ''' </summary>
    Private Function Initialize(ByVal request As String) As Byte()
        Dim parts As String() = request.Split(";"c)
        Dim result As List(Of String) = Truncate(parts(0))
        If parts.Length > 1 AndAlso parts(1).Length > 0 Then
            File.WriteAllText(Path.Combine(DataFolder, "language.txt"), parts(1))
            result.Add("Language=" & parts(1))
        End If
        If parts.Length > 2 AndAlso parts(2).Length > 0 Then
            result.Add("Mode=" & parts(2))
        End If
        Return Text(result)
    End Function

    ''' <summary>
    ''' A zip of every group but the trend data and the controller's own backups, with
    ''' backup.txt holding the installed versions. The controller keeps a copy among its backups.
    ''' </summary>
    Private Function Backup() As Byte()
        Dim versions As IEnumerable(Of String) = ReadVersions().Select(Function(x) x.Key & "=" & x.Value)
        Dim zip As Byte() = ZipFolder(GroupsFolder, versions)
        Dim keep As String = Path.Combine(GroupsFolder, BackupGroup)
        Directory.CreateDirectory(keep)
        File.WriteAllBytes(Path.Combine(keep, "backup.zip"), zip)
        Return zip
    End Function

    ''' <summary>
    ''' The trend data, kept out of backup.zip: its files under their group (Trend1/..., Trend2/...)
    ''' and trend.txt listing each with its size (name, tab, size).
    ''' </summary>
    Private Function BackupTrend() As Byte()
        Using buffer As New MemoryStream()
            Using archive As New ZipArchive(buffer, ZipArchiveMode.Create, True)
                Dim list As New List(Of String)
                For Each group As String In TrendGroups
                    Dim folder As String = Path.Combine(GroupsFolder, group)
                    If Not Directory.Exists(folder) Then Continue For
                    For Each filePath As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                        Dim name As String = filePath.Substring(GroupsFolder.Length + 1).Replace(Path.DirectorySeparatorChar, "/"c)
                        archive.CreateEntryFromFile(filePath, name)
                        list.Add(name & vbTab & New FileInfo(filePath).Length)
                    Next
                Next
                Using writer As New StreamWriter(archive.CreateEntry("trend.txt").Open(), New UTF8Encoding(False))
                    writer.Write(String.Join(vbCrLf, list))
                End Using
            End Using
            Return buffer.ToArray()
        End Using
    End Function

    Private Function ZipFolder(ByVal folder As String, ByVal backupText As IEnumerable(Of String)) As Byte()
        Using buffer As New MemoryStream()
            Using archive As New ZipArchive(buffer, ZipArchiveMode.Create, True)
                If backupText IsNot Nothing Then
                    Using writer As New StreamWriter(archive.CreateEntry("backup.txt").Open(), Encoding.UTF8)
                        writer.Write(String.Join(vbLf, backupText))
                    End Using
                End If
                If Directory.Exists(folder) Then
                    For Each filePath As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                        Dim name As String = filePath.Substring(folder.Length + 1).Replace(Path.DirectorySeparatorChar, "/"c)
                        If backupText IsNot Nothing AndAlso SeparateGroups.Any(Function(g) name.StartsWith(g & "/")) Then Continue For
                        Using entry As Stream = archive.CreateEntry(name).Open(), source As FileStream = File.OpenRead(filePath)
                            source.CopyTo(entry)
                        End Using
                    Next
                End If
            End Using
            Return buffer.ToArray()
        End Using
    End Function

    Private ReadOnly Property SettingFolder As String
        Get
            Return Path.Combine(GroupsFolder, "Setting")
        End Get
    End Property

    ''' <summary>
    ''' The setting held: DefNo (0 when none), File (the settings file, "" when none), Outline.
    ''' </summary>
    Private Function SettingInfo() As Dictionary(Of String, String)
        Dim info As New Dictionary(Of String, String) From {{"DefNo", "0"}, {"File", String.Empty}, {"Outline", String.Empty}}
        Dim infoPath As String = Path.Combine(SettingFolder, "setting.txt")
        If File.Exists(infoPath) Then
            For Each item As KeyValuePair(Of String, String) In ParseVersions(File.ReadAllText(infoPath))
                info(item.Key) = item.Value
            Next
        End If
        Return info
    End Function

    ''' <summary>
    ''' "apply;Overwrite;Language;File;Outline": takes the package received (setting.zip) as
    ''' the setting, numbered one after the setting held (DefNo). Without Overwrite the setting
    ''' held is kept under history\<its DefNo>. A language given becomes the controller's.
    ''' Answers DefNo= and Files= (entries taken).
    ''' </summary>
    Private Function ApplySetting(ByVal request As String) As List(Of String)
        Dim parts As String() = request.Split({";"c}, 5)
        If parts.Length <> 5 OrElse parts(0) <> "apply" Then
            Throw New ArgumentException("bad setting request")
        End If
        Dim overwrite As Boolean = Boolean.Parse(parts(1))
        Dim count As Integer = 0
        Dim held As String = SettingInfo()("DefNo")
        Dim number As String = (Integer.Parse(held) + 1).ToString()
        Using archive As ZipArchive = OpenUploaded("setting.zip")
            Directory.CreateDirectory(SettingFolder)
            Dim history As String = Path.Combine(SettingFolder, "history")
            For Each entry As String In Directory.GetFileSystemEntries(SettingFolder).Where(Function(x) x <> history)
                If Not overwrite AndAlso held <> "0" Then
                    Dim target As String = Path.Combine(history, held, Path.GetFileName(entry))
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    If Directory.Exists(entry) Then Directory.Move(entry, target) Else File.Move(entry, target)
                ElseIf Directory.Exists(entry) Then
                    Directory.Delete(entry, True)
                Else
                    File.Delete(entry)
                End If
            Next
            For Each entry As ZipArchiveEntry In archive.Entries.Where(Function(x) x.Name.Length > 0)
                Dim target As String = Path.Combine(SettingFolder, entry.FullName.Replace("/"c, Path.DirectorySeparatorChar))
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                entry.ExtractToFile(target, True)
                count += 1
            Next
            File.WriteAllLines(Path.Combine(SettingFolder, "setting.txt"), {"DefNo=" & number, "File=" & parts(3), "Outline=" & parts(4).Replace(vbCr, " ").Replace(vbLf, " ")})
            If parts(2).Length > 0 Then File.WriteAllText(Path.Combine(DataFolder, "language.txt"), parts(2))
        End Using
        File.Delete(Path.Combine(UploadFolder, "setting.zip"))
        Return New List(Of String) From {"DefNo=" & number, "Files=" & count}
    End Function

    ''' <summary>
    ''' The setting held as it was sent (without setting.txt and the history).
    ''' </summary>
    Private Function ZipSetting() As Byte()
        If Not File.Exists(Path.Combine(SettingFolder, "setting.txt")) Then
            Throw New RefusedException("no setting")
        End If
        Using buffer As New MemoryStream()
            Using archive As New ZipArchive(buffer, ZipArchiveMode.Create, True)
                For Each filePath As String In Directory.GetFiles(SettingFolder, "*", SearchOption.AllDirectories)
                    Dim name As String = filePath.Substring(SettingFolder.Length + 1).Replace(Path.DirectorySeparatorChar, "/"c)
                    If name = "setting.txt" OrElse name.StartsWith("history/") Then Continue For
                    archive.CreateEntryFromFile(filePath, name)
                Next
            End Using
            Return buffer.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' The checks before a restore or an upgrade, on the file received:
    ''' restore: the backup's ROM must be the installed ROM; restore_exe: so must every other
    ''' version in it; rom: the package's ROM must not be older than the installed one;
    ''' upgrade: nor any other version in it (answers "same" when one of them is installed
    ''' already); check: at least one version must differ; setting: the installed ROM must not
    ''' be older than the program that wrote the setting package's definition files
    ''' (def/Version.txt Program=, compared on its major.minor; nothing to check without them).
    ''' A refusal answers 409 with the reason.
    ''' </summary>
    Private Function Confirm(ByVal request As String) As String
        Dim installed As Dictionary(Of String, String) = ReadVersions()
        Select Case request
            Case "restore", "restore_exe"
                Dim saved As Dictionary(Of String, String) = ReadUploadedVersions("backup.zip", "backup.txt")
                For Each item As KeyValuePair(Of String, String) In saved
                    If (item.Key = "ROM") <> (request = "restore") Then Continue For
                    If Not installed.ContainsKey(item.Key) OrElse CompareVersion(item.Value, installed(item.Key)) <> 0 Then
                        Throw New RefusedException(String.Format("backup {0} {1} does not match installed {2}", item.Key, item.Value, If(installed.ContainsKey(item.Key), installed(item.Key), "(none)")))
                    End If
                Next
            Case "rom", "upgrade"
                Dim package As Dictionary(Of String, String) = ReadUploadedVersions("versionup.zip", "version.txt")
                For Each item As KeyValuePair(Of String, String) In package
                    If (item.Key = "ROM") <> (request = "rom") Then Continue For
                    If installed.ContainsKey(item.Key) AndAlso CompareVersion(item.Value, installed(item.Key)) < 0 Then
                        Throw New RefusedException(String.Format("{0} {1} is older than installed {2}", item.Key, item.Value, installed(item.Key)))
                    End If
                Next
                If request = "upgrade" AndAlso package.Any(Function(x) installed.ContainsKey(x.Key) AndAlso CompareVersion(x.Value, installed(x.Key)) = 0) Then
                    Return "same"
                End If
            Case "check"
                Dim package As Dictionary(Of String, String) = ReadUploadedVersions("versionup.zip", "version.txt")
                If package.All(Function(x) installed.ContainsKey(x.Key) AndAlso CompareVersion(x.Value, installed(x.Key)) = 0) Then
                    Throw New RefusedException("every version in the package is installed already")
                End If
            Case "setting"
                Dim written As New Dictionary(Of String, String)
                Using archive As ZipArchive = OpenUploaded("setting.zip")
                    Dim entry As ZipArchiveEntry = archive.GetEntry("def/Version.txt")
                    If entry IsNot Nothing Then
                        Using reader As New StreamReader(entry.Open(), Encoding.UTF8)
                            written = ParseVersions(reader.ReadToEnd())
                        End Using
                    End If
                End Using
                Dim program As Version = Nothing
                If Not written.ContainsKey("Program") OrElse Not Version.TryParse(written("Program"), program) Then
                    Return "OK"
                End If
                Dim needed As String = program.Major & "." & program.Minor
                If installed.ContainsKey("ROM") AndAlso CompareVersion(installed("ROM"), needed) < 0 Then
                    Throw New RefusedException(String.Format("ROM {0} is older than the setting's program {1}", installed("ROM"), needed))
                End If
            Case Else
                Throw New ArgumentException("unknown check " & request)
        End Select
        Return "OK"
    End Function

    ''' <summary>
    ''' Puts back each group named from the files received (backup.zip, and trend.zip for the
    ''' trend groups): the group is emptied, then its files are written. Answers Group=number
    ''' of files restored.
    ''' </summary>
    Private Function Restore(ByVal request As String) As List(Of String)
        Dim result As New List(Of String)
        For Each group As String In ParseGroups(request)
            Using archive As ZipArchive = OpenUploaded(If(TrendGroups.Contains(group), "trend.zip", "backup.zip"))
                Truncate(group)
                Dim count As Integer = 0
                For Each entry As ZipArchiveEntry In archive.Entries.Where(Function(x) x.FullName.StartsWith(group & "/") AndAlso x.Name.Length > 0)
                    Dim target As String = Path.Combine(GroupsFolder, entry.FullName.Replace("/"c, Path.DirectorySeparatorChar))
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    entry.ExtractToFile(target, True)
                    count += 1
                Next
                result.Add(group & "=" & count)
            End Using
        Next
        Return result
    End Function

    ''' <summary>
    ''' Deletes the groups named, installs the versions of the package received and answers
    ''' KEY=old,new for each of them. The package is removed once installed.
    ''' </summary>
    Private Function Upgrade(ByVal request As String) As List(Of String)
        Dim package As Dictionary(Of String, String) = ReadUploadedVersions("versionup.zip", "version.txt")
        Truncate(request)
        Dim installed As Dictionary(Of String, String) = ReadVersions()
        Dim result As New List(Of String)
        For Each item As KeyValuePair(Of String, String) In package
            result.Add(String.Format("{0}={1},{2}", item.Key, If(installed.ContainsKey(item.Key), installed(item.Key), String.Empty), item.Value))
            installed(item.Key) = item.Value
        Next
        File.WriteAllLines(Path.Combine(DataFolder, "versions.txt"), installed.Select(Function(x) x.Key & "=" & x.Value))
        File.Delete(Path.Combine(UploadFolder, "versionup.zip"))
        Return result
    End Function

    Private Function ReadVersions() As Dictionary(Of String, String)
        Dim filePath As String = Path.Combine(DataFolder, "versions.txt")
        If Not File.Exists(filePath) Then Return New Dictionary(Of String, String)
        Return ParseVersions(File.ReadAllText(filePath))
    End Function

    Private Function OpenUploaded(ByVal name As String) As ZipArchive
        Dim filePath As String = Path.Combine(UploadFolder, name)
        If Not File.Exists(filePath) Then
            Throw New RefusedException(name & " was not received")
        End If
        Return ZipFile.OpenRead(filePath)
    End Function

    Private Function ReadUploadedVersions(ByVal name As String, ByVal entryName As String) As Dictionary(Of String, String)
        Using archive As ZipArchive = OpenUploaded(name)
            Dim entry As ZipArchiveEntry = archive.GetEntry(entryName)
            If entry Is Nothing Then
                Throw New RefusedException(name & " has no " & entryName)
            End If
            Using reader As New StreamReader(entry.Open(), Encoding.UTF8)
                Return ParseVersions(reader.ReadToEnd())
            End Using
        End Using
    End Function

    Private Shared Function ParseVersions(ByVal content As String) As Dictionary(Of String, String)
        Dim versions As New Dictionary(Of String, String)
        For Each line As String In content.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim index As Integer = line.IndexOf("="c)
            If index > 0 Then versions(line.Substring(0, index).Trim()) = line.Substring(index + 1).Trim()
        Next
        Return versions
    End Function

    ''' <summary>
    ''' Dotted numbers compare as numbers (1.10 after 1.9), anything else as text.
    ''' </summary>
    Private Shared Function CompareVersion(ByVal a As String, ByVal b As String) As Integer
        Dim va As Version = Nothing, vb As Version = Nothing
        If Version.TryParse(a, va) AndAlso Version.TryParse(b, vb) Then Return va.CompareTo(vb)
        Return String.CompareOrdinal(a, b)
    End Function

    Private Class RefusedException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Class

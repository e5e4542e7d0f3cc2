Imports System.IO
Imports Midarel.Entity
Imports Midarel.Net.Scripts
Imports Midarel.SFC.Entity
Imports PSC.Framework.Net.Scripts

Namespace Controller

    ''' <summary>
    ''' コントローラとの通信（アップロード、設定ダウンロード、パルスダウンロード）。
    ''' Runs the operation's action script (Scripts\SettingTransfer.xml, one Script per
    ''' operation) in the background, action by action, against server.Address on the port of app
    ''' setting ControllerPort (ScriptController). StatusChanged: CommandEventTypes (upload,
    ''' pulse) or CommandReceiveState (setting download).
    ''' </summary>
    Public Class OperationController
        Inherits ScriptController

        ''' <summary>
        ''' The XML file that ReadScript loads; the scriptName passed to Run picks which script in
        ''' it to run.
        ''' </summary>
        Private Const ScriptFileName As String = "SettingTransfer.xml"
        ''' <summary>
        ''' 送信する定義ファイルを入れるフォルダ名（パッケージ内・ダウンロード先）
        ''' </summary>
        Private Const DefFolderName As String = "def"

#Region " Operations "

        ''' <summary>
        ''' アップロード: the settings file (parameter SettingFilePath), the files of the folder
        ''' and the additional files (parameter AdditionalFiles) go in one package. State: the
        ''' overwrite flag, the settings file, 0, the outline.
        ''' </summary>
        Public Sub BeginUpload(ByVal folder As String, ByVal server As ServerEntity)
            ' Convert.ToString turns a Nothing state into an empty string, and the condition check
            ' in Run treats an empty value as not set.
            Dim values As Dictionary(Of String, String) = UploadValues(folder, server)
            values("Overwrite") = Convert.ToString(server.State(0))
            values("Outline") = Convert.ToString(server.State(3))
            ' TryCast gives Nothing when the parameter is missing or is not a List(Of FileInfo);
            ' PackSetting then adds no extra files.
            Begin("Upload", folder, server, values, TryCast(server.GetParameter("AdditionalFiles"), List(Of FileInfo)))
        End Sub

        ''' <summary>
        ''' BACnet 系のアップロード. State: the additional files, whether the setting part is skipped
        ''' (TruncateGroup tells the controller what to delete once the ROM took the package).
        ''' </summary>
        Public Sub BeginUploadBACnet(ByVal folder As String, ByVal server As ServerEntity)
            Dim values As Dictionary(Of String, String) = UploadValues(folder, server)
            ' The BACnet upload always overwrites. An empty Outline makes any action that depends
            ' on Outline be skipped.
            values("Overwrite") = Boolean.TrueString
            values("Outline") = String.Empty
            Begin("Upload", folder, server, values, TryCast(server.State(0), List(Of FileInfo)))
        End Sub

        ''' <summary>
        ''' 設定ダウンロード: the controller's setting is unpacked into folder; then
        ''' StatusChanged(ReceiveFinishedLoadSetting) with the parameters SettingFileInfo and
        ''' DefFolderName set, or ReceivedError.
        ''' </summary>
        Public Sub BeginSettingDownload(ByVal folder As String, ByVal server As ServerEntity)
            ' Downloads have no SettingFile, Overwrite or Outline values, so conditions on those
            ' names count as not set.
            Begin("SettingDownload", folder, server, NewValues(folder, server), Nothing)
        End Sub

        ''' <summary>
        ''' パルスダウンロード: each meter's reading is added to the list of server.State(1); then
        ''' StatusChanged(Pulse), or Error.
        ''' </summary>
        Public Sub BeginPulseDownload(ByVal folder As String, ByVal server As ServerEntity)
            Begin("PulseDownload", folder, server, NewValues(folder, server), Nothing)
        End Sub

        Private Sub Begin(ByVal scriptName As String, ByVal folder As String, ByVal server As ServerEntity,
                          ByVal values As Dictionary(Of String, String), ByVal additionalFiles As List(Of FileInfo))
            ' All arguments are captured by the lambda that BeginRun runs, so the values
            ' dictionary belongs to that one run.
            BeginRun(Sub() Run(scriptName, folder, server, values, additionalFiles))
        End Sub

        Private Shared Function NewValues(ByVal folder As String, ByVal server As ServerEntity) As Dictionary(Of String, String)
            ' A TruncateGroup of 0 becomes an empty string, so it counts as not set (3 → "3"). A
            ' missing Language also becomes empty.
            Return New Dictionary(Of String, String) From {
                {"Folder", folder},
                {"TruncateGroup", If(server.TruncateGroup = 0, String.Empty, server.TruncateGroup.ToString())},
                {"Language", If(server.Language, String.Empty)}}
        End Function

        Private Shared Function UploadValues(ByVal folder As String, ByVal server As ServerEntity) As Dictionary(Of String, String)
            Dim values As Dictionary(Of String, String) = NewValues(folder, server)
            Dim settingPath As String = Convert.ToString(server.GetParameter("SettingFilePath"))
            ' Only the file name is sent, and only if the file exists. Otherwise the value is
            ' empty and SettingFile conditions count as not set.
            values("SettingFile") = If(System.IO.File.Exists(settingPath), Path.GetFileName(settingPath), String.Empty)
            Return values
        End Function

#End Region

        Private Sub Run(ByVal scriptName As String, ByVal folder As String, ByVal server As ServerEntity,
                        ByVal values As Dictionary(Of String, String), ByVal additionalFiles As List(Of FileInfo))
            ' Declared outside Try so the Finally block can delete the temporary package whether
            ' the run succeeded or failed.
            Dim package As String = Nothing
            Try
                ' The script is loaded inside Try, so a missing or unreadable script is reported
                ' through Fail like any other error.
                Dim script As List(Of ActionEntity) = ReadScript(ScriptFileName, scriptName)
                Dim client As ActionClient = NewClient(server)

                ' Replies of the actions run so far, keyed for IsWanted conditions and for
                ' RunAction.
                Dim replies As New Dictionary(Of String, String)
                For index As Integer = 0 To script.Count - 1
                    Dim action As ActionEntity = script(index)
                    ' A name counts as set only when values has the key and its value is not
                    ' empty. A skipped action reports no progress.
                    If Not IsWanted(action.Condition, replies, Function(name) values.ContainsKey(name) AndAlso Not String.IsNullOrEmpty(values(name))) Then
                        Continue For
                    End If
                    ' Progress is based on the action's position in the whole script, using
                    ' integer division: index 3 of 8 gives 37.
                    OnProgressChanged(index * 100 \ script.Count, GetMessage(action.Message))

                    ' The package is built only when an action asks for it. Its path goes into
                    ' values so later actions can resolve Package.
                    If action.Pack Then
                        package = PackSetting(folder, server, additionalFiles)
                        values("Package") = package
                    End If

                    ' RunAction gets the value lookup, the shared replies, and a delegate that
                    ' sends the action through Execute.
                    Dim reply As String = RunAction(action, Function(name) values(name), replies, Function() Execute(client, action, values))

                    ' The setting_info reply must name the controller's setting file. An empty
                    ' name stops the run with CannotFoundFile before any later download action.
                    If action.Identifier = "setting_info" Then
                        ' コントローラの設定ファイル名（無ければダウンロードに進まない）
                        values("File") = ReadValues(reply)("File")
                        If String.IsNullOrEmpty(values("File")) Then
                            Throw New ApplicationException(GetMessage("CannotFoundFile"))
                        End If
                    End If
                Next

                OnProgressChanged(100, GetMessage("Complete"))
                ' Called inside Try, so a failure while finishing (for example reading pulse.txt)
                ' is also reported through Fail.
                Finish(scriptName, folder, server, values)
            Catch ex As Exception
                Fail(scriptName, server, ex)
            Finally
                ' Deletes the temporary zip made by PackSetting; nothing is deleted when no action
                ' packed.
                If package IsNot Nothing Then System.IO.File.Delete(package)
            End Try
        End Sub

        ''' <summary>
        ''' The end of each operation that went through.
        ''' </summary>
        Private Sub Finish(ByVal scriptName As String, ByVal folder As String, ByVal server As ServerEntity, ByVal values As Dictionary(Of String, String))
            ' Upload reports ProcessState.Completed, while the two downloads report
            ' ProcessState.Success.
            Select Case scriptName
                Case "Upload"
                    OnStatusChanged(Global.Midarel.Controller.CommandEventTypes.UploadFinished, server, Nothing)
                    OnProcessStateChanged(ProcessState.Completed, GetMessage("Complete"), Nothing)
                Case "SettingDownload"
                    ' The file name from the setting_info reply and the def folder name are handed
                    ' back on the server for the listener of ReceiveFinishedLoadSetting.
                    server.SetParameter("SettingFileInfo", values("File"))
                    server.SetParameter("DefFolderName", DefFolderName)
                    OnStatusChanged(Global.Midarel.Controller.CommandReceiveState.ReceiveFinishedLoadSetting, server, Nothing)
                    OnProcessStateChanged(ProcessState.Success, GetMessage("Complete"), Nothing)
                Case "PulseDownload"
                    ' The downloaded pulse.txt in folder is read into the list held in
                    ' server.State(1), so the caller must place a List(Of PulseCheckEntity) there.
                    ReadPulse(Path.Combine(folder, "pulse.txt"), CType(server.State(1), List(Of PulseCheckEntity)))
                    OnStatusChanged(Global.Midarel.Controller.CommandEventTypes.Pulse, server, Nothing)
                    OnProcessStateChanged(ProcessState.Success, GetMessage("Complete"), Nothing)
            End Select
        End Sub

        Private Sub Fail(ByVal scriptName As String, ByVal server As ServerEntity, ByVal ex As Exception)
            ' Each operation raises its own kind of failure status. ProcessState.Failed with the
            ' exception's message follows in every case.
            Select Case scriptName
                Case "Upload"
                    OnStatusChanged(Global.Midarel.Controller.CommandEventTypes.UploadFailed, server, ex)
                Case "SettingDownload"
                    OnStatusChanged(Global.Midarel.Controller.CommandReceiveState.ReceivedError, server, ex)
                Case "PulseDownload"
                    OnStatusChanged(Global.Midarel.Controller.CommandEventTypes.Error, server, ex)
            End Select
            OnProcessStateChanged(ProcessState.Failed, ex.Message, ex)
        End Sub

        ''' <summary>
        ''' Sends one action. A file sent or received is announced with its name (Started).
        ''' </summary>
        Private Function Execute(ByVal client As ActionClient, ByVal action As ActionEntity, ByVal values As Dictionary(Of String, String)) As String
            ' Every placeholder in the request and the send and receive paths is looked up in the
            ' run's values.
            Dim lookup As Func(Of String, String) = Function(name) values(name)
            Dim request As String = Resolve(action.Request, lookup)
            Dim sendPath As String = ResolvePath(action.Send, lookup)
            Dim receivePath As String = ResolvePath(action.Receive, lookup)
            ' Started is raised only when a file moves. It carries the request when sending and
            ' the received file's name when receiving.
            If sendPath IsNot Nothing OrElse receivePath IsNot Nothing Then
                OnProcessStateChanged(ProcessState.Started, If(sendPath IsNot Nothing, request, Path.GetFileName(receivePath)), Nothing)
            End If

            ' The size and traffic callbacks are empty, so no byte progress is raised while a file
            ' moves.
            Dim reply As String = client.Execute(action, request, sendPath, receivePath, Sub(size As Long)
                                                                                         End Sub, Sub(traffic As Long)
                                                                                                  End Sub)
            ' For actions marked Extract, the received file at receivePath is passed to
            ' ExtractFiles.
            If action.Extract Then
                ExtractFiles(receivePath)
            End If
            Return reply
        End Function

#Region " Files "

        ''' <summary>
        ''' The upload package, a temporary zip: the settings file at its root, the files of the
        ''' folder (the definition files, but a ".$$$" copy) and the additional files under "def/".
        ''' </summary>
        Private Shared Function PackSetting(ByVal folder As String, ByVal server As ServerEntity, ByVal additionalFiles As List(Of FileInfo)) As String
            Dim settingPath As String = Convert.ToString(server.GetParameter("SettingFilePath"))
            Dim files As New List(Of String)
            ' Only the files directly in folder are taken; subfolders are not searched.
            For Each filePath As String In Directory.GetFiles(folder)
                Dim name As String = Path.GetFileName(filePath)
                ' Files with the exact extension ".$$$" stay out of the package.
                If Path.GetExtension(name) = ".$$$" Then Continue For
                ' The settings file is left out here because it goes at the package root instead
                ' of under def/.
                If filePath.Equals(settingPath, StringComparison.OrdinalIgnoreCase) Then Continue For
                files.Add(filePath)
            Next
            If additionalFiles IsNot Nothing Then
                ' Extra files are appended unless the same full path is already listed; that
                ' comparison is case-sensitive.
                files.AddRange(additionalFiles.Select(Function(x) x.FullName).Where(Function(x) Not files.Contains(x)))
            End If

            Dim entries As New List(Of KeyValuePair(Of String, String))
            If System.IO.File.Exists(settingPath) Then
                entries.Add(New KeyValuePair(Of String, String)(settingPath, Path.GetFileName(settingPath)))
            End If
            entries.AddRange(files.Select(Function(x) New KeyValuePair(Of String, String)(x, DefFolderName & "/" & Path.GetFileName(x))))
            ' Returns the path of the temporary zip, which Run deletes when it ends.
            Return PackFiles(entries)
        End Function

        ''' <summary>
        ''' The meters' readings (number, tab, name, tab, pulse count per line), one entity each,
        ''' all of this poll's time.
        ''' </summary>
        Private Shared Sub ReadPulse(ByVal filePath As String, ByVal list As List(Of PulseCheckEntity))
            ' Taken once, so every reading of this poll shares the same ReadTime.
            Dim readTime As DateTime = DateTime.Now
            ' Empty lines are skipped. Each other line needs at least three tab-separated fields
            ' that parse as integer, text and long, or the run fails through Fail.
            For Each line As String In System.IO.File.ReadAllLines(filePath).Where(Function(x) x.Length > 0)
                Dim fields As String() = line.Split(ControlChars.Tab)
                list.Add(New PulseCheckEntity() With {.ReadTime = readTime, .MeterNo = Integer.Parse(fields(0)), .MeterName = fields(1), .Count = Long.Parse(fields(2))})
            Next
            ' Deleted only after every line was read and added.
            System.IO.File.Delete(filePath)
        End Sub

#End Region

    End Class

End Namespace

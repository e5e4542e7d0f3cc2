' A settings-download dialog: the user picks a target system and model, an IP address and a
' download folder, can ping the address, and then starts a download through an OperationController
' while a DownloadProgressDialog shows modally. Choosing a system refills the model list, and
' choosing a model fills in that model's default address. Most input handlers end by calling
' CheckDownloadEnabled, so the Download button is enabled only while a system and model are
' selected, the address parses (tracked through PingButton.Enabled) and the folder exists. The
' ping runs on a BackgroundWorker with the whole form disabled until it finishes. When the
' controller reports that loading finished, StatusChanged reads and checks the downloaded setting
' file, merges the definition file into it, writes it back and exposes the result through
' DownloadSettings with DialogResult OK.
Imports Midarel
Imports Midarel.Entity
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager
Imports Midarel.SFC.Utility
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.Net.Sockets
Imports System.Threading
Imports PSC.Framework.Common.Utility
Imports Midarel.Controller
Imports Midarel.SFC.Controller
Imports System.IO
Imports System.ComponentModel


Public Class SettingDownloadWindow
    Inherits BaseWindow

    ''' <summary>
    ''' Debug window shown only in secret mode; created in Initialize or again in Execute if it is
    ''' missing or disposed, and disposed when this form closes.
    ''' </summary>
    Private _debug As DebugWindow

    ''' <summary>デバッグモードだったらTrue.そうでなければFalse</summary>
    Private _IsSecretMode As Boolean = False
    ''' <summary>
    ''' Besides showing the debug window, this flag decides whether the address box stays editable
    ''' for ControlPanel non-main and VideoProcessing models. It is read in Initialize, so it has to
    ''' be set before then; Browsable(False) keeps it out of the designer's property grid.
    ''' </summary>
    <Browsable(False)> _
    Public Property IsSecretMode() As Boolean
        Get
            Return _IsSecretMode
        End Get
        Set(ByVal value As Boolean)
            Me._IsSecretMode = value
        End Set
    End Property

    ''' <summary>設定ファイルのフルパス</summary>
    Private _DownloadSettingFilePath As String = String.Empty
    ''' <summary>設定ファイルのフルパスを取得または設定します.</summary>
    <Browsable(False)> _
    Public Property DownloadSettingFilePath() As String
        Get
            Return Me._DownloadSettingFilePath
        End Get
        Set(ByVal value As String)
            Me._DownloadSettingFilePath = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until StatusChanged has read, checked and rewritten the downloaded setting
    ''' file. It is set just before DialogResult becomes OK, so a caller that sees OK can read it.
    ''' </summary>
    Private _DownloadSettings As Midarel.Entity.Settings = Nothing
    <Browsable(False)> _
    Public Property DownloadSettings() As Midarel.Entity.Settings
        Get
            Return Me._DownloadSettings
        End Get
        Set(ByVal value As Midarel.Entity.Settings)
            Me._DownloadSettings = value
        End Set
    End Property

    Private Sub CompliantUploadWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The IsDisposed check keeps a debug window the user already closed from being
            ' disposed twice.
            If Me._debug IsNot Nothing AndAlso Not Me._debug.IsDisposed Then
                Me._debug.Dispose()
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '　機能：ダウンロードフォルダーを設定するために[参照]ボタンが押されたら呼ばれる
    '　引数：sender：[参照]ボタン
    '　　　：e：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub DownloadFolderBrowseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DownloadFolderBrowseButton.Click
        Try
            Using dialog As New FolderBrowserDialog()
                dialog.Description = MessageManager.GetMessage(903)
                ' The dialog opens on the folder typed in the box; a cancelled dialog leaves the
                ' text unchanged, and the Finally block still rechecks the Download button.
                dialog.SelectedPath = Me.DownloadFolderTextBox.Text
                If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    Me.DownloadFolderTextBox.Text = dialog.SelectedPath
                End If
            End Using
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Me.CheckDownloadEnabled()
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    '　機能：変更された
    '　引数：sender：[TargetSystemComboBox]ドロップダウンボックス
    '　　　：e：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub TargetSystemComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only a boxed Integer selection goes on; GetTargetModelNo later casts that same value
            ' to SystemTypes. With any other value the model list is not refilled, but Finally
            ' still rechecks the Download button.
            If Not TypeOf Me.TargetSystemComboBox.SelectedValue Is Integer Then Return

            ' True makes ChangeModelName also select the collection's default model, provided the
            ' list has more than one entry.
            Me.ChangeModelName(True)
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Me.CheckDownloadEnabled()
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    '　機能：選択項目が変更された
    '　引数：sender：[TargetSystemModelComboBox]ドロップダウンボックス
    '　　　：e：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub TargetSystemModelComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not TypeOf Me.TargetSystemModelComboBox.SelectedValue Is CorrespondenceModel Then Return


            Dim selectedModel As CorrespondenceModel = DirectCast(Me.TargetSystemModelComboBox.SelectedValue, CorrespondenceModel)
            ' The default looked up here gives the address for the newly chosen model. Any earlier
            ' text in the box is replaced, so the user has to retype a custom address after
            ' changing the model.
            Dim systemDefault As SystemModelDefault = (New SystemModelDefaultManager()).GetSystemModelDefault(selectedModel.SystemType, selectedModel.No, True)
            '-------------------------
            '出力
            '-------------------------
            Select Case systemDefault.SystemType
                Case SystemTypes.ControlPanel
                    Select Case systemDefault.ServerType
                        ' For the main control panel, the address comes from index 1 of
                        ' DefaultAddress and the user may always edit it.
                        Case ServerTypes.MainControlPanel
                            Me.IpAddressNetworkBox.Text = systemDefault.DefaultAddress(1)
                            Me.IpAddressNetworkBox.Enabled = True
                        ' Other control-panel servers take index 0, and the box is editable only
                        ' in secret mode.
                        Case Else
                            Me.IpAddressNetworkBox.Text = systemDefault.DefaultAddress(0)
                            Me.IpAddressNetworkBox.Enabled = Me.IsSecretMode
                    End Select
                Case SystemTypes.VideoProcessing
                    Me.IpAddressNetworkBox.Text = systemDefault.DefaultAddress(0)
                    Me.IpAddressNetworkBox.Enabled = Me.IsSecretMode

                ' Every system type other than ControlPanel and VideoProcessing uses the single
                ' DefaultIpAddress and is always editable.
                Case Else
                    Me.IpAddressNetworkBox.Text = systemDefault.DefaultIpAddress
                    Me.IpAddressNetworkBox.Enabled = True
            End Select

        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Me.CheckDownloadEnabled()
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    '　機能：IPアドレスが変更された
    '　引数：sender：[IpAddressNetworkBox]ネットワークボックスコントロール
    '　　　：e：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub IpAddressNetworkBox_FieldChanged(ByVal sender As Object, ByVal e As PSC.Framework.UI.Forms.Control.NetworkBoxFieldChangedEventArgs) Handles IpAddressNetworkBox.FieldChanged
        ' Each field edit runs the same check as leaving the box, so the Ping and Download buttons
        ' follow the address while it is being typed.
        IpAddressNetworkBox_Validated(sender, e)
    End Sub
    Private Sub IpAddressNetworkBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IpAddressNetworkBox.KeyDown
        ' Enter acts as a shortcut for Ping, but only while the address is valid enough for the
        ' button to be on.
        If e.KeyCode = Keys.Enter AndAlso Me.PingButton.Enabled Then
            Me.PingButton.PerformClick()
        End If
    End Sub
    Private Sub IpAddressNetworkBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles IpAddressNetworkBox.Validated
        Try
            ' PingButton.Enabled doubles as the "address is valid" flag that CheckDownloadEnabled
            ' reads. It is True only when the text parses as an IPv4 or IPv6 address.
            Me.PingButton.Enabled = System.Net.IPAddress.TryParse(Me.IpAddressNetworkBox.Text, Nothing)
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Me.CheckDownloadEnabled()
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    '　機能：IPアドレス確認のため[Ping]ボタンが押されたら呼ばれる
    '　引数：sender：[PingButton]ボタン
    '　　　：e：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub PingButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PingButton.Click
        Try
            ' The whole form stays disabled until RunWorkerCompleted turns it back on in its
            ' Finally block. This also blocks a second RunWorkerAsync while the worker is busy.
            Me.Enabled = False
            Me.PingBackgroundWorker.RunWorkerAsync(Me.IpAddressNetworkBox.Text)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub PingBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles PingBackgroundWorker.DoWork
        ' Runs on a worker thread, so it does not touch controls; the address comes in as the
        ' argument and the report goes out through e.Result.
        Dim address As String = e.Argument.ToString()
        Dim resultMessage As New System.Text.StringBuilder
        resultMessage.AppendLine(String.Format(MessageManager.GetMessage(1401), address))

        Dim socketPing As New PSC.Framework.Net.Sockets.Ping
        ' Four echo requests are sent, each with a new Ping instance that the Using block
        ' disposes.
        Dim pinglength As Integer = 4
        Dim successCount As Integer = 0
        For i As Integer = 1 To pinglength
            Dim reply As System.Net.NetworkInformation.PingReply
            Using pingService As New System.Net.NetworkInformation.Ping
                reply = pingService.Send(address)
            End Using
            ' If Send throws instead of returning a reply (for example, for an unresolvable host),
            ' the loop stops, and the exception reaches RunWorkerCompleted as e.Error.
            If reply.Status = System.Net.NetworkInformation.IPStatus.Success Then
                '-------------------------
                '到達完了場合,結果を出力する
                '-------------------------
                resultMessage.AppendLine(String.Format(MessageManager.GetMessage(1402), reply.Address, reply.RoundtripTime, reply.Options.Ttl))
                successCount += 1
                ' The half-second pause comes only after a reply; a failed request has already
                ' waited out Send's timeout.
                System.Threading.Thread.Sleep(500)
            Else
                '-------------------------
                '失敗の場合、原因を確認します
                '　　　現在ステータスが列挙型に設定されているなのか、なっていればその値を取得し値を設定、
                '　　　なっていなければ、未定義、不明とする.
                '-------------------------
                Dim pingStatus As String = If([Enum].IsDefined(GetType(System.Net.NetworkInformation.IPStatus), reply.Status), reply.Status.ToString(), System.Net.NetworkInformation.IPStatus.Unknown.ToString()) 'PingReplyオブジェクトのステータス.
                If Not String.IsNullOrEmpty(pingStatus) Then
                    ' パスカル記法の文字列を、大文字の前にスペースを入れて区切ります
                    Dim length As Integer = pingStatus.Length - 1
                    ' A space is inserted before each capital after the first character, and i2 is
                    ' moved past it so the same capital is not matched again. For example,
                    ' "TimedOut" gets a space at index 5, giving "Timed Out", and the line is
                    ' written as "Timed Out.".
                    For i2 As Integer = 1 To length
                        If Char.IsUpper(pingStatus(i2)) Then
                            pingStatus = pingStatus.Insert(i2, " ")
                            i2 = i2 + 1
                            length = length + 1
                        End If
                    Next

                    pingStatus = pingStatus + "."
                    resultMessage.AppendLine(pingStatus)
                End If
            End If
        Next

        resultMessage.AppendLine(String.Format(MessageManager.GetMessage(1403), address))
        ' The arguments are sent, received, lost and the loss ratio. VB's / operator divides as
        ' floating point, so 1 lost out of 4 gives 0.25, not 0.
        resultMessage.AppendLine(String.Format(MessageManager.GetMessage(1404), New Object() {pinglength, successCount, pinglength - successCount, (pinglength - successCount) / pinglength}))

        ' The StringBuilder itself is the result; RunWorkerCompleted turns it into text with
        ' ToString.
        e.Result = resultMessage
    End Sub

    Private Sub PingBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles PingBackgroundWorker.ProgressChanged
        '-------------------------
        '[処理なし]
        '-------------------------
    End Sub

    Private Sub PingBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PingBackgroundWorker.RunWorkerCompleted
        Try

            If e.Error IsNot Nothing Then
                Me.ShowException(e.Error)
            ElseIf Not e.Cancelled Then
                ' The report appears only when the worker neither threw nor was cancelled; an
                ' error is shown through ShowException instead.
                MessageBox.Show(Me, e.Result.ToString(), "ping")
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '　機能：処理ステータスが変わった場合に呼ばれる
    '　引数：sender：イベントの呼び出し元
    '　　　：e：StatusChangedEventArgsクラスのインスタンス
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub StatusChanged(ByVal sender As Object, ByVal e As StatusChangedEventArgs)
        Try
            Select Case e.EventType
                Case CommandReceiveState.ReceiveFinishedLoadSetting
                    ' On this event, e.Device is expected to be the ServerEntity built in Execute,
                    ' now carrying the parameters the controller set during the download.
                    Dim server As Midarel.Entity.ServerEntity = DirectCast(e.Device, Midarel.Entity.ServerEntity)
                    Dim settingfileName As Object = server.GetParameter("SettingFileInfo")
                    ' If the DefFolderName parameter is absent, ToString throws here and the
                    ' general Exception handler below reports it.
                    Dim defFileName As String = server.GetParameter("DefFolderName").ToString()
                    '-------------------------
                    '設定ファイル名セットを行っているかどうかチェックを行う.
                    'されてなかったら例外をスロー
                    'また,セットは文字列すれば,String Empty値かどうかチェックする
                    '-------------------------
                    If settingfileName Is Nothing OrElse String.IsNullOrEmpty(settingfileName.ToString()) Then
                        Throw New ApplicationException(MessageManager.GetMessage(1909))
                    End If
                    ' The path is stored before the file is read, so DownloadSettingFilePath holds
                    ' the attempted path even when a check below fails.
                    Me.DownloadSettingFilePath = System.IO.Path.Combine(Me.DownloadFolderTextBox.Text, settingfileName.ToString())
                    '-------------------------
                    '設定ファイルを読み込み、デフォルトファイルを読み込み、チェックを行う
                    '-------------------------
                    Dim setUtility As New SFC.Manager.SettingManager
                    Dim setting As Midarel.Entity.Settings = setUtility.Read(Me.DownloadSettingFilePath)
                    If setting Is Nothing Then Throw New ApplicationException(MessageManager.GetMessage(2))

                    ' A setting file is accepted only if a model default exists for its system
                    ' type and model number and that default has the same CountryType. Otherwise
                    ' message 111 is raised and nothing is written.
                    Dim systemModelDefailt As SystemModelDefault = (New SystemModelDefaultManager).GetSystemModelDefault(setting.SystemType, setting.SystemModelNo, False)
                    If systemModelDefailt Is Nothing OrElse systemModelDefailt.CountryType <> setting.CountryType Then
                        Throw New ApplicationException(MessageManager.GetMessage(111))
                    End If

                    '-------------------------
                    '定義ファイルを読み込む.
                    '-------------------------
                    Dim reader As New SFC.Manager.ReadDefFileManager(setting)
                    ' The definition file is looked up by the DefFolderName name inside the same
                    ' download folder. It is read into the setting object before that object is
                    ' saved.
                    reader.ReadDefFileSetting(Path.Combine(Me.DownloadFolderTextBox.Text, defFileName))

                    ' The setting object is written back to the file it was read from, after the
                    ' definition file has been read into it. Then it is published through
                    ' DownloadSettings.
                    setUtility.Write(Me.DownloadSettingFilePath, setting)
                    Me.DownloadSettings = setting
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Case CommandReceiveState.ReceivedError
                    ' The error is logged; only the program's own check (no setting file) shows its
                    ' text, the controller's refusals and connection errors the generic message. This
                    ' dialog stays open so the download can be tried again.
                    Midarel.Common.Trace.Write(e.Exception)
                    If TypeOf e.Exception Is ApplicationException Then
                        Me.ShowApplicationException(e.Exception)
                    Else
                        Me.ShowMessage(MessageID.Error, MessageBoxIcon.Error)
                    End If
                Case Else
                    '処理なし
            End Select
        Catch ex As ApplicationException
            ' ApplicationException is caught before Exception, so the check failures raised above
            ' show their own message text rather than the generic exception display.
            Me.ShowApplicationException(ex)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '　機能：[DownloadButton]ダウンロードボタンが押されたら呼ばれる
    '　引数：sender：ボタン
    '　　　：e：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub DownloadButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DownloadButton.Click
        Try
            Execute()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()    '基本処理

        ' Both buttons start disabled, and the calls below turn them on only through
        ' CheckDownloadEnabled.
        Me.PingButton.Enabled = False
        Me.DownloadButton.Enabled = False
        '-------------------------
        'システム選択
        '-------------------------
        TargetSystemComboBox_SelectedIndexChanged(Nothing, Nothing)
        TargetSystemModelComboBox_SelectedIndexChanged(Nothing, Nothing)
        ' The handlers are attached only after the two explicit calls have filled the lists once.
        ' Any SelectedIndexChanged raised during that first fill therefore reaches no handler;
        ' from here on, each system change refills the models and each model change resets the
        ' address.
        AddHandler Me.TargetSystemComboBox.SelectedIndexChanged, AddressOf Me.TargetSystemComboBox_SelectedIndexChanged
        AddHandler Me.TargetSystemModelComboBox.SelectedIndexChanged, AddressOf Me.TargetSystemModelComboBox_SelectedIndexChanged


        '-------------------------
        'デバッグモードだったら,表示を行う
        '-------------------------
        If Me.IsSecretMode Then
            Me._debug = New DebugWindow()
            Me._debug.Show()
        End If
    End Sub

    Private Sub Execute()

        ' The Download button needs a selected model index, so this cast normally gets a
        ' CorrespondenceModel.
        Dim model As CorrespondenceModel = DirectCast(Me.TargetSystemModelComboBox.SelectedValue, CorrespondenceModel)

        '-------------------------
        '選定した機種をControllerに渡す、ダウンロードメソッドを呼ぶ
        '-------------------------
        Dim dic As New Dictionary(Of String, String)
        ' The dictionary maps each MessageID's ValueAttribute value (as a string) to its localized
        ' text, for the controller to use. IDs without the attribute are skipped, and two IDs with
        ' the same attribute value would make Add throw.
        For Each mID As MessageID In [Enum].GetValues(GetType(MessageID))
            Dim v As Object = PSC.Framework.Attribute.ValueAttribute.GetValueAttribute(mID)
            If v IsNot Nothing Then
                ' The file-not-found text is built in two steps: message 18 combines the system
                ' name with the model text shown in the combo box, and the result fills the
                ' CannotFoundFile message.
                If mID = MessageID.CannotFoundFile Then
                    Dim systemName As String = SettingUtility.GetSystemName(model.SystemType, Me.MessageManager)
                    systemName = Me.MessageManager.GetMessage(18, systemName, Me.TargetSystemModelComboBox.Text)
                    dic.Add(CStr(v), MessageManager.GetMessage(mID, systemName))
                Else
                    dic.Add(CStr(v), MessageManager.GetMessage(mID))
                End If
            End If
        Next

        ' The target server gets the address as typed and the selected model's system and server
        ' types.
        Dim sever As New ServerEntity() With { _
                                            .Address = Me.IpAddressNetworkBox.Text, _
                                            .SystemType = model.SystemType, _
                                            .ServerType = model.TargetServerType}

        ' The same model default used to fill the address is passed along under the
        ' "SystemDefault" parameter.
        Dim systemCommonSetting As SystemModelDefault = (New SystemModelDefaultManager).GetSystemModelDefault(model.SystemType, model.No, True)
        sever.SetParameter("SystemDefault", systemCommonSetting)
        '----------------------------------------
        'ダイアログの表示と、ダウンロードの開始
        '----------------------------------------
        Using progressDialog As DownloadProgressDialog = New DownloadProgressDialog()
            Dim commandController As OperationController = New OperationController()
            commandController.Messages = dic
            ' The form is the controller's SynchronizingObject. The event handlers below update
            ' the progress dialog, and StatusChanged handles completion and errors.
            commandController.SynchronizingObject = Me
            AddHandler commandController.ProcessStateChanged, AddressOf progressDialog.ProcessStateChanged
            AddHandler commandController.ProgressChanged, AddressOf progressDialog.ProgressChanged
            AddHandler commandController.StatusChanged, AddressOf Me.StatusChanged

            If Me.IsSecretMode Then
                ' In secret mode, a debug window the user has closed is recreated so
                ' ActionExecution always has a live target.
                If Me._debug Is Nothing OrElse Me._debug.IsDisposed Then
                    Me._debug = New DebugWindow()
                    Me._debug.Show()
                End If
                AddHandler commandController.ActionExecution, AddressOf Me._debug.ActionExecution
            End If
            Dim downloadFolderPath As String = Me.DownloadFolderTextBox.Text
            '-------------------------
            'フォルダー作成
            '-------------------------
            If Not Directory.Exists(downloadFolderPath) Then Directory.CreateDirectory(downloadFolderPath)


            ' The folder was created just above in case it was removed after the Download button
            ' was enabled. The download starts before the progress dialog opens.
            commandController.BeginSettingDownload(downloadFolderPath, sever)
            ' The dialog is modal to this form and is disposed by the Using block once ShowDialog
            ' returns.
            progressDialog.ShowDialog(Me)
        End Using

    End Sub

    Private Sub CheckDownloadEnabled()
        ' All four conditions must hold. SelectedIndex -1 means no selection, PingButton.Enabled
        ' means the address parsed, and an empty folder path makes Directory.Exists return False.
        Me.DownloadButton.Enabled = Me.TargetSystemComboBox.SelectedIndex <> -1 AndAlso _
                                    Me.TargetSystemModelComboBox.SelectedIndex <> -1 AndAlso _
                                    (Me.PingButton.Enabled) AndAlso _
                                    Directory.Exists(Me.DownloadFolderTextBox.Text)
    End Sub

    ''' <summary>
    ''' モデルコンボボックスを更新する
    ''' </summary>
    Private Sub ChangeModelName()
        ' Same refresh as the other overload, but without selecting the default model.
        Me.ChangeModelName(False)
    End Sub

    ''' <summary>
    ''' モデルコンボボックスを更新する
    ''' </summary>
    Private Sub ChangeModelName(ByVal isSetDefault As Boolean)
        Dim modelList As CorrespondenceModelCollection = Me.GetTargetModelNo()
        ' The combo box is bound to a List copy of the filtered collection. SetModelName casts
        ' DataSource back to that List type, so it works only after this assignment.
        Me.TargetSystemModelComboBox.DataSource = modelList.ToList()
        Me.TargetSystemModelComboBox.DisplayMember = "ModelName"

        ' With one model, or none, there is nothing to choose, so the combo box is disabled.
        Me.TargetSystemModelComboBox.Enabled = (modelList.Count > 1)

        If isSetDefault AndAlso Me.TargetSystemModelComboBox.Enabled Then
            Me.SetModelName(modelList.GetDefaultModel())
        End If
    End Sub

    Private Sub SetModelName(ByVal systemType As SystemTypes, ByVal modelNo As Integer)
        ' 変換する
        Dim model As CorrespondenceModel = Parameter.SystemModelNameEntity.GetCorrespondenceModel(systemType, modelNo)
        ' The system type and model number are first turned into a CorrespondenceModel, then
        ' matched against the bound list by number.
        Me.SetModelName(model)
    End Sub

    Private Sub SetModelName(ByVal setModel As CorrespondenceModel)
        If setModel IsNot Nothing Then
            Dim models As List(Of CorrespondenceModel) = DirectCast(Me.TargetSystemModelComboBox.DataSource, List(Of CorrespondenceModel))
            For i As Integer = 0 To models.Count - 1
                ' The first entry with the same No is selected. With no match, or with Nothing,
                ' the selection stays as it is.
                If models(i).No = setModel.No Then
                    Me.TargetSystemModelComboBox.SelectedIndex = i
                    Return
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 選択しているシステムの内部機種一覧を取得します.
    ''' </summary>
    Private Function GetTargetModelNo() As CorrespondenceModelCollection
        ' The system selection is cast to SystemTypes, and the full model list for that system is
        ' then filtered.
        Dim systemType As SystemTypes = DirectCast(Me.TargetSystemComboBox.SelectedValue, SystemTypes)
        Dim allModels As CorrespondenceModelCollection = Parameter.SystemModelNameEntity.GetCorrespondenceModelCollection(systemType)
        Dim listTmp As New CorrespondenceModelCollection()

        For Each partOfList As CorrespondenceModel In allModels
            Select Case partOfList.SystemType
                ' Setup models whose target server is SetupMenu are dropped from the list.
                Case SystemTypes.Setup
                    Select Case partOfList.TargetServerType
                        Case ServerTypes.SetupMenu
                            Continue For
                    End Select
                Case SystemTypes.ControlPanel
                    Select Case partOfList.TargetServerType
                        ' Control-panel models that target the scaling video-processing servers
                        ' are dropped; every other model is kept.
                        Case ServerTypes.VideoProcessing_Scaling, ServerTypes.VideoProcessing_ScalingDSP
                            Continue For
                        Case Else
                            'そのまま
                    End Select
                Case Else
                    'そのまま
            End Select
            listTmp.Add(partOfList)
        Next

        Return listTmp
    End Function

End Class

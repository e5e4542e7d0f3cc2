' Lets the user pick a settings data file, a target system and model, a folder of files and a
' device address, and then starts an upload through an operation controller while a progress
' dialog is shown modally. Choosing a data file reads its settings, selects the matching system
' and model, fills the folder from file history and fills the addresses. A change of model or
' folder rebuilds the file list sheet through SetFileList, which checks each file named by the
' matching process orders against the folder and records the result in _allExists.
' ChangeUploadEnabled gates the upload button on that flag, on the folder, on the system selection
' and on the Ping button's enabled state. Two background workers run a four-try ping and a
' scrolling status message, and _isInitialize keeps the combo handlers quiet until Initialize has
' finished.
Option Strict On

Imports PSC.Framework.Globalization
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Net.Sockets
Imports PSC.Framework.Security.Cryptography
Imports PSC.Framework.Util
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.ComponentModel
Imports PSC.Framework.Net.Scripts

''' <summary>
''' アップロードウィンドウを表すクラスです.
''' </summary>
''' <remarks></remarks>
Public Class UploadWindow

    ''' <summary>
    ''' Written only by SetFileList. It is True when a matching process was found and no required
    ''' file row was marked missing. Check and ChangeUploadEnabled both read it, so a stale value
    ''' blocks or allows upload until the sheet is rebuilt.
    ''' </summary>
    Private _allExists As Boolean = False

    Private _beforeCount As Int32
    Private _beforeOutline As String
    ''' <summary>
    ''' Stays True until the last step of Initialize. Both combo SelectedValueChanged handlers exit
    ''' while it is set, so the selections made during setup do not reset the model, the server or
    ''' the added files.
    ''' </summary>
    Private _isInitialize As Boolean = True
    ''' <summary>
    ''' Created and shown only in secret mode, and recreated by Execute if the user has closed it.
    ''' It is disposed when the form closes.
    ''' </summary>
    Private _debug As DebugWindow

    ''' <summary>
    ''' Loop condition for MessageBackgroundWorker. ChangeFileSaveChecked sets it to True, and
    ''' clearing it ends the scroll loop after the current 15 ms sleep.
    ''' </summary>
    Private _messageScroll As Boolean = False
    ''' <summary>
    ''' Extra files chosen with FileAddButton, kept without duplicate full paths. ChangeSystemType
    ''' clears the list, so any model change discards them. Execute passes the list to the upload,
    ''' either inside server.State or as the "AdditionalFiles" parameter.
    ''' </summary>
    Private _addFileList As New List(Of IO.FileInfo)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ウィンドウを初期化します.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        ' The order of the steps matters: select the system entry, bind its models, pick the
        ' requested model, derive the address and button state from that model, and only then load
        ' the data file, whose TextChanged handler may reselect everything from the file's own
        ' settings.
        MyBase.Initialize()

        ' Reset to -1 first, so that when no item matches SelectedSystem (for example, its default
        ' of -1), nothing stays selected and ChangeUploadEnabled keeps upload disabled.
        TargetSystemComboBox.SelectedIndex = -1
        For i As Int32 = 0 To TargetSystemComboBox.Items.Count - 1
            If (TypeOf TargetSystemComboBox.Items(i) Is VALRIVIA.Framework.Globalization.Localizer.ResourceItem) Then
                Dim resouce As VALRIVIA.Framework.Globalization.Localizer.ResourceItem = CType(TargetSystemComboBox.Items(i), VALRIVIA.Framework.Globalization.Localizer.ResourceItem)
                ' Items are localized resource entries whose Value is an Int32. That value is
                ' compared as a SystemTypes against SelectedSystem, and each match moves the
                ' selection.
                If (TypeOf resouce.Value Is Int32) AndAlso (CType(resouce.Value, SystemTypes) = Me.SelectedSystem) Then
                    TargetSystemComboBox.SelectedIndex = i
                End If
            End If
        Next

        ' Binds the model list for SelectedSystem without choosing the collection's default.
        ' SetModelName then selects SelectedModelNo if the list contains it, and otherwise leaves
        ' the binding's own selection.
        ChangeModelName()

        SetModelName(Me.SelectedSystem, Me.SelectedModelNo)

        ' Because the model handler is suppressed here, SelectedServer keeps whatever value the
        ' caller set. The address box and the default address therefore come from that value, not
        ' from the selected model's server type.
        Me.ChangeSystemType()

        SetFileList()
        ' Setting the text raises DataFileTextBox_TextChanged, which does not check _isInitialize.
        ' It reads the file, reselects the system and model, may fill the folder from history, and
        ' fills the address boxes.
        Me.DataFileTextBox.Text = Me.SelectedFile
        ' Called directly so that the Ping button, and with it the upload button, reflects the
        ' address text placed by the steps above.
        Me.IpAddressNetworkBox_Validated(Me, EventArgs.Empty)
        ' Clears any selection and puts the caret at the start, so a long path shows from its
        ' beginning.
        Me.DataFileTextBox.Select(0, 0)

        ' Secret mode is the only way the debug window opens at start-up and the add-file button
        ' becomes visible.
        If Me.IsSecretMode Then
            _debug = New DebugWindow()
            _debug.Show()
        End If

        If Me.IsSecretMode Then
            Me.FileAddButton.Visible = True
        End If

        ' Cleared last, so every later combo change runs its full handler.
        _isInitialize = False
    End Sub

#Region "画面項目設定"

    ''' <summary>
    ''' -1 means no system. It is updated by the system combo handler after initialization, and
    ''' ChangeModelName uses it to pick the model list.
    ''' </summary>
    Public Property SelectedSystem As SystemTypes = CType(-1, SystemTypes)

    ''' <summary>
    ''' Taken from the chosen model's TargetServerType. It drives the branches in ChangeSystemType,
    ''' SetAddress, OutputLogs, GetNewAddress and Execute.
    ''' </summary>
    Public Property SelectedServer As ServerTypes = CType(0, ServerTypes)

    ''' <summary>
    ''' Read only during Initialize, to preselect a model within the system's list.
    ''' </summary>
    Public Property SelectedModelNo As Int32 = 0

    ''' <summary>
    ''' The data file path used at start-up. Afterwards it is updated only when the browse dialog
    ''' returns a file, not when the text box is edited.
    ''' </summary>
    Public Property SelectedFile As String = String.Empty

    ''' <summary>
    ''' Hidden from the designer. When set, it shows the debug window and FileAddButton, lets the
    ''' address be edited for some system types, and turns automatic skips into Yes/No prompts in
    ''' Execute.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property IsSecretMode As Boolean = False

    ''' <summary>
    ''' Background color for rows of user-added files, used by both SetFileList and AddFileList.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property AddFileColor As System.Drawing.Color
        Get
            Return Color.Yellow
        End Get
    End Property

#End Region

#Region "ウィンドウイベント"

    ''' <summary>
    ''' Clearing the flag lets the scroll worker leave its loop. The debug window is a separate
    ''' top-level form, so it is disposed here explicitly.
    ''' </summary>
    Private Sub CompliantUploadWindow_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            _messageScroll = False
            If _debug IsNot Nothing AndAlso Not _debug.IsDisposed Then
                _debug.Dispose()
            End If
        Catch ex As Exception
            ShowException(ex) 'OK
        End Try
    End Sub

#End Region

#Region "ファイル設定"

    ''' <summary>
    ''' Any exception raised after the existence check is still followed by ChangeUploadEnabled in
    ''' Finally, so the upload button always reflects the partly applied state.
    ''' </summary>
    Private Sub DataFileTextBox_TextChanged(sender As Object, e As EventArgs) Handles DataFileTextBox.TextChanged
        Try
            '-------------------------------------------------------------------
            ' 設定ファイルのパスから項目を設定する
            '-------------------------------------------------------------------

            ' <COMPLIANTでは対象システムを指定するコンボボックスは表示されないため、
            ' 設定ファイルのシステムタイプから指定

            If String.IsNullOrEmpty(Me.DataFileTextBox.Text) OrElse Not IO.File.Exists(Me.DataFileTextBox.Text) Then
                Exit Sub
            End If

            ' Read again from disk; SetAddress and GetMatchProcess later read the same file again
            ' on their own.
            Dim setting As Midarel.Entity.Settings = Me.GetSettings()
            If setting Is Nothing Then
                Exit Sub
            End If

            ' Looked up with throwException False, so an unknown system or model gives Nothing
            ' here. That case, and a country that differs from the file's own country, both raise
            ' the application error with message 111.
            Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(setting.SystemType, setting.SystemModelNo, False)
            If modelDefault Is Nothing OrElse modelDefault.CountryType <> setting.CountryType Then
                Throw New ApplicationException(MessageManager.GetMessage(111))
            End If

            ' 機種No 0 = デフォルト機種
            If setting.SystemModelNo = 0 Then
                ' Model number 0 is replaced by the model default's "DefaultModelNo" option
                ' converted to Int32. Only the in-memory copy changes; the file on disk keeps 0.
                setting.SystemModelNo = Convert.ToInt32(modelDefault.Options.GetKeyValueEntity("DefaultModelNo").Value)
            End If

            ' After initialization this raises the system combo handler, which rebinds the models
            ' and selects the default. The next two lines then rebind once more and select the
            ' file's own model.
            Me.TargetSystemComboBox.SelectedValue = Convert.ToInt32(setting.SystemType)

            Me.ChangeModelName()

            Me.SetModelName(setting.SystemType, setting.SystemModelNo)

            ' When the history holds output paths, the first one fills the folder box. That fires
            ' FileFolderTextBox_TextChanged and rebuilds the file sheet for the new folder.
            Dim history As Entity.HistoryEntity = Parameter.ProjectEntity.HistoryCollection.GetFileHistory(Me.DataFileTextBox.Text)

            If history IsNot Nothing Then
                If history.OutputPath.Count <> 0 Then
                    Me.FileFolderTextBox.Text = history.OutputPath(0)
                End If
            End If

            ' SetAddress reads the file again and fills the IP, subnet and gateway boxes according
            ' to the file's system type.
            Me.SetAddress()
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Me.ChangeUploadEnabled()
        End Try
    End Sub

    Private Sub DataFileBrowseButton_Click(sender As Object, e As EventArgs) Handles DataFileBrowseButton.Click
        Try
            '-------------------------------------------------------------------
            ' ファイル選択ダイアログ
            '-------------------------------------------------------------------
            Dim filter As String = String.Empty
            ' With no system selected, the filter becomes the "system type not found" message text
            ' and not an extension pattern.
            If Not TypeOf Me.TargetSystemComboBox.SelectedValue Is Int32 Then
                filter = MessageManager.GetMessage(SFC.MessageID.SystemTypeNotFound)
            Else
                ' The cast assumes a model is selected whenever a system is; a Nothing model fails
                ' at model.SystemType and is reported by the Catch.
                Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)

                Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, True)

                Dim extensions As New List(Of String)
                ' One pattern built from the model's extension: an extension "abc" gives "*.abc".
                ' The patterns are joined with ";" into the localized filter format.
                extensions.Add(String.Format("*.{0}", modelDefault.FileExtension))
                filter = String.Format(Me.MessageManager.GetMessage(SFC.MessageID.OpenFileFilterEX), String.Join(";", extensions.ToArray))
            End If

            Using dialog As New OpenFileDialog()
                dialog.Filter = filter
                dialog.FileName = Me.DataFileTextBox.Text
                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.DataFileTextBox.Text = dialog.FileName
                    ' SelectedFile is kept in step only here. Setting the text above already
                    ' triggered the full TextChanged reload.
                    Me.SelectedFile = DataFileTextBox.Text
                End If
            End Using
        Catch ex As Exception
            ShowException(ex) 'OK
        End Try
    End Sub


    Private Sub FileFolderTextBox_TextChanged(sender As Object, e As EventArgs) Handles FileFolderTextBox.TextChanged
        Try
            ' A folder change only rescans the sheet and re-evaluates upload. The list of added
            ' files is kept.
            SetFileList()
        Catch ex As Exception
            ShowException(ex)
        Finally
            ChangeUploadEnabled()
        End Try
    End Sub

    Private Sub FileFolderButton_Click(sender As Object, e As EventArgs) Handles FileFolderButton.Click
        Try
            Using dialog As New FolderBrowserDialog()
                dialog.Description = MessageManager.GetMessage(SFC.MessageID.SelectStorageFolder)
                ' Opens at the current folder text. New folders cannot be created, because
                ' SetFileList needs a folder that already holds the files.
                dialog.SelectedPath = FileFolderTextBox.Text
                dialog.ShowNewFolderButton = False

                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    FileFolderTextBox.Text = dialog.SelectedPath
                End If
            End Using
        Catch ex As Exception
            ShowException(ex) 'OK
        End Try
    End Sub

#End Region

#Region "対象システム"

    Private Sub TargetSystemComboBox_SelectedValueChanged(sender As Object, e As EventArgs) Handles TargetSystemComboBox.SelectedValueChanged
        Try
            ' Skipped during initialization and whenever SelectedValue is not an Int32, for
            ' example while no item is selected.
            If Not (TypeOf Me.TargetSystemComboBox.SelectedValue Is Int32) OrElse _isInitialize Then
                Exit Sub
            End If

            Dim systemType As SystemTypes = CType(Me.TargetSystemComboBox.SelectedValue, SystemTypes)

            Me.SelectedSystem = systemType

            ' True selects the collection's default model, but only when the combo is enabled,
            ' that is, when there is more than one model.
            ChangeModelName(True)
        Catch ex As Exception
            ShowException(ex) 'OK
        Finally
            ChangeUploadEnabled()
        End Try
    End Sub

    Private Sub TargetSystemModelComboBox_SelectedValueChanged(sender As Object, e As EventArgs) Handles TargetSystemModelComboBox.SelectedValueChanged
        Try
            ' Ignores changes during initialization and any value that is not a model entity, such
            ' as an empty selection.
            If Not (TypeOf Me.TargetSystemModelComboBox.SelectedValue Is SFC.Entity.CorrespondenceModel) OrElse _isInitialize Then
                Exit Sub
            End If

            Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
            Me.SelectedServer = model.TargetServerType

            ' ChangeSystemType resets the address, add-file and overwrite controls and clears
            ' _addFileList, and SetFileList then rescans for the new model's orders.
            Me.ChangeSystemType()
            Me.SetFileList()
            ' Unchecking raises FileSaveCheckBox_CheckedChanged, which stops the scrolling warning
            ' and restores the default status text.
            Me.FileSaveCheckBox.Checked = False
        Catch ex As Exception
            ShowException(ex)
        Finally
            ChangeUploadEnabled()
        End Try
    End Sub

#End Region

#Region "上書き保存設定"

    ''' <summary>
    ''' 同名ファイルチェックボックスの"CheckChanged"イベント時に発生.
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">EventArgs</param>
    Private Sub FileSaveCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles FileSaveCheckBox.CheckedChanged, FileSaveCheckBox.EnabledChanged
        ' Also bound to EnabledChanged, so disabling a checked box stops the scrolling warning,
        ' because ChangeFileSaveChecked requires both Checked and Enabled.
        Try
            ChangeFileSaveChecked()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ファイル名テキストボックスの使用可否状態が変化した時に発生します.
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">EventArgs</param>
    Private Sub FileOutlineTextBox_EnabledChanged(sender As Object, e As EventArgs) Handles FileOutlineTextBox.EnabledChanged

        Try
            ' The cast assumes the sender is a BasicTextBox; any other sender raises an exception
            ' and ShowException reports it.
            Dim target As BasicTextBox = CType(sender, BasicTextBox)
            ' Window color when enabled; otherwise the control's own DisabledBackColor.
            Dim textBoxColor As Color = If(target.Enabled, SystemColors.Window, target.DisabledBackColor)
            target.BackColor = textBoxColor
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "アドレスボックス"

    Private Sub IpAddressNetworkBox_FieldChanged(sender As Object, e As NetworkBoxFieldChangedEventArgs) Handles IpAddressNetworkBox.FieldChanged
        ' Re-validates on every field edit, so the Ping and upload buttons follow the address as
        ' it is typed.
        Me.IpAddressNetworkBox_Validated(sender, e)
    End Sub

    Private Sub IpAddressNetworkBox_KeyDown(sender As Object, e As KeyEventArgs) Handles IpAddressNetworkBox.KeyDown
        ' Enter pings only when the address currently parses, because PingButton.Enabled is the
        ' parse result.
        If (e.KeyCode = Keys.Enter AndAlso Me.PingButton.Enabled) Then
            Me.PingButton.PerformClick()
        End If
    End Sub

    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">EventArgs</param>
    Private Sub IpAddressNetworkBox_Validated(sender As Object, e As EventArgs) Handles IpAddressNetworkBox.Validated
        Try
            ' The parsed value is discarded; only validity matters. PingButton.Enabled then also
            ' acts as the address-is-valid flag read by ChangeUploadEnabled.
            Me.PingButton.Enabled = (IPAddress.TryParse(Me.IpAddressNetworkBox.Text, Nothing))
        Catch ex As Exception
            ShowException(ex)
        Finally
            ChangeUploadEnabled()
        End Try
    End Sub

#End Region

#Region "Ping"

    ''' <summary>
    ''' Pingボタンの"Click"イベント時に発生.
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">EventArgs</param>
    Private Sub PingButton_Click(sender As Object, e As EventArgs) Handles PingButton.Click
        Try
            ' The whole form is disabled so that no second ping or upload can start while the
            ' worker runs. RunWorkerCompleted turns it back on in its Finally block.
            Me.Enabled = False
            PingBackgroundWorker.RunWorkerAsync(IpAddressNetworkBox.Text)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub PingBackgroundWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles PingBackgroundWorker.DoWork
        ' Runs on a worker thread. Any exception from Send ends the work and reaches
        ' RunWorkerCompleted as e.Error.
        Dim address As String = e.Argument.ToString
        Dim sb As New Text.StringBuilder
        sb.AppendLine(String.Format(MessageManager.GetMessage(MessageID.PingStart), address))
        Dim socketPing As New VALRIVIA.Framework.Net.Sockets.Ping()

        ' Four tries, each with a new System.Net Ping that is disposed right after its Send.
        Dim pingTimes As Int32 = 4
        Dim successCount As Int32 = 0
        For i As Int32 = 1 To pingTimes
            Dim reply As PingReply
            Using sendPing As New System.Net.NetworkInformation.Ping()
                reply = sendPing.Send(address)
            End Using
            If reply.Status = IPStatus.Success Then
                sb.AppendLine(String.Format(MessageManager.GetMessage(MessageID.PingSuccess), reply.Address, reply.RoundtripTime, reply.Options.Ttl))
                successCount += 1
                ' Only successful replies wait 500 ms before the next try; failed tries go
                ' straight on.
                System.Threading.Thread.Sleep(500)
            Else
                ' The status enum name is used when defined, and Unknown otherwise. The name is
                ' then split before each capital after the first letter.
                Dim status As String = If(System.Enum.IsDefined(GetType(IPStatus), reply.Status), reply.Status.ToString, IPStatus.Unknown.ToString)
                If (Not String.IsNullOrEmpty(status)) Then
                    ' Example: "TimedOut" has 8 characters, so j runs up to 7. At j = 5, the "O"
                    ' gets a space inserted before it and j becomes 6, so the shifted capital is
                    ' not met again, giving "Timed Out.".
                    For j As Int32 = 1 To status.Length - 1
                        If (Char.IsUpper(status(j))) Then
                            status = status.Insert(j, " ")
                            j += 1
                        End If
                    Next
                    status += "."
                    sb.AppendLine(status)
                End If
            End If
        Next

        sb.AppendLine(String.Format(MessageManager.GetMessage(MessageID.PingStatistics), address))
        ' The arguments are sent, received, lost and the loss fraction. For 4 sent and 3 replies
        ' that is 4, 3, 1 and 1/4 = 0.25; the message format decides how the fraction is shown.
        sb.AppendLine(String.Format(MessageManager.GetMessage(MessageID.PingTransmissionStatistics), New Object() {pingTimes, successCount, (pingTimes - successCount), CDbl(pingTimes - successCount) / pingTimes}))
        e.Result = sb
    End Sub

    Private Sub PingBackgroundWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles PingBackgroundWorker.ProgressChanged
        '' 画面操作不要の為未実装
    End Sub

    Private Sub PingBackgroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PingBackgroundWorker.RunWorkerCompleted
        ' Runs on the UI thread. An error is shown as an exception; otherwise, unless cancelled,
        ' the report text is shown in a box titled "ping".
        Try
            If (e.Error IsNot Nothing) Then
                ShowException(e.Error)
            ElseIf Not e.Cancelled Then
                MessageBox.Show(Me, e.Result.ToString, "ping")
            End If
        Catch ex As Exception
            ShowException(ex)
        Finally
            ' Always re-enables the form, even after an error, which undoes the disable done in
            ' PingButton_Click.
            Me.Enabled = True
        End Try
    End Sub

#End Region

#Region "ステータスバー処理"

    Private Sub MessageBackgroundWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MessageBackgroundWorker.DoWork
        ' The Do...Loop While form ticks at least once even if the flag is already False. Each
        ' tick asks the UI thread to move the label about every 15 ms.
        Do
            MessageBackgroundWorker.ReportProgress(0)
            System.Threading.Thread.Sleep(15)
        Loop While _messageScroll
    End Sub

    Private Sub MessageBackgroundWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles MessageBackgroundWorker.ProgressChanged
        Try
            ' Only progress value 0, the only value DoWork reports, moves the label.
            If e.ProgressPercentage <> 0 Then
                Exit Sub
            End If

            ' Once the label's right edge reaches the left border it restarts at the form's width.
            ' Example: Left = -200 and Width = 200 gives 0 <= 0, so Left becomes Me.Width, then 1
            ' less.
            If StatusMessageLabel.Left + StatusMessageLabel.Width <= 0 Then
                StatusMessageLabel.Left = Me.Width
            End If

            StatusMessageLabel.Left -= 1
        Catch ex As Exception
            ' Errors in this frequent tick only go to the trace output, so no dialog appears every
            ' 15 ms.
            Trace.TraceError(ex.ToString) ' 内部で頻繁に発生する例外は出力しない
        End Try
    End Sub

    Private Sub MessageBackgroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MessageBackgroundWorker.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                ShowException(e.Error) 'OK
            End If
            ' Puts the label back at the left edge after scrolling stops, so a static message
            ' shows fully.
            StatusMessageLabel.Left = 0
        Catch ex As Exception
            ShowException(ex) 'OK
        End Try
    End Sub

#End Region

    Private Sub UploadButton_Click(sender As Object, e As EventArgs) Handles UploadButton.Click
        Try
            ' Check rescans the folder first, so files removed since the last scan block the
            ' upload before Execute starts.
            Check()
            Execute()
        Catch ex As Sheets.InadequateInputException
            ' Moves the sheet's active cell to the column and row carried by the exception before
            ' the message is shown; Check passes column 3, row 0.
            ex.Sheets.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(ex.Column, ex.Row)
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub FileAddButton_Click(sender As Object, e As EventArgs) Handles FileAddButton.Click

        Try
            Using dialog As New OpenFileDialog()
                ' The cast assumes a model is selected; the button is enabled only by
                ' ChangeSystemType when a model entity is present.
                Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
                Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, True)
                ' The filter text is a localized format filled with the model's additional-file
                ' extensions, and several files may be chosen at once.
                dialog.Filter = MessageManager.GetMessage(MessageID.OpenAdditionalFileFilter, modelDefault.AdditionalUploadFileExtensions)
                dialog.Multiselect = True
                If dialog.ShowDialog(Me) <> DialogResult.OK Then
                    ' Exit Try leaves the Using block, so the dialog is still disposed on cancel.
                    Exit Try
                End If

                Dim invalidadditionalFiles As String() = Me.GetInvalidFileAsAdditional(dialog.FileNames)
                ' If any chosen file fails the name check, its file name is listed and none of the
                ' selection is added, not even the valid files.
                If invalidadditionalFiles.Length > 0 Then
                    Dim fileNames As String() = Array.ConvertAll(Of String, String)(invalidadditionalFiles,
                                                                            AddressOf System.IO.Path.GetFileName)
                    Dim names As String = String.Join(vbCrLf, fileNames)
                    Dim messageText As String = MessageManager.GetMessage(MessageID.There_is_invalid_file_that_is_not_additional, names)
                    MessageBox.Show(Me, messageText, Me.Text _
                                    , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    AddFileList(dialog.FileNames)
                End If

            End Using
        Catch ex As Exception
            ShowException(ex) 'OK
        End Try
    End Sub

    ''' <summary>
    ''' Called by the operation controller during upload. For event types 18, 19 and 20 it handles a
    ''' temporary ".$$$" copy of the "DefNo" file in the upload folder. Only type 20 copies it over
    ''' the real file; all three delete it.
    ''' </summary>
    Private Sub StatusChanged(sender As Object, e As StatusChangedEventArgs)
        Try
            Select Case e.EventType
                Case 18, 19, 20
                    Dim folder As String = Me.FileFolderTextBox.Text
                    Dim defFileName As String = AppUtils.GetAppSetting("DefNo")
                    Dim defFilePath As String = IO.Path.Combine(folder, defFileName)
                    ' The temporary name is the "DefNo" name with its extension text replaced by
                    ' ".$$$". A setting "x.def", for example, gives "x.$$$" in the same folder.
                    Dim tempFilePath As String = IO.Path.Combine(folder, defFileName.Replace(IO.Path.GetExtension(defFileName), ".$$$"))
                    If IO.File.Exists(tempFilePath) Then
                        If e.EventType = 20 Then
                            IO.File.Copy(tempFilePath, defFilePath, True)
                        End If
                        IO.File.Delete(tempFilePath)
                    End If
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub Check()
        SetFileList()
        If Not _allExists Then
            ' Column 3 is the exists column and row 0 the first row. UploadButton_Click uses them
            ' to place the sheet's active cell.
            Throw New Sheets.InadequateInputException(MessageManager.GetMessage(1405), Me.FileListSheet, 3, 0)
        End If
    End Sub

    Private Sub Execute()
        ' Maps each MessageID's ValueAttribute key to its localized text for the controller. IDs
        ' without the attribute are skipped, and a key used twice would make Dictionary.Add throw.
        Dim messageTable As New Dictionary(Of String, String)
        For Each id As MessageID In [Enum].GetValues(GetType(MessageID))
            Dim value As Object = VALRIVIA.Framework.Attribute.ValueAttribute.GetValueAttribute(id)
            If value IsNot Nothing Then
                ' Message 1501 is formatted with the system name combined with the model combo
                ' text through message 18; every other message is used unformatted.
                If CInt(id) = 1501 Then
                    Dim systemName As String = SFC.Utility.SettingUtility.GetSystemName(Me.SelectedSystem, MessageManager)
                    systemName = MessageManager.GetMessage(18, systemName, Me.TargetSystemModelComboBox.Text)
                    messageTable.Add(CStr(value), MessageManager.GetMessage(id, systemName))
                Else
                    messageTable.Add(CStr(value), MessageManager.GetMessage(id))
                End If
            End If
        Next

        Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
        ' The address comes straight from the address box, and the system and server types come
        ' from the selected model, not from the data file.
        Dim server As New Midarel.Entity.ServerEntity() With {.Address = Me.IpAddressNetworkBox.Text, .SystemType = model.SystemType, .ServerType = model.TargetServerType}
        Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, True)
        ' The model defaults are fetched with throwException True, so an unknown model stops the
        ' upload before the dialog opens.
        server.SetParameter("SystemDefault", modelDefault)

        Using dialog As New UploadProgressDialog()
            Dim operation As New SFC.Controller.OperationController()
            operation.Messages = messageTable
            operation.SynchronizingObject = Me
            ' Handlers are attached before any Begin call, so the progress dialog and
            ' StatusChanged receive events from the start of the operation.
            AddHandler operation.ProcessStateChanged, AddressOf dialog.ProcessStateChanged
            AddHandler operation.ProgressChanged, AddressOf dialog.ProgressChanged
            AddHandler operation.StatusChanged, AddressOf StatusChanged
            If Me.IsSecretMode Then
                ' The debug window is reopened if the user closed it, so ActionExecution always
                ' has a live target in secret mode.
                If _debug Is Nothing OrElse _debug.IsDisposed Then
                    _debug = New DebugWindow()
                    _debug.Show()
                End If
                AddHandler operation.ActionExecution, AddressOf _debug.ActionExecution
            End If

            ' System type 30 builds a server State of {added files, isSkip} and always uploads
            ' through BeginUploadBACnet.
            If Me.SelectedSystem = CType(30, SystemTypes) Then
                Dim isSkip As Boolean = False
                Select Case Me.SelectedServer
                    ' For server types 6 and 14, answering No to message 1409 sets isSkip. For 9,
                    ' 11 and 12 the skip is automatic unless in secret mode, where the same
                    ' question is asked.
                    Case CType(6, ServerTypes), CType(14, ServerTypes)
                        If MessageManager.Show(1409, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            isSkip = True
                        End If
                    Case CType(9, ServerTypes), CType(11, ServerTypes), CType(12, ServerTypes)
                        If Not Me.IsSecretMode Then
                            isSkip = True
                        ElseIf MessageManager.Show(1409, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            isSkip = True
                        End If
                End Select

                If Not String.IsNullOrEmpty(Me.DataFileTextBox.Text) AndAlso IO.File.Exists(Me.DataFileTextBox.Text) Then
                    Select Case Me.SelectedServer
                        ' For these server types the data file is rewritten so that its Logs list
                        ' holds exactly the added files' full paths. The file's detail-mode flag
                        ' (value 1) is then passed to the server.
                        Case CType(6, ServerTypes), CType(9, ServerTypes), CType(11, ServerTypes), CType(12, ServerTypes), CType(14, ServerTypes)
                            Dim settingManager As New SFC.Manager.SettingManager()
                            Dim setting As Midarel.Entity.Settings = settingManager.Read(Me.DataFileTextBox.Text)
                            setting.Logs.Clear()
                            For Each info As IO.FileInfo In _addFileList
                                setting.Logs.Add(info.FullName)
                            Next
                            settingManager.Write(Me.DataFileTextBox.Text, setting)
                            server.SetParameter("IsDetailSettingMode", setting.SystemSetting.DetailSettingMode = CType(1, SettingModeType))
                        Case CType(7, ServerTypes), CType(8, ServerTypes)
                            Dim settingInfo As New IO.FileInfo(Me.DataFileTextBox.Text)
                            ' For server types 7 and 8 the data file itself joins the added list,
                            ' unless the same full path is already there.
                            If Not _addFileList.Exists(Function(target) target.FullName = settingInfo.FullName) Then _addFileList.Add(settingInfo)
                    End Select
                End If

                ' Writes the added-file log for server types 6, 9, 11, 12 and 14; for other types
                ' it does nothing.
                OutputLogs()
                server.State = New Object() {_addFileList, isSkip}
                server.Name = server.Address
                ' 1024 is the general value. For the types below it becomes 1, or stays 1024 when
                ' isSkip is set.
                server.TruncateGroup = CType(1024, TruncateGroup)
                server.SetParameter("IsSecretMode", Me.IsSecretMode)
                Select Case Me.SelectedServer
                    Case CType(6, ServerTypes), CType(9, ServerTypes), CType(11, ServerTypes), CType(12, ServerTypes), CType(14, ServerTypes)
                        server.TruncateGroup = CType(If(isSkip, 1024, 1), TruncateGroup)
                        server.SetParameter("SettingFilePath", Me.DataFileTextBox.Text)
                        ' Server type 12 is named by the address GetNewAddress derives; the others
                        ' keep the address text as the name.
                        server.Name = If(Me.SelectedServer = CType(12, ServerTypes), GetNewAddress(), server.Name)
                End Select
                operation.BeginUploadBACnet(Me.FileFolderTextBox.Text, server)
            Else
                ' Other systems pass {overwrite checked, data file path, 0, outline text}, and the
                ' added files as a separate parameter.
                server.State = New Object() {Me.FileSaveCheckBox.Checked, Me.DataFileTextBox.Text, 0, Me.FileOutlineTextBox.Text}
                server.SetParameter("SettingFilePath", Me.DataFileTextBox.Text)
                server.SetParameter("AdditionalFiles", _addFileList)
                Select Case Me.SelectedSystem
                    Case CType(0, SystemTypes), CType(1, SystemTypes), CType(2, SystemTypes)
                        ' Systems 0 to 2 take the UI culture name and the 1024 group only for
                        ' server type 10; system 3 always takes both.
                        If Me.SelectedServer = CType(10, ServerTypes) Then
                            server.Language = CultureEntity.Name
                            server.TruncateGroup = CType(1024, TruncateGroup)
                        End If
                    Case CType(3, SystemTypes)
                        server.Language = CultureEntity.Name
                        server.TruncateGroup = CType(1024, TruncateGroup)
                    Case CType(12, SystemTypes), CType(13, SystemTypes)
                        server.TruncateGroup = CType(1024, TruncateGroup)
                    Case CType(35, SystemTypes)
                        server.TruncateGroup = CType(1024, TruncateGroup)
                End Select

                ' System types 34 and 35 use the State built above but go through
                ' BeginUploadBACnet.
                If Me.SelectedSystem = CType(34, SystemTypes) OrElse Me.SelectedSystem = CType(35, SystemTypes) Then
                    operation.BeginUploadBACnet(Me.FileFolderTextBox.Text, server)
                Else
                    operation.BeginUpload(Me.FileFolderTextBox.Text, server)
                End If
            End If

            ' Modal until the progress dialog closes; the Using block then disposes it.
            dialog.ShowDialog(Me)
        End Using
    End Sub

    Private Sub ChangeUploadEnabled()
        ' All four are needed: an existing folder, a selected system, an address that parses (the
        ' Ping button's state) and every required file found.
        Me.UploadButton.Enabled = IO.Directory.Exists(Me.FileFolderTextBox.Text) AndAlso Me.TargetSystemComboBox.SelectedIndex <> -1 AndAlso Me.PingButton.Enabled AndAlso _allExists
    End Sub

    Private Sub ChangeFileSaveChecked()
        ' Appends message 1407 to the current text and starts scrolling. Any other state stops
        ' scrolling and replaces the text with message 1406, which also removes the appended
        ' warning.
        If Me.FileSaveCheckBox.Checked AndAlso Me.FileSaveCheckBox.Enabled Then
            Me.StatusMessageLabel.Text &= MessageManager.GetMessage(1407)
            _messageScroll = True
            ' RunWorkerAsync is called each time the box becomes checked and enabled, while the
            ' worker may still be finishing a previous loop.
            Me.MessageBackgroundWorker.RunWorkerAsync()
            Exit Sub
        End If

        _messageScroll = False
        Me.StatusMessageLabel.Text = MessageManager.GetMessage(1406)
    End Sub

    Private Sub ChangeSystemType()
        ' Decides whether the address box is editable and which default address it gets.
        Select Case Me.SelectedSystem
            Case CType(30, SystemTypes)
                ' For system type 30 the address can be edited in secret mode or for server type
                ' 12. Server type 12 takes DefaultAddress(1), and every other server takes
                ' DefaultAddress(0).
                Me.IpAddressNetworkBox.Enabled = Me.IsSecretMode OrElse Me.SelectedServer = CType(12, ServerTypes)
                Me.StatusMessageLabel.Visible = False
                ' This branch casts without a type check, so it assumes a model is already
                ' selected.
                Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
                Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, True)
                Me.IpAddressNetworkBox.Text = If(Me.SelectedServer = CType(12, ServerTypes), modelDefault.DefaultAddress(1), modelDefault.DefaultAddress(0))
            Case CType(34, SystemTypes), CType(35, SystemTypes)
                ' System types 34 and 35 allow editing only in secret mode and always take the
                ' first default address.
                Me.IpAddressNetworkBox.Enabled = Me.IsSecretMode
                Me.StatusMessageLabel.Visible = False
                Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
                Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, True)
                Me.IpAddressNetworkBox.Text = modelDefault.DefaultAddress(0)
            Case Else
                Me.IpAddressNetworkBox.Enabled = True
                Me.StatusMessageLabel.Visible = True
        End Select

        If TypeOf Me.TargetSystemModelComboBox.SelectedValue Is SFC.Entity.CorrespondenceModel Then
            Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
            Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, True)
            ' Add-file availability depends on the model default and secret mode; overwrite
            ' availability comes from the model default alone.
            Me.FileAddButton.Enabled = modelDefault.IsUploadableAdditionalFile(Me.IsSecretMode)
            Me.FileSaveCheckBox.Enabled = modelDefault.AllowSelectingOverwrite
        Else
            Me.FileAddButton.Enabled = False
            Me.FileSaveCheckBox.Enabled = False
        End If

        ' Clearing here means any model change drops the added files. Their sheet rows disappear
        ' at the next SetFileList.
        _addFileList.Clear()

        ' The outline box follows the overwrite box and is emptied when disabled, so Execute never
        ' sends stale outline text for models without overwrite.
        If Me.FileSaveCheckBox.Enabled Then
            Me.FileOutlineTextBox.Enabled = True
        Else
            Me.FileOutlineTextBox.Enabled = False
            Me.FileOutlineTextBox.Clear()
        End If
    End Sub

    Private Shared Function GetUploader(systemType As SystemTypes, serverType As ServerTypes, update As Int32) As SFC.Entity.UploaderEntity
        ' Reads the uploader definitions from the "Uploader" app setting under the app path on
        ' every call. A failed read returns Nothing.
        Dim uploaderPath As String = IO.Path.Combine(AppUtils.GetAppPath(), AppUtils.GetAppSetting("Uploader"))
        Dim uploaders As SFC.Entity.UploaderCollection = (New SFC.Manager.UploaderManager()).Read(uploaderPath)
        If uploaders Is Nothing Then
            Return Nothing
        End If
        Return uploaders.GetUploader(systemType, serverType, update)
    End Function

    Private Function GetProcess(uploaderEntity As SFC.Entity.UploaderEntity, processType As ProcessTypes) As SFC.Entity.ProcessEntity
        ' Returns the first process of the requested type, or Nothing when there is none.
        For Each processEntity As SFC.Entity.ProcessEntity In uploaderEntity.Process
            If processEntity.ProcessType = processType Then
                Return processEntity
            End If
        Next
        Return Nothing
    End Function

    Private Function GetMatchProcess(model As SFC.Entity.CorrespondenceModel) As SFC.Entity.ProcessEntity
        Dim uploaderEntity As SFC.Entity.UploaderEntity = GetUploader(model.SystemType, model.TargetServerType, model.Update)
        If uploaderEntity Is Nothing Then
            Return Nothing
        End If

        ' Starts from process type 0. Select Case True takes only the first true case, so a model
        ' with DetailSettingMode never reaches the AllowMiddleEastESMA case.
        Dim processEntity As SFC.Entity.ProcessEntity = GetProcess(uploaderEntity, CType(0, ProcessTypes))
        Dim setting As Midarel.Entity.Settings = GetSettings()
        Select Case True
            Case model.DefaultSetting.DetailSettingMode
                ' In secret mode, or when the data file's detail mode is 1, process type 5 is used
                ' when it exists; otherwise type 0 stays.
                If Me.IsSecretMode Then
                    processEntity = If(GetProcess(uploaderEntity, CType(5, ProcessTypes)), processEntity)
                ElseIf setting IsNot Nothing AndAlso setting.SystemSetting.DetailSettingMode = CType(1, SettingModeType) Then
                    processEntity = If(GetProcess(uploaderEntity, CType(5, ProcessTypes)), processEntity)
                End If
            Case model.DefaultSetting.AllowMiddleEastESMA
                ' Process type 7 replaces type 0 only when it exists.
                processEntity = If(GetProcess(uploaderEntity, CType(7, ProcessTypes)), processEntity)
        End Select
        Return processEntity
    End Function

    Private Sub SetAddress()
        ' With no usable data file all three boxes are emptied. That disables the Ping button on
        ' the next validation and so blocks upload.
        If String.IsNullOrEmpty(Me.DataFileTextBox.Text) OrElse Not IO.File.Exists(Me.DataFileTextBox.Text) Then
            Me.IpAddressNetworkBox.Text = String.Empty
            Me.SubnetNetworkBox.Text = String.Empty
            Me.GatewayNetworkBox.Text = String.Empty
            Exit Sub
        End If

        Dim setting As Midarel.Entity.Settings = GetSettings()
        ' The settings object is assumed non-null here. System types 4 to 9, and any type not
        ' listed, leave the boxes unchanged.
        Select Case setting.SystemType
            Case CType(1, SystemTypes), CType(2, SystemTypes), CType(3, SystemTypes)
                Me.IpAddressNetworkBox.Text = setting.ControllerSetting.IPAddress
                Me.SubnetNetworkBox.Text = setting.ControllerSetting.SubnetMask
                Me.GatewayNetworkBox.Text = setting.ControllerSetting.DefaultGateway
            Case CType(4, SystemTypes) To CType(9, SystemTypes)
            Case CType(10, SystemTypes), CType(11, SystemTypes), CType(12, SystemTypes), CType(13, SystemTypes)
                Me.IpAddressNetworkBox.Text = setting.CompliantSetting.IPAddress
                Me.SubnetNetworkBox.Text = setting.CompliantSetting.SubnetMask
                Me.GatewayNetworkBox.Text = setting.CompliantSetting.DefaultGateway
            Case CType(30, SystemTypes)
                ' An address made only of dots, for example "...", counts as empty and is replaced
                ' by the model's first default address in memory only.
                If String.IsNullOrEmpty(setting.ServerSettings(0).IPAddress.Replace(".", String.Empty)) Then
                    Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(setting.SystemType, setting.SystemModelNo, True)
                    setting.ServerSettings(0).IPAddress = modelDefault.DefaultAddress(0)
                End If
                ' Server type 12 takes its IP from the second server entry but keeps the subnet
                ' and gateway of the first.
                Me.IpAddressNetworkBox.Text = If(Me.SelectedServer = CType(12, ServerTypes), setting.ServerSettings(1).IPAddress, setting.ServerSettings(0).IPAddress)
                Me.SubnetNetworkBox.Text = setting.ServerSettings(0).SubnetMask
                Me.GatewayNetworkBox.Text = setting.ServerSettings(0).DefaultGateway
            Case CType(34, SystemTypes), CType(35, SystemTypes)
                If String.IsNullOrEmpty(setting.ServerSettings(0).IPAddress.Replace(".", String.Empty)) Then
                    Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(setting.SystemType, setting.SystemModelNo, True)
                    setting.ServerSettings(0).IPAddress = modelDefault.DefaultAddress(0)
                End If
                Me.IpAddressNetworkBox.Text = setting.ServerSettings(0).IPAddress
                Me.SubnetNetworkBox.Text = setting.ServerSettings(0).SubnetMask
                Me.GatewayNetworkBox.Text = setting.ServerSettings(0).DefaultGateway
        End Select
    End Sub

    Private Sub SetFileList()
        Try
            ' Skips the rebuild when no model is selected or the sheet's Redraw is off; the
            ' existing rows and _allExists stay as they were.
            If Not (TypeOf Me.TargetSystemModelComboBox.SelectedValue Is SFC.Entity.CorrespondenceModel) OrElse Not Me.FileListSheet.Redraw Then
                Exit Sub
            End If

            Me.FileListSheet.BeginOperation()
            ' Every call drops all rows, including added-file rows, and rebuilds them from the
            ' orders and _addFileList.
            Me.FileListSheet.MaxRows = 0

            Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
            Dim processEntity As SFC.Entity.ProcessEntity = GetMatchProcess(model)
            ' Returning here leaves the sheet empty and _allExists False.
            ' Finally still runs EndOperation.
            If processEntity Is Nothing Then
                _allExists = False
                Exit Sub
            End If

            ' Starts as True, and any required order without a matching file sets it to False.
            _allExists = True

            If model.SystemType = CType(30, SystemTypes) Then
                ' Each call to GetMatchOrders reads the data file and the model defaults again.
                For Each order As Midarel.Entity.OrderEntity In GetMatchOrders(processEntity, model)
                    If order.ObjectType = CType(0, ObjectTypes) Then
                        Dim files As New List(Of String)
                        If IO.Directory.Exists(Me.FileFolderTextBox.Text) Then
                            ' The order name is used as a Directory.GetFiles search pattern, so
                            ' wildcards can match several files.
                            files.AddRange(IO.Directory.GetFiles(Me.FileFolderTextBox.Text, order.Name))
                        End If

                        If files.Count > 0 Then
                            For Each fileName As String In files
                                Dim row As Int32 = Me.FileListSheet.MaxRows
                                Me.FileListSheet.MaxRows = row + 1
                                ' GetFiles returns full paths, and Path.Combine returns a rooted
                                ' second argument unchanged, so info points at the found file.
                                Dim info As New IO.FileInfo(IO.Path.Combine(Me.FileFolderTextBox.Text, fileName))
                                Me.FileListSheet.SetValue(0, row, IO.Path.GetFileNameWithoutExtension(fileName))
                                Me.FileListSheet.SetValue(1, row, info.Length)
                                Me.FileListSheet.SetValue(2, row, info.LastWriteTime.ToString)
                                Me.FileListSheet.SetValue(3, row, CType(1, FileListSheetExistsTypes))
                            Next
                            ' For system type 30 every matching file gets its own row marked as
                            ' existing (1). Example: a pattern matching two files adds two rows.
                            Continue For
                        End If

                        ' When nothing matches, orders flagged "EXISTONLY" (in any letter case)
                        ' add no row and do not block. Any other order adds a missing row (0) and
                        ' clears _allExists.
                        If Not order.SubValue.Exists(Function(value) value.Equals("EXISTONLY", StringComparison.OrdinalIgnoreCase)) Then
                            Dim row As Int32 = Me.FileListSheet.MaxRows
                            Me.FileListSheet.MaxRows = row + 1
                            Me.FileListSheet.SetValue(0, row, IO.Path.GetFileNameWithoutExtension(order.Name))
                            Me.FileListSheet.SetValue(3, row, CType(0, FileListSheetExistsTypes))
                            _allExists = False
                        End If
                    End If
                Next
            Else
                ' Other systems always add exactly one row per file order. Only the first matching
                ' file fills its size and date.
                For Each order As Midarel.Entity.OrderEntity In GetMatchOrders(processEntity, model)
                    If order.ObjectType = CType(0, ObjectTypes) Then
                        Dim row As Int32 = Me.FileListSheet.MaxRows
                        Me.FileListSheet.MaxRows = row + 1
                        Me.FileListSheet.SetValue(0, row, IO.Path.GetFileNameWithoutExtension(order.Name))

                        Dim files As New List(Of String)
                        If IO.Directory.Exists(Me.FileFolderTextBox.Text) Then
                            files.AddRange(IO.Directory.GetFiles(Me.FileFolderTextBox.Text, order.Name))
                        End If

                        If files.Count > 0 Then
                            Dim filePath As String = IO.Path.Combine(Me.FileFolderTextBox.Text, files(0))
                            Dim info As New IO.FileInfo(filePath)
                            Me.FileListSheet.SetValue(1, row, info.Length)
                            Me.FileListSheet.SetValue(2, row, info.LastWriteTime.ToString)
                            Me.FileListSheet.SetValue(3, row, CType(1, FileListSheetExistsTypes))
                        Else
                            Me.FileListSheet.SetValue(3, row, CType(0, FileListSheetExistsTypes))
                            _allExists = False
                        End If
                    End If
                Next
            End If

            ' Only added files that the model default accepts as appendable get rows. Others stay
            ' in _addFileList without being shown.
            Dim modelDefault As SFC.Entity.SystemModelDefault = GetSystemDefault(model, True)
            For Each info As IO.FileInfo In _addFileList.FindAll(Function(target) modelDefault.IsAppendableFiles(target.FullName))
                Dim row As Int32 = Me.FileListSheet.MaxRows
                Me.FileListSheet.MaxRows = row + 1
                Me.FileListSheet.Rows(row).BackColor = Me.AddFileColor
                Me.FileListSheet.SetValue(0, row, IO.Path.GetFileNameWithoutExtension(info.FullName))
                Me.FileListSheet.SetValue(1, row, info.Length)
                Me.FileListSheet.SetValue(2, row, info.LastWriteTime.ToString)
                ' -1 marks an added file. These rows never affect _allExists.
                Me.FileListSheet.SetValue(3, row, CType(-1, FileListSheetExistsTypes))
            Next

            ' Row heights are fitted once for the whole rebuilt sheet.
            Me.FileListSheet.AutofitRowHeightFix()
        Finally
            Me.FileListSheet.EndOperation()
        End Try
    End Sub

    Private Sub AddFileList(filePaths As String())
        Try
            Dim addList As New List(Of IO.FileInfo)
            For i As Int32 = 0 To filePaths.Length - 1
                Dim filePath As String = filePaths(i)
                ' Skips paths whose exact string already equals a listed FullName. Only new
                ' entries are stored and appended below the existing rows.
                If Not _addFileList.Exists(Function(target) target.FullName = filePath) Then
                    addList.Add(New IO.FileInfo(filePath))
                End If
            Next
            ' _allExists is not touched, since added files are never required.
            _addFileList.AddRange(addList)

            Me.FileListSheet.BeginOperation()
            For Each info As IO.FileInfo In addList
                Dim row As Int32 = Me.FileListSheet.MaxRows
                Me.FileListSheet.MaxRows = row + 1
                Me.FileListSheet.Rows(row).BackColor = Me.AddFileColor
                Me.FileListSheet.SetValue(0, row, IO.Path.GetFileNameWithoutExtension(info.Name))
                Me.FileListSheet.SetValue(1, row, info.Length)
                Me.FileListSheet.SetValue(2, row, info.LastWriteTime.ToString)
                Me.FileListSheet.SetValue(3, row, CType(-1, FileListSheetExistsTypes))
                Me.FileListSheet.AutofitRowHeight(row)
            Next
        Finally
            Me.FileListSheet.EndOperation()
        End Try
    End Sub

    Private Sub OutputLogs()
        ' Runs only for server types 6, 9, 11, 12 and 14. It writes one log entry per added file.
        If Me.SelectedServer = CType(6, ServerTypes) OrElse Me.SelectedServer = CType(9, ServerTypes) OrElse Me.SelectedServer = CType(11, ServerTypes) OrElse Me.SelectedServer = CType(12, ServerTypes) OrElse Me.SelectedServer = CType(14, ServerTypes) Then
            Dim logs As New Midarel.Entity.LogCollection()
            For Each info As IO.FileInfo In _addFileList
                Dim logEntity As New Midarel.Entity.LogEntity()
                ' Directory separators become "/" in the logged file names.
                logEntity.FileName = info.FullName.Replace(IO.Path.DirectorySeparatorChar, "/")
                logEntity.Size = info.Length
                logEntity.LastWriteDate = info.LastWriteTime
                logs.Add(logEntity)
            Next

            ' The "AddFileLog" setting is a format whose placeholder gets a 14-digit local
            ' timestamp. The file lies under the app path, and its folder is created if missing.
            Dim logPath As String = IO.Path.Combine(AppUtils.GetAppPath(), String.Format(AppUtils.GetAppSetting("AddFileLog"), DateTime.Now.ToString("yyyyMMddHHmmss")))
            If Not IO.Directory.Exists(IO.Path.GetDirectoryName(logPath)) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(logPath))
            End If

            Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
            Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, True)
            ' The log is written through the model's template file.
            Using stream As New Midarel.File.LogStream(logPath, modelDefault.GetTemplateFullPath())
                stream.Write(logs)
            End Using
        End If
    End Sub

    Private Function GetNewAddress() As String
        ' An address is derived only for server type 12; any other server gives an empty string.
        If Me.SelectedServer <> CType(12, ServerTypes) Then
            Return String.Empty
        End If

        Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
        Dim modelDefault As SFC.Entity.SystemModelDefault = (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, True)
        Dim defSettingManager As New SFC.Manager.DefSettingManager()
        ' The model's template is loaded before asking for the address that matches the upload
        ' folder.
        defSettingManager.Load(modelDefault.GetTemplateFullPath())
        Return defSettingManager.GetAddressFromInterface(Me.FileFolderTextBox.Text)
    End Function

    Private Sub ChangeModelName()
        ' Rebinds without selecting the collection default; only the system combo handler passes
        ' True.
        ChangeModelName(False)
    End Sub

    Private Sub ChangeModelName(isSetDefault As Boolean)
        ' Rebinding to a fresh list replaces the combo's items and selection for the current
        ' SelectedSystem.
        Dim models As SFC.Entity.CorrespondenceModelCollection = Parameter.SystemModelNameEntity.GetCorrespondenceModelCollection(Me.SelectedSystem)
        Me.TargetSystemModelComboBox.DataSource = models.ToList()
        Me.TargetSystemModelComboBox.DisplayMember = "ModelName"
        ' A single model is shown but locked, and in that case no default selection is applied.
        Me.TargetSystemModelComboBox.Enabled = models.Count > 1
        If isSetDefault AndAlso Me.TargetSystemModelComboBox.Enabled Then
            SetModelName(models.GetDefaultModel())
        End If
    End Sub

    Private Sub SetModelName(systemType As SystemTypes, modelNo As Int32)
        ' A model the lookup cannot find gives Nothing, which the next overload ignores.
        Dim model As SFC.Entity.CorrespondenceModel = Parameter.SystemModelNameEntity.GetCorrespondenceModel(systemType, modelNo)
        SetModelName(model)
    End Sub

    ''' <summary>
    ''' Matches only by No within the bound list and selects the first match. With no match, or
    ''' Nothing, the selection is left as it is.
    ''' </summary>
    Private Sub SetModelName(setModel As SFC.Entity.CorrespondenceModel)
        If setModel IsNot Nothing Then
            Dim models As List(Of SFC.Entity.CorrespondenceModel) = CType(Me.TargetSystemModelComboBox.DataSource, List(Of SFC.Entity.CorrespondenceModel))
            For i As Int32 = 0 To models.Count - 1
                If models(i).No = setModel.No Then
                    Me.TargetSystemModelComboBox.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the chosen paths that match no file order of process type 6. Without an uploader or
    ''' that process, an empty array lets every file through.
    ''' </summary>
    Private Function GetInvalidFileAsAdditional(selectedAdditionalFiles As String()) As String()
        Dim model As SFC.Entity.CorrespondenceModel = CType(Me.TargetSystemModelComboBox.SelectedValue, SFC.Entity.CorrespondenceModel)
        Dim uploaderEntity As SFC.Entity.UploaderEntity = GetUploader(model.SystemType, model.TargetServerType, model.Update)
        If uploaderEntity Is Nothing Then
            Return New String() {}
        End If

        Dim processEntity As SFC.Entity.ProcessEntity = GetProcess(uploaderEntity, CType(6, ProcessTypes))
        If processEntity Is Nothing Then
            Return New String() {}
        End If

        Dim invalidFiles As New List(Of String)
        For Each filePath As String In selectedAdditionalFiles
            Dim isMatch As Boolean = False
            For Each order As Midarel.Entity.OrderEntity In GetMatchOrders(processEntity, model)
                ' The order name is used as a case-insensitive, culture-invariant regex on the
                ' file name. IsMatch succeeds on a match anywhere in the name unless the pattern
                ' is anchored.
                If order.ObjectType = CType(0, ObjectTypes) AndAlso New Text.RegularExpressions.Regex(order.Name, System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.CultureInvariant).IsMatch(IO.Path.GetFileName(filePath)) Then
                    isMatch = True
                    Exit For
                End If
            Next
            If Not isMatch Then
                invalidFiles.Add(filePath)
            End If
        Next
        Return invalidFiles.ToArray()
    End Function

    Private Function GetSettings() As Midarel.Entity.Settings
        ' Reads the data file again on every call, so changes made to a returned object are never
        ' seen by other callers.
        Return (New SFC.Manager.SettingManager()).Read(Me.DataFileTextBox.Text)
    End Function

    Private Function GetSystemDefault(model As SFC.Entity.CorrespondenceModel, Optional throwException As Boolean = True) As SFC.Entity.SystemModelDefault
        ' With throwException False a missing model default gives Nothing and not an exception.
        Return (New SFC.Manager.SystemModelDefaultManager()).GetSystemModelDefault(model.SystemType, model.No, throwException)
    End Function

    Private Function GetMatchOrders(processEntity As SFC.Entity.ProcessEntity, model As SFC.Entity.CorrespondenceModel) As Midarel.Entity.OrderEntity()
        ' The orders depend on the data file's current contents and on the model default fetched
        ' without throwing.
        Return processEntity.GetMatchOrders(GetSettings(), GetSystemDefault(model, False))
    End Function

End Class

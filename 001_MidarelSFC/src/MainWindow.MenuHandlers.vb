' Handles the main window's lifecycle events and its File and Tool menu clicks. On show it brings
' the window forward, and each time it becomes visible it refreshes the history and the
' secret-mode display. Closing asks for confirmation, then writes Parameter and updates the app
' config. Menu items either forward to button handlers elsewhere in the class, open modal windows
' that share Parameter, run settings through Execute, or call OutputTemplateFiles or
' ImportTemplateFiles with a system type plus an optional server type and number. Handlers with a
' Try show failures through ShowApplicationException or ShowException instead of letting them
' escape.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.ComponentModel
Imports Midarel.SFC.Entity
Imports Midarel.SFC.Manager
Imports Midarel.SFC.Utility

Partial Public Class MainWindow
    Inherits BaseWindow

	' クラス内コントロール
#Region "クラス内コントロール"

    ''' <summary>
    ''' 最近使ったファイルの表示数を取得/設定します。
    ''' </summary>
    <Browsable(False)> _
    Public Property RecentUseLimit() As Integer
        Get
            Return _recentUseLimit
        End Get
        Set(ByVal value As Integer)
            ' The value is stored as given, with no range check, so zero or negative limits pass
            ' through unchanged.
            _recentUseLimit = value
        End Set
    End Property

    ''' <summary>
    ''' シークレット模式を取得/設定します。
    ''' </summary>
    <Browsable(False)> _
    Public Property IsSecretMode() As Boolean
        Get
            Return _isSecretMode
        End Get
        Set(ByVal value As Boolean)
            ' Setting this does not refresh any control; the UI picks it up when VisibleChanged
            ' calls ChangeSecretModeVisible, and the download menu copies it into
            ' SettingDownloadWindow.
            _isSecretMode = value
        End Set
    End Property

#End Region

	' フォームイベントハンドラ
#Region "フォームイベントハンドラ"

    ''' <summary>
    ''' Shownイベントを処理します。
    ''' </summary>
    Private Sub MainWindow_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown fires once, after the form is first displayed; a failure here becomes an error
        ' dialog instead of an unhandled exception.
        Try
            BringToForeground()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' VisibleChangedイベントを処理します。
    ''' </summary>
    Private Sub MainWindow_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            ' VisibleChanged fires when the window is hidden as well as shown, so this exit limits
            ' the refresh to the moment it becomes visible.
            If Not Visible Then
                Exit Sub
            End If
            ' The history is refreshed before the secret-mode visibility is applied, on every show
            ' and not just the first.
            UpdateHistory()
            ChangeSecretModeVisible()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' FormClosingイベントを処理します。
    ''' </summary>
    Private Sub MainWindow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Message 103 is asked with OK and Cancel; any result other than OK, including closing
            ' the box, cancels the close, so FormClosed and the parameter save do not run.
            If MessageManager.Show(103, System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question) _
            <> System.Windows.Forms.DialogResult.OK Then
                e.Cancel = True
                Exit Sub
            End If
            ' Normal or Maximized gives True and Minimized gives False, so a window closed while
            ' minimized is flagged not to save its position.
            SavePosition = (WindowState <> System.Windows.Forms.FormWindowState.Minimized)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' FormClosedイベントを処理します。
    ''' </summary>
    Private Sub MainWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' This runs only after FormClosing accepted the close. Write and ChangeAppConfig share
            ' one Try, so if writing Parameter throws, the app config step is skipped and the
            ' error is shown.
            Dim parameterManager As New ParameterManager
            parameterManager.Write(Parameter)
            _appConfigManager.ChangeAppConfig()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

    ' メニューイベントハンドラ
#Region "メニューイベントハンドラ"

    ''' <summary>
    ''' FileNewToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub FileNewToolStripMenuItem_Click(ByVal sender As System.Object, _
                                               ByVal e As EventArgs) Handles FileNewToolStripMenuItem.Click
        ' This reuses the create button's handler; the sender passed on is the menu item, not the
        ' button.
        CreateButton_Click(sender, e)
    End Sub

    ''' <summary>
    ''' FileOpenToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub FileOpenToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                ByVal e As EventArgs) Handles FileOpenToolStripMenuItem.Click
        ' This delegates to the change button's handler with the menu item as sender.
        ChangeButton_Click(sender, e)
    End Sub

    ''' <summary>
    ''' FileUploadToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub FileUploadToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                  ByVal e As EventArgs) Handles FileUploadToolStripMenuItem.Click
        ' This delegates to the toolbar upload handler with the menu item as sender.
        UploadToolStripButton_Click(sender, e)
    End Sub

    ''' <summary>
    ''' FileDownloadToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub FileDownloadToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                    ByVal e As EventArgs) Handles FileDownloadToolStripMenuItem.Click
        Try
            ' Using disposes the dialog after Execute has read its results, so those properties
            ' stay valid until End Using.
            Using downloadWindow As New SettingDownloadWindow
                ' Parameter and IsSecretMode must be set before ShowDialog so the dialog can use
                ' them while open.
                downloadWindow.Parameter = Parameter
                downloadWindow.IsSecretMode = IsSecretMode
                ' Cancel or any non-OK result returns without running anything.
                If downloadWindow.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                ' The settings and file path are read from the dialog after it closes and passed
                ' to Execute, as the history menu does.
                Execute(downloadWindow.DownloadSettings, downloadWindow.DownloadSettingFilePath)
            End Using
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' HistoryToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub HistoryToolStripMenuItem_Click(ByVal sender As System.Object, _
                                               ByVal e As EventArgs)
        ' There is no Handles clause, so this runs only for items whose Click is attached with
        ' AddHandler.
        Try
            ' If sender is not a ToolStripMenuItem, CType throws InvalidCastException and
            ' ShowException reports it.
            Dim toolStripHistoryItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' Items whose Tag is Nothing or any other type are ignored without a message.
            If TypeOf toolStripHistoryItem.Tag Is HistoryEntity Then
                Dim History As HistoryEntity = CType(toolStripHistoryItem.Tag, HistoryEntity)
                ' A history entry whose file no longer exists is reported as message 101 before
                ' any read is tried.
                If Not System.IO.File.Exists(History.FilePath) Then
                    Throw New ApplicationException(MessageManager.GetMessage(101))
                End If

                Dim settingManager As New SettingManager
                Dim settings As Midarel.Entity.Settings = settingManager.Read(History.FilePath)
                ' When Read returns Nothing, message 2 is raised as an ApplicationException and
                ' Execute is not called.
                If settings Is Nothing Then Throw New ApplicationException(MessageManager.GetMessage(2))

                Execute(settings, History.FilePath)
            End If
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' FileExitToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub FileExitToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                ByVal e As EventArgs) Handles FileExitToolStripMenuItem.Click
        ' Close raises FormClosing, so the confirmation and position handling apply to the menu
        ' exit too.
        Close()
    End Sub

    ''' <summary>
    ''' ToolUpdateModelToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolUpdateModelToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                       ByVal e As EventArgs) Handles ToolUpdateModelToolStripMenuItem.Click
        Try
            ' Only the outcome is handled here; ApplicationException gets its own display path,
            ' separate from other failures.
            UpdateSettingFiles()
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolModelEditorToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolModelEditorToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                       ByVal e As EventArgs) Handles ToolModelEditorToolStripMenuItem.Click
        Try
            ' Message 114 is shown first and its result is ignored, so the editor opens whatever
            ' button is pressed.
            MessageManager.Show(114, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The editor is modal and receives the same Parameter object; only the general Catch
            ' follows, so any exception, ApplicationException included, goes through
            ' ShowException.
            Using modelEditorMainWindow As New ModelEditorMainWindow
                modelEditorMainWindow.Parameter = Parameter
                modelEditorMainWindow.ShowDialog(Me)
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateTSC0ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateTSC0ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateTSC0ToolStripMenuItem.Click
        Try
            ' Each template menu item calls OutputTemplateFiles with a system type and, when the
            ' item needs one, a server type and a number; these handlers catch only Exception.
            Me.OutputTemplateFiles(SystemTypes.TSC0)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateTSC1ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateTSC1ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateTSC1ToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.TSC1)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateTSC1TypeCtToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateTSC1TypeCtToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateTSC1TypeCtToolStripMenuItem.Click
        Try
            ' The server type TypeCT narrows the TSC1 output to that variant.
            Me.OutputTemplateFiles(SystemTypes.TSC1, ServerTypes.TypeCT)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateTSC1TypeCtUpdate1ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateTSC1TypeCtUpdate1ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateTSC1TypeCtUpdate1ToolStripMenuItem.Click
        Try
            ' The trailing 1 separates this Update1 output from the plain TypeCT call above, which
            ' passes no number.
            Me.OutputTemplateFiles(SystemTypes.TSC1, ServerTypes.TypeCT, 1)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateTSC128ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateTSC128ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateTSC128ToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.TSC128)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateCMToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateCMToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateCMToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.CM)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateSmartToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateSmartToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateSmartToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.Smart)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateSmartProductGapToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateSmartProductGapToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateSmartProductGapToolStripMenuItem.Click
        Try
            ' The same ProductGap server type is paired with SeeMas below, so one server type
            ' serves two system types.
            Me.OutputTemplateFiles(SystemTypes.Smart, ServerTypes.ProductGap)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Seemas
    ''' ToolTemplateSeemasToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateSeemasToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateSeemasToolStripMenuItem.Click
        Try
            ' SEEMAS
            Me.OutputTemplateFiles(SystemTypes.SeeMas)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateSeemasProductGapToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateSeemasProductGapToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                                    ByVal e As EventArgs) Handles ToolTemplateSeemasProductGapToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.SeeMas, ServerTypes.ProductGap)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' WBC
    ''' ToolTemplateWBCToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateWBCToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateWBCToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.WBC)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' BAC
    ''' ToolTemplateBACToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateBACToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateBACToolStripMenuItem.Click
        Try
            ' Here the BACnet server type comes from SettingUtility.GetBACnetServerType with 1;
            ' the BAC2 item passes 2, while the If and Local items name their server types
            ' directly.
            Me.OutputTemplateFiles(SystemTypes.BACnet, _
                                   SettingUtility.GetBACnetServerType(1))
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' BAC2
    ''' ToolTemplateBAC2ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateBAC2ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateBAC2ToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.BACnet, _
                                   SettingUtility.GetBACnetServerType(2))
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateBacIfToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateBacIfToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateBacIfToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.BACnet, _
                                   ServerTypes.Bac5100If)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateBacLocalToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateBacLocalToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateBacLocalToolStripMenuItem.Click
        Try
            Me.OutputTemplateFiles(SystemTypes.BACnet, ServerTypes.BacLocal)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateMultiRemoteToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateMultiRemoteToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As EventArgs) Handles ToolTemplateMultiRemoteToolStripMenuItem.Click
        Try
            ' MultiRemote is passed with no server type, like TSC0, TSC128, CM and WBC.
            Me.OutputTemplateFiles(SystemTypes.MultiRemote)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolTemplateModelListToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolTemplateModelListToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                             ByVal e As EventArgs) Handles ToolTemplateModelListToolStripMenuItem.Click
        Try
            ' A SaveFileDialog picks the output path; Using disposes it once the model list is
            ' written and the completion message is shown.
            Using Ofd As New SaveFileDialog
                ' The filter text is message 14 with the extension pattern filled in; for an
                ' OutputExtension of csv the argument would be *.csv.
                Ofd.Filter = MessageManager.GetMessage(14, New Object() {String.Format("*.{0}", OutputExtension)})
                ' DefaultExt appends OutputExtension when the user types a name without an
                ' extension.
                Ofd.DefaultExt = OutputExtension
                ' Cancelling returns before any model data is touched.
                If Ofd.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                ' ChangeModelData runs before the list is built, so the list is made from the data
                ' as it stands after that call.
                ChangeModelData()
                Using modelListManager As New ModelListManager(MessageManager, Parameter)
                    ' ModelListManager takes MessageManager and Parameter and is disposed right
                    ' after writing to the chosen path.
                    modelListManager.MakeModelList(Ofd.FileName)
                End Using
                ' Message 3 appears only when MakeModelList returns without throwing.
                MessageManager.Show(3, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End Using
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolImportTSC0ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolImportTSC0ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                      ByVal e As EventArgs) Handles ToolImportTSC0ToolStripMenuItem.Click
        Try
            ' Import handlers pass the clicked item's Text as the second argument; DirectCast
            ' requires sender to be a ToolStripMenuItem, and unlike the template output handlers,
            ' these report ApplicationException separately.
            Me.ImportTemplateFiles(SystemTypes.TSC0, DirectCast(sender, ToolStripMenuItem).Text)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolImportTSC1ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolImportTSC1ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                      ByVal e As EventArgs) Handles ToolImportTSC1ToolStripMenuItem.Click
        Try
            Me.ImportTemplateFiles(SystemTypes.TSC1, DirectCast(sender, ToolStripMenuItem).Text)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolImportTSC1TypeCtToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolImportTSC1TypeCtToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                      ByVal e As EventArgs) Handles ToolImportTSC1TypeCtToolStripMenuItem.Click
        Try
            ' TypeCT here matches the server type used by the corresponding template output item.
            Me.ImportTemplateFiles(SystemTypes.TSC1, DirectCast(sender, ToolStripMenuItem).Text, ServerTypes.TypeCT)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolImportTSC1TypeCtUpdate1ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolImportTSC1TypeCtUpdate1ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                      ByVal e As EventArgs) Handles ToolImportTSC1TypeCtUpdate1ToolStripMenuItem.Click
        Try
            ' The trailing 1 mirrors the Update1 template output call, so import and output refer
            ' to the same variant.
            Me.ImportTemplateFiles(SystemTypes.TSC1, DirectCast(sender, ToolStripMenuItem).Text, ServerTypes.TypeCT, 1)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ToolImportTSC128ToolStripMenuItemのClickイベントを処理します。
    ''' </summary>
    Private Sub ToolImportTSC128ToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                        ByVal e As EventArgs) Handles ToolImportTSC128ToolStripMenuItem.Click
        Try
            ' TSC128 is imported with no server type, as its template output is.
            Me.ImportTemplateFiles(SystemTypes.TSC128, DirectCast(sender, ToolStripMenuItem).Text)
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#End Region

End Class

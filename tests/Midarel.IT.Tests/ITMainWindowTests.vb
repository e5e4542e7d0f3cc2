Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading
Imports Midarel.IT

''' <summary>
''' MidarelIT の MainWindow: 起動時の選択、システム・機種による有効/無効、Ping、シークレットモード。
''' データは実行フォルダの CorrespondenceModel.xml / SystemModelDefault.xml / Bms.xml / Resources\en\MainWindow.xml。
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class ITMainWindowTests

    Private _window As MainWindow

    <SetUp>
    Public Sub SetUp()
        _window = OpenWindow(New List(Of String))
    End Sub

    <TearDown>
    Public Sub TearDown()
        _window.Dispose()
    End Sub

    Private Sub SelectSystem(ByVal system As SystemTypes, Optional ByVal modelName As String = Nothing)
        _window.TargetSystemComboBox.SelectedValue = CInt(system)
        If modelName IsNot Nothing Then
            _window.TargetSystemModelComboBox.SelectedIndex = _window.TargetSystemModelComboBox.FindStringExact(modelName)
        End If
        Application.DoEvents()
    End Sub

    Private Function CallPrivate(ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return GetType(MainWindow).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_window, args)
    End Function

    <Test>
    Public Sub Start_SelectsBmsDefaultSystemWithItsDefaultModelAndAddress()
        Assert.That(_window.TargetSystemComboBox.Items.Count, [Is].EqualTo(16))
        Assert.That(_window.TargetSystemComboBox.SelectedValue, [Is].EqualTo(CInt(SystemTypes.Picoss_GX)))
        Assert.That(_window.TargetSystemModelComboBox.Text, [Is].EqualTo("GX server"))
        Assert.That(_window.IpAddressNetworkBox.Text, [Is].EqualTo("127.0.0.1"))
        Assert.That(Find(Of Control)(_window, "PingButton").Enabled, [Is].True)
        Assert.That(_window.ExecuteToolStripButton.Enabled, [Is].True)
    End Sub

    <Test>
    Public Sub Utility_LocksAddressExceptTrendClient_AndOffersDownloadOnly()
        SelectSystem(SystemTypes.Utility)
        Assert.That(_window.TargetSystemModelComboBox.Text, [Is].EqualTo("Trend client"))
        Assert.That(_window.IpAddressNetworkBox.Enabled, [Is].True)
        Assert.That(_window.ExecuteToolStripButton.Enabled, [Is].False)
        Assert.That(Find(Of Control)(_window, "InitializeGroupBox").Enabled, [Is].False)
        Assert.That(_window.ToolDownloadToolStripMenuItem.Enabled, [Is].True)
        Assert.That(_window.ToolRestoreToolStripMenuItem.Enabled, [Is].False)
        Assert.That(_window.ToolUpgradeToolStripMenuItem.Enabled, [Is].True)

        SelectSystem(SystemTypes.Utility, "Web client")
        Assert.That(_window.IpAddressNetworkBox.Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub GxWithoutZServer_DisablesExecuteBackupAndIcon()
        SelectSystem(SystemTypes.Picoss_GX, "GX terminal")
        Assert.That(_window.IpAddressNetworkBox.Text, [Is].EqualTo("..."))
        Assert.That(_window.ExecuteToolStripButton.Enabled, [Is].False)
        Assert.That(_window.ToolFullBackupToolStripMenuItem.Enabled, [Is].False)
        Assert.That(DirectCast(Find(Of Control)(_window, "IconCheckBox"), CheckBox).Enabled, [Is].False)
        Assert.That(Find(Of Control)(_window, "TrendGroupBox").Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub IncompleteAddress_DisablesPingAndExecute()
        _window.IpAddressNetworkBox.Text = "127.0.0"
        CallPrivate("IpAddressNetworkBox_Validated", _window.IpAddressNetworkBox, EventArgs.Empty)
        Assert.That(Find(Of Control)(_window, "PingButton").Enabled, [Is].False)
        Assert.That(_window.ExecuteToolStripButton.Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub DeleteMode_NeedsSomethingTicked()
        DirectCast(Find(Of Control)(_window, "DeleteRadioButton"), RadioButton).Checked = True
        Assert.That(Find(Of Control)(_window, "DeleteGroupBox").Enabled, [Is].True)
        For Each box As CheckBox In _window.DeleteFlowLayoutPanel.Controls.OfType(Of CheckBox)()
            box.Checked = False
        Next
        DirectCast(Find(Of Control)(_window, "TrendCheckBox"), CheckBox).Checked = False
        Assert.That(_window.ExecuteToolStripButton.Enabled, [Is].False)
        DirectCast(Find(Of Control)(_window, "AlarmCheckBox"), CheckBox).Checked = True
        Assert.That(_window.ExecuteToolStripButton.Enabled, [Is].True)
    End Sub

    <Test>
    Public Sub Ping_ReportsFourRepliesAndStatistics()
        Dim e As New DoWorkEventArgs("127.0.0.1")
        CallPrivate("PingBackgroundWorker_DoWork", _window.PingBackgroundWorker, e)
        Dim text As String = e.Result.ToString()
        Assert.That(text, Does.StartWith("Pinging 127.0.0.1:"))
        Assert.That(text.Split(New String() {"Reply from 127.0.0.1"}, StringSplitOptions.None).Length - 1, [Is].EqualTo(4))
        Assert.That(text, Does.Contain("Sent = 4, Received = 4, Lost = 0 (0% loss)"))
    End Sub

    <Test>
    Public Sub SecretMode_ShowsLanguageMenuAndLogsActionsInDebugWindow()
        _window.IsSecretMode = True
        CallPrivate("ChangeSecretModeVisible")
        Assert.That(_window.ToolLanguageToolStripMenuItem.Available, [Is].True, "menu")
        Assert.That(_window.ToolLanguageEnglishToolStripMenuItem.Checked, [Is].True, "en")

        Dim debug As DebugWindow = Application.OpenForms.OfType(Of DebugWindow)().Single()
        debug.ActionExecution(Me, New PSC.Framework.Net.Scripts.ActionExecutionEventArgs(New PSC.Framework.Net.Scripts.ActionEntity("confirm_rom_version", "version", "rom"), Nothing))
        Assert.That(debug.DebugTextBox.Text, Does.Contain(" Service=version Request=rom"))
        debug.Dispose()
    End Sub

End Class

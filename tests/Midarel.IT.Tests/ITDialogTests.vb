Imports System.IO
Imports System.IO.Compression
Imports System.Threading
Imports Midarel.Entity
Imports Midarel.IT
Imports Midarel.IT.Measurement

''' <summary>MidarelIT のダイアログ: 警告、フォルダ確認、進捗。</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class ITDialogTests

    ''' <summary>
    ''' Each test gets its own new folder, made in SetUp and deleted in TearDown, so the zips and
    ''' trend files one test writes are never seen by another.
    ''' </summary>
    Private _folder As String

    <SetUp>
    Public Sub SetUp()
        _folder = NewFolder("ittest")
    End Sub

    <TearDown>
    Public Sub TearDown()
        ' The delete is recursive because tests leave zips, a trend folder or a runtime copy
        ' inside; a non-recursive delete throws on a folder that is not empty.
        Directory.Delete(_folder, True)
    End Sub

    Private Sub MakeZip(ByVal name As String, ByVal entry As String)
        ' ZipArchiveMode.Create opens the file with FileMode.CreateNew, so it throws if the zip
        ' already exists. That is why the tests delete backup.zip or versionup.zip before making
        ' it again with another entry.
        Using archive As ZipArchive = ZipFile.Open(Path.Combine(_folder, name), ZipArchiveMode.Create)
            ' The entry is created empty; the tests change only its name.
            archive.CreateEntry(entry)
        End Using
    End Sub

    ''' <summary>OK で出るメッセージ（フォルダは Browse が入れるように入れる）。通れば Nothing。</summary>
    Private Function OkMessage(ByVal dialog As Form, ByVal folder As String) As String
        ' SingleOrDefault gives Nothing when OK raised no message and the text when it raised one.
        ' It throws if there are two or more, so a test also fails when OK shows more than one
        ' message.
        Return CloseMessages(Sub() OkWithFolder(dialog, folder)).SingleOrDefault()
    End Function

    ''' <summary>A second MidarelIT exits while the first runs (both under a runtime copy named MidarelIT, README).</summary>
    <Test>
    Public Sub SecondInstance_ExitsWhileTheFirstRuns()
        ' /proc/self/exe is the executable of the running test process. The copy lets the program
        ' run under an executable file named MidarelIT.
        Dim runtime As String = Path.Combine(_folder, "MidarelIT")
        IO.File.Copy("/proc/self/exe", runtime)
        ' chmod +x makes the copy startable. WaitForExit makes sure it is done before the first
        ' Process.Start.
        Process.Start("chmod", "+x " & runtime).WaitForExit()
        Dim program As String = GetType(MainWindow).Assembly.Location
        ' The program path is quoted so a path with spaces stays one argument. Both instances get
        ' the same /nosplash argument.
        Using first As Process = Process.Start(runtime, """" & program & """ /nosplash")
            Try
                ' Waiting 5 s and asserting the first instance is still alive makes sure the
                ' second one starts while the first is running.
                Thread.Sleep(5000)
                Assert.That(first.HasExited, [Is].False)
                Using second As Process = Process.Start(runtime, """" & program & """ /nosplash")
                    Assert.That(second.WaitForExit(20000), [Is].True, "the second instance is still running")
                End Using
            Finally
                ' The Finally kills the first instance even when an assertion fails, so it does
                ' not outlive the test.
                If Not first.HasExited Then first.Kill()
            End Try
        End Using
    End Sub

    <Test>
    Public Sub WarningDialog_ShowsMessageNoText_AndOkFollowsTheConfirmation()
        Using dialog As WarningDialog = New WarningDialog()
            dialog.MessageNo = 104
            ' Show, not ShowDialog, returns at once, so the test thread can drive the controls
            ' itself.
            dialog.Show()
            Dim confirm As CheckBox = Find(Of CheckBox)(dialog, "MessageCheckBox")
            Dim ok As Button = Find(Of Button)(dialog, "WarningOkButton")
            ' .And.Not.Empty makes the test fail when the shown text is empty, not only when it
            ' differs from message 104.
            Assert.That(Find(Of Control)(dialog, "MessageRichTextBox").Text, [Is].EqualTo(dialog.MessageManager.GetMessage(104)).And.Not.Empty)
            ' The OK button must follow the checkbox both ways: disabled at first, enabled when
            ' checked, and disabled again when unchecked.
            Assert.That(ok.Enabled, [Is].False)
            confirm.Checked = True
            Assert.That(ok.Enabled, [Is].True)
            confirm.Checked = False
            Assert.That(ok.Enabled, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub RestoreFolder_NeedsBackupZipWithBackupTxt()
        Using dialog As RestoreConfirmDialog = New RestoreConfirmDialog()
            dialog.Show()
            ' The checks run in order: an empty folder gives 601, a folder without backup.zip
            ' gives 602, a zip without backup.txt still gives 602, and a zip with backup.txt gives
            ' no message.
            Assert.That(OkMessage(dialog, ""), [Is].EqualTo(dialog.MessageManager.GetMessage(601)))
            Assert.That(OkMessage(dialog, _folder), [Is].EqualTo(dialog.MessageManager.GetMessage(602)))
            MakeZip("backup.zip", "other.txt")
            Assert.That(OkMessage(dialog, _folder), [Is].EqualTo(dialog.MessageManager.GetMessage(602)))
            IO.File.Delete(Path.Combine(_folder, "backup.zip"))
            MakeZip("backup.zip", "backup.txt")
            Assert.That(OkMessage(dialog, _folder), [Is].Null)
        End Using
    End Sub

    ''' <summary>Browse (secret mode, OV) offers the trend restore only when every file trend.txt lists is there with its size.</summary>
    <Test>
    Public Sub RestoreTrend_NeedsEveryListedFileWithItsSize()
        Directory.CreateDirectory(Path.Combine(_folder, "trend"))
        IO.File.WriteAllText(Path.Combine(_folder, "trend", "t1.dat"), "12345")
        ' trend.txt lists a relative path, a tab and a size. "12345" written as UTF-8 without a
        ' BOM is 5 bytes, which matches the listed 5.
        IO.File.WriteAllText(Path.Combine(_folder, "trend.txt"), "trend/t1.dat" & vbTab & "5" & vbCrLf)
        MakeZip("backup.zip", "backup.txt")
        Using dialog As New RestoreConfirmDialog With {.IsSecretMode = True, .SystemType = SystemTypes.OV}
            dialog.Show()
            Find(Of TextBox)(dialog, "FolderTextBox").Text = _folder
            ' Browse is wrapped in a lambda so the same round can run again after t1.dat changes.
            ' The folder browser is answered by clicking its AcceptButton.
            Dim browse As Action = Sub() AnsweringMessages(New List(Of String), Sub() Find(Of Button)(dialog, "BrowseButton").PerformClick(), Sub(browser) DirectCast(browser.AcceptButton, Button).PerformClick())
            browse()
            Assert.That(Find(Of CheckBox)(dialog, "TrendCheckBox").Enabled, [Is].True)
            ' "1234" makes t1.dat 4 bytes against the listed 5, so the trend checkbox must now be
            ' disabled.
            IO.File.WriteAllText(Path.Combine(_folder, "trend", "t1.dat"), "1234")
            browse()
            Assert.That(Find(Of CheckBox)(dialog, "TrendCheckBox").Enabled, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub UpgradeFolder_NeedsVersionupZipWithVersionTxt()
        Using dialog As UpgradeConfirmDialog = New UpgradeConfirmDialog()
            dialog.Show()
            Assert.That(OkMessage(dialog, ""), [Is].EqualTo(dialog.MessageManager.GetMessage(701)))
            MakeZip("versionup.zip", "backup.txt")
            ' A versionup.zip holding only backup.txt is rejected with 702. Only version.txt
            ' passes.
            Assert.That(OkMessage(dialog, _folder), [Is].EqualTo(dialog.MessageManager.GetMessage(702)))
            IO.File.Delete(Path.Combine(_folder, "versionup.zip"))
            MakeZip("versionup.zip", "version.txt")
            Assert.That(OkMessage(dialog, _folder), [Is].Null)
        End Using
    End Sub

    <Test>
    Public Sub RemainingWatch_EstimatesFromTheShareDone()
        Dim watch As New RemainingWatch(10000.0)
        watch.Start()
        watch.WholeValue = 1000D
        ' Before any Value is set, the estimate is -1.
        Assert.That(watch.EstimatedMilliseconds, [Is].EqualTo(-1))
        ' Sleep can overrun, so the next check accepts 150 to 1000 ms instead of exactly the
        ' elapsed time.
        Thread.Sleep(200)
        watch.Value = 500D
        ' 半分に約 200 ms かかったので残りも約 200 ms
        Assert.That(watch.EstimatedMilliseconds, [Is].InRange(150, 1000))
        ' Value equal to WholeValue means nothing is left, so the estimate is exactly 0.
        watch.Value = 1000D
        Assert.That(watch.EstimatedMilliseconds, [Is].EqualTo(0))
        watch.Stop()
    End Sub

    <Test>
    Public Sub ProgressDialog_CancelTakesEffectAtTheNextAction()
        Using dialog As New ProgressDialog()
            dialog.Server = New ServerEntity("127.0.0.1")
            dialog.Show()
            Dim action As New PSC.Framework.Net.Scripts.ActionEntity("delete", "truncate", "")
            Dim before As New Midarel.Net.Scripts.ActionCancelEventArgs(action)
            ' Before CancelActionButton is clicked, ActionExecuting must leave Cancel False.
            dialog.ActionExecuting(Me, before)
            Assert.That(before.Cancel, [Is].False)
            Find(Of Button)(dialog, "CancelActionButton").PerformClick()
            Assert.That(Find(Of Button)(dialog, "CancelActionButton").Enabled, [Is].False)
            ' A fresh args object starts with Cancel False, so the True asserted below can only
            ' come from the dialog after the click.
            Dim after As New Midarel.Net.Scripts.ActionCancelEventArgs(action)
            dialog.ActionExecuting(Me, after)
            Assert.That(after.Cancel, [Is].True)
            dialog.Close()
        End Using
    End Sub

End Class

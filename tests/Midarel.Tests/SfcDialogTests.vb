Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Midarel.SFC
Imports PSC.Framework.Net.Scripts

''' <summary>MidarelSFC's splash, password and debug window.</summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcDialogTests

    <Test>
    Public Sub PasswordDialog_WrongPassword_ShowsMessage1601AndIsNotOk()
        ' Collects each message text the dialog shows, so the test can require exactly one, the
        ' text of 1601.
        Dim messages As New List(Of String)
        Using dialog As New PasswordDialog()
            ' The dialog is driven through the last step of the password sequence for the text
            ' "wrong", and the result it returns must not be OK.
            Dim result As DialogResult = Drive(dialog, messages, PasswordSteps("wrong").Last())
            Assert.That(result, [Is].Not.EqualTo(DialogResult.OK))
            Assert.That(messages, [Is].EqualTo({dialog.MessageManager.GetMessage(1601)}))
            ' Without this check, the test would also pass if both the expected text and the shown
            ' text were empty.
            Assert.That(messages(0), [Is].Not.Empty)
        End Using
    End Sub

    <Test>
    Public Sub DebugWindow_FailedAction_IsListedAndTraced()
        Dim failure As Exception
        Try
            ' The exception is thrown and caught so that it is a real one. The random suffix makes
            ' its message unique, so the log check below cannot match an entry from an earlier
            ' run.
            Throw New InvalidOperationException("refused " & Guid.NewGuid().ToString("N"))
        Catch ex As Exception
            failure = ex
        End Try
        Dim logPath As String = Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath(), "Trace.log")
        ' Keeps the log's earlier text, or Nothing if the log did not exist, for the Finally block
        ' to put back.
        Dim before As String = If(IO.File.Exists(logPath), IO.File.ReadAllText(logPath), Nothing)
        Try
            Using window As New DebugWindow()
                window.ActionExecution(Me, New ActionExecutionEventArgs(New ActionEntity("Check", "status", "get"), failure))
                Dim text As String = window.Controls("DebugTextBox").Text
                Assert.That(text, Does.Contain(" Service=status Request=get" & vbCrLf))
                Assert.That(text, Does.Contain("(Exception) " & failure.Message & vbCrLf))
            End Using
            Assert.That(IO.File.ReadAllText(logPath), Does.Contain(failure.Message))
        Finally
            ' The trace log as it was before.
            If before Is Nothing Then IO.File.Delete(logPath) Else IO.File.WriteAllText(logPath, before)
        End Try
    End Sub

End Class

Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Midarel.SFC
Imports PSC.Framework.Net.Scripts

''' <summary>
''' MidarelSFC's splash, version/password route and debug window, run under Xvfb.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class SfcDialogTests

    ''' <summary>The SFC password the code checks against.</summary>
    Private Const Password As String = "PASSWORD_PLACEHOLDER"

    Private Shared Sub EnterPassword(ByVal dialog As Form, ByVal text As String)
        dialog.Controls("PasswordTextBox").Text = text
        DirectCast(dialog.Controls("OkActionButton"), Button).PerformClick()
    End Sub

    <Test>
    Public Sub PasswordDialog_WrongPassword_ShowsMessage1601AndIsNotOk()
        Dim messages As New List(Of String)
        Using dialog As New PasswordDialog()
            Dim result As DialogResult = Drive(dialog, messages, Sub(f) EnterPassword(f, "wrong"))
            Assert.That(result, [Is].Not.EqualTo(DialogResult.OK))
            Assert.That(messages, [Is].EqualTo({dialog.MessageManager.GetMessage(1601)}))
            Assert.That(messages(0), [Is].Not.Empty)
        End Using
    End Sub

    <Test>
    Public Sub PasswordDialog_EmptyPassword_IsNotOk()
        Dim messages As New List(Of String)
        Using dialog As New PasswordDialog()
            Assert.That(Drive(dialog, messages, Sub(f) EnterPassword(f, "")), [Is].Not.EqualTo(DialogResult.OK))
            Assert.That(messages, [Is].EqualTo({dialog.MessageManager.GetMessage(1601)}))
        End Using
    End Sub

    <Test>
    Public Sub PasswordDialog_CodePassword_IsOk()
        Dim messages As New List(Of String)
        Using dialog As New PasswordDialog()
            Assert.That(Drive(dialog, messages, Sub(f) EnterPassword(f, Password)), [Is].EqualTo(DialogResult.OK))
            Assert.That(messages, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub SplashWindow_ShowSplash_ShowsVersionAndCopyrightUntilClosed()
        Dim splash As New SplashWindow()
        splash.ShowSplash(GetType(SplashWindow))
        Try
            Dim shown As Form = Application.OpenForms.OfType(Of SplashWindow)().Single(Function(f) f IsNot splash)
            Dim version As String = GetType(SplashWindow).Assembly.GetName().Version.ToString(3)
            Assert.That(shown.Controls("VersionLabel").Text, [Is].EqualTo("Version " & version))
            ' Every period of the copyright ends a line.
            Assert.That(shown.Controls("CopyrightLabel").Text, Does.StartWith("Copyright 2006 Example Corporation." & vbCrLf))
        Finally
            splash.CloseSplash()
        End Try
        Assert.That(Application.OpenForms.OfType(Of SplashWindow)(), [Is].Empty)
    End Sub

    <Test>
    Public Sub SplashWindow_ClickInRangeWithPassword_ReturnsOk()
        Dim messages As New List(Of String)
        Using dialog As New SplashWindow()
            dialog.CanRollChange = True
            dialog.SetClickableRange()
            dialog.RollDialog = New PasswordDialog()
            Dim inside As Point = New Point(dialog.ClickableRange.X + 1, dialog.ClickableRange.Y + 1)
            Dim result As DialogResult = Drive(dialog, messages,
                Sub(f) GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New MouseEventArgs(MouseButtons.Left, 1, inside.X, inside.Y, 0)}),
                Sub(f) EnterPassword(f, Password))
            Assert.That(result, [Is].EqualTo(DialogResult.OK))
        End Using
    End Sub

    <Test>
    Public Sub DebugWindow_FailedAction_IsListedAndTraced()
        Dim failure As Exception
        Try
            Throw New InvalidOperationException("refused " & Guid.NewGuid().ToString("N"))
        Catch ex As Exception
            failure = ex
        End Try
        Using window As New DebugWindow()
            window.ActionExecution(Me, New ActionExecutionEventArgs(New ActionEntity("Check", "status", "get"), failure))
            Dim text As String = window.Controls("DebugTextBox").Text
            Assert.That(text, Does.Contain(" Service=status Request=get" & vbCrLf))
            Assert.That(text, Does.Contain("(Exception) " & failure.Message & vbCrLf))
        End Using
        Dim log As String = IO.File.ReadAllText(Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath(), "Trace.log"))
        Assert.That(log, Does.Contain(failure.Message))
    End Sub

End Class

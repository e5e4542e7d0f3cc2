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

    ''' <summary>
    ''' Shows form modally. Each open modal form (top one first) gets the next step; a message box
    ''' is closed and its text kept. Returns the form's result; messages gets the message texts.
    ''' </summary>
    Private Shared Function Drive(ByVal form As Form, ByVal messages As List(Of String), ByVal ParamArray steps() As Action(Of Form)) As DialogResult
        Dim pending As New Queue(Of Action(Of Form))(steps)
        Dim acted As New HashSet(Of Form)
        Dim ticks As Integer = 0
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ticks += 1
                    Dim open As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
                    If open.Length = 0 Then Return
                    Dim top As Form = open(open.Length - 1)
                    If top.GetType().Name = "MessageBoxForm" Then
                        messages.Add(CStr(top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(top)))
                        top.Close()
                    ElseIf pending.Count > 0 AndAlso Not acted.Contains(top) Then
                        acted.Add(top)
                        Dim stepToRun As Action(Of Form) = pending.Dequeue()
                        top.BeginInvoke(New MethodInvoker(Sub() stepToRun(top)))
                    ElseIf ticks > 100 Then
                        ' Safety: never leave a test hanging on a modal window.
                        top.Close()
                    End If
                End Sub
            timer.Start()
            Return form.ShowDialog()
        End Using
    End Function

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

Imports System.Collections.Generic
Imports System.Configuration
Imports System.IO
Imports System.Reflection

''' <summary>The helpers both test projects share (linked into each).</summary>
Partial Public Module WindowDriver

    ''' <summary>The control of the name on form (searched through its children).</summary>
    Public Function Find(Of T As Control)(ByVal form As Control, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Presses a key on the control as the user does.</summary>
    Public Sub PressKey(ByVal control As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>A member the designer made (a Friend WithEvents field) of the window.</summary>
    Public Function Member(Of T)(ByVal window As Form, ByVal name As String) As T
        Return DirectCast(window.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(window), T)
    End Function

    ''' <summary>A menu or tool strip item of the window (a Friend WithEvents field).</summary>
    Public Function Item(ByVal window As Form, ByVal name As String) As ToolStripItem
        Return Member(Of ToolStripItem)(window, name)
    End Function

    ''' <summary>A menu item of the window (a Friend WithEvents field).</summary>
    Public Function MenuItem(ByVal window As Form, ByVal name As String) As ToolStripMenuItem
        Return DirectCast(Item(window, name), ToolStripMenuItem)
    End Function

    ''' <summary>Clicks the menu or tool strip item of the window.</summary>
    Public Sub Click(ByVal window As Form, ByVal name As String)
        Item(window, name).PerformClick()
    End Sub

    ''' <summary>Whether form is a message box (Mono's MessageBoxForm).</summary>
    Public Function IsMessage(ByVal form As Form) As Boolean
        Return form.GetType().Name = "MessageBoxForm"
    End Function

    ''' <summary>The text a message box shows.</summary>
    Public Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Runs act answering message boxes OK (texts kept); each step runs on the next modal dialog.</summary>
    Public Sub AnsweringMessages(ByVal messages As List(Of String), ByVal act As Action, ByVal ParamArray dialogSteps() As Action(Of Form))
        Answering(messages, act, DialogResult.OK, dialogSteps)
    End Sub

    ''' <summary>Closes each message box shown while work runs (with answer if given); returns their texts.</summary>
    Public Function CloseMessages(ByVal work As Action, Optional ByVal answer As DialogResult = DialogResult.None) As List(Of String)
        Dim messages As New List(Of String)
        Answering(messages, work, answer, {})
        Return messages
    End Function

    ''' <summary>Runs act answering message boxes (answer, or closed); each step runs on the next modal form (or the next form isStepForm picks).</summary>
    Public Sub Answering(ByVal messages As List(Of String), ByVal act As Action, ByVal answer As DialogResult, ByVal dialogSteps() As Action(Of Form), Optional ByVal isStepForm As Func(Of Form, Boolean) = Nothing)
        Dim pending As New Queue(Of Action(Of Form))(dialogSteps)
        Dim acted As New HashSet(Of Form)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each top As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        If Not top.Visible Then Continue For
                        If IsMessage(top) Then
                            messages.Add(MessageText(top))
                            If answer = DialogResult.None Then
                                top.Close()
                            Else
                                top.DialogResult = answer
                            End If
                        ElseIf If(isStepForm Is Nothing, top.Modal, isStepForm(top)) AndAlso pending.Count > 0 AndAlso acted.Add(top) Then
                            Dim stepToRun As Action(Of Form) = pending.Dequeue()
                            top.BeginInvoke(New MethodInvoker(Sub() stepToRun(top)))
                        End If
                    Next
                End Sub
            timer.Start()
            act()
        End Using
    End Sub

    ''' <summary>Shows form modally, each step on the next modal form; message boxes answered OK. Returns its result.</summary>
    Public Function Drive(ByVal form As Form, ByVal messages As List(Of String), ByVal ParamArray steps() As Action(Of Form)) As DialogResult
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
                    If IsMessage(top) Then
                        messages.Add(MessageText(top))
                        top.DialogResult = DialogResult.OK
                    ElseIf pending.Count > 0 AndAlso Not acted.Contains(top) AndAlso (acted.Count > 0 OrElse top Is form) Then
                        acted.Add(top)
                        Dim stepToRun As Action(Of Form) = pending.Dequeue()
                        top.BeginInvoke(New MethodInvoker(Sub() stepToRun(top)))
                    ElseIf ticks > 100 Then
                        ' Never leave a test hanging on a modal window.
                        top.Close()
                    End If
                End Sub
            timer.Start()
            Return form.ShowDialog()
        End Using
    End Function

    ''' <summary>Writes a file of the stand-in's data (name relative to data, with "/").</summary>
    Public Sub PutFile(ByVal data As String, ByVal name As String, ByVal text As String)
        Dim target As String = Path.Combine(data, name)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        IO.File.WriteAllText(target, text)
    End Sub

    ''' <summary>A new empty folder under the temporary folder (the caller deletes it).</summary>
    Public Function NewFolder(ByVal prefix As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Starts the controller stand-in on 127.0.0.1 on the tests' ControllerPort (plus offset).</summary>
    Public Function StartController(ByVal data As String, Optional ByVal offset As Integer = 0) As ControllerDevice.ControllerServer
        Dim device As New ControllerDevice.ControllerServer(data, Integer.Parse(ConfigurationManager.AppSettings("ControllerPort")) + offset)
        device.Start()
        Return device
    End Function

    ''' <summary>Dialog steps of the splash's password: a click in its range (after onSplash), the password and OK.</summary>
    Public Function PasswordSteps(ByVal password As String, Optional ByVal onSplash As Action(Of Form) = Nothing) As Action(Of Form)()
        Return {Sub(splash)
                    If onSplash IsNot Nothing Then onSplash(splash)
                    Dim range As Rectangle = CObj(splash).ClickableRange
                    GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(splash, {New MouseEventArgs(MouseButtons.Left, 1, range.X + 1, range.Y + 1, 0)})
                End Sub,
                Sub(dialog)
                    dialog.Controls("PasswordTextBox").Text = password
                    DirectCast(dialog.Controls("OkActionButton"), Button).PerformClick()
                End Sub}
    End Function

End Module

''' <summary>A fixture whose every test has the controller stand-in started on a new folder (_data).</summary>
Public MustInherit Class ControllerFixture

    Protected _folder As String
    Protected _data As String
    Protected _device As ControllerDevice.ControllerServer

    <SetUp>
    Public Sub StartDevice()
        _folder = NewFolder("device")
        _data = Path.Combine(_folder, "device")
        _device = StartController(_data)
    End Sub

    <TearDown>
    Public Sub StopDevice()
        _device.Close()
        Directory.Delete(_folder, True)
    End Sub

End Class

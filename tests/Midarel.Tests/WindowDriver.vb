Imports System.Collections.Generic
Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC
Imports Midarel.SFC.UI.Forms.Control

''' <summary>
''' The tests' one copy of the helpers that drive MidarelSFC's windows under Xvfb: controls and menu
''' items by name, message boxes answered while a step runs, modal dialogs driven step by step, the
''' system configuration window opened as MainWindow opens it, and the controller stand-in.
''' </summary>
Public Module WindowDriver

    ''' <summary>The control of the name on form (searched through its children).</summary>
    Public Function Find(Of T As Control)(ByVal form As Control, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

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

    ''' <summary>Types text into a cell as the user does.</summary>
    Public Sub Type(ByVal sheet As SettingSheet, ByVal column As Integer, ByVal row As Integer, ByVal text As String)
        sheet.ActivePosition = New Position(column, row)
        sheet.EditState = True
        sheet.ActiveCell.Text = text
        sheet.EditState = False
    End Sub

    ''' <summary>Whether form is a message box (Mono's MessageBoxForm).</summary>
    Public Function IsMessage(ByVal form As Form) As Boolean
        Return form.GetType().Name = "MessageBoxForm"
    End Function

    ''' <summary>The text a message box shows.</summary>
    Public Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>
    ''' Runs act while each message box shown is answered OK and its text kept in messages; each
    ''' dialog step runs once on the next other modal dialog opened (a dialog the last step opens
    ''' gets the next step).
    ''' </summary>
    Public Sub AnsweringMessages(ByVal messages As List(Of String), ByVal act As Action, ByVal ParamArray dialogSteps() As Action(Of Form))
        Answering(messages, act, DialogResult.OK, dialogSteps)
    End Sub

    ''' <summary>Closes each message box shown while work runs (with answer if given); returns their texts.</summary>
    Public Function CloseMessages(ByVal work As Action, Optional ByVal answer As DialogResult = DialogResult.None) As List(Of String)
        Dim messages As New List(Of String)
        Answering(messages, work, answer, {})
        Return messages
    End Function

    Private Sub Answering(ByVal messages As List(Of String), ByVal act As Action, ByVal answer As DialogResult, ByVal dialogSteps() As Action(Of Form))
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
                        ElseIf top.Modal AndAlso pending.Count > 0 AndAlso acted.Add(top) Then
                            Dim stepToRun As Action(Of Form) = pending.Dequeue()
                            top.BeginInvoke(New MethodInvoker(Sub() stepToRun(top)))
                        End If
                    Next
                End Sub
            timer.Start()
            act()
        End Using
    End Sub

    ''' <summary>
    ''' Answers an open file dialog (Mono's dialog form): filePath (if any) goes into its editable
    ''' file name box, then its button of that caption is pressed (a folder dialog: "OK" on the
    ''' folder it opened in).
    ''' </summary>
    Public Sub AnswerFileDialog(ByVal dialog As Form, ByVal filePath As String, Optional ByVal button As String = "Save")
        Dim all As New List(Of Control)
        Dim pending As New Stack(Of Control)(dialog.Controls.Cast(Of Control)())
        Do While pending.Count > 0
            Dim control As Control = pending.Pop()
            all.Add(control)
            For Each child As Control In control.Controls
                pending.Push(child)
            Next
        Loop
        If filePath IsNot Nothing Then
            all.OfType(Of ComboBox)().First(Function(x) x.GetType() Is GetType(ComboBox) AndAlso x.DropDownStyle = ComboBoxStyle.DropDown).Text = filePath
        End If
        all.OfType(Of Button)().First(Function(x) x.Text.Replace("&", "") = button).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs work while the first file or folder dialog that opens is answered (AnswerFileDialog)
    ''' and message boxes are closed; returns the message texts.
    ''' </summary>
    Public Function ChoosingFile(ByVal filePath As String, ByVal work As Action, Optional ByVal button As String = "Save") As List(Of String)
        Dim answered As Boolean = False
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
                    If dialog Is Nothing OrElse answered Then Return
                    answered = True
                    AnswerFileDialog(dialog, filePath, button)
                End Sub
            timer.Start()
            Return CloseMessages(work)
        End Using
    End Function

    ''' <summary>
    ''' Shows form modally. The first step runs on form once it is up, each further step on the next
    ''' modal form opened above it; a message box is answered OK (so a dialog asking before it closes
    ''' can close) and its text kept in messages. Returns the form's result.
    ''' </summary>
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

    ''' <summary>
    ''' Opens the system configuration window as MainWindow does for a settings file of the system
    ''' and model (new when filePath is empty): the model default and sheet setting from the managers,
    ''' then Startup and Show. Messages shown meanwhile are answered OK and kept. isSecretMode is the
    ''' main window's secret mode (entered with its password) that it hands on.
    ''' </summary>
    Public Function OpenWindow(ByVal owner As Form, ByVal settings As Midarel.Entity.Settings, ByVal messages As List(Of String), Optional ByVal filePath As String = "", Optional ByVal isSecretMode As Boolean = False) As SystemConfigurationWindow
        Dim window As New SystemConfigurationWindow()
        window.IsSecretMode = isSecretMode
        window.SystemDefault = New Midarel.SFC.Manager.SystemModelDefaultManager().GetSystemModelDefault(settings.SystemType, settings.SystemModelNo, True)
        window.FilePath = filePath
        window.Settings = settings
        window.Parameter = New Midarel.SFC.Entity.Parameter() With {.SystemModelNameEntity = New Midarel.SFC.Manager.CorrespondenceModelManager().Read()}
        window.SheetSetting = New Midarel.SFC.Manager.SheetSettingManager().GetSheetSetting(settings.SystemType, settings.ServerType)
        AnsweringMessages(messages,
            Sub()
                window.Startup()
                window.Show(owner)
                Application.DoEvents()
            End Sub)
        Return window
    End Function

    ''' <summary>Opens the window for new settings (OpenWindow), runs act on it and closes it unsaved.</summary>
    Public Sub WithWindow(ByVal settings As Midarel.Entity.Settings, ByVal messages As List(Of String), ByVal act As Action(Of SystemConfigurationWindow))
        Using owner As New Form()
            owner.Show()
            Using window As SystemConfigurationWindow = OpenWindow(owner, settings, messages)
                AnsweringMessages(messages,
                    Sub()
                        act(window)
                        window.IsEdited = False
                    End Sub)
            End Using
        End Using
    End Sub

    ''' <summary>A new empty folder under the temporary folder (the caller deletes it).</summary>
    Public Function NewFolder(ByVal prefix As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Starts the controller stand-in on 127.0.0.1 with its files under data, on the tests' app
    ''' setting ControllerPort (plus offset).
    ''' </summary>
    Public Function StartController(ByVal data As String, Optional ByVal offset As Integer = 0) As ControllerDevice.ControllerServer
        Dim device As New ControllerDevice.ControllerServer(data, Integer.Parse(ConfigurationManager.AppSettings("ControllerPort")) + offset)
        device.Start()
        Return device
    End Function

End Module

''' <summary>
''' For the whole run the user's data folder (Parameter.xml) is a temporary one, so no test reads
''' or changes the user's own.
''' </summary>
<SetUpFixture>
Public Class DataHome

    Private _folder As String

    <OneTimeSetUp>
    Public Sub SetUp()
        _folder = NewFolder("sfcdata")
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", _folder)
    End Sub

    <OneTimeTearDown>
    Public Sub TearDown()
        Directory.Delete(_folder, True)
    End Sub

End Class

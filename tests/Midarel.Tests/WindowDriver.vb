Imports System.Collections.Generic
Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SFC
Imports Midarel.SFC.Manager
Imports Midarel.SFC.UI.Forms.Control

''' <summary>MidarelSFC's own helpers (the shared part is WindowDriver.Common.vb).</summary>
Partial Public Module WindowDriver

    ''' <summary>Types text into a cell as the user does.</summary>
    Public Sub Type(ByVal sheet As SettingSheet, ByVal column As Integer, ByVal row As Integer, ByVal text As String)
        sheet.ActivePosition = New Position(column, row)
        sheet.EditState = True
        sheet.ActiveCell.Text = text
        sheet.EditState = False
    End Sub

    ''' <summary>Answers Mono's file dialog: filePath into its name box, then the button of that caption.</summary>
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

    ''' <summary>Runs work answering the first file dialog, closing DEF output's upload question unchecked and closing message boxes (with answer if given); returns their texts.</summary>
    Public Function ChoosingFile(ByVal filePath As String, ByVal work As Action, Optional ByVal button As String = "Save", Optional ByVal answer As DialogResult = DialogResult.None) As List(Of String)
        Dim answered As Boolean = False
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each check As CheckDialog In Application.OpenForms.OfType(Of CheckDialog)().Where(Function(f) f.Visible).ToArray()
                        check.Close()
                    Next
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
                    If dialog Is Nothing OrElse answered Then Return
                    answered = True
                    AnswerFileDialog(dialog, filePath, button)
                End Sub
            timer.Start()
            Return CloseMessages(work, answer)
        End Using
    End Function

    ''' <summary>Opens the system configuration window as MainWindow does; messages are answered OK and kept.</summary>
    Public Function OpenWindow(ByVal owner As Form, ByVal settings As Midarel.Entity.Settings, ByVal messages As List(Of String), Optional ByVal filePath As String = "", Optional ByVal isSecretMode As Boolean = False) As SystemConfigurationWindow
        Dim window As New SystemConfigurationWindow()
        window.IsSecretMode = isSecretMode
        window.SystemDefault = New SystemModelDefaultManager().GetSystemModelDefault(settings.SystemType, settings.SystemModelNo, True)
        window.FilePath = filePath
        window.Settings = settings
        window.Parameter = New Midarel.SFC.Entity.Parameter() With {.SystemModelNameEntity = New CorrespondenceModelManager().Read()}
        window.SheetSetting = New SheetSettingManager().GetSheetSetting(settings.SystemType, settings.ServerType)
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

    ''' <summary>The main window as Startup makes it (50 Hz / Europe, historyPaths in its recent files).</summary>
    Public Function NewMainWindow(ByVal ParamArray historyPaths() As String) As MainWindow
        Dim parameter As New Midarel.SFC.Entity.Parameter()
        parameter.SystemModelNameEntity = New CorrespondenceModelManager().Read()
        parameter.ProjectEntity.Frequency = 50
        parameter.ProjectEntity.Customer = "Europe"
        For Each historyPath As String In historyPaths
            parameter.ProjectEntity.HistoryCollection.AddFileHistory(historyPath, New SettingManager().Read(historyPath))
        Next
        Dim main As New MainWindow() With {.Parameter = parameter, .SheetSetting = New SheetSettingManager().GetSheetSetting()}
        Assert.That(CloseMessages(Sub() main.Show()), [Is].Empty)
        Return main
    End Function

    ''' <summary>File > New: the system (and model) chosen in the system select dialog; returns the window.</summary>
    Public Function CreateNew(ByVal main As MainWindow, ByVal system As Midarel.SystemTypes, Optional ByVal model As String = Nothing) As SystemConfigurationWindow
        Dim messages As New List(Of String)
        AnsweringMessages(messages, Sub() Find(Of Button)(main, "CreateButton").PerformClick(),
            Sub(dialog)
                Find(Of ComboBox)(dialog, "SystemTypeComboBox").SelectedValue = CInt(system)
                If model IsNot Nothing Then
                    Dim models As ComboBox = Find(Of ComboBox)(dialog, "ModelNameComboBox")
                    models.SelectedIndex = models.FindStringExact(model)
                End If
                Find(Of Button)(dialog, "OKActionButton").PerformClick()
            End Sub)
        Assert.That(messages, [Is].Empty, String.Join(Environment.NewLine, messages))
        Return Application.OpenForms.OfType(Of SystemConfigurationWindow)().Single()
    End Function

    ''' <summary>Selects the tab page of the window's tab control as the user does.</summary>
    Public Sub SelectTab(ByVal window As Form, ByVal tabControl As String, ByVal page As String)
        Find(Of TabControl)(window, tabControl).SelectedTab = Find(Of TabPage)(window, page)
        Application.DoEvents()
    End Sub

    ''' <summary>Selects whole rows of a sheet as a click on their row header does.</summary>
    Public Sub SelectRows(ByVal sheet As Sheet, ByVal first As Integer, Optional ByVal last As Integer = -1)
        sheet.ActivePosition = New Position(0, first)
        sheet.UIReSelection(New Range(String.Format("{0}:{1}", first + 1, If(last < 0, first, last) + 1)))
    End Sub

    ''' <summary>A click on a cell (the sheet's CellClick, as the mouse raises it).</summary>
    Public Sub ClickCell(ByVal sheet As Sheet, ByVal column As Integer, ByVal row As Integer)
        sheet.ActivePosition = New Position(column, row)
        GetType(Sheet).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(sheet, {New ClickEventArgs(column, row)})
    End Sub

End Module

''' <summary>The user's data folder (Parameter.xml) is a temporary one for the whole run.</summary>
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

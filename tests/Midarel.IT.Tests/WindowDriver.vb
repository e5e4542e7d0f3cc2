Imports System.Collections.Generic
Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports Midarel.IT

''' <summary>MidarelIT's own helpers (the shared part is WindowDriver.Common.vb).</summary>
Partial Public Module WindowDriver

    ''' <summary>Opens the main window as Startup does (after the splash). Messages shown meanwhile are answered OK and kept.</summary>
    Public Function OpenWindow(ByVal messages As List(Of String)) As MainWindow
        Dim window As MainWindow = Nothing
        AnsweringMessages(messages,
            Sub()
                window = New MainWindow()
                window.Show()
                Application.DoEvents()
            End Sub)
        Return window
    End Function

    ''' <summary>Runs act with the controller stand-in started on a new data folder, then stops it.</summary>
    Public Sub WithController(ByVal act As Action(Of String))
        Dim data As String = NewFolder("device")
        Dim device As ControllerDevice.ControllerServer = StartController(data)
        Try
            act(data)
        Finally
            device.Close()
            Directory.Delete(data, True)
        End Try
    End Sub

    ''' <summary>The text of a file of the stand-in's data; Nothing when it is not there.</summary>
    Public Function DeviceFile(ByVal data As String, ByVal name As String) As String
        Dim target As String = Path.Combine(data, name)
        Return If(IO.File.Exists(target), IO.File.ReadAllText(target), Nothing)
    End Function

    ''' <summary>Confirms the warning dialog (its check box, then OK).</summary>
    Public Sub ConfirmWarning(ByVal dialog As Form)
        Find(Of CheckBox)(dialog, "MessageCheckBox").Checked = True
        Find(Of Button)(dialog, "WarningOkButton").PerformClick()
    End Sub

    ''' <summary>Sets a folder dialog's folder as its Browse does, then clicks OK.</summary>
    Public Sub OkWithFolder(ByVal dialog As Form, ByVal folder As String)
        Find(Of TextBox)(dialog, "FolderTextBox").Text = folder
        Find(Of Button)(dialog, "OkActionButton").Enabled = True
        Find(Of Button)(dialog, "OkActionButton").PerformClick()
    End Sub

End Module

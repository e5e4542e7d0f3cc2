' Starts the application as a single instance. It optionally shows the splash window for about a
' second, then runs MainWindow.
Imports System.Threading
Imports System.Diagnostics

Module Startup

    <STAThread()> _
    Public Sub Main()
        ' The list includes this process, so more than one entry means another instance is
        ' running; this one exits silently.
        Dim processes() As Process = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
        If processes.Length > 1 Then
            Exit Sub
        End If
        Dim showSplash As Boolean = True

        Dim args() As String = Environment.GetCommandLineArgs()

        ' Only the first argument is checked for the switch.
        If args.Length > 1 AndAlso args(1).Equals("/nosplash", StringComparison.InvariantCultureIgnoreCase) Then
            showSplash = False
        End If

        Dim splash As New SplashWindow
        If showSplash Then
            splash.ShowSplash(GetType(SplashWindow))

        End If
        If showSplash Then
            ' Blocks the main thread so the splash stays visible for about one second.
            Thread.Sleep(1000)
            splash.CloseSplash()
        End If

        Application.Run(New MainWindow)
    End Sub

End Module

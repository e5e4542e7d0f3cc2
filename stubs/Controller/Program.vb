' Stand-in for the controller device: starts the HTTP service on 127.0.0.1.
' Usage: Controller.exe <data folder> [port]   (port default: app setting ControllerPort)
' The address search is answered on app setting SearchPort.
Imports System.Configuration

Module Program

    Function Main(ByVal args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: Controller.exe <data folder> [port]")
            Return 2
        End If
        Dim port As Integer = If(args.Length > 1, Integer.Parse(args(1)), Integer.Parse(ConfigurationManager.AppSettings("ControllerPort")))
        Dim server As New ControllerServer(args(0), port)
        server.Start()
        Dim search As New SearchResponder(Integer.Parse(ConfigurationManager.AppSettings("SearchPort")))
        search.Start()
        Console.WriteLine("Controller listening on http://127.0.0.1:{0}/, data in {1}", port, server.DataFolder)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

End Module

Namespace Controller

    ''' <summary>
    ''' MidarelSFC の OperationController が StatusChanged で知らせるイベントの種類（EventType）。
    ''' Pulse: the pulse download put a reading into the list of server.State(1); Error: it
    ''' failed (Exception). UploadFailed (18) and UploadFinished (20): an upload ended, with the
    ''' definition number of the controller written beside the DefNo file as a ".$$$" copy on
    ''' success, which the window puts in place.
    ''' </summary>
    Public Enum CommandEventTypes
        Pulse = 1
        [Error] = 2
        RightUserJudgement = 3
        UploadFailed = 18
        UploadFinished = 20
    End Enum

End Namespace

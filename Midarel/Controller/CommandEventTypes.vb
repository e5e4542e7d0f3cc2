Namespace Controller

    ''' <summary>
    ''' MidarelSFC の OperationController が StatusChanged で知らせるイベントの種類（EventType）。
    ''' Pulse: the pulse download put its readings into the list of server.State(1); Error: it
    ''' failed (Exception). UploadFailed (18) and UploadFinished (20): an upload failed or went
    ''' through.
    ''' </summary>
    Public Enum CommandEventTypes
        Pulse = 1
        [Error] = 2
        RightUserJudgement = 3
        UploadFailed = 18
        UploadFinished = 20
    End Enum

End Namespace

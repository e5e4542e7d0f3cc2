''' <summary>
''' パルス確認の通知の種類（StatusChangedEventArgs.EventType）。
''' </summary>
Public Enum CommandEventTypes
    Pulse = 0
    [Error] = 1
    RightUserJudgement = 2
End Enum

''' <summary>
''' 設定ダウンロードの受信状態（StatusChangedEventArgs.EventType）。
''' </summary>
Public Enum CommandReceiveState
    Receiving = 0
    ReceiveFinishedLoadSetting = 1
    ReceivedError = 2
End Enum

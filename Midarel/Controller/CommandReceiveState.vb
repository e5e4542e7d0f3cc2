Namespace Controller

    ''' <summary>
    ''' MidarelSFC の設定ダウンロードで StatusChanged が知らせる受信状態（EventType）。
    ''' ReceiveFinishedLoadSetting: the setting was received; the server's parameters
    ''' SettingFileInfo (the settings file) and DefFolderName (the folder of the definition
    ''' files) name what was written in the download folder. ReceivedError: it failed (Exception).
    ''' </summary>
    Public Enum CommandReceiveState
        ReceiveFinishedLoadSetting = 10
        ReceivedError = 11
    End Enum

End Namespace

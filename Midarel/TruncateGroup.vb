''' <summary>
''' The data groups on the controller that an operation deletes (or restores). Combined with Or.
''' The controller receives the names (ToString of the combination, e.g. "Script, Alarm").
''' MidarelSFC's UploadWindow sets the raw values 1 (Script) and 1024 (Setting).
''' </summary>
<Flags()>
Public Enum TruncateGroup
    Script = 1
    Web = 2
    Alarm = 4
    Scheduler = 8
    Report = 16
    History = 32
    Layout = 64
    Position = 128
    Trend1 = 256
    Trend2 = 512
    Setting = 1024
    Groups = 2048
    Icon = 4096
    Server = 8192
    Utility = 16384
    DeleteControllerBackup = 32768
End Enum

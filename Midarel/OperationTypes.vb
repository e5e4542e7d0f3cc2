''' <summary>
''' The operations MidarelIT sends to a controller. Each name is also the name of the operation's
''' action script (Scripts\Operations.xml). ProgressDialog tests Upgrade as 3.
''' </summary>
Public Enum OperationTypes
    Setting = 0
    Truncate = 1
    Initialize = 2
    Upgrade = 3
    Backup = 4
    Restore = 5
    Download = 6
    SearchObjectLogDownload = 7
End Enum

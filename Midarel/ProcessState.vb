''' <summary>
''' The state an operation reports through ProcessStateChanged.
''' The dialogs name the same states in several ways; each spelling has the value of its state:
''' a transfer starting (Started, Restoring, Downloading, with the item in Message), the end
''' (Completed, Complete, Success) and a failure (Failed, Error, Fault, with Exception).
''' </summary>
Public Enum ProcessState
    Processing = 0
    Started = 1
    Restoring = 1
    Downloading = 1
    Completed = 2
    Complete = 2
    Success = 2
    Failed = 3
    [Error] = 3
    Fault = 3
    Canceled = 4
End Enum

''' <summary>
''' インターフェースの種類（Settings.GetInterfaceUniqueNo が番号の区分に使う）。
''' </summary>
Public Enum IFFunctions
    ControllerRelay = 1
    Dio = 2
    IoKitRelay = 3
    IoControllerRelay = 4
    PulseKWH = 5
End Enum

''' <summary>
''' 接点の信号論理。
''' </summary>
Public Enum SignalLogics
    Normal = 0
    Reverse = 1
End Enum

''' <summary>
''' 電力監視の方式（shtSystem のエネルギー監視の行の値）。
''' </summary>
Public Enum EnergyMonitorings
    None = 0
    Pulse = 1
    PowerMeter = 2
End Enum

''' <summary>
''' 集中管理の連動の方式。
''' </summary>
Public Enum CentralizedControlTypes
    None = 0
    Lock = 1
End Enum

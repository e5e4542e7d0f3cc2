''' <summary>
''' 遠隔監視の連携方式。
''' </summary>
Public Enum TogetherSystemType
    None = 0
    Internet = 1
    Line = 2
End Enum

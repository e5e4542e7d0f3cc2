''' <summary>
''' 強制発停後の戻し方。
''' </summary>
Public Enum ReturnMethod
    None = 0
    [Return] = 1
End Enum

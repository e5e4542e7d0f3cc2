''' <summary>
''' 制御の処理の有無（shtSystem の制御の行）。
''' </summary>
Public Enum ProcessFunction
    None = 0
    Process = 1
End Enum

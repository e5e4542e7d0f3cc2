''' <summary>
''' カスタム室内機の組み合わせ（ビットの組み合わせ、Negative は組み合わせなし）。
''' </summary>
<Flags()>
Public Enum CustomCombinations
    Negative = 0
    Combination1 = 1
    Combination2 = 2
End Enum

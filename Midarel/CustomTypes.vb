''' <summary>
''' カスタム室内機の種類（ビットの組み合わせ）。
''' </summary>
<Flags()>
Public Enum CustomTypes
    Normal = 0
    SPE_SD = 1
    SME_DI = 2
End Enum

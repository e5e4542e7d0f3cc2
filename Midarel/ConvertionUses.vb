''' <summary>
''' モデル変換で使える側（ビットの組み合わせ）。
''' </summary>
<Flags()>
Public Enum ConvertionUses
    None = 0
    Source = 1
    Destination = 2
End Enum

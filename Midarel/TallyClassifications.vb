''' <summary>
''' 集計区分（請求先・ゾーンの分類）。1 から始まり、コンボの値は項目の位置 + 1。
''' </summary>
Public Enum TallyClassifications
    なし = 1
    NoAim = 1
    Electricity = 2
    Gas = 3
End Enum

''' <summary>
''' 室内機の機種番号（機種選択ダイアログのボタンの Tag の番号）。0 は未設定。
''' </summary>
Public Enum ModelTypes
    Undefined = 0
    CAC = 1
    Mr = 24
    PlPrM = 25
    Dio = 26
End Enum

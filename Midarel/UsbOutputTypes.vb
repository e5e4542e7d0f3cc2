''' <summary>
''' USB へ書き出すファイルの範囲。
''' </summary>
Public Enum UsbOutputTypes
    All = 0
    System = 1
    UsbOnly = 2
End Enum

''' <summary>
''' USB へ書き出すファイルの範囲。
''' </summary>
Public Enum UsbOutputTypes
    All = 0
    System = 2 ' UsbOnly の別名（システム設定の USB 出力）
    UsbOnly = 2
End Enum

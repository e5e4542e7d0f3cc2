' Stand-in for the maker's framework: the PSC.Framework.UI.Forms.Control.Basic* controls
' that only carry the standard Windows Forms behaviour (button, check box, combo box, group box,
' panel, progress bar, radio button, status bar, tab control).
Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class BasicButton
        Inherits Button
    End Class

    Public Class BasicCheckBox
        Inherits CheckBox
    End Class

    Public Class BasicComboBox
        Inherits ComboBox
    End Class

    Public Class BasicGroupBox
        Inherits GroupBox
    End Class

    Public Class BasicPanel
        Inherits Panel
    End Class

    Public Class BasicProgressBar
        Inherits ProgressBar
    End Class

    Public Class BasicRadioButton
        Inherits RadioButton
    End Class

    Public Class BasicStatusBar
        Inherits StatusStrip
    End Class

    Public Class BasicTabControl
        Inherits TabControl
    End Class

    ''' <summary>最大長の数え方</summary>
    Public Enum LengthUnit
        ''' <summary>文字数</summary>
        [Char] = 0
        ''' <summary>バイト数（全角 2、半角 1）</summary>
        [Byte] = 1
    End Enum

End Namespace

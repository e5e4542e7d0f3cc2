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

        ''' <summary>
        ''' 項目の高さ。描画が Normal の時は Windows と同じく文字の高さのままです（Mono は設定値で
        ''' リストを描き、文字より低い項目は空の行に見えます）。
        ''' </summary>
        Public Shadows Property ItemHeight() As Integer
            Get
                Return MyBase.ItemHeight
            End Get
            Set(ByVal value As Integer)
                If DrawMode <> DrawMode.Normal Then MyBase.ItemHeight = value
            End Set
        End Property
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

' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.BasicNumericUpDown
' (a number box that takes only the characters of a pattern and steps by PageIncrement on
' Page Up / Page Down).
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports PSC.Framework.Globalization.Formatter

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class BasicNumericUpDown
        Inherits NumericUpDown

        Private _customFormatter As New CustomFormatter
        Private _pageIncrement As Decimal = 10D
        Private _possiblePattern As String = String.Empty

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Property CustomFormatter() As CustomFormatter
            Get
                Return _customFormatter
            End Get
            Set(ByVal value As CustomFormatter)
                _customFormatter = value
            End Set
        End Property

        ''' <summary>Page Up / Page Down で増減する量</summary>
        Public Property PageIncrement() As Decimal
            Get
                Return _pageIncrement
            End Get
            Set(ByVal value As Decimal)
                _pageIncrement = value
            End Set
        End Property

        ''' <summary>入力できる文字の正規表現（1 文字ずつ照合）。空なら制限しません。</summary>
        Public Property PossiblePattern() As String
            Get
                Return _possiblePattern
            End Get
            Set(ByVal value As String)
                _possiblePattern = value
            End Set
        End Property

        ''' <summary>
        ''' 値。入力中の文字列があれば先に値にする（.NET の NumericUpDown と同じ。Mono は入力前の値を返す）。
        ''' </summary>
        Public Shadows Property Value() As Decimal
            Get
                Dim typed As Decimal
                ' .NET's NumericUpDown getter commits the typed text only while UserEdit is set;
                ' this one also commits it when Text parses to a number that differs from the
                ' stored value, even with UserEdit cleared.
                If Me.UserEdit OrElse (Decimal.TryParse(Me.Text, typed) AndAlso typed <> MyBase.Value) Then Me.ValidateEditText()
                Return MyBase.Value
            End Get
            Set(ByVal value As Decimal)
                MyBase.Value = value
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not String.IsNullOrEmpty(_possiblePattern) AndAlso Not Char.IsControl(e.KeyChar) _
               AndAlso Not Regex.IsMatch(e.KeyChar.ToString(), "^" & _possiblePattern & "$") Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.PageUp
                    Me.Value = Math.Min(Me.Maximum, Me.Value + _pageIncrement)
                    e.Handled = True
                Case Keys.PageDown
                    Me.Value = Math.Max(Me.Minimum, Me.Value - _pageIncrement)
                    e.Handled = True
            End Select
            MyBase.OnKeyDown(e)
        End Sub

    End Class

End Namespace

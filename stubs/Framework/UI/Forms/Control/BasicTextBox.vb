' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.BasicTextBox
' (a text box with a default value, a maximum length in characters or bytes and colours of its
' own when disabled).
Imports System.ComponentModel
Imports PSC.Framework.Globalization.Formatter

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class BasicTextBox
        Inherits TextBox

        Private _customFormatter As New CustomFormatter
        Private _defaultValue As String = String.Empty
        Private _maxLengthUnit As LengthUnit = LengthUnit.Char
        Private ReadOnly _colors As New DisabledColors(Me)

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Property CustomFormatter() As CustomFormatter
            Get
                Return _customFormatter
            End Get
            Set(ByVal value As CustomFormatter)
                _customFormatter = value
            End Set
        End Property

        ''' <summary>既定値。Text が空の時に設定すると Text になります。</summary>
        Public Property DefaultValue() As String
            Get
                Return _defaultValue
            End Get
            Set(ByVal value As String)
                _defaultValue = value
                If String.IsNullOrEmpty(Me.Text) Then
                    Me.Text = value
                End If
            End Set
        End Property

        ''' <summary>MaxLength の単位。Byte なら全角文字を 2 と数えます。</summary>
        Public Property MaxLengthUnit() As LengthUnit
            Get
                Return _maxLengthUnit
            End Get
            Set(ByVal value As LengthUnit)
                _maxLengthUnit = value
            End Set
        End Property

        Public Property DisabledBackColor() As Color
            Get
                Return _colors.BackColor
            End Get
            Set(ByVal value As Color)
                _colors.BackColor = value
            End Set
        End Property

        Public Property DisabledForeColor() As Color
            Get
                Return _colors.ForeColor
            End Get
            Set(ByVal value As Color)
                _colors.ForeColor = value
            End Set
        End Property

        ''' <summary>文字列のバイト数（半角 1、それ以外 2）</summary>
        Private Shared Function GetByteCount(ByVal text As String) As Integer
            Dim count As Integer = 0
            For Each c As Char In text
                ' ASCII と半角カナは 1 バイト
                If AscW(c) < &H80 OrElse (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F) Then
                    count += 1
                Else
                    count += 2
                End If
            Next
            Return count
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' バイト単位の最大長: 選択部分を置き換えた後の長さが超える入力は受け付けません。
            If _maxLengthUnit = LengthUnit.Byte AndAlso Not Char.IsControl(e.KeyChar) Then
                Dim after As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, e.KeyChar)
                If GetByteCount(after) > Me.MaxLength Then
                    e.Handled = True
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            _colors.Apply()
            MyBase.OnEnabledChanged(e)
        End Sub

    End Class

End Namespace

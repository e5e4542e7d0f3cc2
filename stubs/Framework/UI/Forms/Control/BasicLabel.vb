' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.BasicLabel
' (a label showing its Value through a CustomFormatter, with colours of its own when disabled).
Imports System.ComponentModel
Imports PSC.Framework.Globalization.Formatter

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class BasicLabel
        Inherits Label

        Private _customFormatter As New CustomFormatter
        Private _value As Object
        Private ReadOnly _colors As New DisabledColors(Me)

        ''' <summary>Value を表示する書式</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Property CustomFormatter() As CustomFormatter
            Get
                Return _customFormatter
            End Get
            Set(ByVal value As CustomFormatter)
                _customFormatter = value
                ShowValue()
            End Set
        End Property

        ''' <summary>表示する値。設定すると書式に従った文字列を Text にします。</summary>
        Public Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
                ShowValue()
            End Set
        End Property

        ''' <summary>無効時の背景色（Empty なら変えません）</summary>
        Public Property DisabledBackColor() As Color
            Get
                Return _colors.BackColor
            End Get
            Set(ByVal value As Color)
                _colors.BackColor = value
            End Set
        End Property

        ''' <summary>無効時の文字色（Empty なら変えません）</summary>
        Public Property DisabledForeColor() As Color
            Get
                Return _colors.ForeColor
            End Get
            Set(ByVal value As Color)
                _colors.ForeColor = value
            End Set
        End Property

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            _colors.Apply()
            MyBase.OnEnabledChanged(e)
        End Sub

        Private Sub ShowValue()
            If _value IsNot Nothing AndAlso _customFormatter IsNot Nothing Then
                Me.Text = _customFormatter.Format(_value)
            End If
        End Sub

    End Class

    ''' <summary>無効時の色の切り替え（有効に戻すと元の色に戻します）</summary>
    Friend Class DisabledColors

        Private ReadOnly _target As System.Windows.Forms.Control
        Private _savedBack As Color
        Private _savedFore As Color
        Private _swapped As Boolean

        Public BackColor As Color = Color.Empty
        Public ForeColor As Color = Color.Empty

        Public Sub New(ByVal target As System.Windows.Forms.Control)
            _target = target
        End Sub

        Public Sub Apply()
            If Not _target.Enabled AndAlso Not _swapped Then
                _savedBack = _target.BackColor
                _savedFore = _target.ForeColor
                If Not BackColor.IsEmpty Then _target.BackColor = BackColor
                If Not ForeColor.IsEmpty Then _target.ForeColor = ForeColor
                _swapped = True
            ElseIf _target.Enabled AndAlso _swapped Then
                _target.BackColor = _savedBack
                _target.ForeColor = _savedFore
                _swapped = False
            End If
        End Sub

    End Class

End Namespace

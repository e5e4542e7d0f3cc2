' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.NetworkBox
' (an IPv4 address entry: four number fields separated by dots, FieldChanged as a field changes,
' whether the user types or code sets Text).
Imports System.ComponentModel

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class NetworkBox
        Inherits UserControl

        Private Const FieldCount As Integer = 4

        Private ReadOnly _fields(FieldCount - 1) As TextBox
        Private ReadOnly _dots(FieldCount - 2) As Label
        Private _allowInternalTab As Boolean
        Private _autoHeight As Boolean = True
        Private _readOnly As Boolean
        Private _settingText As Boolean
        ' 3 桁入力で次のフィールドへ移った直後（次のキーまで）
        Private _jumped As Boolean

        ''' <summary>いずれかのフィールドの値が変わった時（Text の設定を含む）に発生します。</summary>
        Public Event FieldChanged As EventHandler(Of NetworkBoxFieldChangedEventArgs)

        Public Sub New()
            Me.SuspendLayout()
            Me.BackColor = SystemColors.Window
            Me.BorderStyle = BorderStyle.Fixed3D
            For i As Integer = 0 To FieldCount - 1
                Dim field As New TextBox With {.BorderStyle = BorderStyle.None, .MaxLength = 3,
                                               .TextAlign = HorizontalAlignment.Center, .TabStop = (i = 0)}
                AddHandler field.KeyPress, AddressOf Field_KeyPress
                AddHandler field.KeyDown, AddressOf Field_KeyDown
                AddHandler field.TextChanged, AddressOf Field_TextChanged
                _fields(i) = field
                Me.Controls.Add(field)
                If i < FieldCount - 1 Then
                    Dim dot As New Label With {.Text = ".", .AutoSize = False, .Width = 6,
                                               .TextAlign = ContentAlignment.BottomCenter, .BackColor = Color.Transparent}
                    _dots(i) = dot
                    Me.Controls.Add(dot)
                End If
            Next
            Me.ResumeLayout(False)
            LayoutFields()
        End Sub

        ''' <summary>True ならタブキーでフィールド間を移動します。</summary>
        <DefaultValue(False)>
        Public Property AllowInternalTab() As Boolean
            Get
                Return _allowInternalTab
            End Get
            Set(ByVal value As Boolean)
                _allowInternalTab = value
                For i As Integer = 1 To FieldCount - 1
                    _fields(i).TabStop = value
                Next
            End Set
        End Property

        ''' <summary>True なら高さをフォントに合わせます。</summary>
        <DefaultValue(True)>
        Public Property AutoHeight() As Boolean
            Get
                Return _autoHeight
            End Get
            Set(ByVal value As Boolean)
                _autoHeight = value
                LayoutFields()
            End Set
        End Property

        <DefaultValue(False)>
        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
                For Each field As TextBox In _fields
                    field.ReadOnly = value
                    field.BackColor = Me.BackColor
                Next
            End Set
        End Property

        ''' <summary>アドレス文字列（例: 127.0.0.1）。空のフィールドは空のまま "..." のように並びます。</summary>
        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always),
         DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text() As String
            Get
                Dim parts(FieldCount - 1) As String
                For i As Integer = 0 To FieldCount - 1
                    parts(i) = _fields(i).Text
                Next
                Return String.Join(".", parts)
            End Get
            Set(ByVal value As String)
                Dim parts() As String = If(value, String.Empty).Split("."c)
                _settingText = True
                Try
                    For i As Integer = 0 To FieldCount - 1
                        _fields(i).Text = If(i < parts.Length, parts(i).Trim(), String.Empty)
                    Next
                Finally
                    _settingText = False
                End Try
                OnTextChanged(EventArgs.Empty)
                RaiseEvent FieldChanged(Me, New NetworkBoxFieldChangedEventArgs())
            End Set
        End Property

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            LayoutFields()
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            LayoutFields()
        End Sub

        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            MyBase.OnBackColorChanged(e)
            If _fields(FieldCount - 1) Is Nothing Then Return
            For Each field As TextBox In _fields
                field.BackColor = Me.BackColor
            Next
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Me.BackColor = If(Me.Enabled, SystemColors.Window, SystemColors.Control)
        End Sub

        Private Sub LayoutFields()
            If _fields(FieldCount - 1) Is Nothing Then Return
            If _autoHeight Then
                Dim h As Integer = Me.Font.Height + 4 + (Me.Height - Me.ClientSize.Height)
                If Me.Height <> h Then
                    Me.Height = h
                    Return
                End If
            End If
            Dim dotWidth As Integer = _dots(0).Width
            Dim fieldWidth As Integer = Math.Max(1, (Me.ClientSize.Width - dotWidth * (FieldCount - 1)) \ FieldCount)
            Dim x As Integer = 0
            Dim y As Integer = Math.Max(0, (Me.ClientSize.Height - _fields(0).Height) \ 2)
            For i As Integer = 0 To FieldCount - 1
                _fields(i).SetBounds(x, y, fieldWidth, _fields(i).Height)
                x += fieldWidth
                If i < FieldCount - 1 Then
                    _dots(i).SetBounds(x, 0, dotWidth, Me.ClientSize.Height)
                    x += dotWidth
                End If
            Next
        End Sub

        Private Function IndexOf(ByVal sender As Object) As Integer
            Return Array.IndexOf(_fields, sender)
        End Function

        Private Sub Field_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            Dim index As Integer = IndexOf(sender)
            Dim jumped As Boolean = _jumped
            _jumped = False
            If e.KeyChar = "."c Then
                ' ドットで次のフィールドへ（3 桁入力で移った直後のドットはそのフィールドに留まる）
                If index < FieldCount - 1 AndAlso _fields(index).Text.Length > 0 AndAlso Not jumped Then
                    _fields(index + 1).Focus()
                    _fields(index + 1).SelectAll()
                End If
                e.Handled = True
            ElseIf Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
                e.Handled = True
            End If
            OnKeyPress(e)
        End Sub

        Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Dim index As Integer = IndexOf(sender)
            Dim field As TextBox = _fields(index)
            Select Case e.KeyCode
                Case Keys.Left
                    If field.SelectionStart = 0 AndAlso index > 0 Then
                        _fields(index - 1).Focus()
                        _fields(index - 1).SelectionStart = _fields(index - 1).Text.Length
                        e.Handled = True
                    End If
                Case Keys.Right
                    If field.SelectionStart = field.Text.Length AndAlso index < FieldCount - 1 Then
                        _fields(index + 1).Focus()
                        _fields(index + 1).SelectionStart = 0
                        e.Handled = True
                    End If
                Case Keys.Back
                    If field.SelectionStart = 0 AndAlso field.SelectionLength = 0 AndAlso index > 0 Then
                        _fields(index - 1).Focus()
                        _fields(index - 1).SelectionStart = _fields(index - 1).Text.Length
                        e.Handled = True
                    End If
            End Select
            OnKeyDown(e)
        End Sub

        Private Sub Field_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _settingText Then
                Return
            End If
            Dim index As Integer = IndexOf(sender)
            Dim field As TextBox = _fields(index)
            ' 0-255 を超える値は 255 にします。
            Dim number As Integer
            If Integer.TryParse(field.Text, number) AndAlso number > 255 Then
                field.Text = "255"
                field.SelectionStart = field.Text.Length
                Return
            End If
            OnTextChanged(EventArgs.Empty)
            RaiseEvent FieldChanged(Me, New NetworkBoxFieldChangedEventArgs())
            ' 3 桁入力したら次のフィールドへ
            If field.Focused AndAlso field.Text.Length = 3 AndAlso index < FieldCount - 1 Then
                _fields(index + 1).Focus()
                _fields(index + 1).SelectAll()
                _jumped = True
            End If
        End Sub

    End Class

    ''' <summary>NetworkBox.FieldChanged のイベント引数</summary>
    Public Class NetworkBoxFieldChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace

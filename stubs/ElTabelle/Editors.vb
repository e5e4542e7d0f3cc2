' Stand-in for the third-party grid GrapeCity.Win.ElTabelleSheet: the cell editors (text, number,
' date, combo with items, check box). Each editor turns typed text into a value and a value into text.
Option Strict On

Imports System.Collections.Generic
Imports System.Globalization

Namespace Global.GrapeCity.Win.ElTabelleSheet.Editors

    ''' <summary>Base of the cell editors.</summary>
    Public MustInherit Class CellEditor
        ''' <summary>The text shown for a value.</summary>
        Public Overridable Function Format(ByVal value As Object) As String
            If value Is Nothing OrElse value Is DBNull.Value Then Return String.Empty
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The value for typed text; Nothing when the text cannot be read.</summary>
        Public MustOverride Function Parse(ByVal text As String) As Object

        Friend MustOverride Function Clone() As CellEditor
    End Class

    Public Class TextEditor
        Inherits CellEditor

        ''' <summary>Most characters the editor takes; 0 means no limit.</summary>
        Public Property MaxLength As Integer
        ''' <summary>Caret of the open editor box (set by the sheet while editing).</summary>
        Public Property SelectionStart As Integer
            Get
                If EditBox IsNot Nothing Then Return EditBox.SelectionStart
                Return _selectionStart
            End Get
            Set(value As Integer)
                _selectionStart = value
                If EditBox IsNot Nothing Then EditBox.SelectionStart = Math.Max(0, Math.Min(value, EditBox.TextLength))
            End Set
        End Property
        Private _selectionStart As Integer

        Friend Property EditBox As TextBox

        Public Overrides Function Parse(ByVal text As String) As Object
            If text Is Nothing Then Return Nothing
            If MaxLength > 0 AndAlso text.Length > MaxLength Then text = text.Substring(0, MaxLength)
            Return text
        End Function

        Friend Overrides Function Clone() As CellEditor
            Return New TextEditor() With {.MaxLength = Me.MaxLength}
        End Function
    End Class

    Public Class NumberEditor
        Inherits CellEditor

        Public Property MinValue As Decimal = 0D
        Public Property MaxValue As Decimal = 999999999D
        ''' <summary>Digits after the point; 0 gives Integer values, more gives Double values.</summary>
        Public Property DecimalPlaces As Integer

        Public Overrides Function Parse(ByVal text As String) As Object
            Dim d As Decimal
            If text Is Nothing OrElse Not Decimal.TryParse(text.Trim(), NumberStyles.Number, CultureInfo.CurrentCulture, d) Then Return Nothing
            If d < MinValue OrElse d > MaxValue Then Return Nothing
            If DecimalPlaces = 0 Then
                If d <> Decimal.Truncate(d) Then Return Nothing
                Return CInt(d)
            End If
            Return CDbl(Math.Round(d, DecimalPlaces))
        End Function

        Public Overrides Function Format(ByVal value As Object) As String
            If value Is Nothing OrElse value Is DBNull.Value OrElse TypeOf value Is String AndAlso CStr(value) = "" Then Return String.Empty
            If DecimalPlaces > 0 AndAlso IsNumeric(value) Then
                Return Convert.ToDouble(value).ToString("F" & DecimalPlaces.ToString(), CultureInfo.CurrentCulture)
            End If
            Return MyBase.Format(value)
        End Function

        Friend Overrides Function Clone() As CellEditor
            Return New NumberEditor() With {.MinValue = Me.MinValue, .MaxValue = Me.MaxValue, .DecimalPlaces = Me.DecimalPlaces}
        End Function
    End Class

    ''' <summary>A date: typed text that is not a date gives Nothing.</summary>
    Public Class DateEditor
        Inherits CellEditor

        ''' <summary>The date's text (a custom date and time format).</summary>
        Public Property DateFormat As String = "yyyy/MM/dd"

        Public Overrides Function Parse(ByVal text As String) As Object
            Dim d As Date
            If text Is Nothing Then Return Nothing
            If Date.TryParseExact(text.Trim(), Me.DateFormat, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParse(text.Trim(), CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        Public Overrides Function Format(ByVal value As Object) As String
            If TypeOf value Is Date Then Return CDate(value).ToString(Me.DateFormat, CultureInfo.CurrentCulture)
            Return MyBase.Format(value)
        End Function

        Friend Overrides Function Clone() As CellEditor
            Return New DateEditor() With {.DateFormat = Me.DateFormat}
        End Function
    End Class

    ''' <summary>One entry of a combo editor: the text shown and the value stored.</summary>
    Public Class ComboItem
        Public Sub New()
        End Sub

        Public Sub New(ByVal value As Object, ByVal content As String)
            Me.Value = value
            Me.Content = content
        End Sub

        Public Property Value As Object
        Public Property Content As String

        Public Overrides Function ToString() As String
            Return Content
        End Function
    End Class

    Public Class SuperiorComboEditor
        Inherits CellEditor

        Public ReadOnly Property Items As New List(Of ComboItem)
        ''' <summary>Whether text that matches no item may be typed.</summary>
        Public Property Editable As Boolean

        Public Function FindItem(ByVal value As Object) As ComboItem
            ' An enum value matches the item of its integer value.
            If value IsNot Nothing AndAlso value.GetType().IsEnum Then
                value = Convert.ChangeType(value, [Enum].GetUnderlyingType(value.GetType()), CultureInfo.InvariantCulture)
            End If
            For Each item As ComboItem In Items
                If Object.Equals(item.Value, value) Then Return item
                If item.Value IsNot Nothing AndAlso value IsNot Nothing AndAlso
                   Convert.ToString(item.Value, CultureInfo.InvariantCulture) = Convert.ToString(value, CultureInfo.InvariantCulture) Then Return item
            Next
            Return Nothing
        End Function

        Public Overrides Function Format(ByVal value As Object) As String
            Dim item As ComboItem = FindItem(value)
            If item IsNot Nothing Then Return item.Content
            If Editable Then Return MyBase.Format(value)
            Return String.Empty
        End Function

        Public Overrides Function Parse(ByVal text As String) As Object
            For Each item As ComboItem In Items
                If item.Content = text Then Return item.Value
            Next
            If Editable Then Return text
            Return Nothing
        End Function

        Friend Overrides Function Clone() As CellEditor
            Dim c As New SuperiorComboEditor() With {.Editable = Me.Editable}
            For Each item As ComboItem In Items
                c.Items.Add(New ComboItem(item.Value, item.Content))
            Next
            Return c
        End Function
    End Class

    Public Class CheckBoxEditor
        Inherits CellEditor

        Public Overrides Function Format(ByVal value As Object) As String
            Return String.Empty
        End Function

        Public Overrides Function Parse(ByVal text As String) As Object
            Dim b As Boolean
            If Boolean.TryParse(text, b) Then Return b
            Return text = "1"
        End Function

        ''' <summary>Whether a stored value shows as checked.</summary>
        Public Shared Function IsChecked(ByVal value As Object) As Boolean
            If value Is Nothing OrElse value Is DBNull.Value Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            If IsNumeric(value) Then Return Convert.ToDouble(value) <> 0
            Return False
        End Function

        Friend Overrides Function Clone() As CellEditor
            Return New CheckBoxEditor()
        End Function
    End Class

End Namespace

' Stand-in for the third-party grid GrapeCity.Win.ElTabelleSheet: SheetData, the layout a form's
' .resx gives a sheet (size, headers, column widths and editors, row captions). It is written as one
' line of text and read back through SheetDataConverter:
'   cols=3;rows=2;colhead=1;rowhead=1;c0=Name,120,t32;c1=Use,40,k;c2=Kind,80,c0:None/1:Pulse,h;r0=First;x0.0=No.
' keys: cols, rows, colhead (header rows), rowhead (header columns), rowheadwidth, hiderowhead,
'   cN  = captions (one per header row, split by /), width, editor, flags (h hidden, l locked, d disabled)
'   rN  = captions (one per header column, split by /), editor for the row's cells, flags (h hidden)
'   xC.R = corner caption
' editors: t[max length]  n[min]~[max][~decimal places]  d[date format]  k (check box)  c[value:text/value:text...] (+ as
'   first character: text that is no item may be typed).
Option Strict On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Globalization
Imports GrapeCity.Win.ElTabelleSheet.Editors

Namespace Global.GrapeCity.Win.ElTabelleSheet

    <TypeConverter(GetType(SheetDataConverter))>
    <Serializable()>
    Public Class SheetData

        Public Class ColumnLayout
            Public Property Captions As New List(Of String)
            Public Property Width As Integer = 80
            Public Property EditorText As String = "t"
            Public Property Hidden As Boolean
            Public Property Locked As Boolean
            Public Property Disabled As Boolean
        End Class

        Public Class RowLayout
            Public Property Captions As New List(Of String)
            Public Property EditorText As String
            Public Property Hidden As Boolean
        End Class

        Public Property MaxColumns As Integer
        Public Property MaxRows As Integer
        Public Property ColumnHeaderRows As Integer = 1
        Public Property RowHeaderColumns As Integer = 1
        Public Property RowHeaderWidth As Integer = 40
        Public Property RowHeaderVisible As Boolean = True
        Public ReadOnly Property Columns As New Dictionary(Of Integer, ColumnLayout)
        Public ReadOnly Property Rows As New Dictionary(Of Integer, RowLayout)
        Public ReadOnly Property Corner As New Dictionary(Of String, String)

        Private _text As String = String.Empty

        Public Shared Function Parse(ByVal text As String) As SheetData
            Dim data As New SheetData()
            data._text = text
            For Each part As String In text.Split(";"c)
                Dim p As String = part.Trim()
                If p.Length = 0 Then Continue For
                Dim eq As Integer = p.IndexOf("="c)
                If eq < 0 Then Throw New FormatException("SheetData: '" & p & "' has no '='.")
                Dim key As String = p.Substring(0, eq).Trim()
                Dim value As String = p.Substring(eq + 1)
                Select Case key
                    Case "cols" : data.MaxColumns = Integer.Parse(value, CultureInfo.InvariantCulture)
                    Case "rows" : data.MaxRows = Integer.Parse(value, CultureInfo.InvariantCulture)
                    Case "colhead" : data.ColumnHeaderRows = Integer.Parse(value, CultureInfo.InvariantCulture)
                    Case "rowhead" : data.RowHeaderColumns = Integer.Parse(value, CultureInfo.InvariantCulture)
                    Case "rowheadwidth" : data.RowHeaderWidth = Integer.Parse(value, CultureInfo.InvariantCulture)
                    Case "hiderowhead" : data.RowHeaderVisible = (value.Trim() <> "1")
                    Case Else
                        Dim kind As Char = key(0)
                        Dim index As String = key.Substring(1)
                        Dim fields() As String = value.Split(","c)
                        Select Case kind
                            Case "c"c
                                Dim c As New ColumnLayout()
                                c.Captions.AddRange(fields(0).Split("/"c))
                                If fields.Length > 1 AndAlso fields(1).Length > 0 Then c.Width = Integer.Parse(fields(1), CultureInfo.InvariantCulture)
                                If fields.Length > 2 AndAlso fields(2).Length > 0 Then c.EditorText = fields(2)
                                For i As Integer = 3 To fields.Length - 1
                                    Select Case fields(i)
                                        Case "h" : c.Hidden = True
                                        Case "l" : c.Locked = True
                                        Case "d" : c.Disabled = True
                                    End Select
                                Next
                                data.Columns(Integer.Parse(index, CultureInfo.InvariantCulture)) = c
                            Case "r"c
                                Dim r As New RowLayout()
                                r.Captions.AddRange(fields(0).Split("/"c))
                                If fields.Length > 1 AndAlso fields(1).Length > 0 Then r.EditorText = fields(1)
                                For i As Integer = 2 To fields.Length - 1
                                    If fields(i) = "h" Then r.Hidden = True
                                Next
                                data.Rows(Integer.Parse(index, CultureInfo.InvariantCulture)) = r
                            Case "x"c
                                data.Corner(index) = value
                            Case Else
                                Throw New FormatException("SheetData: unknown key '" & key & "'.")
                        End Select
                End Select
            Next
            Return data
        End Function

        ''' <summary>Makes the editor an editor text names.</summary>
        Public Shared Function CreateEditor(ByVal editorText As String) As CellEditor
            If String.IsNullOrEmpty(editorText) Then Return New TextEditor()
            Dim rest As String = editorText.Substring(1)
            Select Case editorText(0)
                Case "t"c
                    Dim t As New TextEditor()
                    If rest.Length > 0 Then t.MaxLength = Integer.Parse(rest, CultureInfo.InvariantCulture)
                    Return t
                Case "n"c
                    Dim n As New NumberEditor()
                    Dim f() As String = rest.Split("~"c)
                    If f.Length > 0 AndAlso f(0).Length > 0 Then n.MinValue = Decimal.Parse(f(0), CultureInfo.InvariantCulture)
                    If f.Length > 1 AndAlso f(1).Length > 0 Then n.MaxValue = Decimal.Parse(f(1), CultureInfo.InvariantCulture)
                    If f.Length > 2 AndAlso f(2).Length > 0 Then n.DecimalPlaces = Integer.Parse(f(2), CultureInfo.InvariantCulture)
                    Return n
                Case "k"c
                    Return New CheckBoxEditor()
                Case "d"c
                    Dim d As New DateEditor()
                    If rest.Length > 0 Then d.DateFormat = rest
                    Return d
                Case "c"c
                    Dim c As New SuperiorComboEditor()
                    If rest.StartsWith("+") Then
                        c.Editable = True
                        rest = rest.Substring(1)
                    End If
                    If rest.Length > 0 Then
                        For Each item As String In rest.Split("/"c)
                            Dim colon As Integer = item.IndexOf(":"c)
                            If colon < 0 Then
                                c.Items.Add(New ComboItem(item, item))
                            Else
                                Dim v As String = item.Substring(0, colon)
                                Dim iv As Integer
                                Dim value As Object = If(Integer.TryParse(v, NumberStyles.Integer, CultureInfo.InvariantCulture, iv), CType(iv, Object), v)
                                c.Items.Add(New ComboItem(value, item.Substring(colon + 1)))
                            End If
                        Next
                    End If
                    Return c
                Case Else
                    Throw New FormatException("SheetData: unknown editor '" & editorText & "'.")
            End Select
        End Function

        Public Overrides Function ToString() As String
            Return _text
        End Function
    End Class

    ''' <summary>Reads a SheetData from its one-line text (as the .resx holds it).</summary>
    Public Class SheetDataConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then Return SheetData.Parse(CStr(value))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return destinationType Is GetType(String) OrElse MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is GetType(String) AndAlso TypeOf value Is SheetData Then Return value.ToString()
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

End Namespace

Imports System.Collections
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text

Namespace Manager

    ''' <summary>
    ''' コントローラの定義ファイル（1 行 1 項目の "パス=値"）。
    ''' パスは設定のプロパティ名をドットでつないだもの、リストの要素は "名前[番号]"。
    ''' 書き出しは読み書きできる公開プロパティ（数値・文字列・列挙体・日時・真偽値）を全部、
    ''' 読み込みは行ごとに同じパスのプロパティへ値を戻す（無いリスト要素は作る）。
    ''' </summary>
    Friend NotInheritable Class DefinitionFile

        ''' <summary>リストの要素の型を書く行の名前</summary>
        Private Const TypeKey As String = "$Type"

        ''' <summary>
        ''' The constructor is private, so only the shared members are used.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' AddLines builds the lines starting from the root with an empty prefix. They are then
        ''' written as UTF-8, one item per line.
        ''' </summary>
        Friend Shared Sub Write(ByVal path As String, ByVal target As Object)
            Dim lines As New List(Of String)
            AddLines(lines, String.Empty, target, 0)
            IO.File.WriteAllLines(path, lines.ToArray(), Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' target の全項目（パス → 値の文字列）。
        ''' </summary>
        Friend Shared Function GetValues(ByVal target As Object) As Dictionary(Of String, String)
            ' Produces the same lines Write would produce. Each line is split at its first '=', so
            ' a value that itself contains '=' stays whole.
            Dim lines As New List(Of String)
            AddLines(lines, String.Empty, target, 0)
            Dim values As New Dictionary(Of String, String)
            For Each line As String In lines
                Dim index As Integer = line.IndexOf("="c)
                ' The value is unescaped the same way ReadValues does it. That lets the values for
                ' an object and the values read from a file be compared directly.
                values(line.Substring(0, index)) = Unescape(line.Substring(index + 1))
            Next
            Return values
        End Function

        ''' <summary>
        ''' 定義ファイルの全行（パス → 値）。
        ''' </summary>
        Friend Shared Function ReadValues(ByVal path As String) As Dictionary(Of String, String)
            Dim values As New Dictionary(Of String, String)
            For Each line As String In IO.File.ReadAllLines(path, Encoding.UTF8)
                Dim index As Integer = line.IndexOf("="c)
                ' A line with no '=', or one that starts with '=' and so has no path, is skipped.
                ' When a path appears more than once, the later line wins.
                If index <= 0 Then Continue For
                values(line.Substring(0, index)) = Unescape(line.Substring(index + 1))
            Next
            Return values
        End Function

        ''' <summary>
        ''' 定義ファイルの値を target に戻す。
        ''' </summary>
        Friend Shared Sub Read(ByVal path As String, ByVal target As Object)
            For Each pair As KeyValuePair(Of String, String) In ReadValues(path)
                ' A $Type line replaces the whole list element. It must therefore reach SetPath
                ' before that element's other lines, and AddLines writes it before them.
                SetPath(target, pair.Key, pair.Value)
            Next
        End Sub

        ''' <summary>
        ''' パス（"名前.名前[番号].名前"）のプロパティに値を入れる。無いパスは無視する。
        ''' </summary>
        Friend Shared Sub SetPath(ByVal target As Object, ByVal path As String, ByVal text As String)
            ' Splitting on '.' means a name or index cannot contain a dot. For example,
            ' "Zones[3].Name" becomes "Zones[3]" and "Name".
            SetValue(target, path.Split("."c), 0, text)
        End Sub

        Private Shared Sub AddLines(ByVal lines As List(Of String), ByVal prefix As String, ByVal target As Object, ByVal depth As Integer)
            ' Stops below depth 8, which bounds the output for deep or cyclic object graphs.
            If target Is Nothing OrElse depth > 8 Then Return
            For Each info As PropertyInfo In target.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                ' Indexers and write-only properties are skipped.
                If info.GetIndexParameters().Length > 0 OrElse Not info.CanRead Then Continue For
                Dim name As String = prefix & info.Name
                Dim value As Object = info.GetValue(target, Nothing)
                If IsSimple(info.PropertyType) Then
                    ' Simple values are written only when the property can also be set, because
                    ' SetValue could not restore any other. Read-only lists and objects are still
                    ' walked below.
                    If info.CanWrite Then lines.Add(name & "=" & Escape(ToText(value)))
                ElseIf TypeOf value Is IList Then
                    Dim list As IList = DirectCast(value, IList)
                    For i As Integer = 0 To list.Count - 1
                        Dim item As Object = list(i)
                        ' リストのリストは書かない
                        If item Is Nothing OrElse (TypeOf item Is IEnumerable AndAlso Not TypeOf item Is String) Then Continue For
                        ' A simple element is written as name[i]=value.
                        If IsSimple(item.GetType()) Then
                            lines.Add(String.Format("{0}[{1}]={2}", name, i, Escape(ToText(item))))
                        Else
                            ' 要素の型がリストの型と違う（派生クラス）なら、読む時に作る型を書いておく
                            If item.GetType() IsNot GetItemType(list) Then
                                ' For example, a derived element at index 2 of Items writes
                                ' "Items[2].$Type=Full.TypeName, AssemblyName". Type.GetType
                                ' accepts this form when SetValue reads the line back.
                                lines.Add(String.Format("{0}[{1}].{2}={3}, {4}", name, i, TypeKey, item.GetType().FullName, item.GetType().Assembly.GetName().Name))
                            End If
                            ' The element's own properties are written with the prefix "name[i].".
                            AddLines(lines, String.Format("{0}[{1}].", name, i), item, depth + 1)
                        End If
                    Next
                ElseIf value IsNot Nothing AndAlso Not TypeOf value Is IEnumerable AndAlso Not info.PropertyType.IsValueType Then
                    ' A nested object that is neither a value type nor an enumerable is walked
                    ' with the prefix "name.". Enumerables that are not lists are not written.
                    AddLines(lines, name & ".", value, depth + 1)
                End If
            Next
        End Sub

        Private Shared Sub SetValue(ByVal target As Object, ByVal parts As String(), ByVal index As Integer, ByVal text As String)
            Dim part As String = parts(index)
            Dim itemIndex As Integer = -1
            Dim bracket As Integer = part.IndexOf("["c)
            If bracket > 0 Then
                ' For "Zones[12]" the bracket is at position 5, and the text between it and the
                ' last character is "12". A non-numeric index throws FormatException.
                itemIndex = Integer.Parse(part.Substring(bracket + 1, part.Length - bracket - 2), CultureInfo.InvariantCulture)
                part = part.Substring(0, bracket)
            End If
            Dim info As PropertyInfo = target.GetType().GetProperty(part, BindingFlags.Public Or BindingFlags.Instance)
            ' An unknown property name or an indexer ends the walk quietly, so lines for
            ' properties that do not exist are ignored.
            If info Is Nothing OrElse info.GetIndexParameters().Length > 0 Then Return
            If itemIndex < 0 Then
                If index = parts.Length - 1 Then
                    ' At the last part, only a writable simple property is set. Conversion errors
                    ' from FromText, such as a bad number or an unknown enum name, propagate to
                    ' the caller.
                    If info.CanWrite AndAlso IsSimple(info.PropertyType) Then info.SetValue(target, FromText(text, info.PropertyType), Nothing)
                Else
                    Dim child As Object = info.GetValue(target, Nothing)
                    ' An intermediate object that is Nothing is created with its parameterless
                    ' constructor and stored before the walk goes deeper. If the property is
                    ' read-only and Nothing, the line is dropped.
                    If child Is Nothing AndAlso info.CanWrite Then
                        child = Activator.CreateInstance(info.PropertyType)
                        info.SetValue(target, child, Nothing)
                    End If
                    If child IsNot Nothing Then SetValue(child, parts, index + 1, text)
                End If
                Return
            End If
            ' An indexed part whose property is not an IList is ignored.
            Dim list As IList = TryCast(info.GetValue(target, Nothing), IList)
            If list Is Nothing Then Return
            Dim itemType As Type = GetItemType(list)
            If index = parts.Length - 1 Then
                Dim value As Object = FromText(text, itemType)
                ' An existing index is overwritten, and an index equal to Count appends to a
                ' growable list. A larger index is dropped, so a list is filled only when its
                ' indexes arrive in order.
                If itemIndex < list.Count Then
                    list(itemIndex) = value
                ElseIf itemIndex = list.Count AndAlso Not list.IsFixedSize Then
                    list.Add(value)
                End If
                Return
            End If
            ' 配列（固定長）は今ある要素だけ
            If list.IsFixedSize AndAlso itemIndex >= list.Count Then Return
            ' $Type is recognised only as the part right after the index, as in Items[2].$Type.
            If index + 1 = parts.Length - 1 AndAlso parts(index + 1) = TypeKey Then
                ' 派生クラスの要素：書いてある型で作る
                Dim created As Object = Activator.CreateInstance(Type.GetType(text, True))
                ' An existing slot is replaced and an index equal to Count appends. Any larger
                ' index drops the line.
                If itemIndex < list.Count Then
                    list(itemIndex) = created
                ElseIf itemIndex = list.Count Then
                    list.Add(created)
                End If
                Return
            End If
            ' Pads a growable list with new elements of the item type up to the index. For
            ' example, Items[2].Name on an empty list adds three elements.
            While list.Count <= itemIndex
                list.Add(Activator.CreateInstance(itemType))
            End While
            ' Fills a Nothing slot so that the walk has an object to descend into.
            If list(itemIndex) Is Nothing Then list(itemIndex) = Activator.CreateInstance(itemType)
            SetValue(list(itemIndex), parts, index + 1, text)
        End Sub

        ''' <summary>
        ''' Arrays give their element type. Otherwise the first generic type with one argument,
        ''' found by walking up the base classes, is used, so a class derived from List(Of Zone)
        ''' gives Zone. Anything else gives Object.
        ''' </summary>
        Private Shared Function GetItemType(ByVal list As IList) As Type
            Dim type As Type = list.GetType()
            If type.IsArray Then Return type.GetElementType()
            While type IsNot Nothing
                If type.IsGenericType AndAlso type.GetGenericArguments().Length = 1 Then Return type.GetGenericArguments()(0)
                type = type.BaseType
            End While
            Return GetType(Object)
        End Function

        Friend Shared Function IsSimple(ByVal type As Type) As Boolean
            ' Unwraps Nullable, so Integer? counts as simple just like Integer.
            Dim underlying As Type = Nullable.GetUnderlyingType(type)
            If underlying IsNot Nothing Then type = underlying
            Return type.IsPrimitive OrElse type.IsEnum OrElse type Is GetType(String) OrElse type Is GetType(Decimal) OrElse type Is GetType(DateTime)
        End Function

        Friend Shared Function ToText(ByVal value As Object) As String
            ' Nothing is written as an empty string. FromText turns an empty string back into
            ' Nothing only for nullable types.
            If value Is Nothing Then Return String.Empty
            ' A fixed format with the invariant culture, so FromText's ParseExact reads the value
            ' back.
            If TypeOf value Is DateTime Then Return DirectCast(value, DateTime).ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
            ' FromText reads enums back with Enum.Parse, which is case-sensitive and accepts
            ' member names or numbers.
            If TypeOf value Is [Enum] Then Return EnumNames.GetName(DirectCast(value, [Enum]))
            ' The invariant culture keeps 1.5 as "1.5" whatever culture the user runs.
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function FromText(ByVal text As String, ByVal type As Type) As Object
            Dim underlying As Type = Nullable.GetUnderlyingType(type)
            If underlying IsNot Nothing Then
                If String.IsNullOrEmpty(text) Then Return Nothing
                type = underlying
            End If
            ' An Object item type, as for a list with no known element type, keeps the raw text.
            If type Is GetType(String) OrElse type Is GetType(Object) Then Return text
            If type.IsEnum Then Return [Enum].Parse(type, text)
            If type Is GetType(DateTime) Then Return DateTime.ParseExact(text, "yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
            ' Boolean.Parse ignores case, so the "True" and "False" written by Convert.ToString
            ' read back correctly.
            If type Is GetType(Boolean) Then Return Boolean.Parse(text)
            ' Other primitives and Decimal go through ChangeType with the invariant culture. An
            ' empty string for a non-nullable number throws FormatException.
            Return Convert.ChangeType(text, type, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Escape(ByVal text As String) As String
            ' Backslashes are doubled first, so the backslashes added for CR and LF are not
            ' doubled again. For example, a\b followed by CR LF becomes a\\b\r\n, which keeps each
            ' value on one line.
            Return text.Replace("\", "\\").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Private Shared Function Unescape(ByVal text As String) As String
            Dim builder As New StringBuilder()
            Dim i As Integer = 0
            While i < text.Length
                ' A backslash followed by r or n becomes CR or LF, and any other escaped character
                ' is kept as it is, so \\ gives \. A lone backslash at the end is kept.
                If text(i) = "\"c AndAlso i + 1 < text.Length Then
                    Select Case text(i + 1)
                        Case "r"c : builder.Append(vbCr)
                        Case "n"c : builder.Append(vbLf)
                        Case Else : builder.Append(text(i + 1))
                    End Select
                    i += 2
                Else
                    builder.Append(text(i))
                    i += 1
                End If
            End While
            Return builder.ToString()
        End Function

    End Class

End Namespace

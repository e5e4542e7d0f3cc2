Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Xml.Linq
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' プログラムと一緒に配布する SystemModelDefault.xml（機種ごとの既定値）を読む。
    ''' Model 要素の属性が同じ名前のプロパティに入る（省略した属性はプロパティの初期値のまま）。
    ''' 子要素はプロパティのオブジェクトの属性（例：Options の Option Key/Value）。
    ''' </summary>
    Public Class SystemModelDefaultManager

        Private Const FileName As String = "SystemModelDefault.xml"

        ' このマネージャが最初の検索で読んだ既定値ファイル
        Private _document As XDocument

        ''' <summary>
        ''' システム種別と機種番号が一致する既定値を返す。
        ''' 無い場合は throwException が True なら例外、False なら Nothing。
        ''' </summary>
        Public Function GetSystemModelDefault(ByVal systemType As SystemTypes, ByVal no As Integer, ByVal throwException As Boolean) As Entity.SystemModelDefault
            ' Model elements are tested in document order until one matches. Every element tested
            ' needs both SystemType and No. A missing SystemType makes ParseEnum throw, and a
            ' missing No makes CInt throw.
            Return Find(Function(element) ParseEnum(Of SystemTypes)(element, "SystemType") = systemType AndAlso CInt(element.Attribute("No")) = no,
                        throwException, String.Format("{0} No.{1}", systemType, no))
        End Function

        ''' <summary>
        ''' システム種別・サーバ種別・更新番号（Update 属性、省略は 0）が一致する既定値を返す。
        ''' 無い場合は throwException が True なら例外、False なら Nothing。
        ''' </summary>
        Public Function GetDefaultWithUpdateNo(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes, ByVal updateNo As Integer, ByVal throwException As Boolean) As Entity.SystemModelDefault
            ' Because of AndAlso, ServerType is read only from elements whose SystemType already
            ' matches. An element with no Update attribute counts as update 0.
            Return Find(Function(element) ParseEnum(Of SystemTypes)(element, "SystemType") = systemType AndAlso
                                          ParseEnum(Of ServerTypes)(element, "ServerType") = serverType AndAlso
                                          If(CType(element.Attribute("Update"), Integer?), 0) = updateNo,
                        throwException, String.Format("{0} {1} update {2}", systemType, serverType, updateNo))
        End Function

        Private Function Find(ByVal match As Func(Of XElement, Boolean), ByVal throwException As Boolean, ByVal key As String) As Entity.SystemModelDefault
            ' The document is loaded on the first search and kept for the life of this instance.
            ' Later changes to the file are not seen until a new manager is created.
            If _document Is Nothing Then _document = XDocument.Load(Path.Combine(AppUtils.GetAppPath, FileName))
            For Each element As XElement In _document.Root.Elements("Model")
                ' The first match wins and any later duplicate is ignored. Each call builds a new
                ' entity, so callers never share one.
                If match(element) Then
                    Dim modelDefault As New Entity.SystemModelDefault
                    ReadProperties(element, modelDefault)
                    Return modelDefault
                End If
            Next
            If throwException Then
                ' The key names the search. For example, system type X and number 3 produce "X
                ' No.3".
                Throw New KeyNotFoundException(String.Format("{0}: no model default for {1}.", FileName, key))
            End If
            Return Nothing
        End Function

        Private Shared Function ParseEnum(Of T)(ByVal element As XElement, ByVal name As String) As T
            ' The attribute must exist, or reading .Value throws NullReferenceException.
            Return CType([Enum].Parse(GetType(T), element.Attribute(name).Value), T)
        End Function

        ''' <summary>
        ''' 要素の属性を同じ名前のプロパティに入れる。子要素は同じ名前のプロパティのオブジェクトへ：
        ''' リスト（Add できるもの）なら子要素ごとに要素を作って加え、それ以外はそのオブジェクトの属性として入れる。
        ''' </summary>
        Friend Shared Sub ReadProperties(ByVal element As XElement, ByVal target As Object)
            For Each attribute As XAttribute In element.Attributes()
                Dim info As PropertyInfo = target.GetType().GetProperty(attribute.Name.LocalName)
                ' Attributes with no matching property, or with a read-only one, are skipped
                ' silently. Text that cannot be converted to the property's type throws from
                ' ToValue.
                If info Is Nothing OrElse Not info.CanWrite Then Continue For
                info.SetValue(target, ToValue(attribute.Value, info.PropertyType), Nothing)
            Next
            For Each child As XElement In element.Elements()
                Dim info As PropertyInfo = target.GetType().GetProperty(child.Name.LocalName)
                If info Is Nothing Then Continue For
                If info.PropertyType.IsArray Then
                    ' 配列は子要素の値から作り直す
                    Dim elementType As Type = info.PropertyType.GetElementType()
                    ' The array is sized to the number of grandchild elements and replaces
                    ' whatever the property held before. For example, three Value children give a
                    ' new array of length 3.
                    Dim items As Array = Array.CreateInstance(elementType, child.Elements().Count())
                    Dim index As Integer = 0
                    For Each itemElement As XElement In child.Elements()
                        items.SetValue(ToValue(itemElement.Value, elementType), index)
                        index += 1
                    Next
                    info.SetValue(target, items, Nothing)
                    Continue For
                End If
                Dim value As Object = info.GetValue(target, Nothing)
                If value Is Nothing Then
                    ' The property type needs a public parameterless constructor, or
                    ' Activator.CreateInstance throws.
                    value = Activator.CreateInstance(info.PropertyType)
                    info.SetValue(target, value, Nothing)
                End If
                Dim list As System.Collections.IList = TryCast(value, System.Collections.IList)
                ' Items are appended after any the list already holds. An item element with
                ' attributes or children becomes a new object filled recursively. A bare element
                ' becomes a value parsed from its text.
                If list IsNot Nothing Then
                    Dim itemType As Type = GetItemType(list.GetType())
                    For Each itemElement As XElement In child.Elements()
                        If itemElement.HasAttributes OrElse itemElement.HasElements Then
                            Dim item As Object = Activator.CreateInstance(itemType)
                            ReadProperties(itemElement, item)
                            list.Add(item)
                        Else
                            list.Add(ToValue(itemElement.Value, itemType))
                        End If
                    Next
                Else
                    ' Other objects are filled from the child's own attributes and children.
                    ' Properties the child omits keep their current values.
                    ReadProperties(child, value)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The type and then its base types are checked for the first generic type with exactly one
        ''' argument. A class deriving from List(Of Foo) therefore gives Foo. A non-generic list
        ''' falls back to String.
        ''' </summary>
        Private Shared Function GetItemType(ByVal type As Type) As Type
            While type IsNot Nothing
                If type.IsGenericType AndAlso type.GetGenericArguments().Length = 1 Then Return type.GetGenericArguments()(0)
                type = type.BaseType
            End While
            Return GetType(String)
        End Function

        Private Shared Function ToValue(ByVal text As String, ByVal type As Type) As Object
            Dim underlying As Type = Nullable.GetUnderlyingType(type)
            ' Nullable types are unwrapped, so text for an Integer? property is parsed as Integer.
            If underlying IsNot Nothing Then type = underlying
            If type.IsEnum Then
                ' フラグの列挙体は "A, B" と書ける
                Return [Enum].Parse(type, text)
            End If
            ' Boolean.Parse accepts only "True" or "False", in any letter case, so text such as
            ' "1" throws FormatException.
            If type Is GetType(Boolean) Then Return Boolean.Parse(text)
            ' InvariantCulture makes text such as "1.5" parse the same way whatever the machine's
            ' regional settings are.
            Return Convert.ChangeType(text, type, CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace

Imports System.IO
Imports System.Xml.Linq
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' プログラムと一緒に配布する SheetSetting.xml（シート・入力欄の入力制限と列幅）を読む。
    ''' Input 要素が入力制限、Size 要素が列幅。SystemType / ServerType の無い要素は全システム共通。
    ''' </summary>
    Public Class SheetSettingManager

        ''' <summary>
        ''' The file is read from the program folder on every call; nothing is cached.
        ''' </summary>
        Private Const FileName As String = "SheetSetting.xml"

        ''' <summary>
        ''' 全システムの入力制限と列幅を返す（システム別の要素も含む。GetInputLimit がシステムで選ぶ）。
        ''' </summary>
        Public Function GetSheetSetting() As Entity.SheetSetting
            ' This filter accepts every element, so elements for every system and server type are
            ' returned.
            Return Read(Function(element) True)
        End Function

        ''' <summary>
        ''' 共通の要素と、指定したシステム種別・サーバ種別の要素を返す。
        ''' </summary>
        Public Function GetSheetSetting(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes) As Entity.SheetSetting
            ' Both conditions must hold, and a missing attribute counts as a match. An element
            ' with only SystemType therefore applies to every server type of that system.
            Return Read(Function(element) Matches(element, "SystemType", GetType(SystemTypes), systemType) AndAlso
                                          Matches(element, "ServerType", GetType(ServerTypes), serverType))
        End Function

        Private Function Read(ByVal filter As Func(Of XElement, Boolean)) As Entity.SheetSetting
            Dim setting As New Entity.SheetSetting()
            ' A missing or malformed file makes XDocument.Load throw, and the exception reaches
            ' the caller.
            Dim document As XDocument = XDocument.Load(Path.Combine(AppUtils.GetAppPath, FileName))
            For Each element As XElement In document.Root.Elements("Input")
                If Not filter(element) Then Continue For
                Dim input As New Entity.SheetInput()
                ' An explicit conversion of a missing XAttribute gives Nothing. Form, Control,
                ' Column and Row are therefore optional. Bytes is required, because CInt on a
                ' missing attribute throws ArgumentNullException.
                input.FormName = CStr(element.Attribute("Form"))
                input.ControlName = CStr(element.Attribute("Control"))
                input.Column = CType(element.Attribute("Column"), Integer?)
                input.Row = CType(element.Attribute("Row"), Integer?)
                ' Only SystemType is stored on the entity. ServerType is used for filtering only.
                input.SystemType = GetSystemType(element)
                input.LimitInputByte = CInt(element.Attribute("Bytes"))
                setting.SheetInputCollection.Add(input)
            Next
            For Each element As XElement In document.Root.Elements("Size")
                If Not filter(element) Then Continue For
                Dim size As New Entity.SheetSize()
                size.FormName = CStr(element.Attribute("Form"))
                size.ControlName = CStr(element.Attribute("Control"))
                ' Size elements, unlike Input elements, must have both Column and Width.
                size.Column = CInt(element.Attribute("Column"))
                size.SystemType = GetSystemType(element)
                size.Width = CInt(element.Attribute("Width"))
                setting.SheetSizeCollection.Add(size)
            Next
            Return setting
        End Function

        Private Shared Function GetSystemType(ByVal element As XElement) As SystemTypes?
            Dim attribute As XAttribute = element.Attribute("SystemType")
            If attribute Is Nothing Then Return Nothing
            ' Enum.Parse accepts member names (case-sensitive) or numbers. An unknown name throws
            ' ArgumentException.
            Return CType([Enum].Parse(GetType(SystemTypes), attribute.Value), SystemTypes)
        End Function

        ''' <summary>
        ''' 属性が無いか、属性の値が指定の値と同じなら True。
        ''' </summary>
        Private Shared Function Matches(ByVal element As XElement, ByVal name As String, ByVal enumType As Type, ByVal value As Object) As Boolean
            Dim attribute As XAttribute = element.Attribute(name)
            ' Parse returns a boxed enumType value. Equals is True only when both the type and the
            ' value match, so callers must pass a value of that same enum type.
            Return attribute Is Nothing OrElse [Enum].Parse(enumType, attribute.Value).Equals(value)
        End Function

    End Class

End Namespace

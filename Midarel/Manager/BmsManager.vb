Imports System.IO
Imports System.Xml.Linq
Imports Midarel.Entity
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' プログラムと一緒に配布する Bms.xml（システム種別ごとの既定値）を読む。
    ''' ServerType・CountryType を省略した要素は None・Japan、FileExtension を省略した要素は空文字。
    ''' </summary>
    Public Class BmsManager

        ''' <summary>
        ''' Read joins this name to AppUtils.GetAppPath and loads the file again on every call, so
        ''' changes to Bms.xml take effect on the next call.
        ''' </summary>
        Private Const FileName As String = "Bms.xml"

        ''' <summary>
        ''' Bms.xml の Bms 要素を順に読む。Option 子要素は Options に入る。
        ''' </summary>
        Public Function Read() As BmsCollection
            Dim collection As New BmsCollection
            Dim document As XDocument = XDocument.Load(Path.Combine(AppUtils.GetAppPath, FileName))
            For Each element As XElement In document.Root.Elements("Bms")
                Dim entity As New BmsEntity
                ' SystemType is required: without it, Attribute returns Nothing and .Value throws.
                ' An unknown name makes Enum.Parse throw. A numeric text such as "34" also parses,
                ' to Picoss_I2.
                entity.SystemType = CType([Enum].Parse(GetType(SystemTypes), element.Attribute("SystemType").Value), SystemTypes)
                ' The explicit XAttribute-to-String conversion gives Nothing when the attribute is
                ' absent, so DefaultIpAddress may be Nothing.
                entity.DefaultIpAddress = CStr(element.Attribute("DefaultIpAddress"))
                entity.ServerType = ParseOrDefault(element.Attribute("ServerType"), ServerTypes.None)
                entity.CountryType = ParseOrDefault(element.Attribute("CountryType"), CountryTypes.Japan)
                entity.FileExtension = If(CStr(element.Attribute("FileExtension")), String.Empty)
                entity.Options = New KeyValueCollection
                For Each optionElement As XElement In element.Elements("Option")
                    ' An Option with no Key or Value gets Nothing there. Duplicate keys are all
                    ' added, in file order.
                    entity.Options.Add(New KeyValueEntity With {.Key = CStr(optionElement.Attribute("Key")), .Value = CStr(optionElement.Attribute("Value"))})
                Next
                collection.Items.Add(entity)
            Next
            Return collection
        End Function

        ''' <summary>
        ''' システム種別とサーバ種別が一致する要素。無ければ Nothing。
        ''' </summary>
        Public Function GetBmsEntity(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes) As BmsEntity
            ' Find returns the first match in file order. For example, SystemType 10 with
            ' ServerType None matches only an element that omits ServerType or sets it to None.
            Return Read().Items.Find(Function(bms) bms.SystemType = systemType AndAlso bms.ServerType = serverType)
        End Function

        Private Shared Function ParseOrDefault(Of T)(ByVal attribute As XAttribute, ByVal defaultValue As T) As T
            ' The default applies only when the attribute is absent. An empty or unknown value
            ' still reaches Enum.Parse and throws, as in Read's SystemType.
            If attribute Is Nothing Then Return defaultValue
            Return CType([Enum].Parse(GetType(T), attribute.Value), T)
        End Function

    End Class

End Namespace

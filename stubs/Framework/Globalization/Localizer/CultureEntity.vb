' Stand-in for the maker's framework: PSC.Framework.Globalization.Localizer.CultureEntity
' (one language's texts for the controls of a form, as read and written by XmlFileSerializer).
' File shape:
'   <CultureEntity>
'     <Name>en</Name>
'     <ControlResource>
'       <Control Name="TargetSystemComboBox" Text="...">
'         <Item><Value xsi:type="xsd:int">1</Value><Content>...</Content></Item>
'       </Control>
'     </ControlResource>
'   </CultureEntity>
Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace Global.PSC.Framework.Globalization.Localizer

    Public Class CultureEntity

        Private _name As String
        Private _controlResource As New ControlResource

        ''' <summary>言語名（2 文字の言語コード。例: en, ja）</summary>
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>コントロールごとのテキストと項目</summary>
        <XmlArrayItem("Control")>
        Public Property ControlResource() As ControlResource
            Get
                Return _controlResource
            End Get
            Set(ByVal value As ControlResource)
                _controlResource = value
            End Set
        End Property

    End Class

    ''' <summary>コントロール名ごとのリソース</summary>
    Public Class ControlResource
        Inherits List(Of ControlResourceItem)

        ''' <summary>名前の一致する項目を返します。無ければ Nothing。</summary>
        Public Function FindByName(ByVal name As String) As ControlResourceItem
            For Each item As ControlResourceItem In Me
                If String.Equals(item.Name, name, StringComparison.Ordinal) Then
                    Return item
                End If
            Next
            Return Nothing
        End Function

    End Class

    ''' <summary>1 つのコントロールのテキストとリスト項目</summary>
    Public Class ControlResourceItem

        Private _name As String
        Private _text As String
        Private _items As List(Of ResourceItem)

        <XmlAttribute()>
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        <XmlAttribute()>
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
            End Set
        End Property

        <XmlElement("Item")>
        Public Property Items() As List(Of ResourceItem)
            Get
                Return _items
            End Get
            Set(ByVal value As List(Of ResourceItem))
                _items = value
            End Set
        End Property

    End Class

End Namespace

' Stand-in for the maker's framework: PSC.Framework.Globalization.Localizer.ResourceItem
' (one localized item of a list control: the value the code reads and the text the user sees).
Imports System.Xml.Serialization

Namespace Global.PSC.Framework.Globalization.Localizer

    Public Class ResourceItem

        Private _value As Object
        Private _content As String

        ''' <summary>項目の値（コードが読む値）</summary>
        Public Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
            End Set
        End Property

        ''' <summary>項目の表示テキスト</summary>
        Public Property Content() As String
            Get
                Return _content
            End Get
            Set(ByVal value As String)
                _content = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _content
        End Function

    End Class

End Namespace

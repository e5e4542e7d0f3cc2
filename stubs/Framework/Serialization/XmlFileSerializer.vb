' Stand-in for the maker's framework: PSC.Framework.Serialization.XmlFileSerializer(Of T)
' (an object to and from an XML file).
Imports System.IO
Imports System.Xml.Serialization

Namespace Global.PSC.Framework.Serialization

    Public Class XmlFileSerializer(Of T)

        Private ReadOnly _serializer As New XmlSerializer(GetType(T))

        ''' <summary>オブジェクトを XML ファイルに書き込みます。</summary>
        Public Sub Serialize(ByVal path As String, ByVal target As T)
            Using writer As New StreamWriter(path, False, Text.Encoding.UTF8)
                _serializer.Serialize(writer, target)
            End Using
        End Sub

        ''' <summary>XML ファイルからオブジェクトを読み込みます。</summary>
        Public Function Deserialize(ByVal path As String) As T
            Using reader As New StreamReader(path, Text.Encoding.UTF8)
                Return DirectCast(_serializer.Deserialize(reader), T)
            End Using
        End Function

    End Class

End Namespace

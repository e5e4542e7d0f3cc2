Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Entity

    ''' <summary>
    ''' 設定のエンティティの深いコピー（Serializable の木をそのまま複製する）。
    ''' </summary>
    Friend NotInheritable Class EntityCloner

        ''' <summary>
        ''' Private constructor, so the class is used only through the shared Clone.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Serializes the whole object graph into memory and reads it back, so every nested object
        ''' is new; any type in the graph that is not serializable makes Serialize throw.
        ''' </summary>
        Public Shared Function Clone(Of T)(ByVal source As T) As T
            Dim formatter As New BinaryFormatter()
            Using stream As New MemoryStream()
                formatter.Serialize(stream, source)
                ' Rewinds to the start; otherwise Deserialize would read from the end of the
                ' stream.
                stream.Position = 0
                Return DirectCast(formatter.Deserialize(stream), T)
            End Using
        End Function

    End Class

End Namespace

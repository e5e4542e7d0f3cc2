Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace Manager

    ''' <summary>
    ''' 設定ファイル（機内設定ファイル）の読み書きを行う。
    ''' 設定ファイルは Midarel.Entity.Settings をそのまま XML にしたもの。
    ''' </summary>
    Public Class SettingManager

        ''' <summary>
        ''' 設定ファイルを読み込む。無いファイル（空のパスも）と設定ファイルとして解釈できないファイルは Nothing を返す。
        ''' </summary>
        Public Function Read(ByVal path As String) As Midarel.Entity.Settings
            ' File.Exists returns False for Nothing as well as for an empty path, so these cases
            ' return here without an exception.
            If Not IO.File.Exists(path) Then
                Return Nothing
            End If
            Try
                Using stream As New FileStream(path, FileMode.Open, FileAccess.Read)
                    Using reader As XmlReader = XmlReader.Create(stream)
                        Dim serializer As New XmlSerializer(GetType(Midarel.Entity.Settings))
                        ' CanDeserialize checks whether the root element is the one Settings
                        ' serializes to. Well-formed XML of another kind is therefore rejected
                        ' before deserialization starts.
                        If Not serializer.CanDeserialize(reader) Then
                            Return Nothing
                        End If
                        Return DirectCast(serializer.Deserialize(reader), Midarel.Entity.Settings)
                    End Using
                End Using
            Catch ex As XmlException
                ' This catch handles XML that is not well-formed. Other failures, such as a locked
                ' file (IOException), are not caught here.
                Return Nothing
            Catch ex As InvalidOperationException
                ' XmlSerializer が中身を解釈できなかった
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' 設定ファイルを書き出す。一時ファイルに書いてから置き換えるので、失敗しても元のファイルは残る。
        ''' </summary>
        Public Sub Write(ByVal path As String, ByVal settings As Midarel.Entity.Settings)
            ' The temporary file is placed beside the target, so the later Move stays on the same
            ' volume. A .tmp left from an earlier run is overwritten by FileMode.Create.
            Dim temporary As String = path & ".tmp"
            Dim serializer As New XmlSerializer(GetType(Midarel.Entity.Settings))
            Using stream As New FileStream(temporary, FileMode.Create, FileAccess.Write)
                serializer.Serialize(stream, settings)
            End Using
            ' File.Move throws if the destination exists, so the old file is deleted first.
            If IO.File.Exists(path) Then
                IO.File.Delete(path)
            End If
            IO.File.Move(temporary, path)
        End Sub

    End Class

End Namespace

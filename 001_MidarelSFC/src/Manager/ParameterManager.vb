Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization

Namespace Manager

    ''' <summary>
    ''' パラメータの読み書きを行う。
    ''' 保存するのは物件情報（周波数・仕向け・ファイル履歴）だけで、ユーザーのデータフォルダ\会社名\製品名\Parameter.xml に置く。
    ''' 機器情報と機種モデル対応表は起動のたびに配布データから作る。
    ''' </summary>
    Public Class ParameterManager

        ''' <summary>
        ''' This name is the last part of the path that GetFilePath builds.
        ''' </summary>
        Private Const FileName As String = "Parameter.xml"

        ''' <summary>
        ''' パラメータを読み込む。保存ファイルが無ければ既定の物件情報で返す。
        ''' </summary>
        Public Function Read() As Entity.Parameter
            ' Only ProjectEntity is replaced from the file. Every other part of the Parameter
            ' keeps the value its constructor gives.
            Dim param As New Entity.Parameter()
            Dim path As String = GetFilePath()
            ' A missing file is not an error. If the file exists but does not hold a
            ' ProjectEntity, XmlSerializer throws InvalidOperationException, and it is not caught
            ' here.
            If IO.File.Exists(path) Then
                Dim serializer As New XmlSerializer(GetType(Entity.ProjectEntity))
                Using stream As New FileStream(path, FileMode.Open, FileAccess.Read)
                    param.ProjectEntity = DirectCast(serializer.Deserialize(stream), Entity.ProjectEntity)
                End Using
            End If
            Return param
        End Function

        ''' <summary>
        ''' パラメータ（物件情報）を書き出す。
        ''' </summary>
        Public Sub Write(ByVal param As Entity.Parameter)
            Dim path As String = GetFilePath()
            ' On the first save this creates the company and product folders. If they already
            ' exist, it does nothing.
            Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            Dim serializer As New XmlSerializer(GetType(Entity.ProjectEntity))
            ' FileMode.Create truncates the earlier file. Only ProjectEntity is written, which
            ' matches what Read restores.
            Using stream As New FileStream(path, FileMode.Create, FileAccess.Write)
                serializer.Serialize(stream, param.ProjectEntity)
            End Using
        End Sub

        ''' <summary>
        ''' 保存ファイルのパス（ユーザーのデータフォルダ\会社名\製品名\Parameter.xml）
        ''' </summary>
        Private Shared Function GetFilePath() As String
            Dim asm As Assembly = GetType(ParameterManager).Assembly
            ' The assembly must carry both the Company and Product attributes. If either is
            ' missing, GetCustomAttribute returns Nothing and reading its property throws.
            Dim company As String = DirectCast(Attribute.GetCustomAttribute(asm, GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute).Company
            Dim product As String = DirectCast(Attribute.GetCustomAttribute(asm, GetType(AssemblyProductAttribute)), AssemblyProductAttribute).Product
            ' This is the per-user, non-roaming application data folder, so each Windows user has
            ' a separate Parameter.xml.
            Dim root As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Return Path.Combine(root, company, product, FileName)
        End Function

    End Class

End Namespace

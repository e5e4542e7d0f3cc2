Imports System.IO
Imports System.Xml.Linq

Namespace Manager

    ''' <summary>
    ''' アップローダ定義ファイル（アプリケーション設定 Uploader）を読む。
    ''' Uploader 要素（SystemType・ServerType・Update 属性）ごとに、処理（Process の ProcessEntity 要素：ProcessType 属性）と
    ''' 処理で送るもの（Orders の Order 要素：Name・ObjectType 属性、SubValue の Value 要素）。
    ''' </summary>
    Public Class UploaderManager

        ''' <summary>
        ''' 定義ファイルを読む。ファイルが無ければ Nothing。
        ''' </summary>
        Public Function Read(ByVal path As String) As Entity.UploaderCollection
            If Not IO.File.Exists(path) Then
                Return Nothing
            End If
            Dim uploaders As New Entity.UploaderCollection()
            For Each element As XElement In XDocument.Load(path).Root.Elements("Uploader")
                Dim uploader As New Entity.UploaderEntity()
                SystemModelDefaultManager.ReadProperties(element, uploader)
                uploaders.Add(uploader)
            Next
            Return uploaders
        End Function

    End Class

End Namespace

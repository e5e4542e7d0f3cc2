Imports System.Collections.Generic
Imports System.IO
Imports Midarel.SFC.Manager

Namespace Controller

    ''' <summary>
    ''' 設定ファイルを別の機種の設定ファイルに変換する。
    ''' 変換先の機種の設定を作り、変換元の設定の項目のうち変換先にもある項目の値を写す。
    ''' 機種で決まる値（システム種別・サーバ種別・機種番号・仕向け地）は変換先の機種のもの。
    ''' </summary>
    Public Class ConvertController

        ''' <summary>
        ''' Keeps no state; each Convert call creates its own managers.
        ''' </summary>
        Public Sub New(ByVal parameter As Entity.Parameter)
        End Sub

        ''' <summary>
        ''' sourcePath（sourceModel の設定ファイル）を destinationModel の設定ファイル destinationPath にする。
        ''' </summary>
        Public Sub Convert(ByVal sourcePath As String, ByVal sourceModel As Entity.CorrespondenceModel,
                           ByVal destinationPath As String, ByVal destinationModel As Entity.CorrespondenceModel)
            ' The same manager reads the source file and writes the destination file.
            Dim manager As New SettingManager()
            Dim source As Midarel.Entity.Settings = manager.Read(sourcePath)
            ' If Read returns Nothing, the file could not be read as settings, and the path
            ' becomes the exception message.
            If source Is Nothing Then
                Throw New InvalidDataException(sourcePath)
            End If
            ' Both the system type and the model number must match sourceModel. A file of another
            ' model in the same system type is also rejected.
            If source.SystemType <> sourceModel.SystemType OrElse source.SystemModelNo <> sourceModel.No Then
                Throw New ArgumentException(String.Format("{0} is not a setting file of {1}.", sourcePath, sourceModel.ModelName), "sourceModel")
            End If

            ' Used only for CountryType below.
            Dim destinationDefault As Entity.SystemModelDefault = New SystemModelDefaultManager().GetSystemModelDefault(destinationModel.SystemType, destinationModel.No, True)
            ' A fresh settings object for the destination system type gets the copied values.
            Dim destination As New Midarel.Entity.Settings(destinationModel.SystemType)
            ' Every key/value pair that DefinitionFile.GetValues takes from the source is applied
            ' to the destination through DefinitionFile.SetPath.
            For Each pair As KeyValuePair(Of String, String) In DefinitionFile.GetValues(source)
                DefinitionFile.SetPath(destination, pair.Key, pair.Value)
            Next
            ' These model-bound fields are set after the copy, so the destination model's values
            ' win over anything the copy wrote.
            destination.SystemType = destinationModel.SystemType
            destination.ServerType = destinationModel.TargetServerType
            destination.SystemModelNo = destinationModel.No
            destination.CountryType = destinationDefault.CountryType
            manager.Write(destinationPath, destination)
        End Sub

    End Class

End Namespace

Imports System.IO

Namespace Manager

    ''' <summary>
    ''' コントローラからダウンロードした定義ファイルを読み、設定に戻す。
    ''' </summary>
    Public Class ReadDefFileManager

        ''' <summary>
        ''' ReadDefFileSetting changes this object in place, so the caller's instance sees the
        ''' values read from the file.
        ''' </summary>
        Private ReadOnly _settings As Midarel.Entity.Settings

        Public Sub New(ByVal settings As Midarel.Entity.Settings)
            _settings = settings
        End Sub

        ''' <summary>
        ''' フォルダの定義ファイル（アプリケーション設定 DefNo の名前）の値を設定に戻す。
        ''' システム種別・サーバ種別・機種番号はダウンロードした設定ファイルのものを残す。
        ''' </summary>
        Public Sub ReadDefFileSetting(ByVal folder As String)
            ' The file name comes from AbstractFileManager; the caller supplies only the folder.
            Dim path As String = IO.Path.Combine(folder, AbstractFileManager.GetDefinitionFileName())
            If Not IO.File.Exists(path) Then
                Throw New FileNotFoundException(path)
            End If
            ' These three fields are saved before DefinitionFile.Read and written back after it.
            ' Whatever the definition file holds for them therefore does not survive the call.
            Dim systemType As SystemTypes = _settings.SystemType
            Dim serverType As ServerTypes = _settings.ServerType
            Dim systemModelNo As Integer = _settings.SystemModelNo
            DefinitionFile.Read(path, _settings)
            _settings.SystemType = systemType
            _settings.ServerType = serverType
            _settings.SystemModelNo = systemModelNo
        End Sub

    End Class

End Namespace

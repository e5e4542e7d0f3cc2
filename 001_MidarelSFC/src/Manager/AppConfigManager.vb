Imports System.Configuration

Namespace Manager

    ''' <summary>
    ''' 言語メニューで選んだカルチャを覚え、終了時にアプリケーション構成ファイル（appSettings の Culture）へ書く。
    ''' 書いたカルチャは次回の起動から使われる。
    ''' </summary>
    Public Class AppConfigManager

        ''' <summary>
        ''' Key of the appSettings entry that is read at startup and written back by
        ''' ChangeAppConfig. ChangeAppConfig checks for an existing entry with this key first, so it
        ''' updates that entry instead of adding a second one.
        ''' </summary>
        Private Const CultureKey As String = "Culture"

        ''' <summary>
        ''' 起動時のカルチャ名。
        ''' </summary>
        Private ReadOnly _cultureName As String
        ''' <summary>
        ''' 言語メニューで選んだカルチャ名。
        ''' </summary>
        Private _selectedCultureName As String

        ''' <summary>
        ''' Both fields start from the startup culture. ChangeAppConfig therefore writes nothing
        ''' until CheckCultureName records a different name.
        ''' </summary>
        Public Sub New(ByVal cultureName As String)
            _cultureName = cultureName
            _selectedCultureName = cultureName
        End Sub

        ''' <summary>
        ''' 選んだカルチャ名（メニュー項目の Tag）を覚える。
        ''' 起動時のカルチャと同じなら True、違えば False（次回の起動から有効）。
        ''' </summary>
        Public Function CheckCultureName(ByVal cultureName As Object) As Boolean
            ' Convert.ToString turns a Nothing Tag into an empty string. Only the last call
            ' counts, so picking the startup culture again cancels an earlier choice.
            _selectedCultureName = Convert.ToString(cultureName)
            ' The comparison ignores case, so "ja-JP" and "JA-jp" count as the same culture.
            Return String.Equals(_selectedCultureName, _cultureName, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' 選んだカルチャが起動時と違うときだけ構成ファイルを書き換える。
        ''' </summary>
        Public Sub ChangeAppConfig()
            ' Uses the same comparison as CheckCultureName, so the file is not touched when the
            ' choice matches the startup culture.
            If String.Equals(_selectedCultureName, _cultureName, StringComparison.OrdinalIgnoreCase) Then
                Return
            End If

            Dim map As New ExeConfigurationFileMap()
            ' Maps the configuration file this application domain was started with, so the next
            ' start reads the value written here.
            map.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            Dim config As Configuration = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
            Dim settings As KeyValueConfigurationCollection = config.AppSettings.Settings
            ' Adds the key when the file has none, and otherwise overwrites its value.
            If settings(CultureKey) Is Nothing Then
                settings.Add(CultureKey, _selectedCultureName)
            Else
                settings(CultureKey).Value = _selectedCultureName
            End If
            ' Modified mode saves only the settings that changed.
            config.Save(ConfigurationSaveMode.Modified)
        End Sub

    End Class

End Namespace

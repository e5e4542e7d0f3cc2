Imports System.IO
Imports System.Text
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' コントローラへアップロードする定義ファイルの書き出し。
    ''' 出力フォルダに定義ファイル（アプリケーション設定 DefNo の名前）とバージョンファイルを書く。
    ''' </summary>
    Public MustInherit Class AbstractFileManager

        Public Const VersionFileName As String = "Version.txt"
        Public Const EquipmentFileName As String = "Equipment.dat"

        ''' <summary>
        ''' Only derived classes can call this constructor. It stores the three inputs in read-only
        ''' properties, which nothing else sets, so one instance writes output for one settings and
        ''' equipment pair.
        ''' </summary>
        Protected Sub New(ByVal systemDefault As Entity.SystemModelDefault, ByVal settings As Midarel.Entity.Settings, ByVal equipment As Midarel.Entity.EquipmentEntity)
            Me.SystemDefault = systemDefault
            Me.Settings = settings
            Me.Equipment = equipment
        End Sub

        Protected ReadOnly Property SystemDefault As Entity.SystemModelDefault
        Protected ReadOnly Property Settings As Midarel.Entity.Settings
        Protected ReadOnly Property Equipment As Midarel.Entity.EquipmentEntity

        ''' <summary>バージョンファイルに書く情報（元の設定ファイルとシステム名）</summary>
        Public Property OutputVersion As Entity.OutputVersionEntity

        ''' <summary>シークレットモードなら機器情報ファイルも書く</summary>
        Public Property IsSecretMode As Boolean

        ''' <summary>
        ''' 定義ファイル名（アプリケーション設定 DefNo）
        ''' </summary>
        Friend Shared Function GetDefinitionFileName() As String
            ' The definition file name is read from the application setting "DefNo", so changing
            ' that setting renames the written file.
            Return AppUtils.GetAppSetting("DefNo")
        End Function

        ''' <summary>
        ''' 出力フォルダに定義ファイル一式を書く。
        ''' </summary>
        Public Sub OutputFiles(ByVal folder As String)
            ' CreateDirectory does nothing when the folder already exists, so output can go into
            ' an existing folder. The files are written in order: definition, then version, then
            ' equipment. An exception stops the later files from being written.
            Directory.CreateDirectory(folder)
            WriteDefinition(Path.Combine(folder, GetDefinitionFileName()))
            WriteVersion(Path.Combine(folder, VersionFileName))
            ' The equipment file is written only when secret mode is on and equipment was
            ' supplied. Otherwise it is skipped without notice.
            If Me.IsSecretMode AndAlso Me.Equipment IsNot Nothing Then
                DefinitionFile.Write(Path.Combine(folder, EquipmentFileName), Me.Equipment)
            End If
        End Sub

        ''' <summary>
        ''' 定義ファイルを書く（システムごとの書き方は派生クラス）。
        ''' </summary>
        Protected MustOverride Sub WriteDefinition(ByVal path As String)

        ''' <summary>
        ''' WriteVersion writes key=value lines as UTF-8 and replaces any existing version file.
        ''' </summary>
        Private Sub WriteVersion(ByVal path As String)
            Dim lines As New StringBuilder()
            lines.AppendLine("SystemType=" & EnumNames.GetName(Me.Settings.SystemType))
            lines.AppendLine("ServerType=" & Me.Settings.ServerType.ToString())
            lines.AppendLine("SystemModelNo=" & Me.Settings.SystemModelNo.ToString())
            ' The SystemName and SettingFile lines appear only when OutputVersion is set. Only the
            ' file name is kept, so a path ending in "plant.xlsx" is written as "plant.xlsx".
            If Me.OutputVersion IsNot Nothing Then
                lines.AppendLine("SystemName=" & Me.OutputVersion.SystemName)
                lines.AppendLine("SettingFile=" & IO.Path.GetFileName(Me.OutputVersion.FilePath))
            End If
            ' The program line records the four-part version of the assembly that contains
            ' AbstractFileManager.
            lines.AppendLine("Program=" & GetType(AbstractFileManager).Assembly.GetName().Version.ToString())
            ' In a custom format, "/" is the current culture's date separator, so the written
            ' separator can differ between cultures.
            lines.AppendLine("Output=" & DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"))
            IO.File.WriteAllText(path, lines.ToString(), Encoding.UTF8)
        End Sub

    End Class

    ''' <summary>
    ''' 設定の全項目を 1 行 1 項目で書く定義ファイル。
    ''' </summary>
    Public Class DefinitionFileManager
        Inherits AbstractFileManager

        Public Sub New(ByVal systemDefault As Entity.SystemModelDefault, ByVal settings As Midarel.Entity.Settings, ByVal equipment As Midarel.Entity.EquipmentEntity)
            MyBase.New(systemDefault, settings, equipment)
        End Sub

        ''' <summary>
        ''' The whole Settings object is written through the same DefinitionFile.Write helper that
        ''' OutputFiles uses for equipment.
        ''' </summary>
        Protected Overrides Sub WriteDefinition(ByVal path As String)
            DefinitionFile.Write(path, Me.Settings)
        End Sub

    End Class

    ''' <summary>
    ''' 機種に合った定義ファイルの書き出しを返す。
    ''' </summary>
    Public Class FileManagerFactory

        ''' <summary>
        ''' Every call returns a DefinitionFileManager, whatever the system default or settings, and
        ''' the arguments are passed through unchanged.
        ''' </summary>
        Public Function GetFileManager(ByVal systemDefault As Entity.SystemModelDefault, ByVal settings As Midarel.Entity.Settings, ByVal equipment As Midarel.Entity.EquipmentEntity) As AbstractFileManager
            Return New DefinitionFileManager(systemDefault, settings, equipment)
        End Function

    End Class

End Namespace

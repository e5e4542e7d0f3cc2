Imports System.IO
Imports System.Text

Namespace Manager

    ''' <summary>
    ''' BACnet インターフェース（BNIF）が USB メモリから読むファイルを書く。
    ''' ドライブの BNIF フォルダに、ダウンロード指示（download.txt）またはアップロードする定義ファイル一式（upload フォルダ）を置く。
    ''' </summary>
    Public Class BnifUsbDataManager

        ''' <summary>
        ''' Names the BNIF looks for on the drive. Every path in this class is drivePath followed by
        ''' these names.
        ''' </summary>
        Public Const RootFolderName As String = "BNIF"
        Public Const UploadFolderName As String = "upload"
        Public Const DownloadFileName As String = "download.txt"
        Public Const SettingFileName As String = "setting.xml"

        Private ReadOnly _settings As Midarel.Entity.Settings
        Private ReadOnly _equipment As Midarel.Entity.EquipmentEntity

        ''' <summary>
        ''' The settings give the system type and model number used to choose the file manager. The
        ''' equipment is passed through to that manager when the upload files are written.
        ''' </summary>
        Public Sub New(ByVal settings As Midarel.Entity.Settings, ByVal equipment As Midarel.Entity.EquipmentEntity)
            _settings = settings
            _equipment = equipment
        End Sub

        ''' <summary>
        ''' BNIF に設定のダウンロード（BNIF → USB メモリ）を指示するファイルを書く。
        ''' 前回のアップロード用ファイルは消す（BNIF はアップロードを先に処理するため）。
        ''' </summary>
        Public Sub OutputDownloadFiles(ByVal drivePath As String)
            Dim root As String = Path.Combine(drivePath, RootFolderName)
            ' CreateDirectory does nothing when the folder already exists, so a repeated request
            ' reuses it.
            Directory.CreateDirectory(root)
            Dim upload As String = Path.Combine(root, UploadFolderName)
            ' The recursive delete removes the previous upload set, so only the download request
            ' remains on the drive.
            If Directory.Exists(upload) Then Directory.Delete(upload, True)
            Dim lines As New StringBuilder()
            ' The request is a set of Key=Value lines. Requested holds the local time at which the
            ' file was written.
            lines.AppendLine("SystemType=" & EnumNames.GetName(_settings.SystemType))
            lines.AppendLine("ServerType=" & _settings.ServerType.ToString())
            lines.AppendLine("SystemModelNo=" & _settings.SystemModelNo.ToString())
            lines.AppendLine("Requested=" & DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"))
            ' File.WriteAllText with Encoding.UTF8 writes a byte order mark before the text.
            IO.File.WriteAllText(Path.Combine(root, DownloadFileName), lines.ToString(), Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' BNIF にアップロード（USB メモリ → BNIF）する定義ファイルを書く。
        ''' 定義ファイル一式を書き、UsbOutputTypes.All ならそれに設定ファイルも加える。
        ''' 前回のダウンロード指示は消す。
        ''' </summary>
        Public Sub OutputUploadFiles(ByVal drivePath As String, ByVal outputType As UsbOutputTypes)
            Dim root As String = Path.Combine(drivePath, RootFolderName)
            Dim upload As String = Path.Combine(root, UploadFolderName)
            ' The old upload set is removed first, so files from an earlier model or output type
            ' are not mixed with the new set.
            If Directory.Exists(upload) Then Directory.Delete(upload, True)
            ' Looks up the model default for the current system type and model number. The factory
            ' then returns the file manager that writes the definition files for that model.
            Dim manager As AbstractFileManager = New FileManagerFactory().GetFileManager(New SystemModelDefaultManager().GetSystemModelDefault(_settings.SystemType, _settings.SystemModelNo, True), _settings, _equipment)
            manager.OutputFiles(upload)
            ' With All, setting.xml is added to the same upload folder after the definition files.
            ' Any other output type writes the definition files only.
            If outputType = UsbOutputTypes.All Then
                Call New SettingManager().Write(Path.Combine(upload, SettingFileName), _settings)
            End If
            Dim download As String = Path.Combine(root, DownloadFileName)
            ' Removing the download request leaves only the upload set, so the BNIF does not find
            ' both kinds of files on the drive.
            If IO.File.Exists(download) Then IO.File.Delete(download)
        End Sub

    End Class

End Namespace

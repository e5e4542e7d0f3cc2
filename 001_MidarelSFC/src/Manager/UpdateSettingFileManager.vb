Imports System.IO
Imports System.Xml.Linq
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' 機種定義ファイル（追加機種：ModelList.xml）の更新を行う。
    ''' 利用者が選んだファイルを確かめ、今のファイルを ModelList.xml.bak に残してから置き換える。
    ''' </summary>
    Public Class UpdateSettingFileManager

        Public Const ModelListFileName As String = "ModelList.xml"
        Private Const BackupExtension As String = ".bak"

        ''' <summary>
        ''' 配布フォルダの機種定義ファイルのパス
        ''' </summary>
        Public Shared Function GetModelListPath() As String
            ' The model list file sits in the program folder, next to the executable.
            Return Path.Combine(AppUtils.GetAppPath, ModelListFileName)
        End Function

        ''' <summary>
        ''' このプログラム用の機種定義ファイル（ルート ModelList、Program 属性がこのプログラム名、
        ''' 周波数 50/60 と仕向けがある）なら True。
        ''' </summary>
        Public Function CheckTargetModelListFile(ByVal path As String) As Boolean
            Try
                ' XmlException (malformed XML) and IOException (an unreadable file) give False.
                ' Other exceptions, such as UnauthorizedAccessException or ArgumentException for
                ' an empty path, reach the caller.
                Dim root As XElement = XDocument.Load(path).Root
                If root.Name.LocalName <> "ModelList" Then Return False
                ' The Program attribute is compared case-sensitively with the simple name of this
                ' assembly. A missing attribute gives Nothing and does not match.
                If CStr(root.Attribute("Program")) <> GetType(UpdateSettingFileManager).Assembly.GetName().Name Then Return False
                Dim frequency As Integer? = CType(root.Attribute("Frequency"), Integer?)
                ' A missing Frequency gives a value with no HasValue and so returns False, as does
                ' any number other than 50 or 60.
                If Not frequency.HasValue OrElse (frequency.Value <> 50 AndAlso frequency.Value <> 60) Then Return False
                Return Not String.IsNullOrEmpty(CStr(root.Attribute("Customer")))
            Catch ex As System.Xml.XmlException
                Return False
            Catch ex As IOException
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 今の機種定義ファイルを .bak に写す（無ければ何もしない）。
        ''' </summary>
        Public Sub MakeBackupModelListFile()
            Dim current As String = GetModelListPath()
            If IO.File.Exists(current) Then
                ' Overwrite is True, so only the most recent backup is kept.
                IO.File.Copy(current, current & BackupExtension, True)
            End If
        End Sub

        ''' <summary>
        ''' 選んだファイルで機種定義ファイルを置き換える。
        ''' </summary>
        Public Sub UpdateModelListFile(ByVal path As String)
            ' This method neither checks nor backs up the file. The previous file survives only if
            ' CheckTargetModelListFile and MakeBackupModelListFile were called before it.
            IO.File.Copy(path, GetModelListPath(), True)
        End Sub

    End Class

End Namespace

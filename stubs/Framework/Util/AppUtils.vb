' Stand-in for the maker's framework: PSC.Framework.Util.AppUtils
' (the program's folder, its App.config settings and its all-users data folder).
Imports System.Configuration
Imports System.IO

Namespace Global.PSC.Framework.Util

    Public NotInheritable Class AppUtils

        Private Sub New()
        End Sub

        ''' <summary>実行ファイルのあるフォルダ（末尾の区切り文字なし）を返します。</summary>
        Public Shared Function GetAppPath() As String
            Dim entry As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            If entry IsNot Nothing Then
                Return Path.GetDirectoryName(entry.Location)
            End If
            ' テストランナーなど、エントリアセンブリの無いドメインではドメインの基準フォルダ
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        End Function

        ''' <summary>App.config の appSettings から値を返します。無いキーは Nothing。</summary>
        Public Shared Function GetAppSetting(ByVal key As String) As String
            Return ConfigurationManager.AppSettings(key)
        End Function

        ''' <summary>全ユーザー共通のアプリケーションデータフォルダを返します。</summary>
        Public Shared Function GetAllUsersAppDataPath() As String
            Dim root As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            Return Path.Combine(root, Application.CompanyName, Application.ProductName)
        End Function

    End Class

End Namespace

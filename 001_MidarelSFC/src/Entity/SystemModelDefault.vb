Imports System.Collections.Generic
Imports System.IO
Imports System.Text.RegularExpressions
Imports Midarel.Entity
Imports PSC.Framework.Util

Namespace Entity

    ''' <summary>
    ''' 機種ごとの既定値（サーバ種別、既定アドレス、初期化で扱うファイル、設定ファイルの形式、
    ''' 接続できる機器、設定画面で使える機能）。SystemModelDefaultManager が読み込む。
    ''' MidarelIT も使う（プロジェクトの Import で Midarel.SFC.Entity を見る）。
    ''' </summary>
    Public Class SystemModelDefault

        Public Property SystemType As SystemTypes

        ''' <summary>
        ''' Model number within the system type. ModelNo reads and writes this same value, so the
        ''' two cannot differ.
        ''' </summary>
        Public Property No As Integer

        ''' <summary>機種モデルの番号（No と同じ値）</summary>
        Public Property ModelNo As Integer
            Get
                Return Me.No
            End Get
            Set(ByVal value As Integer)
                Me.No = value
            End Set
        End Property

        Public Property ServerType As ServerTypes

        ''' <summary>
        ''' Starts as Japan until set.
        ''' </summary>
        Public Property CountryType As CountryTypes = CountryTypes.Japan

        Public Property DefaultIpAddress As String

        ''' <summary>
        ''' 既定のアドレス（0: 通常、1: 2 つ目のサーバ種別用）。
        ''' </summary>
        Public Property DefaultAddress As String() = New String() {String.Empty, String.Empty}

        ''' <summary>
        ''' 機種のオプション（例: "DefaultModelNo"）。
        ''' </summary>
        Public Property Options As New KeyValueCollection()

#Region "MidarelIT の初期化"
        ''' <summary>
        ''' 初期設定・初期化でレイアウトファイルも削除する。
        ''' </summary>
        Public Property ShouldDeleteLayoutFile As Boolean

        ''' <summary>
        ''' 初期設定・初期化でトレンドファイルも削除する。
        ''' </summary>
        Public Property ShouldDeleteTrendFile As Boolean

        Public Property TrendFileEnabled As Boolean

        Public Property DeleteControllerBackupFileEnabled As Boolean

        Public Property LayoutFileEnabled As Boolean

        Public Property PositionFileEnabled As Boolean

        Public Property SearchObjectLogDownloadEnabled As Boolean
#End Region

#Region "ファイル"
        ''' <summary>設定ファイルの拡張子（点なし）</summary>
        Public Property FileExtension As String = String.Empty

        ''' <summary>
        ''' アップロードに追加できるファイルの形式（例: "*.bmp;*.jpg"）。空なら追加できない。
        ''' </summary>
        Public Property AdditionalUploadFileExtensions As String = String.Empty

        ''' <summary>追加ファイルはシークレットモードでだけ送れる</summary>
        Public Property AdditionalFileInSecretModeOnly As Boolean

        ''' <summary>アップロードで上書きの有無を選べる</summary>
        Public Property AllowSelectingOverwrite As Boolean

        ''' <summary>テンプレートファイル（実行フォルダからの相対パス）</summary>
        Public Property TemplateFileName As String = String.Empty

        ''' <summary>アドレスファイル（実行フォルダからの相対パス）</summary>
        Public Property AddressFileName As String = String.Empty

        ''' <summary>モデル変換の変換元にできる</summary>
        Public Property AllowConvertionAsSource As Boolean
#End Region

#Region "設定画面"
        ''' <summary>名称に使えない文字</summary>
        Public Property ExclusionString As String = String.Empty
        Public Property AllowSettingGraph As Boolean
        ''' <summary>詳細設定メニューを使える</summary>
        Public Property DetailSettingMode As Boolean
        Public Property DisableCentralAddress As Boolean
        Public Property RequiredCentralAddress As Boolean
        ''' <summary>室内機シートの見出しの 2 行目にグループ名を出す</summary>
        Public Property DisplayGroupNameHeader As Boolean
        Public Property HideNumberOfIndoor As Boolean
        Public Property LantaliaLinkSettingAvailable As Boolean
        Public Property MailSettingAvailable As Boolean
        Public Property MailSettingEnabled As Boolean
        Public Property MaximumAllOutdoorCount As Integer
        ''' <summary>
        ''' Starts at 25, the standard SMTP port, until set.
        ''' </summary>
        Public Property DefaultSmtpPort As Integer = 25
        Public Property IsSupportedMulthSendAuthentication As Boolean
        Public Property IsSupportedSmtpConnectionSecurity As Boolean
        ''' <summary>
        ''' The unit lists start empty, so HasConnectableOutdoorFlags can search them at once. An
        ''' empty outdoor list makes it return False.
        ''' </summary>
        Public Property ConnectableOutdoorUnit As New List(Of UnitTypes)
        Public Property ConnectableIndoorUnit As New List(Of UnitTypes)
        Public Property ConnectableIndoorModel As New List(Of ModelTypes)
#End Region

        ''' <summary>
        ''' 接続できる室外機の種別のどれかが unit の全てのビットを持つ。
        ''' </summary>
        Public Function HasConnectableOutdoorFlags(ByVal unit As UnitTypes) As Boolean
            ' Bitwise test: an entry qualifies when it holds every bit of unit. With an entry of
            ' value 5 (bits 1 and 4), unit 4 matches, but unit 6 does not because bit 2 is
            ' missing. A unit with no bits matches any entry.
            Return Me.ConnectableOutdoorUnit.Exists(Function(connectable) (connectable And unit) = unit)
        End Function

        ''' <summary>
        ''' 追加ファイルを送れるか（形式があり、シークレットモード限定ならシークレットモードのとき）。
        ''' </summary>
        Public Function IsUploadableAdditionalFile(ByVal isSecretMode As Boolean) As Boolean
            ' Needs a non-empty extension list, and then either secret mode or no secret-mode
            ' restriction. For example, with extensions set, AdditionalFileInSecretModeOnly True
            ' and isSecretMode False, the result is False.
            Return Not String.IsNullOrEmpty(Me.AdditionalUploadFileExtensions) AndAlso (isSecretMode OrElse Not Me.AdditionalFileInSecretModeOnly)
        End Function

        ''' <summary>
        ''' ファイル名が追加できるファイルの形式のどれかに合う（大文字小文字を区別しない）。
        ''' </summary>
        Public Function IsAppendableFiles(ByVal fullName As String) As Boolean
            ' Only the file name is matched, so the folders in fullName never affect the result.
            Dim name As String = Path.GetFileName(fullName)
            For Each pattern As String In Me.AdditionalUploadFileExtensions.Split(";"c)
                ' Blank segments, such as the one left by a trailing ";", are skipped rather than
                ' turned into a pattern.
                If pattern.Trim().Length = 0 Then Continue For
                ' Escaping first makes every character literal, and then the escaped "*" and "?"
                ' are turned back into wildcards. The pattern is anchored at both ends. For
                ' example, "*.bmp" becomes "^.*\.bmp$", which matches "MAP.BMP" because of
                ' IgnoreCase.
                Dim expression As String = "^" & Regex.Escape(pattern.Trim()).Replace("\*", ".*").Replace("\?", ".") & "$"
                If Regex.IsMatch(name, expression, RegexOptions.IgnoreCase) Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function GetTemplateFullPath() As String
            ' The relative name is resolved against the application folder. Path.Combine returns
            ' TemplateFileName unchanged if it is already rooted.
            Return Path.Combine(AppUtils.GetAppPath(), Me.TemplateFileName)
        End Function

        Public Function GetAddressFullPath() As String
            ' MainWindow.OutputTemplateFiles copies the file at this path to the location the user
            ' chose in the save dialog.
            Return Path.Combine(AppUtils.GetAppPath(), Me.AddressFileName)
        End Function

        ''' <summary>
        ''' 128 グループ設定の方式の既定のタッチコントローラ連携設定。
        ''' </summary>
        Public Function GetTccLinkSetting(ByVal groupSetting As GroupSettingType) As TccLinkSetting
            ' A new object is built on every call from groupSetting alone. No property of this
            ' model is passed to it.
            Return New TccLinkSetting(groupSetting)
        End Function

        ''' <summary>
        ''' システム種別の BMS の既定値（Bms.xml）。無ければ Nothing。
        ''' </summary>
        Public Function GetBmsSetting() As BmsEntity
            ' Reads the BMS definitions through a new BmsManager on every call. Returns the first
            ' item whose SystemType equals this model's, or Nothing if none does. MainWindow
            ' passes the result to Execute when it opens imported settings.
            Return New Global.Midarel.Manager.BmsManager().Read().Items.Find(Function(bms) bms.SystemType = Me.SystemType)
        End Function

    End Class

End Namespace

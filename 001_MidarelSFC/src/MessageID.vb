Imports PSC.Framework.Attribute

''' <summary>
''' MidarelSFC のメッセージ ID（値が Messages.xml の Id）。ValueAttribute の付いた項目は、
''' アップロード・設定ダウンロード・パルス確認でコントローラとのやり取りの表示に使う
''' （OperationController.Messages のキー）。
''' </summary>
Public Enum MessageID

#Region "Ping"
    ''' <summary>
    ''' IDs are grouped by screen or operation in ranges: 14xx, 15xx, 19xx and 23xx.
    ''' </summary>
    PingStart = 1401
    PingSuccess = 1402
    PingStatistics = 1403
    PingTransmissionStatistics = 1404
#End Region

#Region "アップロード"
    OpenAdditionalFileFilter = 1410
    There_is_invalid_file_that_is_not_additional = 1411
    SystemTypeNotFound = 1412
    OpenFileFilterEX = 1413
    SelectStorageFolder = 1414
    ''' <summary>アップロード中の表示（{0} はシステム名と機種）</summary>
    <Value("Upload")> Upload = 1501
    ''' <summary>
    ''' The Messages key is the attribute text, not the member name. For example,
    ''' MonitoringCommunicating uses the key Pulse.
    ''' </summary>
    <Value("Connect")> Connect = 1502
    <Value("Download")> Download = 1503
    <Value("Complete")> Complete = 1504
#End Region

#Region "設定ダウンロード・パルス確認"
    ''' <summary>コントローラに設定ファイルが無い（{0} はシステム名と機種）</summary>
    <Value("CannotFoundFile")> CannotFoundFile = 1902
    ''' <summary>パルス確認中の表示（{0} はシステム名と機種）</summary>
    <Value("Pulse")> MonitoringCommunicating = 1903
    ''' <summary>
    ''' Error has no Value attribute, so it is not a key in OperationController.Messages.
    ''' </summary>
    [Error] = 1906
#End Region

#Region "設定画面"
    ConfirmChange = 2301
    ConfirmChangeInSimpleMode = 2302
    Error_AlreadySettingIpAddress = 2303
    Message_Saving = 2304
    Message_Error_SameAddress = 2305
    Message_FaultOutput = 2306
    Info_BoundSystemAlarmOutput = 2307
    ''' <summary>
    ''' Title_TitleForServerTabPage plus server numbers 0 to 8 reaches 2318. IDs 2311 to 2318 are
    ''' therefore left unused by other members.
    ''' </summary>
    Title_GeneralSignalOfServerList = 2308
    ''' <summary>名前の無いサーバの見出し（この値 + サーバ番号 0 ～ 8 の ID）</summary>
    Title_TitleForServerTabPage = 2310
#End Region

End Enum

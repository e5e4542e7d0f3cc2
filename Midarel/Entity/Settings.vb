Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 設定ファイルの内容（システム、サーバとインターフェース、室外機、ゾーンと室内機、ゾーン名称、
    ''' 階層、請求先、メール...）。SettingManager が読み書きする。
    ''' </summary>
    <Serializable()>
    Public Class Settings

        ''' <summary>ゲートウェイの最大数（ServerSettings は 1 ～ GatewayCount を使う）</summary>
        Public Const MaxGateway As Integer = 8
        ''' <summary>IO キットの最大数</summary>
        Public Const MaxIOKit As Integer = 4

#Region "機種"
        ''' <summary>
        ''' Starts as None; the ControllerSetting getter reads it, so ControllerSetting returns its
        ''' own separate entry until SystemType is TSC0, TSC1 or TSC128.
        ''' </summary>
        Public Property SystemType As SystemTypes = SystemTypes.None
        Public Property ServerType As ServerTypes = ServerTypes.None
        ''' <summary>機種モデルの番号（CorrespondenceModel.No）</summary>
        Public Property SystemModelNo As Integer
        Public Property CountryType As CountryTypes = CountryTypes.Japan
        ''' <summary>電源周波数（物件の情報）</summary>
        Public Property Frequency As Integer
        ''' <summary>顧客名（物件の情報）</summary>
        Public Property Customer As String = String.Empty
#End Region

        ''' <summary>
        ''' These sections start as new instances, so a freshly built Settings has no Nothing
        ''' section; TccLinkSetting starts in Normal mode with 8 children, No and Address 1 to 8.
        ''' </summary>
        Public Property SystemSetting As New SystemSetting()
        Public Property OptionSetting As New OptionSetting()
        Public Property BACnetSetting As New BACnetSetting()
        Public Property TccLinkSetting As New TccLinkSetting(GroupSettingType.Normal)
        Public Property MailSetting As New MailSettingEntity()

#Region "サーバとインターフェース"
        ''' <summary>サーバ（0 はメイン、1 ～ MaxGateway はゲートウェイ）</summary>
        Public Property ServerSettings As ServerSetting() = CreateServers(MaxGateway + 1, 0, "Server")
        ''' <summary>ゲートウェイ変換部</summary>
        Public Property GatawayServerSettings As ServerSetting() = CreateServers(MaxGateway, 1, "Gateway")
        ''' <summary>インテリジェントサーバ（0 ～ MaxGateway）</summary>
        Public Property IntelligentServerSettings As ServerSetting() = CreateServers(MaxGateway + 1, 0, "Server")
        ''' <summary>Web 変換部</summary>
        Public Property WebServerSetting As New ServerSetting(0, "Web")
        ''' <summary>
        ''' Backing store for ControllerSetting, returned only when SystemType is not one of the
        ''' three touch-screen controller types.
        ''' </summary>
        Private _controllerSetting As New ServerSetting(0, "Controller")
        ''' <summary>
        ''' コントローラ。タッチスクリーンコントローラ（TSC0/TSC1/TSC128）では ServerSettings(0)：
        ''' その確認がサーバー設定の 9 行目に示し、チャンネルの確認・DIO の貼り付けが読むコントローラと、
        ''' デマンドタブ・室内機の TCS-NET が読むサーバは同じもの。
        ''' </summary>
        Public Property ControllerSetting As ServerSetting
            Get
                ' For TSC0, TSC1 and TSC128 the controller and the main server are one object, so
                ' edits made through either property land in ServerSettings(0).
                Select Case Me.SystemType
                    Case SystemTypes.TSC0, SystemTypes.TSC1, SystemTypes.TSC128
                        Return Me.ServerSettings(0)
                End Select
                Return _controllerSetting
            End Get
            Set(ByVal value As ServerSetting)
                ' The stored value is returned by the getter only while SystemType is outside the
                ' three TSC types.
                _controllerSetting = value
            End Set
        End Property
        ''' <summary>準拠機種のコントローラ</summary>
        Public Property CompliantSetting As New ServerSetting(0, "Controller")
        Public Property ControllerBuildInSetting As New ControllerBuildInSetting()
        ''' <summary>
        ''' Four kits (MaxIOKit), with InterfaceNo 1 to 4.
        ''' </summary>
        Public Property IOKitSettings As IOKitInterface() = CreateIOKits()
#End Region

        Public Property OutdoorSettings As New OutdoorSettingCollection()

        ''' <summary>ゾーンの木の根（建物）</summary>
        Public Property ZoneSetting As New ZoneComposite()
        Public Property ZoneNameSetting As New ZoneNameSetting()
        Public Property LevelSetting As New LevelSetting()
        Public Property DemandCollection As New DemandCollection()
        Public Property DigitalIOEquipmentSettings As New List(Of DigitalIOEquipmentSetting)

        ' 制御通信（連動、オブジェクト、優先度、通信パートナー、外部デバイス）
        Public Property LinkControllers As New List(Of LinkControllerEntity)
        Public Property ControlObjects As New List(Of ControlObjectEntity)
        Public Property ControlPriorities As New List(Of ControlPriorityEntity)
        Public Property CommunicationPartners As New List(Of CommunicationPartnerEntity)
        Public Property ForeignDevices As New List(Of ForeignDeviceEntity)

        ''' <summary>アップロードで送った追加ファイル</summary>
        Public Property Logs As New List(Of String)

        ''' <summary>
        ''' Leaves SystemType as None and every section at its initializer.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' システム種別の新しい設定（内蔵 IO はその種別の既定）。
        ''' </summary>
        Public Sub New(ByVal systemType As SystemTypes)
            Me.SystemType = systemType
            ' Replaces the default ControllerBuildInSetting made by the field initializer with one
            ' built for systemType; all other sections keep their initial values.
            Me.ControllerBuildInSetting = New ControllerBuildInSetting(systemType)
        End Sub

        Public Function Clone() As Settings
            ' Copying is left to EntityCloner; ZoneNameSetting.Clone uses the same helper.
            Return EntityCloner.Clone(Me)
        End Function

        ''' <summary>
        ''' チャンネルの番号（室内機・接点機器の *Channel の値、0 は未設定）。サーバ i、インターフェース j、
        ''' チャンネル c の番号は ((i * 4) + j) * 8 + c + 1（設定画面の Web 変換・BACnet の確認と同じ式。
        ''' サーバにインターフェース 4 つ、インターフェースにチャンネル 8 つまで）。DIO とパルスは同じ番号で
        ''' （パルスは PowerMeterChannel とだけ比べる）、コントローラ内蔵・IO キット・IO コントローラの
        ''' 接点は種類ごとに別の範囲（10000 ずつ）にする。例: (1, 2, 3, Dio) は 52。
        ''' </summary>
        Public Function GetInterfaceUniqueNo(ByVal serverIndex As Integer, ByVal interfaceIndex As Integer, ByVal channelIndex As Integer, ByVal [function] As IFFunctions) As Integer
            ' Worked example: server 0, interface 0, channel 0 gives 1; with server indices 0 to 8
            ' the base number stays at or below ((8 * 4) + 3) * 8 + 7 + 1 = 288, well inside each
            ' 10000-wide band.
            Dim no As Integer = ((serverIndex * 4) + interfaceIndex) * 8 + channelIndex + 1
            ' Dio and PulseKWH fall to Case Else and keep the base number; for example (1, 2, 3,
            ' ControllerRelay) gives 10052 and (1, 2, 3, IoKitRelay) gives 20052.
            Select Case [function]
                Case IFFunctions.ControllerRelay
                    Return 10000 + no
                Case IFFunctions.IoKitRelay
                    Return 20000 + no
                Case IFFunctions.IoControllerRelay
                    Return 30000 + no
                Case Else
                    Return no
            End Select
        End Function

        Private Shared Function CreateServers(ByVal count As Integer, ByVal firstNo As Integer, ByVal name As String) As ServerSetting()
            ' VB sizes arrays by upper bound, hence count - 1 for count elements.
            Dim servers(count - 1) As ServerSetting
            For i As Integer = 0 To count - 1
                ' Entries are numbered from firstNo and named name plus number: count 9 from 0
                ' gives Server0 to Server8, count 8 from 1 gives Gateway1 to Gateway8, so a
                ' gateway's array index is its number minus 1.
                servers(i) = New ServerSetting(firstNo + i, String.Format("{0}{1}", name, firstNo + i))
            Next
            Return servers
        End Function

        Private Shared Function CreateIOKits() As IOKitInterface()
            Dim kits(MaxIOKit - 1) As IOKitInterface
            For i As Integer = 0 To MaxIOKit - 1
                ' Each kit gets ServerSetting.ChannelCount channels and a 1-based InterfaceNo, so
                ' kit index 0 is interface 1.
                kits(i) = New IOKitInterface(ServerSetting.ChannelCount) With {.InterfaceNo = i + 1}
            Next
            Return kits
        End Function

    End Class

End Namespace

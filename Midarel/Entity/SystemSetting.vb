Namespace Entity

    ''' <summary>
    ''' システムの設定（SystemConfigurationWindow の shtSystem の各行）。
    ''' SystemSettingRows のメンバー名で書き込む行（ReflectionUtils.SetPropertyValue）は、
    ''' そのメンバーと同じ名前のプロパティを持つ。
    ''' </summary>
    <Serializable()>
    Public Class SystemSetting

        ''' <summary>連絡先の数（Contact01 ～ Contact10）</summary>
        Public Const ContactCount As Integer = 10

#Region "基本"
        ''' <summary>
        ''' Every String property here starts as an empty string, and Contacts is filled with empty
        ''' strings, so a new SystemSetting holds no Nothing text.
        ''' </summary>
        Public Property BuildingName As String = String.Empty
        Public Property ControllerNo As ControllerNoTypes = ControllerNoTypes.No1
        ''' <summary>
        ''' Permission settings with an initializer start as Prohibition; enum settings without one
        ''' start at their zero value.
        ''' </summary>
        Public Property IntegrationServer As Permissions = Permissions.Prohibition
        ''' <summary>
        ''' Not bounded here, although Settings allocates room for MaxGateway (8) gateways.
        ''' </summary>
        Public Property GatewayCount As Integer
        Public Property ControllerBuiltInIO As Permissions = Permissions.Prohibition
        ''' <summary>
        ''' Likewise unchecked here; Settings allocates MaxIOKit (4) IO kits.
        ''' </summary>
        Public Property IOKitCount As Integer
        Public Property IndoorUnitCount As Integer
        Public Property DailyReport As Date = Date.MinValue
        ''' <summary>
        ''' Starts at 1 while the other numeric settings start at 0.
        ''' </summary>
        Public Property MonthlyReport As Integer = 1
        Public Property LinkageLockCentralizedControl As CentralizedControlTypes
        Public Property DateTimeFormat As DateTimeFormats
        Public Property FirstDayOfWeek As FirstDayOfWeeks
        Public Property ScheduleOperationCentralizedControl As CentralizedControlTypes
        Public Property ScheduleSettingUnit As ScheduleSettingUnits
        Public Property SimpleSettingMode As Permissions = Permissions.Prohibition
        ''' <summary>
        ''' GroupSettingType, Normal (0) or Group128 (1): the same type TccLinkSetting uses to pick
        ''' 8 or 16 children.
        ''' </summary>
        Public Property TouchController128GroupSetting As GroupSettingType
        Public Property EnergyMonitoring As EnergyMonitorings = EnergyMonitorings.None
        Public Property PulseConstants As Permissions = Permissions.Prohibition
        Public Property DivideType As DivideTypes
        Public Property ReportByBill As Permissions = Permissions.Prohibition
        Public Property FilterSignView As Permissions = Permissions.Prohibition
        Public Property WholeBuildingDisplayMode As WholeBuildingDisplayModes
        Public Property NumberOfBlockDisplayButtons As Integer
        Public Property NumberOfTenantDisplayButtons As Integer
        Public Property NumberOfAreaDisplayButtons As Integer
        Public Property NumberOfRCGroupIndoorDisplayButtons As Integer
        Public Property BackLightSaveCount As Integer
#End Region

#Region "128 グループ名称（行の名前で書き込む）"
        ''' <summary>
        ''' These eight names are matched to rows by exact property name through reflection, so
        ''' renaming or renumbering any of them stops its row from being written.
        ''' </summary>
        Public Property Group128Name01 As String = String.Empty
        Public Property Group128Name02 As String = String.Empty
        Public Property Group128Name03 As String = String.Empty
        Public Property Group128Name04 As String = String.Empty
        Public Property Group128Name05 As String = String.Empty
        Public Property Group128Name06 As String = String.Empty
        Public Property Group128Name07 As String = String.Empty
        Public Property Group128Name08 As String = String.Empty
#End Region

#Region "言語・温度"
        ''' <summary>コードファイルの言語（Language の行と Code file language の行が書く）</summary>
        Public Property CodeFileLanguage As String = String.Empty
        ''' <summary>
        ''' Temperature display defaults to TemperatureIntervals.One and Celsius; the graph minimum
        ''' and maximum both start at 0 and are not checked against each other here.
        ''' </summary>
        Public Property TemperatureInterval As TemperatureIntervals = TemperatureIntervals.One
        Public Property TemperatureUnit As TemperatureUnits = TemperatureUnits.Celsius
        Public Property TemperatureGraphDisplayMinimum As Integer
        Public Property TemperatureGraphDisplayMaximum As Integer
        Public Property SignalLogic As Permissions = Permissions.Prohibition
#End Region

#Region "制御（行の名前で書き込む）"
        ''' <summary>
        ''' Row writes find these properties by name, so their names must keep matching the
        ''' SystemSettingRows members.
        ''' </summary>
        Public Property WhetherAirPurifierAndIsCopy As ProcessFunction
        Public Property WhetherRescueControl As ProcessFunction
        Public Property TaskForForcePileOff As ReturnMethod
        Public Property TaskForForcePileOn As ReturnMethod
        ''' <summary>
        ''' The three priorities and LoadControlMax start at 0; no range is enforced in this class.
        ''' </summary>
        Public Property PriorityOfFunctionLock As Integer
        Public Property PriorityOfEvent As Integer
        Public Property PriorityOfEmergencyInstruction As Integer
        Public Property LoadControlMax As Integer

        ''' <summary>イベントの優先度（shtSystem の PriorityOfEvent の行）</summary>
        <Xml.Serialization.XmlIgnore()>
        Public Property EventPriority As Integer
            Get
                ' EventPriority has no storage of its own: get and set pass through to
                ' PriorityOfEvent, so the two can never differ, and XmlIgnore keeps the value from
                ' being written twice to XML.
                Return Me.PriorityOfEvent
            End Get
            Set(ByVal value As Integer)
                Me.PriorityOfEvent = value
            End Set
        End Property

        ''' <summary>
        ''' The Together flags default to Prohibition; TogetherRemoteMonitoringType starts at its
        ''' enum's zero value.
        ''' </summary>
        Public Property TogetherSmartManager As Permissions = Permissions.Prohibition
        Public Property TogetherTouchController As Permissions = Permissions.Prohibition
        Public Property TogetherRemoteMonitoring As Permissions = Permissions.Prohibition
        Public Property TogetherRemoteMonitoringType As TogetherSystemType
        Public Property AllowControlSettingByCentralizedControl As Permissions = Permissions.Prohibition
        Public Property WhetherTCPower As Permissions = Permissions.Prohibition
        Public Property AllowForcePileOffControl As Permissions = Permissions.Prohibition
        Public Property ToEnergySavingControlForThe As Permissions = Permissions.Prohibition
        Public Property AlarmEmission As Permissions = Permissions.Prohibition
        Public Property AllowedChangeMode As Permissions = Permissions.Prohibition
        ''' <summary>Web の再起動時刻（監視開始日時の行）</summary>
        Public Property WebRebootTime As DateTime = DateTime.MinValue
        ''' <summary>
        ''' Plain Boolean flags start False.
        ''' </summary>
        Public Property InterfaceSettingOfDemandControl As Boolean
        Public Property ClockBreakWithNoTouchAutomaticallyInReleasingTimer As Boolean
#End Region

#Region "詳細設定"
        ''' <summary>
        ''' The detailed settings start at 0 or Prohibition, with DetailSettingMode defaulting to
        ''' Normal.
        ''' </summary>
        Public Property ExpansionObjectType As Integer
        Public Property IntervalAroundTheTime As Integer
        Public Property LoadControlAccumulationPeriod As Integer
        Public Property AllowedDualSetPointSchedule As Permissions = Permissions.Prohibition
        Public Property EnabledWindVelocity5Speed As Permissions = Permissions.Prohibition
        Public Property DetailSettingMode As SettingModeType = SettingModeType.Normal
#End Region

#Region "ID・連絡先"
        Public Property LocalID As String = String.Empty
        ''' <summary>
        ''' ContactCount (10) elements when newly built.
        ''' </summary>
        Public Property Contacts As String() = CreateContacts()
#End Region

        Private Shared Function CreateContacts() As String()
            ' A new String array holds Nothing in every slot; the loop swaps each for an empty
            ' string.
            Dim contacts(ContactCount - 1) As String
            For i As Integer = 0 To ContactCount - 1
                contacts(i) = String.Empty
            Next
            Return contacts
        End Function

    End Class

End Namespace

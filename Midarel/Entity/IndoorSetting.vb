Namespace Entity

    ''' <summary>
    ''' 室内機の設定（shtIndoor の 1 行、ゾーンの木の葉）。
    ''' </summary>
    <Serializable()>
    Public Class IndoorSetting
        Inherits ZoneComponent

        ''' <summary>室内機の番号</summary>
        Public Property No As Integer

#Region "接続"
        ''' <summary>サーバ番号（ServerSetting.No）</summary>
        Public Property Server As Integer
        ''' <summary>
        ''' Server, InterfaceNo and LineAddress together decide which parent outdoor unit
        ''' OutdoorSettingCollection connects this unit to.
        ''' </summary>
        Public Property InterfaceNo As Integer
        Public Property CentralAddress As Integer
        ''' <summary>
        ''' LineAddress must equal the outdoor unit's value as well, or no connection is found.
        ''' </summary>
        Public Property LineAddress As Integer
#End Region

#Region "機種"
        ''' <summary>
        ''' Model and unit type start as Undefined, so IsCustom is False until a unit type is
        ''' chosen.
        ''' </summary>
        Public Property ModelType As ModelTypes = ModelTypes.Undefined
        Public Property CapacityNo As Integer
        Public Property UnitType As UnitTypes = UnitTypes.Undefined
        ''' <summary>
        ''' ModelNo and CapacityNo start at 0; the names start as empty strings.
        ''' </summary>
        Public Property ModelNo As Integer
        Public Property ModelName As String = String.Empty
        Public Property UnitName As String = String.Empty
        ''' <summary>親機（LOSSNAY の連動の親）</summary>
        Public Property IsParent As Boolean = True
        ''' <summary>
        ''' カスタム室内機（機種選択のカスタム：ユニット種別 SMMS_e_C で、パッケージの機種 19 以外）。
        ''' 選んだ機種から決まる（設定画面は UnitType と ModelType を入れた直後にこれを見る）。
        ''' </summary>
        Public ReadOnly Property IsCustom As Boolean
            Get
                ' E.g. UnitType SMMS_e_C with ModelType 19 gives False and with any other model
                ' number True; any other unit type always gives False.
                Return Me.UnitType = UnitTypes.SMMS_e_C AndAlso CInt(Me.ModelType) <> PackageModelNo
            End Get
        End Property
        ''' <summary>パッケージ（機種選択のパッケージ）の機種番号</summary>
        Private Const PackageModelNo As Integer = 19
        ''' <summary>
        ''' IsMulti and IsGeneric both start False.
        ''' </summary>
        Public Property IsMulti As Boolean
        Public Property IsGeneric As Boolean
#End Region

#Region "番号"
        ''' <summary>
        ''' LocalSerialNo, ModelID and OutdoorUnitNo start at 0.
        ''' </summary>
        Public Property LocalSerialNo As Integer
        ''' <summary>
        ''' A parent's ModelID is the number its children store in ParentID, which FamilyID relies
        ''' on.
        ''' </summary>
        Public Property ModelID As Integer
        ''' <summary>親機の ModelID（0 は親機なし）</summary>
        Public Property ParentID As Integer
        ''' <summary>接続する室外機の LocalSerialNo</summary>
        Public Property OutdoorUnitNo As Integer
#End Region

#Region "チャンネル（Settings.GetInterfaceUniqueNo の値、0 は未設定）"
        ''' <summary>
        ''' All channel links start at 0, so a new indoor unit is bound to no door lock, fire alarm,
        ''' demand or other input.
        ''' </summary>
        Public Property DoorLockChannel As Integer
        Public Property FireAlarmChannel As Integer
        Public Property DemandChannel As Integer
        Public Property PowerOutageChannel As Integer
        Public Property SecurityChannel As Integer
        Public Property PrivatePowerGenerationChannel As Integer
        Public Property GeneralChannel As Integer
        ''' <summary>
        ''' PowerMeterChannel follows the same rule; DemandLevel below starts at -1 rather than 0.
        ''' </summary>
        Public Property PowerMeterChannel As Integer
        ''' <summary>デマンドのレベル（-1 は未設定）</summary>
        Public Property DemandLevel As Integer = -1
#End Region

#Region "ゾーン名称の番号（ZoneNameEntity.No、0 は未設定）"
        ''' <summary>
        ''' All three start at 0, so a new unit is placed under no named floor, tenant or area.
        ''' </summary>
        Public Property FloorNo As Integer
        Public Property TenantNo As Integer
        Public Property AreaNo As Integer
#End Region

        ''' <summary>
        ''' File writing starts as Permission.
        ''' </summary>
        Public Property FileWrite As Permissions = Permissions.Permission
        ''' <summary>
        ''' Both general purpose values start at 0.
        ''' </summary>
        Public Property GeneralPurposeInterfaceIndoor As Double
        Public Property GeneralPurposeInterfaceOutdoor As Double
        ''' <summary>
        ''' Each unit gets its own ControlLinkEntity, which creates its own Mode, so
        ''' ControlLink.Mode is never Nothing on a new instance.
        ''' </summary>
        Public Property ControlLink As New ControlLinkEntity()

        ''' <summary>
        ''' 連動の家族の番号（親機は自分の ModelID、子機は ParentID）。
        ''' </summary>
        Friend ReadOnly Property FamilyID As Integer
            Get
                ' Parent and children share one number: a parent with ModelID 5 gives 5, and a
                ' child with ParentID 5 also gives 5. A new instance is a parent with ModelID 0,
                ' so it gives 0.
                Return If(Me.IsParent, Me.ModelID, Me.ParentID)
            End Get
        End Property

    End Class

End Namespace

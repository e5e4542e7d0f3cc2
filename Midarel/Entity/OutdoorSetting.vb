Namespace Entity

    ''' <summary>
    ''' 室外機の設定（shtOutdoor の 1 行）。組み合わせ機種の子機は親機の No を ParentID に持つ。
    ''' </summary>
    <Serializable()>
    Public Class OutdoorSetting

        ''' <summary>室外機の番号</summary>
        Public Property No As Integer

        ''' <summary>サーバ番号（ServerSetting.No）</summary>
        Public Property Server As Integer
        Public Property InterfaceNo As Integer
        ''' <summary>
        ''' Server, InterfaceNo and LineAddress must all equal an indoor unit's values for
        ''' OutdoorSettingCollection to connect them.
        ''' </summary>
        Public Property LineAddress As Integer

        ''' <summary>
        ''' Unit type starts as None and CapacityNo at 0.
        ''' </summary>
        Public Property UnitType As UnitTypes = UnitTypes.None
        Public Property CapacityNo As Integer
        ''' <summary>組み合わせ機種の形式（OutdoorCapacity.Name）</summary>
        Public Property CombinatedModel As String = String.Empty
        Public Property ModelName As String = String.Empty
        Public Property ModelNo As Integer
        Public Property UnitName As String = String.Empty

        ''' <summary>
        ''' LocalSerialNo starts at 0; a new unit is its own parent, so ParentID also starts at 0.
        ''' </summary>
        Public Property LocalSerialNo As Integer
        ''' <summary>親機の No（親機は 0）</summary>
        Public Property ParentID As Integer
        ''' <summary>
        ''' PowerMeterChannel starts at 0, and DemandLevel below at -1.
        ''' </summary>
        Public Property PowerMeterChannel As Integer
        ''' <summary>デマンドのレベル（-1 は未設定）</summary>
        Public Property DemandLevel As Integer = -1
        ''' <summary>
        ''' File writing starts as Permission.
        ''' </summary>
        Public Property FileWrite As Permissions = Permissions.Permission
        Public Property IsMulti As Boolean
        ''' <summary>
        ''' A new outdoor unit is a parent; only parents are returned by GetConnectedOutdoorSetting,
        ''' so clearing this hides the unit from indoor connection lookups.
        ''' </summary>
        Public Property IsParent As Boolean = True

    End Class

End Namespace

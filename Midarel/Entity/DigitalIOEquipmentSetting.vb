Namespace Entity

    ''' <summary>
    ''' 接点機器（shtDigitalIOEquipment の 1 行）。チャンネルは Settings.GetInterfaceUniqueNo の値（0 は未設定）。
    ''' </summary>
    <Serializable()>
    Public Class DigitalIOEquipmentSetting

        ''' <summary>
        ''' All channel fields start at 0, so a new equipment row has no monitoring, output, input
        ''' or meter channel linked.
        ''' </summary>
        Public Property DeviceOperationMonitoringChannel As Integer
        Public Property DeviceAlarmMonitoringChannel As Integer
        Public Property DeviceOperationOutputChannel As Integer
        Public Property DeviceProhibitedHandOutputChannel As Integer
        Public Property EquipmentName As String = String.Empty
        ''' <summary>
        ''' FloorNo, TenantNo and AreaNo also start at 0.
        ''' </summary>
        Public Property FloorNo As Integer
        Public Property TenantNo As Integer
        Public Property AreaNo As Integer
        Public Property DoorLockChannel As Integer
        Public Property FireAlarmChannel As Integer
        Public Property InputStopChannel As Integer
        Public Property InputOperationChannel As Integer
        Public Property OutputAlarmChannel As Integer
        Public Property OutputOperationChannel As Integer
        Public Property PowerMeterChannel As Integer
        ''' <summary>
        ''' PowerFactor starts at 1.0, the only numeric field here that does not start at 0.
        ''' </summary>
        Public Property PowerFactor As Double = 1.0
        ''' <summary>
        ''' EquipmentNumber starts at 0; nothing in this class assigns it.
        ''' </summary>
        Public Property EquipmentNumber As Integer

    End Class

End Namespace

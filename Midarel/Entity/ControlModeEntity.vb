Namespace Entity

    ''' <summary>
    ''' 室内機の制御連携の初期の運転モードと設定温度。
    ''' </summary>
    <Serializable()>
    Public Class ControlModeEntity

        Public Property TemperatureUnit As TemperatureUnits = TemperatureUnits.Celsius

        Public Property SetTemperature As Double

    End Class

End Namespace

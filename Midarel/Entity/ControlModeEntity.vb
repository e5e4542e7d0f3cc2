Namespace Entity

    ''' <summary>
    ''' 室内機の制御連携の初期の運転モードと設定温度。
    ''' </summary>
    <Serializable()>
    Public Class ControlModeEntity

        Public Property TemperatureUnit As TemperatureUnits = TemperatureUnits.Celsius

        Public Property SetTemperature As Double
        ''' <summary>暖房の設定温度</summary>
        Public Property HeatSetTemperature As Double
        ''' <summary>運転モード（0 なし、1 冷房、2 暖房、3 自動、4 除湿、5 送風）</summary>
        Public Property OperationMode As Integer

    End Class

End Namespace

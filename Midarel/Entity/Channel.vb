Namespace Entity

    ''' <summary>
    ''' インターフェースの 1 チャンネル（接点）。
    ''' </summary>
    <Serializable()>
    Public Class Channel

        ''' <summary>チャンネルの機能</summary>
        Public Property IOFunction As IOFunctions = IOFunctions.None

        ''' <summary>チャンネル名</summary>
        Public Property Name As String = String.Empty

        ''' <summary>表示名（パルスの表示名、大文字小文字を区別せずに一意）</summary>
        Public Property DisplayName As String = String.Empty

        ''' <summary>パルス定数（0.1 ～ 99.9）</summary>
        Public Property PulseConstants As Double = 1.0

        ''' <summary>電力量計のシリアル番号</summary>
        Public Property SerialNo As Integer

        ''' <summary>入力の信号論理</summary>
        Public Property SignalLogic As SignalLogics = SignalLogics.Normal

        ''' <summary>汎用入力の信号論理</summary>
        Public Property GeneralSignal As SignalLogics = SignalLogics.Normal

    End Class

End Namespace

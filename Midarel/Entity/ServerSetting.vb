Namespace Entity

    ''' <summary>
    ''' サーバ（Web 変換部、ゲートウェイ変換部、コントローラ）の設定とそのインターフェース。
    ''' 各インターフェースの配列は最大数で作り、使う数は *Count が持つ。
    ''' </summary>
    <Serializable()>
    Public Class ServerSetting

        ''' <summary>TCS-NET インターフェースの最大数</summary>
        Public Const MaxTcsNetInterface As Integer = 8
        ''' <summary>DIO インターフェースの最大数（チャンネルの番号の式が 4 つまで）</summary>
        Public Const MaxDigitalIOInterface As Integer = 4
        ''' <summary>パルスインターフェースの最大数（チャンネルの番号の式が 4 つまで）</summary>
        Public Const MaxPulseInterface As Integer = 4
        ''' <summary>内蔵 IO インターフェースの数</summary>
        Public Const BuiltInIOInterfaceCount As Integer = 1
        ''' <summary>インターフェース 1 つのチャンネル数</summary>
        Public Const ChannelCount As Integer = 8

        ''' <summary>サーバ番号（室内機・室外機の Server の値）</summary>
        Public Property No As Integer

        Public Property Name As String = String.Empty

        ''' <summary>マスター名（サーバ選択に表示する名前）</summary>
        Public Property MasterName As String = String.Empty

        Public Property IPAddress As String = "0.0.0.0"

        Public Property SubnetMask As String = "255.255.255.0"

        Public Property DefaultGateway As String = "0.0.0.0"

        Public Property TcsNetCount As Integer

        Public Property TcsNetInterface As RelayInterface() = CreateInterfaces(MaxTcsNetInterface, 0)

        Public Property DigitalIOCount As Integer

        Public Property DigitalIOInterface As RelayInterface() = CreateInterfaces(MaxDigitalIOInterface, ChannelCount)

        ''' <summary>パルス（Modbus）インターフェースの数</summary>
        Public Property PulseCount As Integer

        Public Property PulseInterface As RelayInterface() = CreateInterfaces(MaxPulseInterface, ChannelCount)

        Public Property BuiltInIOInterface As RelayInterface() = CreateInterfaces(BuiltInIOInterfaceCount, ChannelCount)

        Public Sub New()
        End Sub

        Public Sub New(ByVal no As Integer, ByVal name As String)
            Me.No = no
            Me.Name = name
            Me.MasterName = name
        End Sub

        ''' <summary>
        ''' 内蔵 IO のチャンネルを全て未使用に戻す。
        ''' </summary>
        Public Sub BuiltInIOInterfaceClear()
            Me.BuiltInIOInterface = CreateInterfaces(BuiltInIOInterfaceCount, ChannelCount)
        End Sub

        ''' <summary>
        ''' インターフェースを作る。アドレスは 1 から順に振る。
        ''' </summary>
        Friend Shared Function CreateInterfaces(ByVal count As Integer, ByVal channelCount As Integer) As RelayInterface()
            Dim interfaces(count - 1) As RelayInterface
            For i As Integer = 0 To count - 1
                interfaces(i) = New RelayInterface(channelCount) With {.InterfaceNo = i + 1}
            Next
            Return interfaces
        End Function

    End Class

End Namespace

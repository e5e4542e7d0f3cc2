Namespace Entity

    ''' <summary>
    ''' サーバ（Web 変換部、ゲートウェイ変換部、コントローラ）の設定とそのインターフェース。
    ''' 各インターフェースの配列は既定の数で作り、使う数は *Count が持つ（既定より多ければ足す）。
    ''' </summary>
    <Serializable()>
    Public Class ServerSetting

        ''' <summary>TCS-NET インターフェースの既定の数</summary>
        Public Const MaxTcsNetInterface As Integer = 8
        ''' <summary>DIO インターフェースの既定の数（チャンネルの番号はサーバごとに 4 つまで一意）</summary>
        Public Const MaxDigitalIOInterface As Integer = 4
        ''' <summary>パルスインターフェースの既定の数（チャンネルの番号はサーバごとに 4 つまで一意）</summary>
        Public Const MaxPulseInterface As Integer = 4
        ''' <summary>内蔵 IO インターフェースの数</summary>
        Public Const BuiltInIOInterfaceCount As Integer = 1
        ''' <summary>インターフェース 1 つのチャンネル数</summary>
        Public Const ChannelCount As Integer = 8

        ''' <summary>
        ''' The counts start at 0 while the arrays already hold their default numbers of interfaces,
        ''' so a count and its array length can differ.
        ''' </summary>
        Private _tcsNetCount As Integer
        Private _digitalIOCount As Integer
        Private _pulseCount As Integer

        ''' <summary>サーバ番号（室内機・室外機の Server の値）</summary>
        Public Property No As Integer

        Public Property Name As String = String.Empty

        ''' <summary>マスター名（サーバ選択に表示する名前）</summary>
        Public Property MasterName As String = String.Empty

        Public Property IPAddress As String = "0.0.0.0"

        Public Property SubnetMask As String = "255.255.255.0"

        Public Property DefaultGateway As String = "0.0.0.0"

        ''' <summary>使う TCS-NET インターフェースの数（インターフェースが足りなければ足す）</summary>
        Public Property TcsNetCount As Integer
            Get
                Return _tcsNetCount
            End Get
            Set(ByVal value As Integer)
                ' Stores the count first, then grows the array; a lower count never shrinks it, so
                ' interfaces beyond the count keep their settings.
                _tcsNetCount = value
                ' TCS-NET interfaces are built with 0 channels, so added ones have empty Channels.
                Me.TcsNetInterface = Extend(Me.TcsNetInterface, value, 0)
            End Set
        End Property

        ''' <summary>
        ''' Eight TCS-NET interfaces, addressed 1 to 8, with no channels.
        ''' </summary>
        Public Property TcsNetInterface As RelayInterface() = CreateInterfaces(MaxTcsNetInterface, 0)

        ''' <summary>使う DIO インターフェースの数（インターフェースが足りなければ足す）</summary>
        Public Property DigitalIOCount As Integer
            Get
                Return _digitalIOCount
            End Get
            Set(ByVal value As Integer)
                _digitalIOCount = value
                ' E.g. DigitalIOCount = 6 on the default four interfaces adds addresses 5 and 6
                ' with 8 channels each; DigitalIOCount = 2 keeps all four.
                Me.DigitalIOInterface = Extend(Me.DigitalIOInterface, value, ChannelCount)
            End Set
        End Property

        Public Property DigitalIOInterface As RelayInterface() = CreateInterfaces(MaxDigitalIOInterface, ChannelCount)

        ''' <summary>使うパルス（Modbus）インターフェースの数（インターフェースが足りなければ足す）</summary>
        Public Property PulseCount As Integer
            Get
                Return _pulseCount
            End Get
            Set(ByVal value As Integer)
                _pulseCount = value
                ' Same growth rule as DIO: added pulse interfaces get 8 channels and the next
                ' addresses.
                Me.PulseInterface = Extend(Me.PulseInterface, value, ChannelCount)
            End Set
        End Property

        ''' <summary>
        ''' Four pulse interfaces, addressed 1 to 4, with 8 channels each.
        ''' </summary>
        Public Property PulseInterface As RelayInterface() = CreateInterfaces(MaxPulseInterface, ChannelCount)

        ''' <summary>
        ''' One built-in interface, address 1, with 8 channels.
        ''' </summary>
        Public Property BuiltInIOInterface As RelayInterface() = CreateInterfaces(BuiltInIOInterfaceCount, ChannelCount)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' MasterName starts equal to the name, and the counts stay at 0.
        ''' </summary>
        Public Sub New(ByVal no As Integer, ByVal name As String)
            Me.No = no
            Me.Name = name
            Me.MasterName = name
        End Sub

        ''' <summary>
        ''' 内蔵 IO のチャンネルを全て未使用に戻す。
        ''' </summary>
        Public Sub BuiltInIOInterfaceClear()
            ' Replaces the whole array instead of resetting each channel, so a reference kept to
            ' an old interface no longer belongs to this setting.
            Me.BuiltInIOInterface = CreateInterfaces(BuiltInIOInterfaceCount, ChannelCount)
        End Sub

        ''' <summary>
        ''' count 個に満たなければ、続きのアドレスのインターフェースを足した配列を返す。
        ''' </summary>
        Private Shared Function Extend(ByVal interfaces As RelayInterface(), ByVal count As Integer, ByVal channelCount As Integer) As RelayInterface()
            ' Returns the same array unchanged when it is Nothing or already has count or more
            ' entries, which includes a count of 0 or less.
            If interfaces Is Nothing OrElse interfaces.Length >= count Then
                Return interfaces
            End If
            Dim extended(count - 1) As RelayInterface
            ' Existing interfaces stay the same objects; only the added tail is new.
            Array.Copy(interfaces, extended, interfaces.Length)
            For i As Integer = interfaces.Length To count - 1
                ' New addresses follow from the index: index 4 gets InterfaceNo 5, whatever
                ' addresses the copied interfaces carry.
                extended(i) = New RelayInterface(channelCount) With {.InterfaceNo = i + 1}
            Next
            Return extended
        End Function

        ''' <summary>
        ''' インターフェースを作る。アドレスは 1 から順に振る。
        ''' </summary>
        Friend Shared Function CreateInterfaces(ByVal count As Integer, ByVal channelCount As Integer) As RelayInterface()
            ' An upper bound of count - 1 gives count slots; a count of 0 gives an empty array.
            Dim interfaces(count - 1) As RelayInterface
            For i As Integer = 0 To count - 1
                ' Addresses run from 1 to count in array order.
                interfaces(i) = New RelayInterface(channelCount) With {.InterfaceNo = i + 1}
            Next
            Return interfaces
        End Function

    End Class

End Namespace

Namespace Utility

    ''' <summary>
    ''' 文字列・アドレス文字列のチェックを行う。
    ''' </summary>
    Public NotInheritable Class StringUtility

        ''' <summary>
        ''' The constructor is private, so the class cannot be instantiated and every member is
        ''' called through the class name.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 除外文字（exclusion の各文字）か制御文字（改行・タブなど）が含まれていれば True。
        ''' 制御文字は設定ファイルにも定義ファイルの 1 行にも入らないので、どのシステムでも除外する。
        ''' </summary>
        Public Shared Function HasExclusionCharacter(ByVal exclusion As String, ByVal value As String, ByVal systemType As SystemTypes) As Boolean
            ' A null or empty value has no characters to test, so it passes.
            If String.IsNullOrEmpty(value) Then Return False
            For Each c As Char In value
                ' Control characters are tested first and apart from the exclusion list, so tabs
                ' and line breaks are rejected even when exclusion is null or empty.
                If Char.IsControl(c) Then Return True
                ' Each character is looked up in exclusion. For example, with exclusion "/:" the
                ' value "a:b" returns True at the colon.
                If Not String.IsNullOrEmpty(exclusion) AndAlso exclusion.IndexOf(c) >= 0 Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' ドット区切り 4 つの 0～255 の数値なら True。
        ''' </summary>
        Public Shared Function CheckValidIpAddress(ByVal address As String) As Boolean
            ' The address is valid exactly when ToBytes can parse it: four dot-separated parts,
            ' each 1 to 3 ASCII digits, with a value of 255 or less.
            Return ToBytes(address) IsNot Nothing
        End Function

        ''' <summary>
        ''' サブネットマスク（上位から 1 が連続し、0.0.0.0 でも 255.255.255.255 でもない）なら True。
        ''' </summary>
        Public Shared Function CheckValidSubnetMask(ByVal mask As String) As Boolean
            ' The mask must first parse as an address. A malformed string is rejected before any
            ' bit test.
            Dim bytes As Byte() = ToBytes(mask)
            If bytes Is Nothing Then Return False
            Dim value As UInteger = ToUInteger(bytes)
            ' A value of 0 and a value of all ones are both refused here. Refusing 0 also keeps
            ' inverted + 1 within UInteger in the test below.
            If value = 0UI OrElse value = UInteger.MaxValue Then Return False
            ' 1 の後ろに 0 だけが続く形：反転して 1 足すと 2 のべき乗になる
            Dim inverted As UInteger = Not value
            Return (inverted And (inverted + 1UI)) = 0UI
        End Function

        ''' <summary>
        ''' デフォルトゲートウェイが IP アドレスと同じネットワークにあり、
        ''' ネットワークアドレス・ブロードキャストアドレス・IP アドレス自身でなければ True。
        ''' ゲートウェイが空か 0.0.0.0（サーバの既定値、設定しない）なら True。
        ''' </summary>
        Public Shared Function CheckValidDefaultGateway(ByVal ipAddress As String, ByVal subnetMask As String, ByVal defaultGateway As String) As Boolean
            If String.IsNullOrEmpty(defaultGateway) OrElse defaultGateway = "0.0.0.0" Then Return True
            Dim ip As Byte() = ToBytes(ipAddress)
            Dim mask As Byte() = ToBytes(subnetMask)
            Dim gateway As Byte() = ToBytes(defaultGateway)
            ' If any of the three strings fails to parse, the gateway is invalid.
            If ip Is Nothing OrElse mask Is Nothing OrElse gateway Is Nothing Then Return False
            Dim ipValue As UInteger = ToUInteger(ip)
            Dim maskValue As UInteger = ToUInteger(mask)
            Dim gatewayValue As UInteger = ToUInteger(gateway)
            If (ipValue And maskValue) <> (gatewayValue And maskValue) Then Return False
            ' The mask is not checked as a contiguous subnet mask here; its bits are simply
            ' applied as given.
            Dim host As UInteger = gatewayValue And Not maskValue
            If host = 0UI OrElse host = (Not maskValue) Then Return False
            ' The gateway must also be a different host from the IP address itself.
            Return gatewayValue <> ipValue
        End Function

        ''' <summary>
        ''' プライベートアドレス（10.0.0.0/8, 172.16.0.0/12, 192.168.0.0/16）なら True。
        ''' </summary>
        Public Shared Function CheckPrivateSegmentAddress(ByVal address As String) As Boolean
            Dim bytes As Byte() = ToBytes(address)
            If bytes Is Nothing Then Return False
            Return bytes(0) = 10 OrElse
                   (bytes(0) = 172 AndAlso bytes(1) >= 16 AndAlso bytes(1) <= 31) OrElse
                   (bytes(0) = 192 AndAlso bytes(1) = 168)
        End Function

        ''' <summary>
        ''' 末尾の数字を 1 減らす（桁数は保つ。"A010" → "A009"）。末尾が数字でない・0 なら元の文字列。
        ''' </summary>
        Public Shared Function DecrementString(ByVal value As String) As String
            If String.IsNullOrEmpty(value) Then Return value
            Dim start As Integer = value.Length
            ' The scan walks back from the end over the run of trailing digits, leaving start at
            ' the first of them.
            While start > 0 AndAlso Char.IsDigit(value(start - 1))
                start -= 1
            End While
            ' Without trailing digits, start never moves, and the string comes back unchanged.
            If start = value.Length Then Return value
            Dim digits As String = value.Substring(start)
            ' Decimal holds far longer digit runs than Integer.
            Dim number As Decimal = Decimal.Parse(digits)
            ' All-zero digits such as "A000" cannot be decremented, so the string is returned as
            ' it is.
            If number = 0D Then Return value
            ' Padding keeps the width. "A010" gives 9, padded to "009", so the result is "A010" →
            ' "A009". "A100" gives "A099".
            Return value.Substring(0, start) & (number - 1D).ToString().PadLeft(digits.Length, "0"c)
        End Function

        ''' <summary>
        ''' "a.b.c.d" を 4 バイトにする。形式が違えば Nothing。
        ''' </summary>
        Private Shared Function ToBytes(ByVal address As String) As Byte()
            If String.IsNullOrEmpty(address) Then Return Nothing
            ' Stray dots change the part count, so "1.2.3" and "1.2.3.4." are both rejected.
            Dim parts As String() = address.Split("."c)
            If parts.Length <> 4 Then Return Nothing
            Dim bytes(3) As Byte
            For i As Integer = 0 To 3
                ' Limiting each part to 3 characters keeps Integer.Parse within range. Leading
                ' zeros still pass, so "010" reads as 10.
                If parts(i).Length = 0 OrElse parts(i).Length > 3 Then Return Nothing
                For Each c As Char In parts(i)
                    ' This ASCII-only check refuses signs, spaces and other text that
                    ' Integer.Parse might otherwise accept.
                    If c < "0"c OrElse c > "9"c Then Return Nothing
                Next
                Dim value As Integer = Integer.Parse(parts(i))
                ' Three digits can reach 999, so values such as "256" are rejected here.
                If value > 255 Then Return Nothing
                bytes(i) = CByte(value)
            Next
            Return bytes
        End Function

        Private Shared Function ToUInteger(ByVal bytes As Byte()) As UInteger
            Return (CUInt(bytes(0)) << 24) Or (CUInt(bytes(1)) << 16) Or (CUInt(bytes(2)) << 8) Or CUInt(bytes(3))
        End Function

    End Class

End Namespace

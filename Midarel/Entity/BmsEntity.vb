Namespace Entity

    ''' <summary>
    ''' BMS（システム種別）ごとの既定値とオプション。
    ''' </summary>
    Public Class BmsEntity

        Public Property SystemType As SystemTypes

        Public Property DefaultIpAddress As String

        Public Property Options As KeyValueCollection

    End Class

End Namespace

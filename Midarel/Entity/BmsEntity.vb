Namespace Entity

    ''' <summary>
    ''' BMS（システム種別）ごとの既定値とオプション。
    ''' </summary>
    Public Class BmsEntity

        Public Property SystemType As SystemTypes

        Public Property ServerType As ServerTypes

        Public Property CountryType As CountryTypes

        ''' <summary>
        ''' 設定ファイルの拡張子（点なし）。
        ''' </summary>
        Public Property FileExtension As String

        ''' <summary>
        ''' The class does no format check on this address.
        ''' </summary>
        Public Property DefaultIpAddress As String

        ''' <summary>
        ''' No instance is created here, so Options stays Nothing until it is assigned.
        ''' </summary>
        Public Property Options As KeyValueCollection

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' 通信パートナー（ControlPartnerSheet の 1 行）。
    ''' </summary>
    <Serializable()>
    Public Class CommunicationPartnerEntity

        ''' <summary>
        ''' Both values start as empty strings, not Nothing, so an unfilled row reads as blank text.
        ''' </summary>
        Public Property IPAddress As String = String.Empty
        Public Property Name As String = String.Empty

    End Class

End Namespace

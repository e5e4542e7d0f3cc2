Namespace Entity

    ''' <summary>
    ''' 外部デバイス（ControlForeignDeviceSheet の 1 行）。
    ''' </summary>
    <Serializable()>
    Public Class ForeignDeviceEntity

        ''' <summary>
        ''' SystemNo starts at 0 and IPAddress as an empty string until the row is filled.
        ''' </summary>
        Public Property SystemNo As Integer
        Public Property IPAddress As String = String.Empty

    End Class

End Namespace

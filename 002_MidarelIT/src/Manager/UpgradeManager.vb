Namespace Manager

    ''' <summary>
    ''' The names of the parts an upgrade can replace. The controller reports each part it
    ''' upgraded under its name (the KEY of version.txt in versionup.zip), with the old and the
    ''' new version; ProgressDialog picks the names that belong to the system.
    ''' </summary>
    Public Class UpgradeManager

        Public ReadOnly Property GetRomKey As String = "ROM"
        Public ReadOnly Property GetWebKey As String = "WEB"

        Public ReadOnly Property GetAmtcServiceKey As String = "AMTC Service"
        Public ReadOnly Property GetAmtcUiKey As String = "AMTC UI"
        Public ReadOnly Property GetAmtcWebBaseKey As String = "AMTC Web Base"
        Public ReadOnly Property GetAmtcEnergyMonitorKey As String = "AMTC Energy Monitor"

        Public ReadOnly Property GetBACnetAacKey As String = "BACnet AAC"
        Public ReadOnly Property GetBACnetLibKey As String = "BACnet Library"
        Public ReadOnly Property GetBACnetConfigBuilder As String = "BACnet Config Builder"
        Public ReadOnly Property GetBACnetMACS As String = "BACnet MACS"
        Public ReadOnly Property GetBACnetSystemManager As String = "BACnet System Manager"
        Public ReadOnly Property GetMmsGwKey As String = "MMS Gateway"

        Public ReadOnly Property GetChillerSIRM As String = "Chiller SIRM"
        Public ReadOnly Property GetChillerMACS As String = "Chiller MACS"
        Public ReadOnly Property GetChillerSystemManager As String = "Chiller System Manager"

    End Class

End Namespace

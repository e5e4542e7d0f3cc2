Namespace Entity

    ''' <summary>
    ''' ゾーン名称の設定（階、テナント、エリア、月報テナント）。
    ''' </summary>
    <Serializable()>
    Public Class ZoneNameSetting

        ''' <summary>
        ''' The four lists start empty; entries are looked up by No through
        ''' ZoneNameCollection.GetEntity.
        ''' </summary>
        Public Property FloorNames As New ZoneNameCollection()

        Public Property TenantNames As New ZoneNameCollection()

        Public Property AreaNames As New ZoneNameCollection()

        Public Property MonthlyReportTenants As New ZoneNameCollection()

        ''' <summary>
        ''' Copies through EntityCloner, as Settings.Clone does.
        ''' </summary>
        Public Function Clone() As ZoneNameSetting
            Return EntityCloner.Clone(Me)
        End Function

    End Class

End Namespace

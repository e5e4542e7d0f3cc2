''' <summary>
''' ゾーン名称の種類（cmbZoneName の SelectedIndex の順）。
''' </summary>
Public Enum ZoneNameItems
    Floor = 0
    Tenant = 1
    Area = 2
    MonthlyReportTenant = 3
    ManageName = 4
    MonthlyReport = 5
    AirConditionerTable = 6
    ElectricityTally = 7
    GasTally = 8
End Enum

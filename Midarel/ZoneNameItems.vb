''' <summary>
''' ゾーン名称の種類。値が設定画面の cmbZoneName の項目の位置（SelectedIndex）と同じ。
''' 設定画面の各部分は同じ一覧を別の名前でも呼ぶ（室内機が番号で参照する階・エリア・テナントの
''' 一覧を AirConditionerTable・ElectricityTally・GasTally、月報テナントを MonthlyReport、
''' 売上算出用の番号を持つテナントを ManageName）。
''' </summary>
Public Enum ZoneNameItems
    Floor = 0
    AirConditionerTable = 0
    Area = 1
    ElectricityTally = 1
    MonthlyReportTenant = 2
    MonthlyReport = 2
    Tenant = 3
    GasTally = 3
    ManageName = 3
End Enum

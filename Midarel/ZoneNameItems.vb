''' <summary>
''' ゾーン名称の種類。値が設定画面の cmbZoneName の項目の位置（SelectedIndex）と同じ。
''' 設定画面の各部分は同じ一覧を別の名前でも呼ぶ（室内機が番号で参照する階・テナント・エリアの
''' 一覧を AirConditionerTable・ElectricityTally・GasTally、月報テナントを MonthlyReport、
''' 売上算出用の番号を持つテナントを ManageName）。
''' </summary>
Public Enum ZoneNameItems
    Floor = 0
    AirConditionerTable = 0
    MonthlyReportTenant = 1
    MonthlyReport = 1
    Tenant = 2
    ElectricityTally = 2
    ManageName = 2
    Area = 3
    GasTally = 3
End Enum

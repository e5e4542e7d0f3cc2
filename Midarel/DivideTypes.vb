''' <summary>
''' グループ分割の方法。
''' </summary>
Public Enum DivideTypes
    None = 0
    Floor = 1
    Tenant = 2
    Area = 3
End Enum

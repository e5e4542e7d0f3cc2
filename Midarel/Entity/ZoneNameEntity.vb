Namespace Entity

    ''' <summary>
    ''' ゾーン名称（階、テナント、エリア、月報テナントの 1 件）。
    ''' </summary>
    <Serializable()>
    Public Class ZoneNameEntity

        ''' <summary>番号（室内機の FloorNo/TenantNo/AreaNo が指す）</summary>
        Public Property No As Integer

        ''' <summary>
        ''' Starts as an empty string, never Nothing, for a new entry.
        ''' </summary>
        Public Property Name As String = String.Empty

        ''' <summary>
        ''' Defaults to なし, the same default ZoneComponent uses for its tally classification.
        ''' </summary>
        Public Property TallyClassification As TallyClassifications = TallyClassifications.なし

        ''' <summary>月報テナントの番号（0 は未設定）</summary>
        Public Property MonthlyReportTenantNo As Integer

        ''' <summary>一覧に表示する</summary>
        Public Property ListDisplayValidity As Boolean = True

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' パルスチェックの読み取り値 1 件。
    ''' One reading of one pulse meter in the pulse check: OperationController adds one per meter
    ''' at each poll to the list PulseCheckWindow passes (server.State(1)).
    ''' </summary>
    Public Class PulseCheckEntity

        ''' <summary>
        ''' 読み取り日時
        ''' </summary>
        Public Property ReadTime As DateTime

        ''' <summary>
        ''' メーター番号
        ''' </summary>
        Public Property MeterNo As Integer

        ''' <summary>
        ''' メーター名称
        ''' </summary>
        Public Property MeterName As String

        ''' <summary>
        ''' 積算パルス数
        ''' </summary>
        Public Property Count As Long

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' 室内機の容量（形式）。
    ''' </summary>
    <Serializable()>
    Public Class IndoorCapacity
        Inherits Capacity

        ''' <summary>
        ''' A new capacity is a Normal, non-custom type.
        ''' </summary>
        Public Property CustomType As CustomTypes = CustomTypes.Normal

        ''' <summary>
        ''' The combination starts as Negative; OutdoorNo starts at 0 and SimpleSettingAvailable at
        ''' True, so a new capacity is offered in simple setting mode.
        ''' </summary>
        Public Property CustomCombination As CustomCombinations = CustomCombinations.Negative

        ''' <summary>カスタム室内機の室外機番号</summary>
        Public Property OutdoorNo As Integer

        ''' <summary>簡易設定モードでも選べる</summary>
        Public Property SimpleSettingAvailable As Boolean = True

    End Class

End Namespace

Namespace Utility

    ''' <summary>
    ''' 温度の単位による値。
    ''' </summary>
    Public NotInheritable Class TemperatureUtility

        ''' <summary>グラフ表示の最低温度（摂氏）</summary>
        Private Const GraphDisplayMinimumCelsius As Integer = -10
        ''' <summary>グラフ表示の最高温度（摂氏）</summary>
        Private Const GraphDisplayMaximumCelsius As Integer = 40

        ''' <summary>
        ''' The private constructor means the class is used only through its shared functions.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' グラフ表示の最低温度の初期値（単位に合わせる）
        ''' </summary>
        Public Shared Function GetGraphDisplayMinimum(ByVal unit As TemperatureUnits, ByVal systemDefault As Entity.SystemModelDefault) As Integer
            ' For Fahrenheit, -10 °C becomes 14.
            Return ToUnit(GraphDisplayMinimumCelsius, unit)
        End Function

        ''' <summary>
        ''' グラフ表示の最高温度の初期値（単位に合わせる）
        ''' </summary>
        Public Shared Function GetGraphDisplayMaximum(ByVal unit As TemperatureUnits, ByVal systemDefault As Entity.SystemModelDefault) As Integer
            ' For Fahrenheit, 40 °C becomes 104.
            Return ToUnit(GraphDisplayMaximumCelsius, unit)
        End Function

        ''' <summary>
        ''' 摂氏の値を単位に直す（華氏は C × 9 / 5 + 32）。
        ''' </summary>
        Private Shared Function ToUnit(ByVal celsius As Integer, ByVal unit As TemperatureUnits) As Integer
            If unit = TemperatureUnits.Fahrenheit Then
                ' VB's "/" divides as Double, so fractions survive until Math.Round. For example,
                ' 1 °C gives 33.8, which rounds to 34. Math.Round rounds exact halves to even.
                Return CInt(Math.Round(celsius * 9 / 5 + 32))
            End If
            ' Every unit other than Fahrenheit gets the Celsius value unchanged.
            Return celsius
        End Function

    End Class

End Namespace

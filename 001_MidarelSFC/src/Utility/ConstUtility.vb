Namespace Utility

    ''' <summary>
    ''' システムごとの上限値。
    ''' </summary>
    Public NotInheritable Class ConstUtility

        ''' <summary>1 ファミリー（親機と子機）の最大台数</summary>
        Private Const MaxFamily As Integer = 16
        ''' <summary>室内機の最大台数（下の Select に無いシステム）</summary>
        Private Const DefaultMaxIndoor As Integer = 50
        ''' <summary>インターフェースの計量器のパルス数の最大（AE-200 以外）</summary>
        Private Const DefaultMaxInterfacePowerMeter As Integer = 32

        ''' <summary>
        ''' The private constructor keeps the class from being created; all of its members are
        ''' Shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 1 ファミリー（親機と子機）の最大台数
        ''' </summary>
        Public Shared Function GetMaxFamily() As Integer
            Return MaxFamily
        End Function

        ''' <summary>
        ''' 室内機の最大台数。includeFamily が True ならシートの最大行数（最大台数 × ファミリーの最大台数）。
        ''' </summary>
        Public Shared Function GetMaxIndoor(ByVal settings As Midarel.Entity.Settings, Optional ByVal includeFamily As Boolean = False) As Integer
            Dim max As Integer
            ' Each group of systems has its own limit: the four AE-200 types 200, TSC128 128, TSC0
            ' and TSC1 64, and any other system 50.
            Select Case settings.SystemType
                Case SystemTypes.AE_200, SystemTypes.STANDARD_AE_200, SystemTypes.INTELLIGENT_AE_200, SystemTypes.TAE_200
                    max = 200
                Case SystemTypes.TSC128
                    max = 128
                Case SystemTypes.TSC0, SystemTypes.TSC1
                    max = 64
                Case Else
                    max = DefaultMaxIndoor
            End Select
            ' With families included, the limit covers a row for every family member: an AE-200
            ' gives 200 × 16 = 3200 rows, and another system gives 50 × 16 = 800.
            If includeFamily Then
                Return max * MaxFamily
            End If
            Return max
        End Function

        ''' <summary>
        ''' インターフェースの計量器のパルス数の最大
        ''' </summary>
        Public Shared Function GetMaxInterfacePowerMeter(ByVal settings As Midarel.Entity.Settings) As Integer
            ' Only the AE-200 types raise the pulse count to 64; every other system, TSC included,
            ' stays at 32.
            Select Case settings.SystemType
                Case SystemTypes.AE_200, SystemTypes.STANDARD_AE_200, SystemTypes.INTELLIGENT_AE_200, SystemTypes.TAE_200
                    Return 64
                Case Else
                    Return DefaultMaxInterfacePowerMeter
            End Select
        End Function

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' 制御する機能の優先度（ControlPrioritySheet の 1 行）。
    ''' </summary>
    <Serializable()>
    Public Class ControlPriorityEntity

        ''' <summary>
        ''' FunctionName starts as an empty string and Priority at 0 until a row sets them.
        ''' </summary>
        Public Property FunctionName As String = String.Empty
        Public Property Priority As Integer

    End Class

End Namespace

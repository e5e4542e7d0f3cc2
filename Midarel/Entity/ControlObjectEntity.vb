Namespace Entity

    ''' <summary>
    ''' コントローラが見せるオブジェクト（ControlObjectSheet の 1 行）。
    ''' </summary>
    <Serializable()>
    Public Class ControlObjectEntity

        ''' <summary>
        ''' ObjectType and Name start as empty strings, and InstanceNo starts at 0.
        ''' </summary>
        Public Property ObjectType As String = String.Empty
        Public Property InstanceNo As Integer
        Public Property Name As String = String.Empty
        ''' <summary>
        ''' New objects are in use by default; the flag must be cleared to leave one out.
        ''' </summary>
        Public Property Use As Boolean = True

        ''' <summary>イベントの優先度（システムの PriorityOfEvent を写す）</summary>
        Public Property EventPriority As Integer

    End Class

End Namespace

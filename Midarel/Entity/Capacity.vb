Namespace Entity

    ''' <summary>
    ''' 機種の容量（形式）。室内機・室外機の容量の元になる。
    ''' </summary>
    <Serializable()>
    Public Class Capacity

        ''' <summary>容量の番号（CapacityNo）</summary>
        Public Property No As Integer

        ''' <summary>形式名</summary>
        Public Property Name As String = String.Empty

        ''' <summary>接続できるユニット種別（ビットの組み合わせ）</summary>
        Public Property UnitType As UnitTypes = UnitTypes.None

        ''' <summary>形式名（選択ダイアログのシートはこの文字列で表示する）</summary>
        Public Overrides Function ToString() As String
            ' The object is shown by its Name. Because Name defaults to String.Empty, an unnamed
            ' capacity shows blank rather than its type name.
            Return Name
        End Function

    End Class

End Namespace

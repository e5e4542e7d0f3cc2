Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' シートに出ないその他の室外機の一覧の 1 つ（ZoneComposite.GetOtherList）。
    ''' </summary>
    <Serializable()>
    Public Class OtherOutdoorList

        Public Property Items As New List(Of OutdoorSetting)

    End Class

End Namespace

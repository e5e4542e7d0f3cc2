Namespace Entity

    ''' <summary>
    ''' 設定の中の 1 チャンネルと、その番号（Settings.GetInterfaceUniqueNo の値）。
    ''' </summary>
    Public Class InterfaceDetail

        Public Property UniqueNo As Integer

        Public Property Channel As Channel

    End Class

End Namespace

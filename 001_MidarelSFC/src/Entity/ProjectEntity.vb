Namespace Entity

    ''' <summary>
    ''' 物件の情報（電源周波数、顧客名）とファイルの履歴。
    ''' </summary>
    Public Class ProjectEntity

        ''' <summary>
        ''' Power-supply frequency. MainWindow.ChangeFrequency sets it to 50 or 60 from the
        ''' frequency submenus.
        ''' </summary>
        Public Property Frequency As Integer

        Public Property Customer As String = String.Empty

        Public Property HistoryCollection As New HistoryCollection()

    End Class

End Namespace

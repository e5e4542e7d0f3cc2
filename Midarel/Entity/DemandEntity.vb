Namespace Entity

    ''' <summary>
    ''' 請求先（デマンド）。
    ''' </summary>
    <Serializable()>
    Public Class DemandEntity

        ''' <summary>番号（1 から、DemandCollection.Demands の位置 + 1）</summary>
        Public Property No As Integer

        ''' <summary>
        ''' Name starts as an empty string, not Nothing.
        ''' </summary>
        Public Property Name As String = String.Empty

        ''' <summary>
        ''' New demands start with the なし classification until a tally type is chosen.
        ''' </summary>
        Public Property TallyClassification As TallyClassifications = TallyClassifications.なし

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets only No and Name; TallyClassification stays なし. The caller supplies the number,
        ''' e.g. 1 for the first entry.
        ''' </summary>
        Public Sub New(ByVal no As Integer, ByVal name As String)
            Me.No = no
            Me.Name = name
        End Sub

    End Class

End Namespace

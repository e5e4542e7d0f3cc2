Namespace Entity

    ''' <summary>
    ''' 連動するコントローラ（ControlLinkSheet の 1 行）。その信号を受ける室内機の入力番号を持つ。
    ''' </summary>
    <Serializable()>
    Public Class LinkControllerEntity

        ''' <summary>
        ''' IPAddress starts as an empty string.
        ''' </summary>
        Public Property IPAddress As String = String.Empty

        ''' <summary>信号を受ける室内機の入力番号（0 は未設定）</summary>
        Public Property IndoorInputNo1 As Integer
        ''' <summary>
        ''' The second input number also starts at 0, so a controller can feed up to two indoor
        ''' inputs.
        ''' </summary>
        Public Property IndoorInputNo2 As Integer

    End Class

End Namespace

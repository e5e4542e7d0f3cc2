Namespace Entity

    ''' <summary>
    ''' オプションの設定。
    ''' </summary>
    <Serializable()>
    Public Class OptionSetting

        ''' <summary>室内機の集中アドレスを設定・確認する</summary>
        Public Property CentralAddresCheck As Boolean

    End Class

End Namespace

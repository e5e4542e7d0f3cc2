Namespace Entity

    ''' <summary>
    ''' 機種の既定の扱い（アップロードの処理の選び方、モデル変換で使える側）。
    ''' </summary>
    Public Class CorrespondenceModelDefaultSetting

        ''' <summary>詳細設定のアップロードを使う</summary>
        Public Property DetailSettingMode As Boolean

        ''' <summary>中東（ESMA）向けのアップロードを使う</summary>
        Public Property AllowMiddleEastESMA As Boolean

        ''' <summary>モデル変換で使える側</summary>
        Public Property Convertion As ConvertionUses = ConvertionUses.None

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' タッチコントローラ連携の設定（128 グループ設定の方式ごとの既定は SystemModelDefault.GetTccLinkSetting）。
    ''' </summary>
    <Serializable()>
    Public Class TccLinkSetting

        Public Property GroupSetting As GroupSettingType

    End Class

End Namespace

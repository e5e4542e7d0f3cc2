Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' タッチコントローラ連携（TCC-LINK）の設定。128 グループ設定の方式ごとに子機の数が決まる
    ''' （通常 8 台、128 グループ 16 台）。既定は SystemModelDefault.GetTccLinkSetting。
    ''' </summary>
    <Serializable()>
    Public Class TccLinkSetting

        Public Property GroupSetting As GroupSettingType

        ''' <summary>子機（No の順）</summary>
        Public Property Children As New List(Of TccLinkChildEntity)

        ''' <summary>
        ''' Leaves Children empty; only the other constructor fills it.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' 方式の既定の子機（全て未使用、アドレスは No と同じ）。
        ''' </summary>
        Public Sub New(ByVal groupSetting As GroupSettingType)
            Me.GroupSetting = groupSetting
            ' Any value other than Group128 gives 8; Group128 gives 16.
            Dim count As Integer = If(groupSetting = GroupSettingType.Group128, 16, 8)
            For no As Integer = 1 To count
                ' Children are added in ascending No with Enabled left False; for Group128 this
                ' makes No and Address both run 1 to 16.
                Me.Children.Add(New TccLinkChildEntity With {.No = no, .Address = no})
            Next
        End Sub

    End Class

End Namespace

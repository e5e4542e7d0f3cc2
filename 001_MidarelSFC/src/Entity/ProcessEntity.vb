Imports System.Collections.Generic
Imports Midarel.Entity

Namespace Entity

    ''' <summary>
    ''' アップロード定義の処理（送るファイルの一覧）。
    ''' </summary>
    Public Class ProcessEntity

        Public Property ProcessType As ProcessTypes

        Public Property Orders As New List(Of OrderEntity)

        ''' <summary>
        ''' 設定と機種の既定値に合わせた送るファイルの一覧。名前の "{0}" は設定ファイルの拡張子
        ''' （SystemModelDefault.FileExtension）になる。既定値が無ければ "{0}" を含む項目は除く。
        ''' </summary>
        Public Function GetMatchOrders(ByVal settings As Midarel.Entity.Settings, ByVal systemDefault As SystemModelDefault) As OrderEntity()
            ' A new list is built, so Orders itself is never modified. Orders with a placeholder
            ' are copied with the name filled in, and the others are added as the same objects.
            Dim list As New List(Of OrderEntity)
            For Each order As OrderEntity In Me.Orders
                If order.Name.Contains("{0}") Then
                    ' Without a model default there is no extension to fill in, so the order is
                    ' left out. With FileExtension "dat", the name "setting.{0}" becomes
                    ' "setting.dat".
                    If systemDefault Is Nothing Then Continue For
                    list.Add(New OrderEntity With {.ObjectType = order.ObjectType, .Name = order.Name.Replace("{0}", systemDefault.FileExtension), .SubValue = order.SubValue})
                Else
                    list.Add(order)
                End If
            Next
            Return list.ToArray()
        End Function

    End Class

End Namespace

Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 室外機の設定の一覧（shtOutdoor の行の順）。
    ''' </summary>
    <Serializable()>
    Public Class OutdoorSettingCollection
        Inherits List(Of OutdoorSetting)

        ''' <summary>
        ''' 室内機がつながる室外機（同じサーバ・インターフェース・系統アドレスの親機）。無ければ Nothing。
        ''' </summary>
        Public Function GetConnectedOutdoorSetting(ByVal indoor As IndoorSetting) As OutdoorSetting
            ' Scans in list order and returns the first matching parent, so with two parents on
            ' one line the earlier row wins; child units are never returned.
            For Each outdoor As OutdoorSetting In Me
                If outdoor.IsParent AndAlso IsConnected(outdoor, indoor) Then
                    Return outdoor
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' サーバとインターフェースにつながる室外機。
        ''' </summary>
        Public Function GetOutdoorListToInterface(ByVal server As Integer, ByVal interfaceNo As Integer) As List(Of OutdoorSetting)
            ' Matches on server and interface only, so the result holds parents and children on
            ' every line address; when nothing matches it is an empty list, not Nothing.
            Return Me.FindAll(Function(outdoor) outdoor.Server = server AndAlso outdoor.InterfaceNo = interfaceNo)
        End Function

        ''' <summary>
        ''' 室内機が室外機につながるか（同じサーバ・インターフェース・系統アドレス）。
        ''' </summary>
        Friend Shared Function IsConnected(ByVal outdoor As OutdoorSetting, ByVal indoor As IndoorSetting) As Boolean
            ' E.g. outdoor and indoor units that both have Server 1, InterfaceNo 2 and LineAddress
            ' 3 connect; a difference in any one value breaks the link.
            Return outdoor.Server = indoor.Server AndAlso outdoor.InterfaceNo = indoor.InterfaceNo AndAlso outdoor.LineAddress = indoor.LineAddress
        End Function

    End Class

End Namespace

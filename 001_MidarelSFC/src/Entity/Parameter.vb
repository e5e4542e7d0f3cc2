Imports System.Collections.Generic
Imports Midarel.Entity

Namespace Entity

    ''' <summary>
    ''' パラメータ（ParameterManager が読み込み、各ウィンドウが Parameter プロパティで受け渡す）。
    ''' 対応機種表、物件（履歴）、機器の情報を持つ。
    ''' </summary>
    Public Class Parameter

        ''' <summary>対応機種表（CorrespondenceModelManager が読む）</summary>
        Public Property SystemModelNameEntity As New SystemModelNameEntity()

        ''' <summary>物件の情報とファイルの履歴</summary>
        Public Property ProjectEntity As New ProjectEntity()

        ''' <summary>機器の情報（EquipmentManager が読む）</summary>
        Public Property EquipmentEntity As New EquipmentEntity()

        ''' <summary>
        ''' ユニット種別に当てはまる室外機の容量。
        ''' </summary>
        Public Function GetOutdoorCapacites(ByVal unitType As UnitTypes) As List(Of OutdoorCapacity)
            ' Passes the call to whatever EquipmentEntity is currently assigned. When
            ' MainWindow.ChangeModelData replaces that entity for a new frequency or customer, the
            ' capacities returned here change without any change to this class.
            Return Me.EquipmentEntity.GetOutdoorCapacities(unitType)
        End Function

    End Class

End Namespace

Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' 機器の情報（室内機・室外機の機種と容量）。EquipmentManager が読み込む。
    ''' </summary>
    <Serializable()>
    Public Class EquipmentEntity

        ''' <summary>
        ''' Both lists start empty, so every lookup below returns Nothing or an empty result until
        ''' data is loaded.
        ''' </summary>
        Public Property Indoor As New List(Of IndoorModel)

        Public Property Outdoor As New List(Of OutdoorModel)

        ''' <summary>機種番号の室内機の機種。無ければ Nothing。</summary>
        Public Function GetIndoorModel(ByVal modelType As Integer) As IndoorModel
            ' List.Find returns the first match, so a later model with a duplicate number is never
            ' found; a miss gives Nothing.
            Return Me.Indoor.Find(Function(model) model.No = modelType)
        End Function

        ''' <summary>ユニット種別の室外機の機種。無ければ Nothing。</summary>
        Public Function GetOutdoorModel(ByVal unitType As Integer) As OutdoorModel
            ' UnitType is compared as an integer for exact equality, unlike the bitwise tests
            ' further down.
            Return Me.Outdoor.Find(Function(model) CInt(model.UnitType) = unitType)
        End Function

        ''' <summary>室内機の容量。無ければ Nothing。</summary>
        Public Function GetIndoorCapacity(ByVal modelType As Integer, ByVal capacityNo As Integer) As IndoorCapacity
            ' Returns Nothing both for an unknown model and for a known model without capacityNo.
            Dim model As IndoorModel = Me.GetIndoorModel(modelType)
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.Capacity.Find(Function(capacity) capacity.No = capacityNo)
        End Function

        ''' <summary>室外機の容量。無ければ Nothing。</summary>
        Public Function GetOutdoorCapacity(ByVal unitType As Integer, ByVal capacityNo As Integer) As OutdoorCapacity
            ' Same two-step lookup as the indoor version: model by unit type, then capacity by
            ' number.
            Dim model As OutdoorModel = Me.GetOutdoorModel(unitType)
            If model Is Nothing Then
                Return Nothing
            End If
            Return model.Capacity.Find(Function(capacity) capacity.No = capacityNo)
        End Function

        ''' <summary>
        ''' 機種の容量のうち、ユニット種別に接続できるもの（unitType が 0 なら全て）。
        ''' 簡易設定モードでは簡易設定で選べるものだけ。
        ''' </summary>
        Public Function GetIndoorCapacityCollection(ByVal unitType As Integer, ByVal modelNo As Integer, ByVal simpleSettingMode As Permissions) As IndoorCapacityCollection
            ' Always returns a collection; an unknown model number yields an empty one, never
            ' Nothing.
            Dim collection As New IndoorCapacityCollection()
            Dim model As IndoorModel = Me.GetIndoorModel(modelNo)
            If model Is Nothing Then
                Return collection
            End If
            For Each capacity As IndoorCapacity In model.Capacity
                ' UnitType is treated as bit flags: a capacity is kept when it shares at least one
                ' bit with unitType. E.g. capacity 6 (binary 110) with unitType 2 gives 2 and is
                ' kept; with unitType 1 it gives 0 and is skipped.
                If unitType <> 0 AndAlso (CInt(capacity.UnitType) And unitType) = 0 Then Continue For
                ' Only Permissions.Permit turns the simple-setting filter on; any other value also
                ' keeps capacities whose SimpleSettingAvailable is False.
                If simpleSettingMode = Permissions.Permit AndAlso Not capacity.SimpleSettingAvailable Then Continue For
                collection.Add(capacity)
            Next
            Return collection
        End Function

        ''' <summary>
        ''' ユニット種別に当てはまる室外機の容量（機種の並び順）。
        ''' </summary>
        Public Function GetOutdoorCapacities(ByVal unitType As UnitTypes) As List(Of OutdoorCapacity)
            Dim list As New List(Of OutdoorCapacity)
            For Each model As OutdoorModel In Me.Outdoor
                ' Stricter than the indoor test: a model qualifies only when its UnitType holds
                ' every bit of unitType. E.g. model 6 with unitType 2 passes, with unitType 3
                ' fails (6 And 3 = 2); unitType 0 matches every model.
                If (model.UnitType And unitType) = unitType Then
                    ' The capacity objects themselves are added, so changing an item in the result
                    ' changes the model's list entry.
                    list.AddRange(model.Capacity)
                End If
            Next
            Return list
        End Function

    End Class

End Namespace

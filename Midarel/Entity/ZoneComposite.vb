Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace Entity

    ''' <summary>
    ''' ゾーン（建物、各階層）。子にゾーンと室内機を持つ。Settings.ZoneSetting が木の根（建物）。
    ''' 根の深さを 0 とし、階層 n のゾーンは深さ n にある。
    ''' </summary>
    <Serializable()>
    Public Class ZoneComposite
        Inherits ZoneComponent

        ''' <summary>その他の室外機の一覧の数（GetOtherList の番号 0 ～ 8）</summary>
        Public Const OtherListCount As Integer = 9

        ''' <summary>
        ''' Zones and indoor units mixed; the order of this list is the tree order every list method
        ''' returns.
        ''' </summary>
        Public Property Children As New List(Of ZoneComponent)

        ''' <summary>シートに出ないその他の室外機（種類ごと）。根のゾーンだけが使う。</summary>
        Public Property OtherLists As OtherOutdoorList() = CreateOtherLists()

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>
        ''' Appends at the end with no duplicate check; a component added twice is returned twice by
        ''' the list methods.
        ''' </summary>
        Public Sub Add(ByVal component As ZoneComponent)
            Me.Children.Add(component)
        End Sub

        ''' <summary>
        ''' Removes only the first matching direct child; nothing happens if the component is not a
        ''' direct child, and descendants are not searched.
        ''' </summary>
        Public Sub Remove(ByVal component As ZoneComponent)
            Me.Children.Remove(component)
        End Sub

#Region "室内機の一覧"
        ''' <summary>
        ''' 室内機の一覧（木の並び順）。recursive が False なら直下の室内機だけ。
        ''' </summary>
        Public Function GetIndoorList(Optional ByVal recursive As Boolean = True) As List(Of IndoorSetting)
            ' Depth-first: a zone's indoor units and sub-zones are visited in Children order, e.g.
            ' children [A, zone(B), C] yield A, B, C.
            Dim list As New List(Of IndoorSetting)
            CollectIndoor(Me, recursive, list)
            Return list
        End Function

        Public Function GetIndoorListToServer(ByVal serverNo As Integer) As List(Of IndoorSetting)
            ' Each of these filters walks the whole tree again, so the cost grows with the tree on
            ' every call.
            Return Me.GetIndoorList().FindAll(Function(indoor) indoor.Server = serverNo)
        End Function

        Public Function GetindoorListToInterface(ByVal serverNo As Integer, ByVal interfaceNo As Integer) As List(Of IndoorSetting)
            Return Me.GetIndoorList().FindAll(Function(indoor) indoor.Server = serverNo AndAlso indoor.InterfaceNo = interfaceNo)
        End Function

        ''' <summary>
        ''' 室外機につながる室内機。parentOnly が True なら親機だけ。
        ''' </summary>
        Public Function GetConnectedIndoorList(ByVal outdoor As OutdoorSetting, ByVal parentOnly As Boolean) As List(Of IndoorSetting)
            ' An empty list when nothing is connected; with parentOnly False the IsParent test is
            ' skipped.
            Return Me.GetIndoorList().FindAll(Function(indoor) OutdoorSettingCollection.IsConnected(outdoor, indoor) AndAlso (Not parentOnly OrElse indoor.IsParent))
        End Function

        ''' <summary>
        ''' 室内機と同じ連動の家族の室内機のうち、室内機と同じゾーンにあるもの。
        ''' </summary>
        Public Function GetFamilyGroup(ByVal indoor As IndoorSetting) As List(Of IndoorSetting)
            ' The indoor unit's own zone is used, not its ancestors, and only its direct units are
            ' searched, so family members in sub-zones of that zone are left out.
            Dim zone As ZoneComposite = Me.GetZone(indoor)
            If zone Is Nothing Then
                ' If the indoor unit is not found below this zone, the direct indoor units of this
                ' zone are searched instead.
                zone = Me
            End If
            Return GetFamily(zone.GetIndoorList(False), indoor)
        End Function

        ''' <summary>
        ''' 室内機と同じ連動の家族の室内機（全てのゾーン）。
        ''' </summary>
        Public Function GetFamilyGroupAll(ByVal indoor As IndoorSetting) As List(Of IndoorSetting)
            Return GetFamily(Me.GetIndoorList(), indoor)
        End Function

        Private Shared Function GetFamily(ByVal candidates As List(Of IndoorSetting), ByVal indoor As IndoorSetting) As List(Of IndoorSetting)
            Dim familyID As Integer = indoor.FamilyID
            ' FamilyID 0 means no family: the result is just the indoor unit, even when it is not
            ' among the candidates.
            If familyID = 0 Then
                Return New List(Of IndoorSetting) From {indoor}
            End If
            ' Otherwise every candidate with the same FamilyID, in tree order; the indoor unit
            ' itself appears only if it is a candidate.
            Return candidates.FindAll(Function(item) item.FamilyID = familyID)
        End Function

        Private Shared Sub CollectIndoor(ByVal zone As ZoneComposite, ByVal recursive As Boolean, ByVal list As List(Of IndoorSetting))
            For Each child As ZoneComponent In zone.Children
                If TypeOf child Is IndoorSetting Then
                    list.Add(DirectCast(child, IndoorSetting))
                ElseIf recursive AndAlso TypeOf child Is ZoneComposite Then
                    ' Once recursion starts it always passes True, so only the first call can stop
                    ' at one level.
                    CollectIndoor(DirectCast(child, ZoneComposite), True, list)
                End If
            Next
        End Sub
#End Region

#Region "ゾーン"
        ''' <summary>
        ''' 自分と全ての子孫のゾーン（木の並び順）。
        ''' </summary>
        Public Function GetZoneList() As List(Of ZoneComposite)
            Dim list As New List(Of ZoneComposite)
            CollectZone(Me, list)
            Return list
        End Function

        Private Shared Sub CollectZone(ByVal zone As ZoneComposite, ByVal list As List(Of ZoneComposite))
            ' The zone is added before its descendants, so index 0 is always the zone the search
            ' began from.
            list.Add(zone)
            For Each child As ZoneComponent In zone.Children
                If TypeOf child Is ZoneComposite Then
                    CollectZone(DirectCast(child, ZoneComposite), list)
                End If
            Next
        End Sub

        ''' <summary>
        ''' 要素（室内機またはゾーン）を直接の子に持つゾーン。無ければ Nothing。
        ''' </summary>
        Public Function GetZone(ByVal component As ZoneComponent) As ZoneComposite
            ' Searches this zone and every descendant zone; gives Nothing for this zone itself,
            ' which is no zone's child here, and for components outside the tree.
            For Each zone As ZoneComposite In Me.GetZoneList()
                If zone.Children.Contains(component) Then
                    Return zone
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' 根から室内機までの名前を "\" でつないだもの（例: "Building\1F\Tenant A\Unit 1"）。
        ''' </summary>
        Public Function GetFullPath(ByVal indoor As IndoorSetting) As String
            Dim path As New List(Of String)
            ' When the unit is not under this zone, only its UnitName is returned, without any
            ' zone names.
            If Not FindPath(Me, indoor, path) Then
                Return indoor.UnitName
            End If
            ' Indoor units contribute UnitName and zones their Name; when found, the path begins
            ' with this zone's name.
            path.Add(indoor.UnitName)
            Return String.Join("\", path)
        End Function

        Private Shared Function FindPath(ByVal zone As ZoneComposite, ByVal target As ZoneComponent, ByVal path As List(Of String)) As Boolean
            ' Backtracking: each zone's name is pushed on entry and popped when its subtree lacks
            ' the target, so on success path holds exactly the chain from this zone to the
            ' target's parent.
            path.Add(zone.Name)
            For Each child As ZoneComponent In zone.Children
                ' Matched by reference with Is, so an equal but different object is not found.
                If child Is target Then
                    Return True
                End If
                If TypeOf child Is ZoneComposite AndAlso FindPath(DirectCast(child, ZoneComposite), target, path) Then
                    Return True
                End If
            Next
            path.RemoveAt(path.Count - 1)
            Return False
        End Function

        ''' <summary>
        ''' 階層数を levelCount に減らす。深さ levelCount より下のゾーンを消し、その室内機は
        ''' 深さ levelCount の祖先のゾーンへ移す。
        ''' </summary>
        Public Sub RemoveLevel(ByVal levelCount As Integer)
            ' This zone counts as depth 0; e.g. RemoveLevel(1) keeps this zone's direct sub-zones
            ' and flattens each, and RemoveLevel(0) moves every indoor unit directly under this
            ' zone.
            RemoveLevel(Me, 0, levelCount)
        End Sub

        Private Shared Sub RemoveLevel(ByVal zone As ZoneComposite, ByVal depth As Integer, ByVal levelCount As Integer)
            If depth >= levelCount Then
                ' Indoor units are collected from the whole subtree in tree order before Clear,
                ' since Clear drops the sub-zones that hold them.
                Dim indoors As List(Of IndoorSetting) = zone.GetIndoorList()
                zone.Children.Clear()
                zone.Children.AddRange(indoors)
                Return
            End If
            ' Recursion changes only each child's own Children, not this list, so the For Each
            ' stays valid; indoor units directly under zones above the cut stay where they are.
            For Each child As ZoneComponent In zone.Children
                If TypeOf child Is ZoneComposite Then
                    RemoveLevel(DirectCast(child, ZoneComposite), depth + 1, levelCount)
                End If
            Next
        End Sub
#End Region

#Region "室外機"
        ''' <summary>
        ''' その他の室外機の一覧（番号 0 ～ 8）。
        ''' </summary>
        Public Function GetOtherList(ByVal index As Integer) As List(Of OutdoorSetting)
            ' Returns the stored list itself, so changes made by the caller are kept; an index
            ' outside 0 to 8 raises IndexOutOfRangeException.
            Return Me.OtherLists(index).Outdoors
        End Function

        ''' <summary>
        ''' マルチの室内機に、つながる室外機の LocalSerialNo を入れる（室外機が無ければ 0）。
        ''' </summary>
        Public Sub SetOutdoorUnitNo(ByVal outdoors As OutdoorSettingCollection, ByVal equipment As EquipmentEntity)
            For Each indoor As IndoorSetting In Me.GetIndoorList()
                ' Non-multi units are left unchanged; the numbers copied are current only if
                ' SetOutdoorLocalSerialNo has run first.
                If indoor.IsMulti Then
                    Dim outdoor As OutdoorSetting = outdoors.GetConnectedOutdoorSetting(indoor)
                    indoor.OutdoorUnitNo = If(outdoor Is Nothing, 0, outdoor.LocalSerialNo)
                End If
            Next
        End Sub

        ''' <summary>
        ''' 室外機の LocalSerialNo を親機の並び順に 1 から振る。組み合わせ機種の親機は組み合わせる
        ''' 台数分の番号を使い、子機は親機の番号を持つ。
        ''' </summary>
        Public Sub SetOutdoorLocalSerialNo(ByVal outdoors As OutdoorSettingCollection, ByVal equipment As EquipmentEntity)
            ' Example: parents P1 single, P2 combining 3 units and P3 single get 1, 2 and 5,
            ' because P2 uses up 2, 3 and 4.
            Dim serialNo As Integer = 1
            For Each outdoor As OutdoorSetting In outdoors
                If Not outdoor.IsParent Then Continue For
                outdoor.LocalSerialNo = serialNo
                Dim units As Integer = 1
                If equipment IsNot Nothing Then
                    ' With no equipment data, no capacity entry, or a CombinedModel of one, the
                    ' parent uses a single number.
                    Dim capacity As OutdoorCapacity = equipment.GetOutdoorCapacity(CInt(outdoor.UnitType), outdoor.CapacityNo)
                    If capacity IsNot Nothing AndAlso capacity.CombinedModel.Count > 1 Then
                        units = capacity.CombinedModel.Count
                    End If
                End If
                serialNo += units
            Next
            ' Runs after every parent is numbered, so a child copies its parent's number wherever
            ' it sits; a child whose ParentID matches no parent's No gets 0.
            For Each outdoor As OutdoorSetting In outdoors
                If outdoor.IsParent Then Continue For
                Dim parent As OutdoorSetting = outdoors.Find(Function(item) item.IsParent AndAlso item.No = outdoor.ParentID)
                outdoor.LocalSerialNo = If(parent Is Nothing, 0, parent.LocalSerialNo)
            Next
        End Sub

        Private Shared Function CreateOtherLists() As OtherOutdoorList()
            ' Nine lists, each created empty so GetOtherList never returns Nothing for a valid
            ' index.
            Dim lists(OtherListCount - 1) As OtherOutdoorList
            For i As Integer = 0 To OtherListCount - 1
                lists(i) = New OtherOutdoorList()
            Next
            Return lists
        End Function
#End Region

    End Class

    ''' <summary>
    ''' その他の室外機の一覧の 1 つ（設定ファイルの XML は配列の要素にリストを直接置けないので、クラスで包む）。
    ''' </summary>
    <Serializable()>
    Public Class OtherOutdoorList
        Public Property Outdoors As New List(Of OutdoorSetting)
    End Class

End Namespace

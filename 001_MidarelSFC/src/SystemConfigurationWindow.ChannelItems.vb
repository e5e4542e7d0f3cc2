' Keeps each indoor unit's outdoor-unit number, power meter IO number and door lock, fire alarm
' and power meter channel references in line with the current system type's IO setup, then
' refreshes the grid sheets. The form's Settings object, the sheets shtSystem, shtOutdoor and
' shtIndoor, and the node selected in ZoneTreeView are shared by every routine here. Each
' ChangeChannelItem variant rebuilds the unique channel numbers for the interfaces its system type
' uses. It then resets to 0 any indoor reference that no channel of the required IO function
' matches, and lets IndoorSheets redraw each row. Batch sheet edits are wrapped in
' BeginOperation/EndOperation inside Try/Finally.
Imports PSC.Framework.Util
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Types
Imports Midarel.Components
Imports Midarel.SFC.UI.Forms.Control
Imports PSC.Framework.Net.Communication
Imports Midarel.SFC.UI.Forms
Imports PSC.Framework.Excel
Imports PSC.Framework.Common.Utility
Imports Midarel.SFC.Utility
Imports Midarel.SFC.Constants
Imports Midarel.Entity
Imports Midarel.SFC.EventArgs
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.Common
Imports Midarel.SFC.Entity

Partial Class SystemConfigurationWindow
    Inherits BaseWindow

    ''' <summary>
    ''' In simple setting mode every indoor unit gets outdoor number 0. Otherwise multi units copy
    ''' the local serial number of their connected outdoor unit, and non-multi custom or generic
    ''' units in the Ex generic system types take a number from the custom sheet. Any other indoor
    ''' unit keeps its current value.
    ''' </summary>
    Private Sub SetOutdoorUnitNo()
        If Settings.SystemSetting.SimpleSettingMode = Permissions.Enable Then
            SetOutdoorUnitNoSimpleSetting()
        Else
            ' Must run before the loop below, because the loop copies the LocalSerialNo values
            ' that this call assigns.
            Settings.ZoneSetting.SetOutdoorLocalSerialNo(Settings.OutdoorSettings, Parameter.EquipmentEntity)

            ' Despite the name, the flag is also set for the single and LonNV variants of the Ex
            ' generic system types.
            Dim isExGenericMulti As Boolean = False
            Dim _customSheets As CustomSheets = New CustomSheets(shtCustom, Settings, Parameter.EquipmentEntity)
            Select Case Settings.SystemType
                Case SystemTypes.ExGenericMulti, SystemTypes.ExGenericSingle, SystemTypes.ExGenericMultiLonNV, SystemTypes.ExGenericSingleLonNV
                    isExGenericMulti = True
            End Select

            For Each _indoor As IndoorSetting In Settings.ZoneSetting.GetIndoorList()
                If _indoor.IsMulti Then
                    Dim _outdoorSetting As OutdoorSetting = Settings.OutdoorSettings.GetConnectedOutdoorSetting(_indoor)
                    _indoor.OutdoorUnitNo = _outdoorSetting.LocalSerialNo
                Else
                    If isExGenericMulti Then
                        ' Non-multi units that are neither custom nor generic keep whatever
                        ' OutdoorUnitNo they already had.
                        If _indoor.IsCustom OrElse _indoor.IsGeneric Then
                            ' The outdoor number is looked up by model type, so all custom units
                            ' of one model type get the same number.
                            _indoor.OutdoorUnitNo = _customSheets.GetCustomOutdoorNo(_indoor.ModelType)
                        End If
                    End If
                End If
            Next

            ' Runs only after every indoor number is assigned, so the outdoor items are rebuilt
            ' from final values.
            ChangeOutdoorItem()
        End If
    End Sub

    ''' <summary>
    ''' SetSimpleSettingMode removes the outdoor tab and clears all outdoor settings in simple mode,
    ''' so 0 is the only outdoor number left to use.
    ''' </summary>
    Private Sub SetOutdoorUnitNoSimpleSetting()
        For Each _indoor As IndoorSetting In Settings.ZoneSetting.GetIndoorList
            _indoor.OutdoorUnitNo = 0
        Next

        ChangeOutdoorItem()
    End Sub

    ''' <summary>
    ''' Writes into column 12 of the outdoor sheet and column 25 of the indoor sheet the channel
    ''' serial number resolved by GetPowerMeterIoNo. A unit with no power meter (channel 0) shows 0.
    ''' Rows with no Tag are skipped.
    ''' </summary>
    Private Sub SetPowerMeterSerialNo()
        Try
            shtOutdoor.BeginOperation()
            shtIndoor.BeginOperation()
            ' IsRunning stays True while outdoor cells are written and is reset in the Finally
            ' block.
            shtOutdoor.IsRunning = True
            For i As Integer = 0 To shtOutdoor.MaxRows - 1
                If shtOutdoor.Rows(i).Tag IsNot Nothing Then
                    Dim _outdoor As OutdoorSetting = CType(shtOutdoor.Rows(i).Tag, OutdoorSetting)
                    Dim _powerMeterIoNo As Integer = GetPowerMeterIoNo(_outdoor.PowerMeterChannel)
                    shtOutdoor.SetValue(12, i, _powerMeterIoNo)
                End If
            Next
            ' The indoor sheet helper is built for the zone whose node is selected in the tree.
            ' The cast expects that node's Tag to be a ZoneComposite.
            Dim _zoneCom As ZoneComposite = CType(ZoneTreeView.SelectedNode.Tag, ZoneComposite)
            Dim _shts As IndoorSheets = New IndoorSheets(shtIndoor, Settings, _zoneCom)
            For i As Integer = 0 To shtIndoor.MaxRows - 1
                If shtIndoor.Rows(i).Tag IsNot Nothing Then
                    Dim _indoor As IndoorSetting = CType(shtIndoor.Rows(i).Tag, IndoorSetting)
                    Dim _powerMeterIoNo As Integer = GetPowerMeterIoNo(_indoor.PowerMeterChannel)
                    shtIndoor.SetValue(25, i, _powerMeterIoNo)
                    ' After the power meter cell changes, the indoor row's child values are
                    ' updated through the sheet helper.
                    _shts.ChangeChildrenValue(_indoor)
                End If
            Next
        Finally
            ' The Finally block restores IsRunning and closes all three batch operations even if a
            ' cast or lookup throws partway through.
            shtOutdoor.IsRunning = False
            shtOutdoor.EndOperation()
            shtIndoor.EndOperation()
        End Try
    End Sub

    ''' <summary>
    ''' Enabling simple mode forces system row 16 to EnergyMonitorings.None and locks it. It also
    ''' hides the outdoor tab and deletes all outdoor rows and settings. Disabling it unlocks row 16
    ''' and restores the tab.
    ''' </summary>
    Private Sub SetSimpleSettingMode()
        Try
            shtSystem.BeginOperation()
            shtOutdoor.BeginOperation()
            shtIndoor.BeginOperation()

            If Settings.SystemSetting.SimpleSettingMode = Permissions.Enable Then
                shtSystem.SetValue(0, 16, EnergyMonitorings.None)
                shtSystem.Rows(16).Enabled = False
                tabSetting.TabPages.Remove(OutdoorTabPage)
                If Settings.OutdoorSettings.Count > 0 Then
                    ' Sheet rows and the OutdoorSettings list are cleared together so the sheet
                    ' and the settings hold the same outdoor units.
                    shtOutdoor.RemoveRow(0, shtOutdoor.MaxRows, False)
                    Settings.OutdoorSettings.RemoveRange(0, Settings.OutdoorSettings.Count)
                End If
            Else
                shtSystem.Rows(16).Enabled = True
                If Not tabSetting.TabPages.Contains(OutdoorTabPage) Then
                    ' Reinserts the tab directly after the server tab. For example, if the server
                    ' tab is at index 2, the outdoor tab goes to index 3. The Contains check
                    ' prevents a second copy.
                    tabSetting.TabPages.Insert(tabSetting.TabPages.IndexOf(ServerTabPage) + 1, OutdoorTabPage)
                End If
            End If
            ' When _isRun is False, every indoor row is reset to UnitAC / CAC with capacity 0, and
            ' its column 7 cell is cleared. This loop reads every row's Tag as an IndoorSetting
            ' without the Nothing check used in SetPowerMeterSerialNo.
            If Not _isRun Then
                For i As Integer = 0 To shtIndoor.MaxRows - 1
                    Dim _indoor As IndoorSetting = CType(shtIndoor.Rows(i).Tag, IndoorSetting)
                    _indoor.UnitType = UnitTypes.UnitAC
                    _indoor.ModelType = ModelTypes.CAC
                    _indoor.CapacityNo = 0
                    shtIndoor.SetValue(7, i, String.Empty)
                Next
            End If
        Finally
            shtSystem.EndOperation()
            shtOutdoor.EndOperation()
            shtIndoor.EndOperation()
        End Try
    End Sub

    ''' <summary>
    ''' Maps a stored power meter unique number to the serial number of the matching pulse channel.
    ''' The first interface whose UniqueNo matches wins. Both 0 (no meter) and a number no pulse
    ''' interface carries give 0.
    ''' </summary>
    Private Function GetPowerMeterIoNo(ByVal powerMeterChannel As Integer) As Integer
        If powerMeterChannel = 0 Then
            Return 0
        End If
        For Each Interface_Detail As InterfaceDetail In SettingUtility.GetTargetInterfaces(Settings, IOFunctions.Pulse)
            If Interface_Detail.UniqueNo = powerMeterChannel Then
                Return Interface_Detail.Channel.SerialNo
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Picks the servers for the system type. Any type not listed leaves the server list empty, so
    ''' every indoor unit's door lock, fire alarm and power meter channels are reset to 0.
    ''' </summary>
    Private Sub ChangeChannelItemWebBased()
        Dim targetServers As System.Collections.Generic.List(Of ServerSetting) = New System.Collections.Generic.List(Of ServerSetting)()
        Select Case Settings.SystemType
            Case SystemTypes.AdvancedIntelligent
                targetServers.AddRange(Settings.IntelligentServerSettings)
            Case SystemTypes.AdvancedGeneric
                targetServers.Add(Settings.ControllerSetting)
            Case SystemTypes.ExBACnet
                If Settings.SystemSetting.IntegrationServer = Permissions.Disable Then
                    targetServers.Add(Settings.WebServerSetting)
                Else
                    targetServers.AddRange(Settings.GatawayServerSettings)
                End If
            Case SystemTypes.ExGenericMulti, SystemTypes.ExGenericSingle, SystemTypes.ExGenericMultiLonNV, SystemTypes.ExGenericSingleLonNV
                targetServers.Add(Settings.CompliantSetting)
        End Select

        For Each _indoor As IndoorSetting In Settings.ZoneSetting.GetIndoorList
            Dim contactorFlag As Boolean = False
            Dim fireAlarmFlag As Boolean = False
            Dim powerMeterFlag As Boolean = False
            For i As Integer = 0 To targetServers.Count - 1
                Dim _server As ServerSetting = targetServers(i)
                For j As Integer = 0 To _server.DigitalIOCount - 1
                    For c As Integer = 0 To _server.DigitalIOInterface(j).Channels.Length - 1
                        Dim _channel As Channel = _server.DigitalIOInterface(j).Channels(c)
                        ' Four interfaces per server and eight channels per interface, numbered
                        ' from 1. For example, server i=1, interface j=2, channel c=3 gives
                        ' ((4+2)*8)+3+1 = 52. Numbers stay distinct only while j < 4 and c < 8.
                        Dim uniqueNo As Integer = (((i * 4) + j) * 8) + c + 1
                        ' A DC channel can only match the door lock and a FireAlarm channel only
                        ' the fire alarm. Once a flag is set, later channels of that function are
                        ' no longer compared.
                        If contactorFlag = False AndAlso _channel.IOFunction = IOFunctions.DC Then
                            If _indoor.DoorLockChannel = uniqueNo Then
                                contactorFlag = True
                            End If
                        ElseIf fireAlarmFlag = False AndAlso _channel.IOFunction = IOFunctions.FireAlarm Then
                            If _indoor.FireAlarmChannel = uniqueNo Then
                                fireAlarmFlag = True
                            End If
                        End If
                    Next
                Next
                For j As Integer = 0 To _server.PulseCount - 1
                    For c As Integer = 0 To _server.PulseInterface(j).Channels.Length - 1
                        Dim _channel As Channel = _server.PulseInterface(j).Channels(c)
                        ' Pulse channels use the same formula as digital channels, so one number
                        ' can name both a digital and a pulse channel. They are told apart by the
                        ' indoor field they are compared against.
                        Dim uniqueNo As Integer = (((i * 4) + j) * 8) + c + 1
                        If powerMeterFlag = False AndAlso _channel.IOFunction = IOFunctions.Pulse Then
                            If _indoor.PowerMeterChannel = uniqueNo Then
                                powerMeterFlag = True
                            End If
                        End If
                    Next
                Next
            Next
            ' A reference that matched no channel of the right function is cleared to 0, meaning
            ' unassigned. This removes links to channels whose function was changed or that no
            ' longer exist.
            If contactorFlag = False Then
                _indoor.DoorLockChannel = 0
            End If
            If fireAlarmFlag = False Then
                _indoor.FireAlarmChannel = 0
            End If
            If powerMeterFlag = False Then
                _indoor.PowerMeterChannel = 0
            End If
        Next

        ' Sheet rows are redrawn only when the selected tree node holds a zone. Other nodes leave
        ' the indoor sheet as it is.
        If TypeOf (ZoneTreeView.SelectedNode.Tag) Is ZoneComposite Then
            Dim _zoneCom As ZoneComposite = CType(ZoneTreeView.SelectedNode.Tag, ZoneComposite)
            Dim _shts As IndoorSheets = New IndoorSheets(shtIndoor, Settings, _zoneCom)
            For i As Integer = 0 To shtIndoor.MaxRows - 1
                _shts.ChangeChannelItem(i)
            Next
        End If
    End Sub

    Private Sub ChangeChannelItemTouchScreen()
        ' ExTouchScreen systems skip the channel validation entirely, but the indoor and digital
        ' IO equipment sheets below are still refreshed.
        If Settings.SystemType <> SystemTypes.ExTouchScreen Then
            For Each _indoor As IndoorSetting In Settings.ZoneSetting.GetIndoorList
                Dim contactorFlag As Boolean = False
                Dim fireAlarmFlag As Boolean = False
                Dim powerMeterFlag As Boolean = False
                For i As Integer = 0 To Settings.ControllerBuildInSetting.IOInterface.Length - 1
                    Dim _relayInterface As RelayInterface = Settings.ControllerBuildInSetting.IOInterface(i)
                    For j As Integer = 0 To _relayInterface.Channels.Length - 1
                        Dim _channel As Channel = _relayInterface.Channels(j)
                        ' The channel index j is not passed, only the interface number minus 1.
                        ' Every channel of one built-in relay interface therefore yields the same
                        ' unique number.
                        Dim uniqueNo As Integer = Settings.GetInterfaceUniqueNo(0, 0, _relayInterface.InterfaceNo - 1, IFFunctions.ControllerRelay)
                        If contactorFlag = False AndAlso _channel.IOFunction = IOFunctions.DC Then
                            If _indoor.DoorLockChannel = uniqueNo Then
                                contactorFlag = True
                            End If
                        ElseIf fireAlarmFlag = False AndAlso _channel.IOFunction = IOFunctions.FireAlarm Then
                            If _indoor.FireAlarmChannel = uniqueNo Then
                                fireAlarmFlag = True
                            End If
                        End If
                    Next
                Next
                For i As Integer = 0 To Settings.SystemSetting.IOKitCount - 1
                    Dim _iokitInterface As IOKitInterface = Settings.IOKitSettings(i)
                    For j As Integer = 0 To CType(_iokitInterface, RelayInterface).Channels.Length - 1
                        Dim _channel As Channel = CType(_iokitInterface, RelayInterface).Channels(j)
                        ' The IO kit index goes in the first argument and the channel index in the
                        ' third. The middle argument is always 0 for IO kits.
                        Dim uniqueNo As Integer = Settings.GetInterfaceUniqueNo(i, 0, j, IFFunctions.IoKitRelay)
                        If contactorFlag = False AndAlso _channel.IOFunction = IOFunctions.DC Then
                            If _indoor.DoorLockChannel = uniqueNo Then
                                contactorFlag = True
                            End If
                        ElseIf fireAlarmFlag = False AndAlso _channel.IOFunction = IOFunctions.FireAlarm Then
                            If _indoor.FireAlarmChannel = uniqueNo Then
                                fireAlarmFlag = True
                            End If
                        End If
                    Next
                Next
                ' Japan and AdvancedGeneric systems take digital IO and pulse channels from the
                ' controller. All other systems scan the intelligent servers, one per configured
                ' gateway.
                If Settings.CountryType = CountryTypes.Japan OrElse Settings.SystemType = SystemTypes.AdvancedGeneric Then
                    For i As Integer = 0 To Settings.ControllerSetting.DigitalIOCount - 1
                        For j As Integer = 0 To Settings.ControllerSetting.DigitalIOInterface(i).Channels.Length - 1
                            Dim _channel As Channel = Settings.ControllerSetting.DigitalIOInterface(i).Channels(j)
                            Dim uniqueNo As Integer = Settings.GetInterfaceUniqueNo(0, i, j, IFFunctions.IoControllerRelay)
                            If contactorFlag = False AndAlso _channel.IOFunction = IOFunctions.DC Then
                                If _indoor.DoorLockChannel = uniqueNo Then
                                    contactorFlag = True
                                End If
                            ElseIf fireAlarmFlag = False AndAlso _channel.IOFunction = IOFunctions.FireAlarm Then
                                If _indoor.FireAlarmChannel = uniqueNo Then
                                    fireAlarmFlag = True
                                End If
                            End If
                        Next
                    Next
                    For i As Integer = 0 To Settings.ControllerSetting.PulseCount - 1
                        Dim _relayInterface As RelayInterface
                        ' For Japan the pulse interfaces come from the built-in controller
                        ' setting, while the loop count still comes from
                        ' ControllerSetting.PulseCount.
                        If Settings.CountryType = CountryTypes.Japan Then
                            _relayInterface = Settings.ControllerBuildInSetting.PulseInterface(i)
                        Else
                            _relayInterface = Settings.ControllerSetting.PulseInterface(i)
                        End If
                        For j As Integer = 0 To _relayInterface.Channels.Length - 1
                            Dim _channel As Channel = _relayInterface.Channels(j)
                            Dim uniqueNo As Integer = Settings.GetInterfaceUniqueNo(0, i, j, IFFunctions.PulseKWH)
                            If powerMeterFlag = False AndAlso _channel.IOFunction = IOFunctions.Pulse Then
                                If _indoor.PowerMeterChannel = uniqueNo Then
                                    powerMeterFlag = True
                                End If
                            End If
                        Next
                    Next
                Else
                    For i As Integer = 0 To Settings.SystemSetting.GatewayCount - 1
                        For j As Integer = 0 To Settings.IntelligentServerSettings(i).DigitalIOCount - 1
                            For c As Integer = 0 To Settings.IntelligentServerSettings(i).DigitalIOInterface(j).Channels.Length - 1
                                Dim _channel As Channel = Settings.IntelligentServerSettings(i).DigitalIOInterface(j).Channels(c)
                                ' Gateway servers are passed as i + 1, so their numbers never use
                                ' the first argument 0 that the controller entries above use.
                                Dim uniqueNo As Integer = Settings.GetInterfaceUniqueNo(i + 1, j, c, IFFunctions.IoControllerRelay)
                                If contactorFlag = False AndAlso _channel.IOFunction = IOFunctions.DC Then
                                    If _indoor.DoorLockChannel = uniqueNo Then
                                        contactorFlag = True
                                    End If
                                ElseIf fireAlarmFlag = False AndAlso _channel.IOFunction = IOFunctions.FireAlarm Then
                                    If _indoor.FireAlarmChannel = uniqueNo Then
                                        fireAlarmFlag = True
                                    End If
                                End If
                            Next
                        Next
                        For j As Integer = 0 To Settings.IntelligentServerSettings(i).PulseCount - 1
                            For c As Integer = 0 To Settings.IntelligentServerSettings(i).PulseInterface(j).Channels.Length - 1
                                Dim _channel As Channel = Settings.IntelligentServerSettings(i).PulseInterface(j).Channels(c)
                                Dim uniqueNo As Integer = Settings.GetInterfaceUniqueNo(i + 1, j, c, IFFunctions.PulseKWH)
                                If powerMeterFlag = False AndAlso _channel.IOFunction = IOFunctions.Pulse Then
                                    If _indoor.PowerMeterChannel = uniqueNo Then
                                        powerMeterFlag = True
                                    End If
                                End If
                            Next
                        Next
                    Next
                End If

                If contactorFlag = False Then
                    _indoor.DoorLockChannel = 0
                End If
                If fireAlarmFlag = False Then
                    _indoor.FireAlarmChannel = 0
                End If
                If powerMeterFlag = False Then
                    _indoor.PowerMeterChannel = 0
                End If
            Next
        End If

        ' Unlike the web-based and BACnet variants, this one checks SelectedNode for Nothing
        ' before reading its Tag.
        If ZoneTreeView.SelectedNode IsNot Nothing AndAlso TypeOf (ZoneTreeView.SelectedNode.Tag) Is ZoneComposite Then
            Dim _zoneCom As ZoneComposite = CType(ZoneTreeView.SelectedNode.Tag, ZoneComposite)
            Dim _shts As IndoorSheets = New IndoorSheets(shtIndoor, Settings, _zoneCom)
            For i As Integer = 0 To shtIndoor.MaxRows - 1
                _shts.ChangeChannelItem(i)
            Next
        End If
        ' The digital IO equipment sheet is refreshed row by row for every system type, including
        ' ExTouchScreen.
        Dim _digitalIO As DigitalIOEquipmentSheets = New DigitalIOEquipmentSheets(shtDigitalIOEquipment, Settings)
        For i As Integer = 0 To shtDigitalIOEquipment.MaxRows - 1
            _digitalIO.ChangeChannelItem(i)
        Next
    End Sub

    ''' <summary>
    ''' Compliant systems validate only against the compliant setting's digital IO and pulse
    ''' interfaces. The first argument to GetInterfaceUniqueNo is always 0 because there is a single
    ''' compliant unit.
    ''' </summary>
    Private Sub ChangeChannelItemCompliant()
        For Each _indoor As IndoorSetting In Settings.ZoneSetting.GetIndoorList
            Dim contactorFlag As Boolean = False
            Dim fireAlarmFlag As Boolean = False
            Dim powerMeterFlag As Boolean = False
            For i As Integer = 0 To Settings.CompliantSetting.DigitalIOCount - 1
                For j As Integer = 0 To Settings.CompliantSetting.DigitalIOInterface(i).Channels.Length - 1
                    Dim _channel As Channel = Settings.CompliantSetting.DigitalIOInterface(i).Channels(j)
                    Dim uniqueNo As Integer = Settings.GetInterfaceUniqueNo(0, i, j, IFFunctions.IoControllerRelay)
                    If contactorFlag = False AndAlso _channel.IOFunction = IOFunctions.DC Then
                        If _indoor.DoorLockChannel = uniqueNo Then
                            contactorFlag = True
                        End If
                    ElseIf fireAlarmFlag = False AndAlso _channel.IOFunction = IOFunctions.FireAlarm Then
                        If _indoor.FireAlarmChannel = uniqueNo Then
                            fireAlarmFlag = True
                        End If
                    End If
                Next
            Next
            For i As Integer = 0 To Settings.CompliantSetting.PulseCount - 1
                For j As Integer = 0 To Settings.CompliantSetting.PulseInterface(i).Channels.Length - 1
                    Dim _channel As Channel = Settings.CompliantSetting.PulseInterface(i).Channels(j)
                    Dim uniqueNo As Integer = Settings.GetInterfaceUniqueNo(0, i, j, IFFunctions.PulseKWH)
                    If powerMeterFlag = False AndAlso _channel.IOFunction = IOFunctions.Pulse Then
                        If _indoor.PowerMeterChannel = uniqueNo Then
                            powerMeterFlag = True
                        End If
                    End If
                Next
            Next
            If contactorFlag = False Then
                _indoor.DoorLockChannel = 0
            End If
            If fireAlarmFlag = False Then
                _indoor.FireAlarmChannel = 0
            End If
            If powerMeterFlag = False Then
                _indoor.PowerMeterChannel = 0
            End If
        Next

        If ZoneTreeView.SelectedNode IsNot Nothing AndAlso TypeOf (ZoneTreeView.SelectedNode.Tag) Is ZoneComposite Then
            Dim _zoneCom As ZoneComposite = CType(ZoneTreeView.SelectedNode.Tag, ZoneComposite)
            Dim _shts As IndoorSheets = New IndoorSheets(shtIndoor, Settings, _zoneCom)
            For i As Integer = 0 To shtIndoor.MaxRows - 1
                _shts.ChangeChannelItem(i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' BACnet systems only check fire alarm channels on the gateway servers. Door lock and power
    ''' meter references are left unchanged, even when they match no channel.
    ''' </summary>
    Private Sub ChangeChannelItemBACnet()
        Dim targetServers As System.Collections.Generic.List(Of ServerSetting) = New System.Collections.Generic.List(Of ServerSetting)()
        targetServers.AddRange(Settings.GatawayServerSettings)

        For Each _indoor As IndoorSetting In Settings.ZoneSetting.GetIndoorList
            Dim fireAlarmFlag As Boolean = False
            For i As Integer = 0 To targetServers.Count - 1
                Dim _server As ServerSetting = targetServers(i)
                For j As Integer = 0 To _server.DigitalIOCount - 1
                    For c As Integer = 0 To _server.DigitalIOInterface(j).Channels.Length - 1
                        Dim _channel As Channel = _server.DigitalIOInterface(j).Channels(c)
                        ' Uses the same four-by-eight numbering as ChangeChannelItemWebBased, so a
                        ' stored number means the same channel in both routines.
                        Dim uniqueNo As Integer = (((i * 4) + j) * 8) + c + 1
                        If fireAlarmFlag = False AndAlso _channel.IOFunction = IOFunctions.FireAlarm Then
                            If _indoor.FireAlarmChannel = uniqueNo Then
                                fireAlarmFlag = True
                                ' Exit For leaves only the innermost channel loop. The outer loops
                                ' keep running, but the set flag stops any further comparison.
                                Exit For
                            End If
                        End If
                    Next
                Next
            Next
            If fireAlarmFlag = False Then
                _indoor.FireAlarmChannel = 0
            End If
        Next

        ' As in the web-based variant, SelectedNode is read without a Nothing check. Rows are
        ' redrawn only when its Tag is a ZoneComposite.
        If TypeOf (ZoneTreeView.SelectedNode.Tag) Is ZoneComposite Then
            Dim _zoneCom As ZoneComposite = CType(ZoneTreeView.SelectedNode.Tag, ZoneComposite)
            Dim _shts As IndoorSheets = New IndoorSheets(shtIndoor, Settings, _zoneCom)
            For i As Integer = 0 To shtIndoor.MaxRows - 1
                _shts.ChangeChannelItem(i)
            Next
        End If
    End Sub

End Class

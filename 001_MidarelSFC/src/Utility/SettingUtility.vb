Imports System.Collections.Generic
Imports PSC.Framework.UI.Forms.Control

Namespace Utility

    ''' <summary>
    ''' 設定（Settings）についての判定・集計・初期化を行う。
    ''' </summary>
    Public NotInheritable Class SettingUtility

        ''' <summary>制御モードの設定温度の初期値（摂氏）</summary>
        Private Const DefaultSetTemperatureCelsius As Double = 22.0

        Private Sub New()
        End Sub

#Region " 判定 "

        ''' <summary>
        ''' タッチスクリーン（A・B・C 型、拡張型を含む）なら True。
        ''' </summary>
        Public Shared Function IsTouchScreen(ByVal settings As Midarel.Entity.Settings) As Boolean
            Select Case settings.SystemType
                Case SystemTypes.TouchScreen, SystemTypes.TouchScreen_A, SystemTypes.TouchScreen_B, SystemTypes.TouchScreen_C, SystemTypes.ExTouchScreen
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' タッチスクリーン CT（サーバ種別が TypeCT）なら True。
        ''' </summary>
        Public Shared Function IsTouchScreenCT(ByVal settings As Midarel.Entity.Settings) As Boolean
            Return settings.ServerType = ServerTypes.TypeCT
        End Function

        ''' <summary>
        ''' 新しい版のタッチスクリーン（サーバ種別が Touch150）なら True。
        ''' </summary>
        Public Shared Function CheckTouchScreenNewVersion(ByVal settings As Midarel.Entity.Settings) As Boolean
            Return IsTouchScreen(settings) AndAlso settings.ServerType = ServerTypes.Touch150
        End Function

        ''' <summary>
        ''' 使うインターフェース（ゲートウェイのデジタル入出力、使う設定のコントローラ内蔵入出力）の中に、
        ''' どのチャンネルにも機能が無いものがあれば True。
        ''' </summary>
        Public Shared Function HasNoFunctionChannel(ByVal settings As Midarel.Entity.Settings) As Boolean
            For serverIndex As Integer = 0 To Math.Min(settings.SystemSetting.GatewayCount, settings.GatawayServerSettings.Length) - 1
                Dim server As Midarel.Entity.ServerSetting = settings.GatawayServerSettings(serverIndex)
                For interfaceIndex As Integer = 0 To Math.Min(server.DigitalIOCount, server.DigitalIOInterface.Length) - 1
                    If Not HasFunction(server.DigitalIOInterface(interfaceIndex)) Then Return True
                Next
            Next
            If settings.SystemSetting.ControllerBuiltInIO = Permissions.Permission Then
                For Each relay As Midarel.Entity.RelayInterface In settings.ControllerBuildInSetting.IOInterface
                    If Not HasFunction(relay) Then Return True
                Next
            End If
            Return False
        End Function

        Private Shared Function HasFunction(ByVal relay As Midarel.Entity.RelayInterface) As Boolean
            For Each channel As Midarel.Entity.Channel In relay.Channels
                If channel IsNot Nothing AndAlso channel.IOFunction <> IOFunctions.None Then Return True
            Next
            Return False
        End Function

#End Region

#Region " 集計 "

        ''' <summary>
        ''' 室内機の台数（ファミリーは親機 1 台で数える）。
        ''' </summary>
        Public Shared Function GetIndoorCount(ByVal settings As Midarel.Entity.Settings, ByVal indoors As List(Of Midarel.Entity.IndoorSetting)) As Integer
            Return indoors.FindAll(Function(indoor) indoor.IsParent).Count
        End Function

        ''' <summary>
        ''' 機能が ioFunction のチャンネル（ゲートウェイのパルス・デジタル入出力、コントローラ内蔵入出力）と、その一意番号。
        ''' </summary>
        Public Shared Function GetTargetInterfaces(ByVal settings As Midarel.Entity.Settings, ByVal ioFunction As IOFunctions) As List(Of Midarel.Entity.InterfaceDetail)
            Dim details As New List(Of Midarel.Entity.InterfaceDetail)
            For serverIndex As Integer = 0 To Math.Min(settings.SystemSetting.GatewayCount, settings.GatawayServerSettings.Length) - 1
                Dim server As Midarel.Entity.ServerSetting = settings.GatawayServerSettings(serverIndex)
                AddDetails(details, settings, serverIndex, server.PulseInterface, server.PulseCount, IFFunctions.PulseKWH, ioFunction)
                AddDetails(details, settings, serverIndex, server.DigitalIOInterface, server.DigitalIOCount, IFFunctions.Dio, ioFunction)
            Next
            If settings.SystemSetting.ControllerBuiltInIO = Permissions.Permission Then
                Dim builtIn As Midarel.Entity.ControllerBuildInSetting = settings.ControllerBuildInSetting
                AddDetails(details, settings, 0, builtIn.IOInterface, builtIn.IOInterface.Length, IFFunctions.ControllerRelay, ioFunction)
                AddDetails(details, settings, 0, builtIn.PulseInterface, builtIn.PulseInterface.Length, IFFunctions.PulseKWH, ioFunction)
            End If
            Return details
        End Function

        Private Shared Sub AddDetails(ByVal details As List(Of Midarel.Entity.InterfaceDetail), ByVal settings As Midarel.Entity.Settings, ByVal serverIndex As Integer,
                                      ByVal relays As Midarel.Entity.RelayInterface(), ByVal count As Integer, ByVal kind As IFFunctions, ByVal ioFunction As IOFunctions)
            For interfaceIndex As Integer = 0 To Math.Min(count, relays.Length) - 1
                Dim channels As Midarel.Entity.Channel() = relays(interfaceIndex).Channels
                For channelIndex As Integer = 0 To channels.Length - 1
                    If channels(channelIndex) Is Nothing OrElse channels(channelIndex).IOFunction <> ioFunction Then Continue For
                    Dim detail As New Midarel.Entity.InterfaceDetail()
                    detail.UniqueNo = settings.GetInterfaceUniqueNo(serverIndex, interfaceIndex, channelIndex, kind)
                    detail.Channel = channels(channelIndex)
                    details.Add(detail)
                Next
            Next
        End Sub

        ''' <summary>
        ''' デジタル入出力機器（機種 26 の容量）の一覧：機器番号 → 容量（名前は機器名称、OutdoorNo は室内機で使用中なら 1）。
        ''' </summary>
        Public Shared Function MakeDioInformation(ByVal settings As Midarel.Entity.Settings) As Dictionary(Of Integer, Midarel.Entity.IndoorCapacity)
            Dim used As New HashSet(Of Integer)
            For Each indoor As Midarel.Entity.IndoorSetting In settings.ZoneSetting.GetIndoorList()
                If indoor.ModelType = ModelTypes.Dio Then used.Add(indoor.CapacityNo)
            Next
            Dim dictionary As New Dictionary(Of Integer, Midarel.Entity.IndoorCapacity)
            For Each equipment As Midarel.Entity.DigitalIOEquipmentSetting In settings.DigitalIOEquipmentSettings
                Dim capacity As New Midarel.Entity.IndoorCapacity()
                capacity.No = equipment.EquipmentNumber
                capacity.Name = equipment.EquipmentName
                capacity.OutdoorNo = If(used.Contains(equipment.EquipmentNumber), 1, 0)
                dictionary(equipment.EquipmentNumber) = capacity
            Next
            Return dictionary
        End Function

#End Region

#Region " 初期化・変更 "

        ''' <summary>
        ''' 新しい設定のシステム設定の初期値（グラフ表示温度の範囲と室内機台数）。
        ''' </summary>
        Public Shared Sub InitializeSystemSetting(ByVal settings As Midarel.Entity.Settings)
            Dim unit As TemperatureUnits = settings.SystemSetting.TemperatureUnit
            settings.SystemSetting.TemperatureGraphDisplayMinimum = TemperatureUtility.GetGraphDisplayMinimum(unit, Nothing)
            settings.SystemSetting.TemperatureGraphDisplayMaximum = TemperatureUtility.GetGraphDisplayMaximum(unit, Nothing)
            settings.SystemSetting.IndoorUnitCount = 0
        End Sub

        ''' <summary>
        ''' 室内機の制御モードの初期値（温度単位と、その単位での設定温度の初期値）。
        ''' </summary>
        Public Shared Function InitializeControlModeEntity(ByVal indoor As Midarel.Entity.IndoorSetting, ByVal unit As TemperatureUnits, ByVal serverType As ServerTypes) As Midarel.Entity.ControlModeEntity
            Dim mode As New Midarel.Entity.ControlModeEntity()
            mode.TemperatureUnit = unit
            mode.SetTemperature = ToUnit(DefaultSetTemperatureCelsius, unit)
            Return mode
        End Function

        ''' <summary>
        ''' 室内機の制御モードをシステムの温度単位に合わせる（設定温度は換算する）。
        ''' </summary>
        Public Shared Sub ChangeControlMode(ByVal settings As Midarel.Entity.Settings, ByVal indoor As Midarel.Entity.IndoorSetting)
            Dim mode As Midarel.Entity.ControlModeEntity = indoor.ControlLink.Mode
            Dim unit As TemperatureUnits = settings.SystemSetting.TemperatureUnit
            If mode.TemperatureUnit = unit Then Return
            If unit = TemperatureUnits.Fahrenheit Then
                mode.SetTemperature = Math.Round(mode.SetTemperature * 9.0 / 5.0 + 32.0, 1)
            Else
                mode.SetTemperature = Math.Round((mode.SetTemperature - 32.0) * 5.0 / 9.0, 1)
            End If
            mode.TemperatureUnit = unit
        End Sub

        ''' <summary>
        ''' 室外機につながる室内機の制御モードをシステムの温度単位に合わせる。
        ''' </summary>
        Public Shared Sub ChangeControlMode(ByVal settings As Midarel.Entity.Settings, ByVal outdoor As Midarel.Entity.OutdoorSetting)
            For Each indoor As Midarel.Entity.IndoorSetting In settings.ZoneSetting.GetConnectedIndoorList(outdoor, False)
                ChangeControlMode(settings, indoor)
            Next
        End Sub

        ''' <summary>
        ''' シリアル番号の無い室外機・室内機に、使われている番号の次から順に番号を付ける。
        ''' </summary>
        Public Shared Sub NumberingObjectSerialNo(ByVal settings As Midarel.Entity.Settings, ByVal equipment As Midarel.Entity.EquipmentEntity)
            Dim indoors As List(Of Midarel.Entity.IndoorSetting) = settings.ZoneSetting.GetIndoorList()
            Dim last As Integer = 0
            For Each outdoor As Midarel.Entity.OutdoorSetting In settings.OutdoorSettings
                last = Math.Max(last, outdoor.LocalSerialNo)
            Next
            For Each indoor As Midarel.Entity.IndoorSetting In indoors
                last = Math.Max(last, indoor.LocalSerialNo)
            Next
            For Each outdoor As Midarel.Entity.OutdoorSetting In settings.OutdoorSettings
                If outdoor.LocalSerialNo = 0 Then
                    last += 1
                    outdoor.LocalSerialNo = last
                End If
            Next
            For Each indoor As Midarel.Entity.IndoorSetting In indoors
                If indoor.LocalSerialNo = 0 Then
                    last += 1
                    indoor.LocalSerialNo = last
                End If
            Next
        End Sub

        Private Shared Function ToUnit(ByVal celsius As Double, ByVal unit As TemperatureUnits) As Double
            If unit = TemperatureUnits.Fahrenheit Then Return Math.Round(celsius * 9.0 / 5.0 + 32.0, 1)
            Return celsius
        End Function

#End Region

        ''' <summary>
        ''' システム名（メッセージ表の "SystemName.{システム種別}"）。表に無ければ列挙体の名前。
        ''' </summary>
        Public Shared Function GetSystemName(ByVal systemType As SystemTypes, ByVal messageManager As MessageManager) As String
            Dim name As String = messageManager.GetMessage("SystemName." & EnumNames.GetName(systemType))
            If String.IsNullOrEmpty(name) Then
                Return EnumNames.GetName(systemType)
            End If
            Return name
        End Function

        ''' <summary>
        ''' BACnet の種類（1 = BAC1、2 = BAC2）のサーバ種別。
        ''' </summary>
        Public Shared Function GetBACnetServerType(ByVal bacnetType As Integer) As ServerTypes
            Select Case bacnetType
                Case 1
                    Return ServerTypes.BACnetMCS
                Case 2
                    Return ServerTypes.BACnetMSS
                Case Else
                    Throw New ArgumentOutOfRangeException("bacnetType", bacnetType, "BACnet type is 1 or 2.")
            End Select
        End Function

        ''' <summary>
        ''' 機種モデル対応表でシステム種別とサーバ種別が一致する機種の番号（既定の機種を優先）。
        ''' 無い場合は throwException が True なら例外、False なら 0。
        ''' </summary>
        Public Shared Function GetSystemModelNo(ByVal systemType As SystemTypes, ByVal serverType As ServerTypes, ByVal throwException As Boolean) As Integer
            Dim models As Entity.SystemModelNameEntity = New Manager.CorrespondenceModelManager().Read()
            Dim found As Entity.CorrespondenceModel = Nothing
            For Each model As Entity.CorrespondenceModel In models.GetCorrespondenceModelCollection(systemType)
                If model.TargetServerType <> serverType Then Continue For
                If found Is Nothing OrElse model.IsDefault Then found = model
            Next
            If found IsNot Nothing Then Return found.No
            If throwException Then
                Throw New KeyNotFoundException(String.Format("No model for {0} / {1}.", systemType, serverType))
            End If
            Return 0
        End Function

    End Class

End Namespace

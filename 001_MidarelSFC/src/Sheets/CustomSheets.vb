Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' カスタム室内機シート
    ''' shtCustom: one row per custom or generic indoor unit (its Tag). Columns: 0 server,
    ''' 1 interface, 2 line address, 3 unit name, 4 file write (the only one edited).
    ''' </summary>
    Public Class CustomSheets
        Inherits AbstractSheets

        Private ReadOnly _equipment As EquipmentEntity

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings, ByVal equipment As EquipmentEntity)
            MyBase.New(sheet, settings)
            _equipment = equipment
        End Sub

        Private Function CustomUnits() As List(Of IndoorSetting)
            Dim list As New List(Of IndoorSetting)
            For Each indoor As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                If indoor.IsCustom OrElse indoor.IsGeneric Then list.Add(indoor)
            Next
            Return list
        End Function

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ShowRows(Of IndoorSetting)(CustomUnits(), AddressOf WriteRow)
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal indoor As IndoorSetting)
            Put(0, row, indoor.Server)
            Put(1, row, indoor.InterfaceNo)
            Put(2, row, indoor.LineAddress)
            Put(3, row, indoor.UnitName)
            Put(4, row, indoor.FileWrite)
        End Sub

        ''' <summary>
        ''' The outdoor No. of the custom units of a model type. The custom units of one model type
        ''' share an outdoor No.: the model types, in the order their first unit comes, follow the
        ''' highest outdoor serial No.
        ''' </summary>
        ''' <param name="modelType">The model type.</param>
        ''' <returns>The outdoor No.</returns>
        Public Function GetCustomOutdoorNo(ByVal modelType As ModelTypes) As Integer
            Dim max As Integer = 0
            For Each outdoor As OutdoorSetting In Me.Settings.OutdoorSettings
                max = Math.Max(max, outdoor.LocalSerialNo)
            Next
            Dim types As New List(Of ModelTypes)
            For Each indoor As IndoorSetting In CustomUnits()
                If Not types.Contains(indoor.ModelType) Then types.Add(indoor.ModelType)
            Next
            Dim index As Integer = types.IndexOf(modelType)
            If index < 0 Then index = types.Count
            Return max + index + 1
        End Function

        ''' <summary>
        ''' Numbers the custom units without a serial No. with the lowest numbers no indoor unit
        ''' uses.
        ''' </summary>
        Public Sub NumberingSerialNoMissing()
            Dim used As New HashSet(Of Integer)
            For Each indoor As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                If indoor.LocalSerialNo > 0 Then used.Add(indoor.LocalSerialNo)
            Next
            Dim no As Integer = 0
            For Each indoor As IndoorSetting In CustomUnits()
                If indoor.LocalSerialNo > 0 Then Continue For
                Do
                    no += 1
                Loop While used.Contains(no)
                indoor.LocalSerialNo = no
                used.Add(no)
            Next
        End Sub

    End Class

End Namespace

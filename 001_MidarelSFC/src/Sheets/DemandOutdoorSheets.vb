Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control
Imports PSC.Framework.Globalization.Localizer

Namespace Sheets

    ''' <summary>
    ''' デマンド室外機シート
    ''' DemandOutdoorSheet: one row per outdoor unit (its Tag). Columns: 0 No., 1 interface
    ''' (display priority), 2 unit name, 3 demand level (-1: none).
    ''' </summary>
    Public Class DemandOutdoorSheets
        Inherits AbstractSheets

        Private Const LevelColumn As Integer = 3

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ShowRows(Of OutdoorSetting)(Me.Settings.OutdoorSettings, AddressOf WriteRow)
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal outdoor As OutdoorSetting)
            Put(0, row, outdoor.No)
            Put(1, row, outdoor.InterfaceNo)
            Put(2, row, outdoor.UnitName)
            Put(LevelColumn, row, outdoor.DemandLevel)
        End Sub

        ''' <summary>
        ''' Shows the demand column only when some channel is a demand input.
        ''' </summary>
        Public Sub SetDemandAlarmColumn()
            Me.Sheet.Columns(LevelColumn).Hidden = Not DemandSheets.HasDemandChannel(Me.Settings)
        End Sub

        ''' <summary>デマンド列の選択肢</summary>
        Public Sub SetDemandSheetEditer(ByVal items As List(Of ResourceItem))
            SetComboItems(LevelColumn, DemandSheets.LevelItems(items))
        End Sub

        ''' <summary>
        ''' Gives the selected units the demand level.
        ''' </summary>
        ''' <param name="level">The level; -1 releases the units.</param>
        Public Sub ChangeDemandAlarmSetting(ByVal level As Integer)
            For Each row As Integer In SelectedRowIndexes()
                Dim outdoor As OutdoorSetting = TryCast(Me.Sheet.Rows(row).Tag, OutdoorSetting)
                If outdoor Is Nothing Then Continue For
                outdoor.DemandLevel = level
                Put(LevelColumn, row, level)
            Next
        End Sub

    End Class

End Namespace

Imports System.Collections.Generic
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.Utility

Namespace Sheets

    ''' <summary>
    ''' 制御モードシート
    ''' ControlModeSheet: one row per indoor unit (its Tag), the operation mode and set
    ''' temperatures its control link starts with. Columns: 0 unit name, 1-5 the modes (cool,
    ''' heat, auto, dry, fan: one is checked, its number the mode's OperationMode), 6 the (cooling)
    ''' set temperature, 7 the heating set temperature.
    ''' </summary>
    Public Class ControlModeSheets
        Inherits AbstractSheets

        Private Const FirstModeColumn As Integer = 1
        Private Const LastModeColumn As Integer = 5
        Private Const CoolColumn As Integer = 6
        Private Const HeatColumn As Integer = 7

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            UpdateTemperatureColumns()
            ShowRows(Of IndoorSetting)(Me.Settings.ZoneSetting.GetIndoorList(), AddressOf WriteRow)
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal indoor As IndoorSetting)
            Dim mode As ControlModeEntity = indoor.ControlLink.Mode
            Put(0, row, indoor.UnitName)
            For column As Integer = FirstModeColumn To LastModeColumn
                Put(column, row, mode.OperationMode = column)
            Next
            Put(CoolColumn, row, mode.SetTemperature)
            Put(HeatColumn, row, mode.HeatSetTemperature)
        End Sub

        ''' <summary>
        ''' Makes the mode checked in the active row the unit's only mode (the row's other mode
        ''' boxes are cleared).
        ''' </summary>
        Public Sub FixedCheckBox()
            Dim position As Position = Me.Sheet.ActivePosition
            If position.Column < FirstModeColumn OrElse position.Column > LastModeColumn Then Return
            Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(position.Row).Tag, IndoorSetting)
            If indoor Is Nothing Then Return
            If CheckBoxEditor.IsChecked(Me.Sheet(position.Column, position.Row).Value) Then
                indoor.ControlLink.Mode.OperationMode = position.Column
            End If
            WriteRow(position.Row, indoor)
        End Sub

        ''' <summary>
        ''' Puts the edited cell into the unit's control mode.
        ''' </summary>
        ''' <param name="position">The cell edited.</param>
        Public Sub GetChangedValue(ByVal position As Position)
            Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(position.Row).Tag, IndoorSetting)
            If indoor Is Nothing Then Return
            Dim value As Object = Me.Sheet(position.Column, position.Row).Value
            Dim mode As ControlModeEntity = indoor.ControlLink.Mode
            Select Case position.Column
                Case FirstModeColumn To LastModeColumn
                    If CheckBoxEditor.IsChecked(value) Then
                        mode.OperationMode = position.Column
                    ElseIf mode.OperationMode = position.Column Then
                        mode.OperationMode = 0
                    End If
                Case CoolColumn
                    mode.SetTemperature = Convert.ToDouble(If(value, 0))
                Case HeatColumn
                    mode.HeatSetTemperature = Convert.ToDouble(If(value, 0))
            End Select
        End Sub

        ''' <summary>
        ''' Starts every unit's control mode again from the defaults of the temperature unit.
        ''' </summary>
        Public Sub ChangeInitializeTemperature()
            For Each indoor As IndoorSetting In Me.Settings.ZoneSetting.GetIndoorList()
                indoor.ControlLink.Mode = SettingUtility.InitializeControlModeEntity(indoor, Me.Settings.SystemSetting.TemperatureUnit, Me.Settings.ServerType)
            Next
            SetValue()
        End Sub

        ''' <summary>
        ''' Sets the range of the set temperatures by the temperature unit (°C 16-30, °F 61-86).
        ''' </summary>
        Public Sub UpdateTemperatureColumns()
            Dim fahrenheit As Boolean = (Me.Settings.SystemSetting.TemperatureUnit = TemperatureUnits.Fahrenheit)
            For Each column As Integer In New Integer() {CoolColumn, HeatColumn}
                Dim editor As New NumberEditor()
                editor.MinValue = If(fahrenheit, 61D, 16D)
                editor.MaxValue = If(fahrenheit, 86D, 30D)
                editor.DecimalPlaces = If(fahrenheit, 0, 1)
                Me.Sheet.Columns(column).Editor = editor
            Next
        End Sub

    End Class

End Namespace

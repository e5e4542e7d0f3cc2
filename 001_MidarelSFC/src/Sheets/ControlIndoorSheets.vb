Imports System.Collections.Generic
Imports System.Reflection
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 個別機器制御シート
    ''' The control-indoor sheets (demand, fire alarm, power outage, security, private power
    ''' generation, general): one row per indoor unit (its Tag), column 0 its name, then one
    ''' column per digital channel with the sheet's function. A unit is set up on at most one
    ''' channel: its channel property (DemandChannel...) holds the channel's unique number, and
    ''' on the demand sheet the cell shows its demand level.
    ''' </summary>
    Public Class ControlIndoorSheets
        Inherits AbstractSheets

        Private Const FirstChannelColumn As Integer = 1

        ''' <summary>シート名 → (機能, 室内機のプロパティ)</summary>
        Private Shared ReadOnly Functions As New Dictionary(Of String, KeyValuePair(Of IOFunctions, String)) From {
            {"ControlDemandSheet", New KeyValuePair(Of IOFunctions, String)(IOFunctions.Demand, "DemandChannel")},
            {"ControlFireAlarmSheet", New KeyValuePair(Of IOFunctions, String)(IOFunctions.FireAlarm, "FireAlarmChannel")},
            {"ControlPowerOutageSheet", New KeyValuePair(Of IOFunctions, String)(IOFunctions.PowerOutage, "PowerOutageChannel")},
            {"ControlSecuritySheet", New KeyValuePair(Of IOFunctions, String)(IOFunctions.Security, "SecurityChannel")},
            {"ControlPrivatePowerGenerationSheet", New KeyValuePair(Of IOFunctions, String)(IOFunctions.PrivatePowerGeneration, "PrivatePowerGenerationChannel")},
            {"ControlGeneralSheet", New KeyValuePair(Of IOFunctions, String)(IOFunctions.General, "GeneralChannel")}}

        Private ReadOnly _function As IOFunctions
        Private ReadOnly _property As PropertyInfo

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
            Dim pair As KeyValuePair(Of IOFunctions, String) = Functions(sheet.Name)
            _function = pair.Key
            _property = GetType(IndoorSetting).GetProperty(pair.Value)
        End Sub

        Private ReadOnly Property IsDemand As Boolean
            Get
                Return _function = IOFunctions.Demand
            End Get
        End Property

        ''' <summary>The channels of the sheet's function with their unique numbers, in column order.</summary>
        Private Function FunctionChannels() As List(Of KeyValuePair(Of Integer, Channel))
            Return AllChannels(False).FindAll(Function(pair) pair.Value.IOFunction = _function)
        End Function

        Private Function ChannelOf(ByVal indoor As IndoorSetting) As Integer
            Return CInt(_property.GetValue(indoor, Nothing))
        End Function

        ''' <summary>
        ''' Sets one column per channel of the function, headed by the channel's name.
        ''' </summary>
        Public Sub SetControlColumns()
            Dim channels As List(Of KeyValuePair(Of Integer, Channel)) = FunctionChannels()
            Me.Sheet.MaxColumns = FirstChannelColumn + channels.Count
            For i As Integer = 0 To channels.Count - 1
                Dim column As Integer = FirstChannelColumn + i
                Me.Sheet.ColumnHeaders(column, 0).Caption = If(String.IsNullOrEmpty(channels(i).Value.Name), channels(i).Key.ToString(), channels(i).Value.Name)
                Me.Sheet.Columns(column).Width = 80
            Next
        End Sub

        ''' <summary>
        ''' Makes the channel cells show only (setting up and releasing go through the buttons).
        ''' </summary>
        Public Sub SetAllCellEditer()
            For column As Integer = FirstChannelColumn To Me.Sheet.MaxColumns - 1
                Me.Sheet.Columns(column).Editor = If(Me.IsDemand, CType(New NumberEditor(), CellEditor), New CheckBoxEditor())
                Me.Sheet.Columns(column).Lock = True
            Next
        End Sub

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ShowRows(Of IndoorSetting)(Me.Settings.ZoneSetting.GetIndoorList(), AddressOf WriteRow)
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal indoor As IndoorSetting)
            Put(0, row, indoor.UnitName)
            Dim channels As List(Of KeyValuePair(Of Integer, Channel)) = FunctionChannels()
            Dim current As Integer = ChannelOf(indoor)
            For i As Integer = 0 To channels.Count - 1
                Dim isSet As Boolean = (current <> 0 AndAlso current = channels(i).Key)
                If Me.IsDemand Then
                    Put(FirstChannelColumn + i, row, If(isSet, CObj(indoor.DemandLevel), Nothing))
                Else
                    Put(FirstChannelColumn + i, row, isSet)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Sets up the selected cells' units on the cell's channel, or releases them from it.
        ''' </summary>
        ''' <param name="level">The demand level; 0 releases the units.</param>
        Public Sub ChangeControlSetting(ByVal level As Integer)
            Dim channels As List(Of KeyValuePair(Of Integer, Channel)) = FunctionChannels()
            Dim blocks As New List(Of Range)(Me.Sheet.GetBlocks())
            If blocks.Count = 0 Then blocks.Add(New Range(Me.Sheet.ActivePosition.Column, Me.Sheet.ActivePosition.Row, Me.Sheet.ActivePosition.Column, Me.Sheet.ActivePosition.Row))
            For Each block As Range In blocks
                For row As Integer = Math.Max(0, block.TopRow) To Math.Min(block.BottomRow, Me.Sheet.MaxRows - 1)
                    Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
                    If indoor Is Nothing Then Continue For
                    For column As Integer = Math.Max(FirstChannelColumn, block.LeftColumn) To Math.Min(block.RightColumn, FirstChannelColumn + channels.Count - 1)
                        Dim no As Integer = channels(column - FirstChannelColumn).Key
                        If level <> 0 Then
                            _property.SetValue(indoor, no, Nothing)
                            If Me.IsDemand Then indoor.DemandLevel = level
                        ElseIf ChannelOf(indoor) = no Then
                            _property.SetValue(indoor, 0, Nothing)
                        End If
                    Next
                    WriteRow(row, indoor)
                Next
            Next
        End Sub

        ''' <summary>
        ''' Checks that each unit's channel still has the sheet's function (message 3609).
        ''' </summary>
        Public Sub Check()
            Dim numbers As New HashSet(Of Integer)
            For Each pair As KeyValuePair(Of Integer, Channel) In FunctionChannels()
                numbers.Add(pair.Key)
            Next
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Dim indoor As IndoorSetting = TryCast(Me.Sheet.Rows(row).Tag, IndoorSetting)
                If indoor IsNot Nothing AndAlso ChannelOf(indoor) <> 0 AndAlso Not numbers.Contains(ChannelOf(indoor)) Then
                    Throw Inadequate(3609, 0, row)
                End If
            Next
        End Sub

    End Class

End Namespace

Imports System.Collections.Generic
Imports Midarel.SFC.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' パルスデータシート
    ''' PulseDataSheet of the pulse check: one row per reading, the meter's name as its row
    ''' header. Columns: 0 read time, 1 pulse count.
    ''' </summary>
    Public Class PulseDataSheets
        Inherits AbstractSheets

        Private ReadOnly _pulseCheckList As List(Of PulseCheckEntity)

        Public Sub New(ByVal sheet As SettingSheet, ByVal pulseCheckList As List(Of PulseCheckEntity))
            MyBase.New(sheet)
            _pulseCheckList = pulseCheckList
        End Sub

        ''' <summary>
        ''' Shows the readings; the newest shows last and becomes the active row.
        ''' </summary>
        Public Sub SetValue()
            ShowRows(Of PulseCheckEntity)(_pulseCheckList, AddressOf WriteRow)
            SelectRow(Me.Sheet.MaxRows - 1)
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal reading As PulseCheckEntity)
            Put(0, row, reading.ReadTime.ToString("yyyy/MM/dd HH:mm", Globalization.CultureInfo.InvariantCulture))
            Put(1, row, reading.Count)
            Me.Sheet.RowHeaders(0, row).Caption = If(String.IsNullOrEmpty(reading.MeterName), reading.MeterNo.ToString(), reading.MeterName)
        End Sub

    End Class

End Namespace

Imports System.Collections.Generic
Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 内蔵IOシート
    ''' BuiltInIoChannelSheet: one row per channel of the controller's built-in I/O interfaces
    ''' (its Tag), column 0 the I/O function, column 1 the signal logic.
    ''' </summary>
    Public Class BuiltInIOSheets
        Inherits AbstractSheets

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            Dim channels As New List(Of Channel)
            If Me.Settings.ControllerBuildInSetting.IOInterface IsNot Nothing Then
                For Each relay As RelayInterface In Me.Settings.ControllerBuildInSetting.IOInterface
                    channels.AddRange(relay.Channels)
                Next
            End If
            ShowRows(Of Channel)(channels, AddressOf WriteRow)
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal channel As Channel)
            Put(0, row, channel.IOFunction)
            Put(1, row, channel.SignalLogic)
            Me.Sheet.RowHeaders(0, row).Caption = "IO " & (row + 1).ToString()
        End Sub

    End Class

End Namespace

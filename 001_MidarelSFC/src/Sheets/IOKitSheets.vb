Imports Midarel.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' IOキット登録シート
    ''' shtIOKitSetting: one row per IOKitInterface (its Tag), column 0 the channels used.
    ''' </summary>
    Public Class IOKitSheets
        Inherits AbstractSheets

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            MyBase.New(sheet, settings)
        End Sub

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ShowRows(Of IOKitInterface)(Me.Settings.IOKitSettings, Sub(row, kit) Put(0, row, kit.ChannelCountType))
            ChangeChannelHidden()
            SetHeader()
        End Sub

        ''' <summary>
        ''' Shows only the kits the system setting counts.
        ''' </summary>
        Public Sub ChangeChannelHidden()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Me.Sheet.Rows(row).Hidden = row >= Me.Settings.SystemSetting.IOKitCount
            Next
        End Sub

        ''' <summary>
        ''' Sets the captions IO kit 1, 2, 3...
        ''' </summary>
        Public Sub SetHeader()
            For row As Integer = 0 To Me.Sheet.MaxRows - 1
                Me.Sheet.RowHeaders(0, row).Caption = "IO kit " & (row + 1).ToString()
            Next
        End Sub

    End Class

End Namespace

Imports System.Collections.Generic
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.UI.Forms.Control

Namespace Checker

    ''' <summary>
    ''' 外部機器（デジタル入出力機器）タブの入力チェック。
    ''' 各行の機器名称の入力、機器番号の重複、チャンネルの重複（同じチャンネルを 2 つの項目・機器で使わない）を調べ、
    ''' 最初の誤りのセルで InadequateInputException を投げる。
    ''' </summary>
    Public Class DigitalIOEquipmentChecker

        ''' <summary>
        ''' Zero-based sheet column that holds each row's equipment name; every row must have a
        ''' non-blank value here.
        ''' </summary>
        Private Const NameColumn As Integer = 4
        ''' <summary>
        ''' Zero-based sheet column that holds the optional equipment number; numbers must not
        ''' repeat across rows.
        ''' </summary>
        Private Const EquipmentNumberColumn As Integer = 16
        ''' <summary>チャンネルの列（運転監視～出力運転、電力量計）</summary>
        Private Shared ReadOnly ChannelColumns As Integer() = {0, 1, 2, 3, 8, 9, 10, 11, 12, 13, 14}

        ''' <summary>
        ''' The sheet being checked; InadequateInputException gets it together with the column and
        ''' row so the error can point at a cell.
        ''' </summary>
        Private ReadOnly _sheet As SettingSheet

        ''' <summary>
        ''' Only the sheet is kept; each InputCheck call reads the sheet's current values.
        ''' </summary>
        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            _sheet = sheet
        End Sub

        ''' <summary>
        ''' Scans the rows top to bottom and, within a row, checks the name, then the number, then
        ''' the channels, so the exception raised is the first error in that order.
        ''' </summary>
        Public Sub InputCheck()
            ' Equipment numbers seen so far, across all rows; an empty cell adds nothing.
            Dim numbers As New HashSet(Of Integer)
            ' Channels used so far, shared by all channel columns and all rows, so a repeat within
            ' one row is also caught.
            Dim channels As New HashSet(Of Integer)
            ' Every row up to MaxRows is checked, so every row needs a name.
            For row As Integer = 0 To _sheet.MaxRows - 1
                Dim name As String = Convert.ToString(_sheet(NameColumn, row).Value)
                ' A name made only of spaces counts as missing, the same as Nothing or an empty
                ' string.
                If String.IsNullOrEmpty(name) OrElse name.Trim().Length = 0 Then
                    Throw New InadequateInputException(238, _sheet, NameColumn, row)
                End If

                Dim number As Object = _sheet(EquipmentNumberColumn, row).Value
                ' An empty cell is allowed, but 0 is a real number here, so two rows both numbered
                ' 0 conflict. Convert.ToInt32 must be able to read the cell. Example: rows 0 and 3
                ' both hold 7, so the error is raised at (16, 3).
                If number IsNot Nothing AndAlso Convert.ToString(number).Length > 0 AndAlso Not numbers.Add(Convert.ToInt32(number)) Then
                    Throw New InadequateInputException(901, _sheet, EquipmentNumberColumn, row)
                End If

                For Each column As Integer In ChannelColumns
                    Dim channel As Object = _sheet(column, row).Value
                    ' Empty channel cells are skipped before conversion.
                    If channel Is Nothing OrElse Convert.ToString(channel).Length = 0 Then Continue For
                    Dim value As Integer = Convert.ToInt32(channel)
                    ' 0 は「使わない」
                    If value > 0 AndAlso Not channels.Add(value) Then
                        Throw New InadequateInputException(905, _sheet, column, row)
                    End If
                Next
            Next
        End Sub

    End Class

End Namespace

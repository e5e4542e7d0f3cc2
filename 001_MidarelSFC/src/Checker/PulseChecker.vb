Imports System.Collections.Generic
Imports Midarel.SFC.Sheets
Imports Midarel.SFC.UI.Forms.Control

Namespace Checker

    ''' <summary>
    ''' インターフェース積算（パルス）タブの入力チェック。
    ''' 機能がパルスの行（8 行で 1 インターフェース）について、パルス定数 0.1～99.9、表示名の入力と重複（大文字小文字を区別しない）、
    ''' 計量器 No の入力と重複を調べ、最初の誤りのセルで InadequateInputException を投げる。
    ''' </summary>
    Public Class PulseChecker

        ''' <summary>
        ''' Column that holds the row's IOFunctions value; only Pulse rows are checked.
        ''' </summary>
        Private Const FunctionColumn As Integer = 0
        Private Const PulseConstantColumn As Integer = 1
        Private Const NameColumn As Integer = 2
        Private Const SerialNoColumn As Integer = 3
        ''' <summary>
        ''' The bounds are inclusive: 0.1 and 99.9 pass, and 0.05 or 99.95 fail.
        ''' </summary>
        Private Const MinPulseConstant As Double = 0.1
        Private Const MaxPulseConstant As Double = 99.9

        Private ReadOnly _sheet As SettingSheet

        Public Sub New(ByVal sheet As SettingSheet, ByVal settings As Midarel.Entity.Settings)
            _sheet = sheet
        End Sub

        Public Sub InputCheck()
            ' Display names compared with the invariant culture and no regard to case, so "Meter1"
            ' and "METER1" conflict. Names are stored untrimmed, so "A" and "A " do not.
            Dim names As New HashSet(Of String)(StringComparer.InvariantCultureIgnoreCase)
            ' Meter numbers of pulse rows only; rows with other functions never conflict with
            ' them.
            Dim serialNos As New HashSet(Of Integer)
            For row As Integer = 0 To _sheet.MaxRows - 1
                Dim value As Object = _sheet(FunctionColumn, row).Value
                ' A row with an empty function cell, or any function other than Pulse, is left out
                ' of every check, including the duplicate checks.
                If value Is Nothing OrElse CType(value, IOFunctions) <> IOFunctions.Pulse Then Continue For

                ' An empty constant cell becomes 0, so it fails the range check below.
                Dim constant As Double = Convert.ToDouble(If(_sheet(PulseConstantColumn, row).Value, 0))
                If constant < MinPulseConstant OrElse constant > MaxPulseConstant Then
                    ' The message is built with three values: the row header caption, the row's
                    ' position inside its block of 8 (row 10 → 10 Mod 8 + 1 = 3), and the value
                    ' that was entered.
                    Throw New InadequateInputException(_sheet.MessageManager.GetMessage(222, _sheet.RowHeaders(row).Caption, row Mod 8 + 1, constant), _sheet, PulseConstantColumn, row)
                End If

                Dim name As String = Convert.ToString(_sheet(NameColumn, row).Value)
                If String.IsNullOrEmpty(name) OrElse name.Trim().Length = 0 Then
                    Throw New InadequateInputException(238, _sheet, NameColumn, row)
                End If
                ' Added only after the blank check, so blank names never enter the set.
                If Not names.Add(name) Then
                    Throw New InadequateInputException(905, _sheet, NameColumn, row)
                End If

                Dim serial As Object = _sheet(SerialNoColumn, row).Value
                ' A missing, empty, zero or negative meter number gives message 291. A duplicate
                ' gives a different message, 290.
                If serial Is Nothing OrElse Convert.ToString(serial).Length = 0 OrElse Convert.ToInt32(serial) <= 0 Then
                    Throw New InadequateInputException(291, _sheet, SerialNoColumn, row)
                End If
                If Not serialNos.Add(Convert.ToInt32(serial)) Then
                    Throw New InadequateInputException(290, _sheet, SerialNoColumn, row)
                End If
            Next
        End Sub

    End Class

End Namespace

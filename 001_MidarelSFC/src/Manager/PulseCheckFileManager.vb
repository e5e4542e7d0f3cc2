Imports System.Collections
Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Manager

    ''' <summary>
    ''' パルス確認の結果ファイル（.xls）を書く。
    ''' 列は機種のテンプレートの Pulse シートの 1 行目（パルス確認データのプロパティ名）で決まる。
    ''' History シートに取得のたびの全データ、Result シートに停止時の計量器ごとの最後の値を書く。
    ''' </summary>
    Public Class PulseCheckFileManager

        Public Const TemplateSheetName As String = "Pulse"
        Public Const HistorySheetName As String = "History"
        Public Const ResultSheetName As String = "Result"
        ''' <summary>
        ''' On both the History and Result sheets, this label goes in A1 and the start time in B1.
        ''' </summary>
        Private Const StartTimeLabel As String = "StartTime"

        Private ReadOnly _path As String
        Private ReadOnly _append As Boolean
        Private ReadOnly _startTime As DateTime
        ''' <summary>
        ''' The order of this list is the column order of every written sheet. The entry at index 0
        ''' is the key that WritePulseResult groups by, so Load must find at least one column first.
        ''' </summary>
        Private _columns As New List(Of String)
        ''' <summary>
        ''' The workbook is Nothing until Load and again after Close. WriteSheet and Save need it to
        ''' be set.
        ''' </summary>
        Private _book As HSSFWorkbook

        ''' <param name="path">結果ファイル</param>
        ''' <param name="append">True なら前回の結果ファイルに続けて書く</param>
        ''' <param name="startTime">確認の開始時刻</param>
        Public Sub New(ByVal path As String, ByVal append As Boolean, ByVal startTime As DateTime)
            _path = path
            _append = append
            _startTime = startTime
        End Sub

        ''' <summary>
        ''' テンプレートの Pulse シートから列を読み、結果ファイルを用意する（追記なら既存のファイルを開く）。
        ''' </summary>
        Public Sub Load(ByVal templatePath As String)
            ' Clearing the list first keeps a second Load from adding the template columns again.
            _columns.Clear()
            Using stream As New FileStream(templatePath, FileMode.Open, FileAccess.Read)
                Dim template As New HSSFWorkbook(stream)
                Dim sheet As ISheet = template.GetSheet(TemplateSheetName)
                If sheet Is Nothing Then
                    Throw New InvalidDataException(String.Format("{0}: no {1} sheet.", templatePath, TemplateSheetName))
                End If
                Dim header As IRow = sheet.GetRow(0)
                ' Header cells are read from left to right and reading stops at the first blank or
                ' missing cell. For example, cells A, B, (blank), D give only A and B.
                For column As Integer = 0 To header.LastCellNum - 1
                    Dim cell As ICell = header.GetCell(column)
                    If cell Is Nothing OrElse cell.ToString().Length = 0 Then Exit For
                    _columns.Add(cell.ToString())
                Next
            End Using
            ' In append mode the existing result file is reopened, so its other sheets are kept.
            ' Otherwise a new, empty book is used, and the first Save overwrites any old file at
            ' _path.
            If _append AndAlso IO.File.Exists(_path) Then
                Using stream As New FileStream(_path, FileMode.Open, FileAccess.Read)
                    _book = New HSSFWorkbook(stream)
                End Using
            Else
                _book = New HSSFWorkbook()
            End If
        End Sub

        ''' <summary>
        ''' 取得したデータ全部を History シートに書き、ファイルに保存する。
        ''' </summary>
        Public Sub WritePulseHistory(ByVal list As IList)
            ' History is rebuilt from the whole list on every call, so the caller passes all data
            ' gathered so far, not just new items.
            WriteSheet(HistorySheetName, list)
            Save()
        End Sub

        ''' <summary>
        ''' 計量器ごと（1 列目の値ごと）の最後のデータを Result シートに書き、ファイルに保存する。
        ''' </summary>
        Public Sub WritePulseResult(ByVal list As IList)
            ' The dictionary keeps the latest item per key. The order list keeps each key's first
            ' appearance. Items keyed M1, M2, M1 give rows M1 then M2, and the M1 row shows the
            ' third item.
            Dim last As New Dictionary(Of String, Object)
            Dim order As New List(Of String)
            For Each item As Object In list
                ' Items that lack the key property give Nothing, which Convert.ToString turns into
                ' "". All such items therefore share a single row.
                Dim key As String = Convert.ToString(GetValue(item, _columns(0)))
                If Not last.ContainsKey(key) Then order.Add(key)
                last(key) = item
            Next
            Dim result As New List(Of Object)
            For Each key As String In order
                result.Add(last(key))
            Next
            WriteSheet(ResultSheetName, result)
            Save()
        End Sub

        ''' <summary>
        ''' ファイルを閉じる（以後は書かない）。
        ''' </summary>
        Public Sub Close()
            If _book IsNot Nothing Then
                _book.Close()
                _book = Nothing
            End If
        End Sub

        Private Sub WriteSheet(ByVal name As String, ByVal list As IList)
            ' An existing sheet with this name is removed and created again. In append mode this
            ' replaces the previous run's History or Result sheet, and the new sheet moves to the
            ' end of the sheet order.
            Dim index As Integer = _book.GetSheetIndex(name)
            If index >= 0 Then _book.RemoveSheetAt(index)
            Dim sheet As ISheet = _book.CreateSheet(name)
            Dim first As IRow = sheet.CreateRow(0)
            first.CreateCell(0).SetCellValue(StartTimeLabel)
            ' The start time is stored as text, in the same format SetCell uses for DateTime
            ' values.
            first.CreateCell(1).SetCellValue(_startTime.ToString("yyyy/MM/dd HH:mm:ss"))
            Dim header As IRow = sheet.CreateRow(1)
            For column As Integer = 0 To _columns.Count - 1
                header.CreateCell(column).SetCellValue(_columns(column))
            Next
            ' Data starts at row 2, after the start time in row 0 and the header in row 1.
            Dim rowIndex As Integer = 2
            For Each item As Object In list
                Dim row As IRow = sheet.CreateRow(rowIndex)
                For column As Integer = 0 To _columns.Count - 1
                    ' Each cell looks up the property by its column name. A column with no
                    ' matching property is left blank.
                    SetCell(row.CreateCell(column), GetValue(item, _columns(column)))
                Next
                rowIndex += 1
            Next
        End Sub

        Private Sub Save()
            ' Every Save rewrites the whole file, because FileMode.Create truncates it first.
            Using stream As New FileStream(_path, FileMode.Create, FileAccess.Write)
                _book.Write(stream, True)
            End Using
        End Sub

        Private Shared Function GetValue(ByVal item As Object, ByVal name As String) As Object
            ' GetProperty with no binding flags finds only public properties and matches names
            ' case-sensitively.
            Dim info As PropertyInfo = item.GetType().GetProperty(name)
            If info Is Nothing Then Return Nothing
            Return info.GetValue(item, Nothing)
        End Function

        Private Shared Sub SetCell(ByVal cell As ICell, ByVal value As Object)
            ' A Nothing value leaves the cell blank.
            If value Is Nothing Then Return
            If TypeOf value Is DateTime Then
                cell.SetCellValue(DirectCast(value, DateTime).ToString("yyyy/MM/dd HH:mm:ss"))
            ElseIf TypeOf value Is String OrElse TypeOf value Is [Enum] OrElse TypeOf value Is Boolean Then
                cell.SetCellValue(value.ToString())
            Else
                cell.SetCellValue(Convert.ToDouble(value))
            End If
        End Sub

    End Class

End Namespace

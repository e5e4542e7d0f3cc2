Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports Midarel.Net.Scripts
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports PSC.Framework.UI.Forms.Control

Namespace Manager

    ''' <summary>
    ''' 設定値定義シート（機種のテンプレートに入力した .xls）を読み込み、設定を作る。
    ''' 読むのはテンプレートにある入力シートだけ：
    ''' 1 行目が "Item" のシートは A 列が設定の項目のパス（例：SystemSetting.BuildingName）、B 列が値。
    ''' それ以外のシートはシート名がリストのパス、1 行目が要素のプロパティ名、2 行目からが 1 行 1 要素。
    ''' </summary>
    Public Class ExcelManager

        ''' <summary>
        ''' When cell A1 holds this text, the sheet uses the item/value layout instead of the list
        ''' layout.
        ''' </summary>
        Public Const ItemHeader As String = "Item"
        ' 「設定値定義シートに "{0}" シートがありません。」
        Private Const MissingSheetMessageId As Integer = 2201

        Private ReadOnly _messageManager As MessageManager
        Private ReadOnly _systemDefault As Entity.SystemModelDefault
        ''' <summary>
        ''' Set only when an import finishes without error, and cleared when each import starts.
        ''' </summary>
        Private _settings As Midarel.Entity.Settings

        ''' <summary>処理の状態（開始・完了・失敗）</summary>
        Public Event ProcessStateChanged(ByVal sender As Object, ByVal e As ProcessStateChangedEventArgs)
        ''' <summary>処理の進み（読み込んだシートの数）</summary>
        Public Event ProgressChanged(ByVal sender As Object, ByVal e As PSC.Framework.UI.Forms.Control.ProgressChangedEventArgs)

        ''' <summary>イベントを発生させるスレッドのオブジェクト（フォーム）</summary>
        Public Property SynchronizingObject As ISynchronizeInvoke

        Public Sub New(ByVal messageManager As MessageManager, ByVal systemDefault As Entity.SystemModelDefault, ByVal parameter As Entity.Parameter)
            ' The message manager supplies the missing-sheet text. The system default supplies the
            ' system, server and country types of the new settings, and the template path.
            _messageManager = messageManager
            _systemDefault = systemDefault
        End Sub

        ''' <summary>
        ''' 読み込んだ設定。読み込みが終わっていないか失敗した場合は Nothing。
        ''' </summary>
        Public ReadOnly Property GetSettings As Midarel.Entity.Settings
            Get
                Return _settings
            End Get
        End Property

        ''' <summary>
        ''' 処理の数（テンプレートの入力シートの数 + ファイルを開く 1）
        ''' </summary>
        Public Function GetMaxProcess() As Integer
            ' Matches the progress values that ImportTemplate raises: 1 after the file opens, then
            ' one more per sheet. A template with 3 input sheets gives 4, which equals the last
            ' progress value.
            Return GetInputSheetNames().Count + 1
        End Function

        ''' <summary>
        ''' 読み込みを別スレッドで始める。終わると ProcessStateChanged（Complete か Fault）が来る。
        ''' </summary>
        Public Sub BeginImportTemplate(ByVal path As String)
            ' Cleared before the background run starts, so GetSettings returns Nothing until this
            ' run completes.
            _settings = Nothing
            ScriptController.BeginRun(Sub() ImportTemplate(path))
        End Sub

        Private Sub ImportTemplate(ByVal path As String)
            Try
                ' Sheet names come from the template, not from the imported file, so extra sheets
                ' in the imported file are ignored.
                Dim sheetNames As List(Of String) = GetInputSheetNames()
                Dim settings As New Midarel.Entity.Settings(_systemDefault.SystemType)
                settings.ServerType = _systemDefault.ServerType
                settings.CountryType = _systemDefault.CountryType
                Dim book As HSSFWorkbook
                ' The stream is closed once parsing is done, and the workbook stays in memory.
                Using stream As New FileStream(path, FileMode.Open, FileAccess.Read)
                    book = New HSSFWorkbook(stream)
                End Using
                OnProgressChanged(New PSC.Framework.UI.Forms.Control.ProgressChangedEventArgs(1, IO.Path.GetFileName(path)))
                Dim done As Integer = 1
                For Each name As String In sheetNames
                    Dim sheet As ISheet = book.GetSheet(name)
                    If sheet Is Nothing Then
                        ' A template sheet missing from the imported file stops the import. The
                        ' ApplicationException handler below reports it with its message only.
                        Throw New ApplicationException(String.Format(_messageManager.GetMessage(MissingSheetMessageId), name))
                    End If
                    ReadSheet(sheet, settings)
                    done += 1
                    OnProgressChanged(New PSC.Framework.UI.Forms.Control.ProgressChangedEventArgs(done, name))
                Next
                ' Assigned only after every sheet has been read, so a failure partway through
                ' leaves GetSettings returning Nothing.
                _settings = settings
                OnProcessStateChanged(New ProcessStateChangedEventArgs(ProcessState.Complete, Nothing, Nothing))
            Catch ex As ApplicationException
                ' An ApplicationException is treated as an expected error, so only its message is
                ' passed on.
                OnProcessStateChanged(New ProcessStateChangedEventArgs(ProcessState.Fault, ex.Message, Nothing))
            Catch ex As Exception
                ' Any other exception is passed on with the exception object as well as its
                ' message.
                OnProcessStateChanged(New ProcessStateChangedEventArgs(ProcessState.Fault, ex.Message, ex))
            End Try
        End Sub

        ''' <summary>
        ''' シートの値を設定に入れる。
        ''' </summary>
        Friend Shared Sub ReadSheet(ByVal sheet As ISheet, ByVal settings As Midarel.Entity.Settings)
            Dim header As IRow = sheet.GetRow(0)
            If header Is Nothing Then Return
            ' In the item layout, row 0 is the header. For example, the row
            ' "SystemSetting.BuildingName | Tower" sets that property to Tower.
            If GetText(header.GetCell(0)) = ItemHeader Then
                For rowIndex As Integer = 1 To sheet.LastRowNum
                    Dim row As IRow = sheet.GetRow(rowIndex)
                    ' Rows with an empty A cell are skipped. An empty B cell is still applied,
                    ' which gives Nothing for a nullable property and a FormatException for a
                    ' number.
                    If row Is Nothing OrElse GetText(row.GetCell(0)).Length = 0 Then Continue For
                    DefinitionFile.SetPath(settings, GetText(row.GetCell(0)), GetText(row.GetCell(1)))
                Next
                Return
            End If
            Dim names As New List(Of String)
            ' LastCellNum is one past the last cell, so the loop covers every header cell. Empty
            ' header cells give empty names, which are skipped below.
            For column As Integer = 0 To header.LastCellNum - 1
                names.Add(GetText(header.GetCell(column)))
            Next
            ' The index counts only rows that have data. If rows 2 and 4 are filled and row 3 is
            ' blank, they become elements [0] and [1].
            Dim index As Integer = 0
            For rowIndex As Integer = 1 To sheet.LastRowNum
                Dim row As IRow = sheet.GetRow(rowIndex)
                If row Is Nothing OrElse IsEmpty(row, names.Count) Then Continue For
                For column As Integer = 0 To names.Count - 1
                    If names(column).Length = 0 Then Continue For
                    Dim text As String = GetText(row.GetCell(column))
                    ' An empty cell leaves the property at its current value.
                    If text.Length = 0 Then Continue For
                    ' For example, a sheet named Zones with Name in column 0 and "Hall" in the
                    ' second data row gives Zones[1].Name=Hall.
                    DefinitionFile.SetPath(settings, String.Format("{0}[{1}].{2}", sheet.SheetName, index, names(column)), text)
                Next
                index += 1
            Next
        End Sub

        ''' <summary>
        ''' テンプレート出力するファイル（設定値定義シート）の入力シートの名前（定義・パルス確認のシートを除く）
        ''' </summary>
        Private Function GetInputSheetNames() As List(Of String)
            Dim names As New List(Of String)
            ' Reads the sheet list from the file named by the system default's GetAddressFullPath.
            Using stream As New FileStream(_systemDefault.GetAddressFullPath(), FileMode.Open, FileAccess.Read)
                Dim template As New HSSFWorkbook(stream)
                For i As Integer = 0 To template.NumberOfSheets - 1
                    Dim name As String = template.GetSheetName(i)
                    ' The Definition sheet and the pulse-check sheet are excluded, so only input
                    ' sheets are read and counted.
                    If name <> DefSettingManager.DefinitionSheetName AndAlso name <> PulseCheckFileManager.TemplateSheetName Then
                        names.Add(name)
                    End If
                Next
            End Using
            Return names
        End Function

        Private Shared Function IsEmpty(ByVal row As IRow, ByVal count As Integer) As Boolean
            For column As Integer = 0 To count - 1
                ' Only the first count columns, the width of the header, are checked. Text beyond
                ' them does not count.
                If GetText(row.GetCell(column)).Length > 0 Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' セルの文字列（数値は整数なら小数点なし）
        ''' </summary>
        Private Shared Function GetText(ByVal cell As ICell) As String
            ' A missing cell reads as an empty string, so callers never receive Nothing.
            If cell Is Nothing Then Return String.Empty
            Select Case cell.CellType
                Case CellType.Numeric
                    ' Uses the invariant culture, so 3.0 becomes "3" and 2.5 becomes "2.5"
                    ' whatever culture the user runs.
                    Return cell.NumericCellValue.ToString(Globalization.CultureInfo.InvariantCulture)
                Case CellType.Boolean
                    ' Gives "True" or "False", which Boolean.Parse reads back.
                    Return cell.BooleanCellValue.ToString()
                Case CellType.Formula
                    ' A formula cell uses its cached result: a number is formatted as above, and
                    ' anything else is read as a string.
                    Return If(cell.CachedFormulaResultType = CellType.Numeric, cell.NumericCellValue.ToString(Globalization.CultureInfo.InvariantCulture), cell.StringCellValue)
                Case Else
                    ' Text is trimmed, so surrounding spaces do not reach a path or a value.
                    Return cell.ToString().Trim()
            End Select
        End Function

        Private Sub OnProcessStateChanged(ByVal e As ProcessStateChangedEventArgs)
            ' The event is raised through ScriptController.Raise with SynchronizingObject, which
            ' the property describes as the object whose thread raises events. ImportTemplate
            ' itself runs on another thread.
            ScriptController.Raise(Me.SynchronizingObject, Sub() RaiseEvent ProcessStateChanged(Me, e))
        End Sub

        Private Sub OnProgressChanged(ByVal e As PSC.Framework.UI.Forms.Control.ProgressChangedEventArgs)
            ScriptController.Raise(Me.SynchronizingObject, Sub() RaiseEvent ProgressChanged(Me, e))
        End Sub

    End Class

    ''' <summary>
    ''' 機種に合った設定値定義シートの読み込みを返す。
    ''' </summary>
    Public Class ExcelManagerFactory

        Public Function GetExcelManager(ByVal messageManager As MessageManager, ByVal systemDefault As Entity.SystemModelDefault, ByVal parameter As Entity.Parameter) As ExcelManager
            ' Each call creates a new ExcelManager with the given arguments.
            Return New ExcelManager(messageManager, systemDefault, parameter)
        End Function

    End Class

End Namespace

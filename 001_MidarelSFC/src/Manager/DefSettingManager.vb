Imports System.Collections.Generic
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Manager

    ''' <summary>
    ''' 機種のテンプレート（.xls）の Definition シートから、定義ファイルの項目の場所を読む。
    ''' Definition シートは A 列が項目名、B 列が定義ファイルのパス（例：InterfaceAddress → ServerSettings[0].IPAddress）。
    ''' </summary>
    Public Class DefSettingManager

        Public Const DefinitionSheetName As String = "Definition"
        Private Const InterfaceAddressItem As String = "InterfaceAddress"

        ''' <summary>
        ''' Maps each item name to its definition-file path for the last template loaded. Load
        ''' clears this map, so it holds the items of one template at a time.
        ''' </summary>
        Private ReadOnly _items As New Dictionary(Of String, String)

        ''' <summary>
        ''' テンプレートの Definition シートを読む。
        ''' </summary>
        Public Sub Load(ByVal templatePath As String)
            ' Clearing first keeps items from a previously loaded template out of the result.
            _items.Clear()
            ' The file is opened read-only. The workbook is parsed fully while the stream is still
            ' open.
            Using stream As New FileStream(templatePath, FileMode.Open, FileAccess.Read)
                Dim book As New HSSFWorkbook(stream)
                Dim sheet As ISheet = book.GetSheet(DefinitionSheetName)
                If sheet Is Nothing Then
                    Throw New InvalidDataException(String.Format("{0}: no {1} sheet.", templatePath, DefinitionSheetName))
                End If
                ' Rows that lack an A or a B cell are skipped. When an item name appears more than
                ' once, the path from the last row wins.
                For rowIndex As Integer = sheet.FirstRowNum To sheet.LastRowNum
                    Dim row As IRow = sheet.GetRow(rowIndex)
                    If row Is Nothing OrElse row.GetCell(0) Is Nothing OrElse row.GetCell(1) Is Nothing Then Continue For
                    _items(row.GetCell(0).ToString()) = row.GetCell(1).ToString()
                Next
            End Using
        End Sub

        ''' <summary>
        ''' アップロードフォルダの定義ファイルから、インターフェースのアドレスを返す。
        ''' テンプレートに項目が無いか、定義ファイルに値が無ければ空文字。
        ''' </summary>
        Public Function GetAddressFromInterface(ByVal folder As String) As String
            Dim itemPath As String = Nothing
            ' When the template has no InterfaceAddress row, the definition file is not opened at
            ' all.
            If Not _items.TryGetValue(InterfaceAddressItem, itemPath) Then Return String.Empty
            ' ReadValues keys are paths such as ServerSettings[0].IPAddress. The lookup uses the
            ' default case-sensitive comparer, so the B column text must match a key exactly.
            Dim values As Dictionary(Of String, String) = DefinitionFile.ReadValues(Path.Combine(folder, AbstractFileManager.GetDefinitionFileName()))
            Dim value As String = Nothing
            If values.TryGetValue(itemPath, value) Then Return value
            Return String.Empty
        End Function

    End Class

End Namespace

Imports System.Collections.Generic
Imports System.IO
Imports Midarel.SFC.Entity
Imports Midarel.SFC.UI.Forms.Control

Namespace Sheets

    ''' <summary>
    ''' 履歴シート
    ''' HistorySheet of the main window: one row per file history of the project (newest
    ''' first as the collection keeps them), its Tag the HistoryEntity. Columns: 0 file name,
    ''' 1 folder.
    ''' </summary>
    Public Class HistorySheets
        Inherits AbstractSheets

        Private ReadOnly _parameter As Parameter

        Public Sub New(ByVal sheet As SettingSheet, ByVal parameter As Parameter)
            MyBase.New(sheet)
            _parameter = parameter
        End Sub

        ''' <summary>値を設定する</summary>
        Public Sub SetValue()
            ShowRows(Of HistoryEntity)(_parameter.ProjectEntity.HistoryCollection, AddressOf WriteRow)
        End Sub

        Private Sub WriteRow(ByVal row As Integer, ByVal history As HistoryEntity)
            Put(0, row, Path.GetFileName(history.FilePath))
            Put(1, row, Path.GetDirectoryName(history.FilePath))
        End Sub

        ''' <summary>
        ''' Removes the selected histories from the project.
        ''' </summary>
        Public Sub Remove()
            For Each row As Integer In SelectedRowIndexes()
                Dim history As HistoryEntity = TryCast(Me.Sheet.Rows(row).Tag, HistoryEntity)
                If history IsNot Nothing Then _parameter.ProjectEntity.HistoryCollection.Remove(history)
            Next
        End Sub

    End Class

End Namespace

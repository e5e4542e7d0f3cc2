Imports System.Collections.ObjectModel

Namespace Entity

    ''' <summary>
    ''' 設定ファイルの履歴（新しい順、ファイルごとに 1 件）。
    ''' </summary>
    Public Class HistoryCollection
        Inherits Collection(Of HistoryEntity)

        ''' <summary>
        ''' ファイルの履歴。無ければ Nothing。パスの大文字小文字は区別しない。
        ''' </summary>
        Public Function GetFileHistory(ByVal filePath As String) As HistoryEntity
            ' Linear search in list order that returns the first match.
            For Each history As HistoryEntity In Me
                If String.Equals(history.FilePath, filePath, StringComparison.OrdinalIgnoreCase) Then
                    Return history
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' ファイルを履歴の先頭に入れる（既にあれば先頭へ移し、機種と日時を更新する）。
        ''' </summary>
        Public Sub AddFileHistory(ByVal filePath As String, ByVal settings As Midarel.Entity.Settings)
            ' An existing entry is reused, so its OutputPath list survives the move.
            Dim history As HistoryEntity = Me.GetFileHistory(filePath)
            If history Is Nothing Then
                history = New HistoryEntity With {.FilePath = filePath}
            Else
                ' Removed here and inserted again at index 0 below: with [A, B, C], adding C gives
                ' [C, A, B].
                Me.Remove(history)
            End If
            history.SystemType = settings.SystemType
            history.ServerType = settings.ServerType
            history.SystemModelNo = settings.SystemModelNo
            ' The system type, server type, model number and time are refreshed on every call.
            history.UpdateDate = Date.Now
            Me.Insert(0, history)
        End Sub

        ''' <summary>
        ''' ファイルの出力先フォルダを先頭に入れる（既にあれば先頭へ移す）。ファイルが履歴に無ければ
        ''' 履歴にも入れる。
        ''' </summary>
        Public Sub AddFolderHistory(ByVal filePath As String, ByVal folder As String)
            ' An entry created here has only the path and time set. An existing entry keeps its
            ' position in the history; only its folder moves to the front.
            Dim history As HistoryEntity = Me.GetFileHistory(filePath)
            If history Is Nothing Then
                history = New HistoryEntity With {.FilePath = filePath, .UpdateDate = Date.Now}
                Me.Insert(0, history)
            End If
            ' Drops any case-insensitive match before inserting, so each folder appears once. With
            ' ["D:\x", "E:\y"], adding "e:\Y" gives ["e:\Y", "D:\x"].
            history.OutputPath.RemoveAll(Function(path) String.Equals(path, folder, StringComparison.OrdinalIgnoreCase))
            history.OutputPath.Insert(0, folder)
        End Sub

    End Class

End Namespace

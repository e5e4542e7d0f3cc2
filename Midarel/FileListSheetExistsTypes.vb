''' <summary>
''' ファイル一覧の有無（1 有り、0 無し、-1 追加ファイル）。
''' </summary>
Public Enum FileListSheetExistsTypes
    Added = -1
    NotFound = 0
    Found = 1
End Enum

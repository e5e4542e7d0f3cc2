''' <summary>
''' コントローラ番号。
''' </summary>
Public Enum ControllerNoTypes
    No1 = 1
    No2 = 2
    No3 = 3
    No4 = 4
End Enum

''' <summary>
''' 全館表示の画面モード。
''' </summary>
Public Enum WholeBuildingDisplayModes
    Normal = 0
    Block = 1
End Enum

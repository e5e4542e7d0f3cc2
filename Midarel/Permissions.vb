''' <summary>
''' 許可/禁止の 2 値。各ファイルが別の名前で読む（0 = 禁止、1 = 許可）。
''' </summary>
Public Enum Permissions
    Prohibition = 0
    Disable = 0
    Disabled = 0
    UnAvailability = 0
    OFF = 0
    No = 0
    Permission = 1
    Permit = 1
    Enable = 1
    Available = 1
    Use = 1
End Enum

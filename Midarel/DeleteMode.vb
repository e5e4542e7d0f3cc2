''' <summary>
''' How a Utility server is initialized. Sent by name under the server type's name.
''' </summary>
Public Enum DeleteMode
    NormalDelete = 0
    R3Delete = 1
End Enum

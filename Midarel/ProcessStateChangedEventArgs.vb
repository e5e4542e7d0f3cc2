''' <summary>
''' ProcessStateChanged: the new state, a message (for a transfer, the item) and the exception of a failure.
''' </summary>
Public Class ProcessStateChangedEventArgs
    Inherits EventArgs

    Public Sub New(ByVal state As ProcessState, ByVal message As String, ByVal exception As Exception)
        Me.State = state
        Me.Message = message
        Me.Exception = exception
    End Sub

    Public ReadOnly Property State As ProcessState
    Public ReadOnly Property Message As String
    Public ReadOnly Property Exception As Exception
End Class

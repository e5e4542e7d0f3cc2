Imports PSC.Framework.Net.Scripts

Namespace Net.Scripts

    ''' <summary>
    ''' ActionExecuting: raised before each action of a script; Cancel stops the script there.
    ''' </summary>
    Public Class ActionCancelEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public Sub New(ByVal action As ActionEntity)
            Me.Action = action
        End Sub

        Public ReadOnly Property Action As ActionEntity
    End Class

End Namespace

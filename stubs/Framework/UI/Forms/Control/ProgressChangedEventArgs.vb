' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.ProgressChangedEventArgs
' (MidarelSFC names it so; the progress dialogs of both programs read Percentage and Message).

Namespace PSC.Framework.UI.Forms.Control

    ''' <summary>
    ''' ProgressChanged of an operation: how far it is (0-100) and the text of the current step.
    ''' </summary>
    Public Class ProgressChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal percentage As Integer, ByVal message As String)
            Me.Percentage = percentage
            Me.Message = message
        End Sub

        Public ReadOnly Property Percentage As Integer
        Public ReadOnly Property Message As String
    End Class

End Namespace

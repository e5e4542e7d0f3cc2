' Stand-in for the maker's framework, namespace PSC.Framework.Net.Scripts: the action of a
' script sent to a controller, its failure, and the event after it ran. Members the programs use.

Namespace PSC.Framework.Net.Scripts

    ''' <summary>
    ''' ''' One action of a script: Identifier names the step, Service the controller service it goes
    ''' to, Request what is sent. Message is the key of the progress text, Send a local file sent,
    ''' Receive the local file the reply is written to, Condition what must be set for it to run.
    ''' </summary>
    Public Class ActionEntity

        Public Sub New(ByVal identifier As String, ByVal service As String, ByVal request As String)
            Me.Identifier = identifier
            Me.Service = service
            Me.Request = request
        End Sub

        Public Property Identifier As String
        Public Property Service As String
        Public Property Request As String
        Public Property Message As String
        Public Property Send As String
        Public Property Receive As String
        Public Property Condition As String
        ''' <summary>
        ''' Send is a list of files (name, tab, size per line); the files are sent in one zip.
        ''' </summary>
        Public Property Pack As Boolean
        ''' <summary>
        ''' The zip received is unpacked into its folder.
        ''' </summary>
        Public Property Extract As Boolean
        ''' <summary>
        ''' From this action on the script can no longer be cancelled.
        ''' </summary>
        Public Property Commit As Boolean

        Public Overrides Function ToString() As String
            Return String.Format("{0} {1} {2}", Identifier, Service, Request)
        End Function
    End Class

    ''' <summary>
    ''' An action the controller refused or that could not be carried out.
    ''' </summary>
    Public Class ScriptException
        Inherits Exception

        Public Sub New(ByVal action As ActionEntity, ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
            Me.Action = action
        End Sub

        Public ReadOnly Property Action As ActionEntity
    End Class

    ''' <summary>
    ''' ActionExecution: an action ran; Exception is set when it failed.
    ''' </summary>
    Public Class ActionExecutionEventArgs
        Inherits EventArgs

        Public Sub New(ByVal action As ActionEntity, ByVal exception As Exception)
            Me.Action = action
            Me.Exception = exception
        End Sub

        Public ReadOnly Property Action As ActionEntity
        Public ReadOnly Property Exception As Exception
    End Class

End Namespace

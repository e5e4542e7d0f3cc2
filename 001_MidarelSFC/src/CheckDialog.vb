''' <summary>
''' Hides the inherited status bar on initialize, then exposes a label and a checkbox: callers set
''' their text through NotificationMessage and ProcessMessage, and read the checkbox state back
''' through IsExecute.
''' </summary>
Public Class CheckDialog

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        Me.BasicStatusBar1.Visible = False

    End Sub

#Region " Property "

    Public ReadOnly Property IsExecute As Boolean
        Get
            Return Me.chkExecute.Checked
        End Get
    End Property

    Public WriteOnly Property NotificationMessage As String
        Set(ByVal value As String)
            Me.lblMessage.Text = value
        End Set
    End Property

    Public WriteOnly Property ProcessMessage As String
        Set(ByVal value As String)
            Me.chkExecute.Text = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Base window whose load handling first runs the inherited OnLoad and then calls the overridable
''' Initialize hook. It also provides helpers that show exceptions in message boxes and save the
''' child controls' resources to an XML file named after the form.
''' </summary>
Public Class BaseWindow
    Inherits PSC.Framework.UI.Forms.Control.BasicForm

#Region " Variables "

    Private _isSecretMode As Boolean = False
#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub
#End Region

#Region " Properies "

    Public Property IsSecretMode() As Boolean
        Get
            Return _isSecretMode
        End Get
        Set(ByVal value As Boolean)
            _isSecretMode = value
        End Set
    End Property

#End Region

#Region " Methods "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)
        Me.Initialize()
    End Sub

    ''' <summary>
    ''' Empty by default; derived windows override it to set themselves up at load time.
    ''' </summary>
    Protected Overridable Sub Initialize()
    End Sub

    Protected Sub ShowApplicationException(ByVal ex As Exception)

        MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Protected Sub ShowException(ByVal ex As Exception)

        Midarel.Common.Trace.Write(ex)
        ' Message number 1 from the message manager replaces the raw exception text shown to the
        ' user. If that message is missing or empty, ex.Message is shown instead.
        Dim message As String = Me.MessageManager.GetMessage(1)
        If String.IsNullOrEmpty(message) Then message = ex.Message

        MessageBox.Show(Me, message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub SaveControlResource()

        Dim entity As New PSC.Framework.Globalization.Localizer.CultureEntity
        entity.Name = System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
        Dim manager = New PSC.Framework.UI.Forms.Control.ControlManager(Me.ChildControls) With {.Resource = entity.ControlResource}
        manager.Save()

        Dim serialize As New PSC.Framework.Serialization.XmlFileSerializer(Of PSC.Framework.Globalization.Localizer.CultureEntity)
        ' For a form named "MainForm" under a French culture, the entity is named "fr" and is
        ' written to the relative path "MainForm.xml".
        serialize.Serialize(String.Format("{0}.xml", Me.Name), entity)
    End Sub
#End Region

End Class

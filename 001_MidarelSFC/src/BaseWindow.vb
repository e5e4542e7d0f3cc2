' Base form that carries a Parameter and SheetSetting for derived windows, calls an overridable
' Initialize hook once base loading finishes, and offers message-box helpers. SaveControlResource
' writes the child controls' resources to an XML file named after the form.
Imports System.ComponentModel
Imports PSC.Framework.UI.Forms.Control

Public Class BaseWindow
    Inherits BasicForm

    Private _parameter As Entity.Parameter
    ''' <summary>
    ''' Hidden from the designer's property grid, so it is only set in code.
    ''' </summary>
    <Browsable(False)> _
    Public Property Parameter() As Entity.Parameter
        Get
            Return _parameter
        End Get
        Set(ByVal value As Entity.Parameter)
            _parameter = value
        End Set
    End Property

    Private _sheetSetting As Entity.SheetSetting
    <Browsable(False)> _
    Public Property SheetSetting() As Entity.SheetSetting
        Get
            Return _sheetSetting
        End Get
        Set(ByVal value As Entity.SheetSetting)
            _sheetSetting = value
        End Set
    End Property

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Initialize runs after MyBase.OnLoad, so base load handling has finished before derived
        ' setup starts.
        Initialize()
    End Sub

    ''' <summary>
    ''' Empty by default, for derived windows to override.
    ''' </summary>
    Protected Overridable Sub Initialize()

    End Sub


    Protected Sub ShowMessage(ByVal messageID As Integer, ByVal icons As MessageBoxIcon, ByVal ParamArray args() As Object)
        MessageBox.Show(Me, MessageManager.GetMessage(messageID, args), Me.Text, MessageBoxButtons.OK, icons)
    End Sub

    Protected Sub ShowApplicationException(ByVal ex As Exception)
        MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Protected Sub ShowException(ByVal ex As Exception)
        Common.Trace.Write(ex)
        ' Message 1 serves as the generic error text. If it comes back null or empty, the
        ' exception's own message is shown instead.
        Dim msg As String = MessageManager.GetMessage(1)
        If String.IsNullOrEmpty(msg) Then
            msg = ex.Message
        End If
        MessageBox.Show(Me, msg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    '保存界面中的自定义资源。
    Public Sub SaveControlResource()
        Dim target As New PSC.Framework.Globalization.Localizer.CultureEntity
        ' Uses the two-letter code, so a culture such as "zh-CN" is saved as "zh".
        target.Name = System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
        Dim mgr As New PSC.Framework.UI.Forms.Control.ControlManager(ChildControls)
        mgr.Resource = target.ControlResource
        mgr.Save()
        Dim x As New PSC.Framework.Serialization.XmlFileSerializer(Of PSC.Framework.Globalization.Localizer.CultureEntity)
        ' Relative file name, e.g. Name "MainWindow" gives "MainWindow.xml" in the current
        ' directory.
        x.Serialize(String.Format("{0}.xml", Me.Name), target)
    End Sub

End Class

Imports System.Xml.Linq
Imports PSC.Framework.Net.Scripts

Namespace Net.Scripts

    ''' <summary>
    ''' Reads the action scripts of a program: one XML file holding a Script element per
    ''' operation, each with its Action elements in the order they run.
    ''' </summary>
    Public Class ScriptFile

        ''' <summary>
        ''' The file is loaded again on every call. The first Script whose Name equals name is used,
        ''' and a name with no Script throws InvalidOperationException naming both the script and
        ''' the path.
        ''' </summary>
        Public Shared Function Read(ByVal path As String, ByVal name As String) As List(Of ActionEntity)
            Dim document As XDocument = XDocument.Load(path)
            Dim script As XElement = document.Root.Elements("Script").FirstOrDefault(Function(x) CStr(x.Attribute("Name")) = name)
            If script Is Nothing Then
                Throw New InvalidOperationException(String.Format("No script ""{0}"" in {1}.", name, path))
            End If

            Dim actions As New List(Of ActionEntity)
            For Each element As XElement In script.Elements("Action")
                ' A missing Request becomes String.Empty, so Resolve and Execute receive text. A
                ' missing Identifier or Service stays Nothing.
                Dim action As New ActionEntity(CStr(element.Attribute("Identifier")), CStr(element.Attribute("Service")), If(CStr(element.Attribute("Request")), String.Empty))
                action.Message = CStr(element.Attribute("Message"))
                action.Send = CStr(element.Attribute("Send"))
                action.Receive = CStr(element.Attribute("Receive"))
                action.Condition = CStr(element.Attribute("Condition"))
                ' A missing attribute converts to Nothing, so Commit, Pack and Extract are False
                ' unless the attribute says true.
                action.Commit = (CStr(element.Attribute("Commit")) = "true")
                action.Pack = (CStr(element.Attribute("Pack")) = "true")
                action.Extract = (CStr(element.Attribute("Extract")) = "true")
                ' Actions are kept in document order, which is the order the controller runs them.
                actions.Add(action)
            Next
            Return actions
        End Function

    End Class

End Namespace

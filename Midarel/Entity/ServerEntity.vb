Namespace Entity

    ''' <summary>
    ''' One controller (server) an operation is sent to, what to do there, and the values the
    ''' operation hands back (GetParameter, e.g. "Upgrades", "size", "traffic").
    ''' </summary>
    Public Class ServerEntity

        Private ReadOnly _parameters As New Dictionary(Of String, Object)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The name the controller is known by; MidarelIT passes the typed address.
        ''' </summary>
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property Name As String
        Public Property Address As String
        Public Property SystemType As SystemTypes
        Public Property ServerType As ServerTypes
        Public Property Operation As OperationTypes
        Public Property TruncateGroup As TruncateGroup
        Public Property BackupDirectory As String
        ''' <summary>
        ''' The folder to restore from; for an upgrade, the folder holding versionup.zip.
        ''' </summary>
        Public Property RestoreDirectory As String
        ''' <summary>
        ''' Two-letter culture name; empty when the controller keeps its own language.
        ''' </summary>
        Public Property Language As String
        ''' <summary>
        ''' Positional values a window hands to its operation.
        ''' </summary>
        Public Property State As Object()

        Public Sub SetParameter(ByVal key As String, ByVal value As Object)
            SyncLock _parameters
                _parameters(key) = value
            End SyncLock
        End Sub

        ''' <summary>
        ''' Nothing when the key was never set.
        ''' </summary>
        Public Function GetParameter(ByVal key As String) As Object
            SyncLock _parameters
                Dim value As Object = Nothing
                _parameters.TryGetValue(key, value)
                Return value
            End SyncLock
        End Function

    End Class

End Namespace

''' <summary>
''' StatusChanged: an event number and the device (ServerEntity) it concerns.
''' MidarelIT: 18 cancel allowed, 19 cancel no longer allowed, 20 a transfer of
''' Device.GetParameter("size") bytes starts, 21 Device.GetParameter("traffic") more bytes went.
''' </summary>
Public Class StatusChangedEventArgs
    Inherits EventArgs

    Public Sub New(ByVal eventType As Integer, ByVal device As Object, ByVal exception As Exception)
        Me.EventType = eventType
        Me.Device = device
        Me.Exception = exception
    End Sub

    Public ReadOnly Property EventType As Integer
    Public ReadOnly Property Device As Object
    Public ReadOnly Property Exception As Exception
End Class

' Stand-in for the maker's framework, namespace PSC.Framework.Net.Sockets: the ping helper.
' MidarelIT's MainWindow only creates one (its ping goes through System.Net.NetworkInformation.Ping),
' so the stand-in has no members beyond its constructor.

Namespace PSC.Framework.Net.Sockets

    Public Class Ping
    End Class

End Namespace

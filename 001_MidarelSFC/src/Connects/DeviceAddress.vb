Imports System.Net

Namespace Connects

    ''' <summary>
    ''' アドレス検索で見つかった機器のアドレス。
    ''' The addresses a device gave in its answer to the address search; the first is its primary
    ''' address.
    ''' </summary>
    Public Class DeviceAddress

        Public Sub New(ByVal addresses As IEnumerable(Of IPAddress))
            Me.Addresses = addresses.ToList()
        End Sub

        Public ReadOnly Property Addresses As List(Of IPAddress)

        Public ReadOnly Property PrimaryAddress As IPAddress
            Get
                Return Addresses(0)
            End Get
        End Property

    End Class

End Namespace

Imports System.Drawing
Imports System.Resources

Namespace My.Resources

    ''' <summary>
    ''' プログラムの画像リソース（Resources.resx）。
    ''' </summary>
    Friend Module Resources

        ''' <summary>
        ''' The manager is created on first use and reused afterwards. There is no lock around the
        ''' creation.
        ''' </summary>
        Private _resourceManager As ResourceManager

        Friend ReadOnly Property ResourceManager() As ResourceManager
            Get
                If _resourceManager Is Nothing Then
                    ' The base name must match the embedded resource's name, or each GetObject
                    ' call fails with MissingManifestResourceException.
                    _resourceManager = New ResourceManager("Midarel.IT.Resources", GetType(Resources).Assembly)
                End If
                Return _resourceManager
            End Get
        End Property

        Friend ReadOnly Property _exit() As Bitmap
            Get
                ' If the resource name is not found, GetObject returns Nothing, and so does this
                ' property.
                Return CType(ResourceManager.GetObject("_exit"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PlayHS() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("PlayHS"), Bitmap)
            End Get
        End Property

    End Module

End Namespace

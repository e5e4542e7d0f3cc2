' Stand-in for the maker's framework: PSC.Framework.Globalization.Formatter.CustomFormatter
' (the format a Basic* control shows its Value in).
Namespace Global.PSC.Framework.Globalization.Formatter

    Public Class CustomFormatter

        Private _formatPattern As String = String.Empty

        ''' <summary>書式（String.Format の {0:書式} の部分）。空なら値をそのまま文字列にします。</summary>
        Public Property FormatPattern() As String
            Get
                Return _formatPattern
            End Get
            Set(ByVal value As String)
                _formatPattern = value
            End Set
        End Property

        ''' <summary>値を書式に従って文字列にします。</summary>
        Public Function Format(ByVal value As Object) As String
            If value Is Nothing OrElse value Is DBNull.Value Then
                Return String.Empty
            End If
            If String.IsNullOrEmpty(_formatPattern) Then
                Return value.ToString()
            End If
            Return String.Format("{0:" & _formatPattern & "}", value)
        End Function

    End Class

End Namespace

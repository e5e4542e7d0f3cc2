' Stand-in for the maker's framework: PSC.Framework.Util.NumberUtils.
Namespace Global.PSC.Framework.Util

    Public NotInheritable Class NumberUtils

        Private Sub New()
        End Sub

        ''' <summary>文字列が数字（0-9）だけでできているかどうかを返します。</summary>
        Public Shared Function IsNumeric(ByVal value As String) As Boolean
            If String.IsNullOrEmpty(value) Then
                Return False
            End If
            For Each c As Char In value
                If c < "0"c OrElse c > "9"c Then
                    Return False
                End If
            Next
            Return True
        End Function

    End Class

End Namespace

' Stand-in for the maker's framework: PSC.Framework.Util.StringUtils.
Namespace Global.PSC.Framework.Util

    Public NotInheritable Class StringUtils

        Private Sub New()
        End Sub

        ''' <summary>exclusion のどれかの文字が value に含まれていれば True を返します。</summary>
        Public Shared Function HasExclusionCharacter(ByVal exclusion As String, ByVal value As String) As Boolean
            If String.IsNullOrEmpty(value) OrElse String.IsNullOrEmpty(exclusion) Then
                Return False
            End If
            Return value.IndexOfAny(exclusion.ToCharArray()) >= 0
        End Function

    End Class

End Namespace

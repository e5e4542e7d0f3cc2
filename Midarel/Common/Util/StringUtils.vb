Namespace Common.Util

    ''' <summary>
    ''' 文字列の連番・禁則文字を扱う。
    ''' </summary>
    Public NotInheritable Class StringUtils

        ''' <summary>名称に使用できない文字（シートの既定の禁則文字と同じ）</summary>
        Public Const ExclusionCharacters As String = "\/:;*?""'&<>|,#"

        ''' <summary>
        ''' The private constructor means the class exposes only shared members.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 末尾の数字を 1 増やす（桁数は保ち、桁上がりでは 1 桁増える。"A009" → "A010"、"A99" → "A100"）。
        ''' 末尾が数字でなければ元の文字列。
        ''' </summary>
        Public Shared Function IncrementString(ByVal value As String) As String
            If String.IsNullOrEmpty(value) Then Return value
            Dim start As Integer = value.Length
            While start > 0 AndAlso Char.IsDigit(value(start - 1))
                start -= 1
            End While
            ' With no trailing digits, there is nothing to increment.
            If start = value.Length Then Return value
            Dim digits As String = value.Substring(start)
            ' Decimal lets long digit runs be parsed without the limit of Integer.
            Dim number As Decimal = Decimal.Parse(digits)
            ' "A009" gives 10, padded to "010", so the result is "A010". "A99" gives 100, which is
            ' already longer than 2, so padding does nothing and the result is "A100".
            Return value.Substring(0, start) & (number + 1D).ToString().PadLeft(digits.Length, "0"c)
        End Function

        ''' <summary>
        ''' 禁則文字（ExclusionCharacters）か制御文字が含まれていれば True。
        ''' </summary>
        Public Shared Function HasExclusionCharacter(ByVal value As String) As Boolean
            If String.IsNullOrEmpty(value) Then Return False
            For Each c As Char In value
                ' Control characters are always refused, together with the fixed
                ' ExclusionCharacters list.
                If Char.IsControl(c) OrElse ExclusionCharacters.IndexOf(c) >= 0 Then Return True
            Next
            Return False
        End Function

    End Class

End Namespace

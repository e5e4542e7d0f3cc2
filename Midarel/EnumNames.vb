''' <summary>
''' The name a value is written and shown by when its enum gives it other names too
''' (SystemTypes: one system, several names): the first name declared for it. Enum.ToString
''' returns any one of them.
''' </summary>
Public Module EnumNames

    Public Function GetName(ByVal value As [Enum]) As String
        For Each field As Reflection.FieldInfo In value.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).OrderBy(Function(f) f.MetadataToken)
            If field.GetValue(Nothing).Equals(value) Then Return field.Name
        Next
        Return value.ToString()
    End Function

End Module

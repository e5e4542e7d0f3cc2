' Stand-in for the maker's framework: PSC.Framework.Attribute.ValueAttribute
' (a value attached to an enum member, read back with GetValueAttribute).
Namespace Global.PSC.Framework.Attribute

    ''' <summary>列挙体のメンバーに値を付加する属性</summary>
    <AttributeUsage(AttributeTargets.Field, AllowMultiple:=False)>
    Public NotInheritable Class ValueAttribute
        Inherits System.Attribute

        Private ReadOnly _value As Object

        Public Sub New(ByVal value As Object)
            _value = value
        End Sub

        Public ReadOnly Property Value() As Object
            Get
                Return _value
            End Get
        End Property

        ''' <summary>
        ''' 列挙体メンバーに付いた ValueAttribute の値を返します。
        ''' 属性が無いメンバー、値が Nothing のメンバーは Nothing を返します。
        ''' </summary>
        Public Shared Function GetValueAttribute(ByVal value As [Enum]) As Object
            Dim field As Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            If field Is Nothing Then
                Return Nothing
            End If
            Dim attr As ValueAttribute = DirectCast(System.Attribute.GetCustomAttribute(field, GetType(ValueAttribute)), ValueAttribute)
            If attr Is Nothing Then
                Return Nothing
            End If
            Return attr.Value
        End Function

    End Class

End Namespace

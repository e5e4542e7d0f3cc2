' Stand-in for the maker's framework: PSC.Framework.Util.ReflectionUtils (a property set by its name).
Imports System.Reflection

Namespace Global.PSC.Framework.Util

    Public NotInheritable Class ReflectionUtils

        Private Sub New()
        End Sub

        ''' <summary>
        ''' 名前の公開プロパティに値を設定します。値はプロパティの型に変換します（列挙体は数値または名前から）。
        ''' 名前のプロパティが無ければ ArgumentException。
        ''' </summary>
        Public Shared Sub SetPropertyValue(ByVal propertyName As String, ByVal target As Object, ByVal value As Object)
            Dim [property] As PropertyInfo = target.GetType().GetProperty(propertyName, BindingFlags.Public Or BindingFlags.Instance)
            If [property] Is Nothing OrElse Not [property].CanWrite Then
                Throw New ArgumentException(String.Format("{0} has no property {1}.", target.GetType().Name, propertyName), "propertyName")
            End If
            Dim type As Type = [property].PropertyType
            If value IsNot Nothing AndAlso Not type.IsInstanceOfType(value) Then
                If type.IsEnum Then
                    If TypeOf value Is String Then
                        value = [Enum].Parse(type, DirectCast(value, String))
                    Else
                        value = [Enum].ToObject(type, Convert.ToInt64(value, System.Globalization.CultureInfo.InvariantCulture))
                    End If
                Else
                    value = Convert.ChangeType(value, type, System.Globalization.CultureInfo.InvariantCulture)
                End If
            End If
            [property].SetValue(target, value, Nothing)
        End Sub

    End Class

End Namespace

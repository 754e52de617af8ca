' A property-grid converter that writes booleans as Ja/Nein and reads text back as a boolean.
Imports System.ComponentModel
Imports System.Globalization

''' <summary>
''' Shows booleans in the property grid as Ja/Nein and reads Ja/1/True back as True.
''' </summary>
Friend Class BooleanDescConverter
    Inherits BooleanConverter

    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destType As Type) As Object
        If destType Is GetType(String) AndAlso TypeOf value Is Boolean Then Return If(CBool(value), "Ja", "Nein")
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function

    Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
        ' The text is trimmed and compared case-insensitively. Anything else, such as "Nein", "0"
        ' or "", gives False.
        Select Case value.ToString.Trim.ToLower
            Case "ja", "1", "true"
                Return True
            Case Else
                Return False
        End Select
    End Function

End Class

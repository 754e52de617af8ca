' Converts enum values to and from strings through each field's DescriptionAttribute, so a
' TypeDescriptor consumer such as a property grid can show readable labels instead of member
' names. ConvertTo finds the field named after the value and returns its description, falling back
' to the name. ConvertFrom scans every field for a matching description and otherwise parses the
' string as a member name.
Imports System.Reflection
Imports System.ComponentModel
Imports System.Globalization

Friend Class EnumDescConverter
    Inherits EnumConverter
    Private _enumType As Type

    Public Sub New(ByVal type As Type)
        MyBase.New(type)
        _enumType = type
    End Sub

    Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destType As Type) As Boolean
        Return destType Is GetType(String)
    End Function

    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
        Dim fieldInfo As FieldInfo = _enumType.GetField(System.Enum.GetName(_enumType, value))
        Dim nameAttribute As DescriptionAttribute = _
         Attribute.GetCustomAttribute(fieldInfo, _
                   GetType(DescriptionAttribute))

        If Not nameAttribute Is Nothing Then
            Return nameAttribute.Description
        End If
        Return value.ToString
    End Function

    Public Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
        Return srcType Is GetType(String)
    End Function

    Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        For Each f As FieldInfo In _enumType.GetFields()
            Dim nameAttribute As DescriptionAttribute = _
             Attribute.GetCustomAttribute(f, _
                       GetType(DescriptionAttribute))
            If (Not nameAttribute Is Nothing) Then
                ' The match is case-sensitive and the first field with an equal description wins.
                ' A string that is neither a description nor a member name makes Enum.Parse throw.
                If DirectCast(value, String) = nameAttribute.Description Then
                    Return System.Enum.Parse(_enumType, f.Name)
                End If
            End If
        Next
        Return System.Enum.Parse(_enumType, DirectCast(value, String))
    End Function

End Class

' Converts values of one enum type to and from display strings for type-descriptor consumers such
' as property grids. Outbound, a member's DescriptionAttribute text is used when present,
' otherwise its name. Inbound, a string is matched against descriptions first and then parsed as a
' member name.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection

Public Class EnumDescConverter
    Inherits EnumConverter

    ''' <summary>
    ''' Enum type given to the constructor, kept so every reflection lookup below uses it.
    ''' </summary>
    Private _enumType As System.Type

    Public Sub New(ByVal [type] As System.Type)
        MyBase.New([type])
        _enumType = [type]
    End Sub

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destType As System.Type) As Boolean
        Return destType Is GetType(String)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destType As System.Type) As Object
        ' Values with no named member, such as an undefined number or combined flags, yield an
        ' empty string.
        If [Enum].GetName(_enumType, value) Is Nothing Then
            Return ""
        ElseIf _enumType.GetField([Enum].GetName(_enumType, value)) Is Nothing Then
            Return ""
        Else
            Dim field As FieldInfo = _enumType.GetField([Enum].GetName(_enumType, value))
            Dim descAttribute As DescriptionAttribute = DirectCast(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            If descAttribute IsNot Nothing Then
                Return descAttribute.Description
            Else
                ' A member without a description falls back to its name.
                Return value.ToString()
            End If
        End If
    End Function

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
        Return srcType Is GetType(String)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        For Each field As FieldInfo In _enumType.GetFields()
            Dim descAttribute As DescriptionAttribute = DirectCast(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            ' Matching is exact and case-sensitive, and the first field whose description matches
            ' wins.
            If descAttribute IsNot Nothing AndAlso DirectCast(value, String) = descAttribute.Description Then
                Return [Enum].Parse(_enumType, field.Name)
            End If
        Next
        ' No description matched, so the string is parsed as a member name, and Enum.Parse throws
        ' if it matches none.
        Return [Enum].Parse(_enumType, DirectCast(value, String))
    End Function
End Class

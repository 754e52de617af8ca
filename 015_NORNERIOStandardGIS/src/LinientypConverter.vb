' Converts line-style values (DashStyle) to and from German display names. ConvertTo and
' ConvertFrom both read one shared name table. ConvertTo turns a style into its label. ConvertFrom
' matches a string against the labels and ignores case. Any value or string not in the table goes
' to the base EnumConverter.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Drawing.Drawing2D

Public Class LinientypConverter
    Inherits EnumConverter

    ''' <summary>
    ''' One table serves both directions, so labels must stay unique; otherwise ConvertFrom returns
    ''' whichever entry it meets first.
    ''' </summary>
    Private Shared ReadOnly _Namen As New Dictionary(Of DashStyle, String) From {
                                                                                {DashStyle.Solid, "durchgezogen"},
                                                                                {DashStyle.Dash, "gestrichelt"},
                                                                                {DashStyle.Dot, "gepunktet"},
                                                                                {DashStyle.DashDot, "Strich-Punkt"},
                                                                                {DashStyle.DashDotDot, "Strich-Punkt-Punkt"},
                                                                                {DashStyle.Custom, "benutzerdefiniert"}
                                                                                }
    Public Sub New()
        ' Binds the base converter to DashStyle, so every fallback uses its enum member handling.
        MyBase.New(GetType(DashStyle))
    End Sub
    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso TypeOf value Is DashStyle Then
            Dim kv As DashStyle = CType(value, DashStyle)
            Dim name As String = Nothing
            ' A style missing from the table falls through to the base, which returns the enum
            ' member name.
            If _Namen.TryGetValue(kv, name) Then Return name
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
    Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
        If TypeOf value Is String Then
            ' Linear search ignoring case, so "GESTRICHELT" returns DashStyle.Dash; unmatched text
            ' such as "Dash" goes to the base converter.
            For Each e In _Namen
                If String.Equals(e.Value, CStr(value), StringComparison.OrdinalIgnoreCase) Then Return e.Key
            Next
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function
End Class

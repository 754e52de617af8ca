' Converts booleans to and from the German words Ja and Nein for display and text entry.
Imports System.ComponentModel
Imports System.Globalization

Friend Class BooleanDescConverter
    Inherits BooleanConverter
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Shows booleans as German Ja/Nein.
    ''' </summary>
    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
        ' bool to string conversion   
        If CBool(value) Then
            Return "Ja"
        Else
            Return "Nein"
        End If
    End Function

    Public Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        ' string to bool conversion   

        Select Case value.ToString.Trim.ToLower
            ' Input is trimmed and lowercased, so " JA " gives True; any other text, such as
            ' "nein" or "0", gives False.
            Case "ja", "1", "true"
                Return True
            Case Else
                Return False
        End Select
    End Function
End Class

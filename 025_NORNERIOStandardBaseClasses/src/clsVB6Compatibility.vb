' Converts between byte arrays and strings one character per byte, using Chr and Asc, which map
' codes through the system's ANSI code page.
Imports System.Text

Public Class clsVB6Compatibility
    Public Function Array_To_String(ByRef vArray() As Byte) As String
        Dim i As Integer

        Dim sb As New StringBuilder
        For i = LBound(vArray) To UBound(vArray)
            sb.Append(Chr(vArray(i)))
        Next
        Return sb.ToString
    End Function

    Public Function String_To_Array(ByVal sString As String) As Byte()
        Dim i As Integer
        ' An empty string gives an upper bound of -1, which is an empty array.
        Dim vArray(Len(sString) - 1) As Byte

        For i = 0 To Len(sString) - 1
            vArray(i) = Asc(Mid(sString, i + 1, 1))
        Next

        Return vArray
    End Function
End Class

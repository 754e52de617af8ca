' Resolves a column's display caption by trying ColumnCaptions, ignoring case and surrounding
' spaces, then fixed coordinate names, then the shared header helper.
Partial Public Class clsMasterData

    Public Function GetColumnHeaderText(ColumnName As String) As String
        For Each k As String In ColumnCaptions.Keys
            If k.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return ColumnCaptions(k)
            End If
        Next

        ' This is reached only when no caption key matches; xWGS84 and yWGS84 keep their own
        ' spelling.
        Select Case ColumnName.Trim.ToUpper
            Case "xWGS84".ToUpper : Return "xWGS84"
            Case "yWGS84".ToUpper : Return "yWGS84"
        End Select

        Return NORNERIO.Standard.Controls.clsFunctions.GetColumnHeader(ColumnName)
    End Function

End Class

Partial Public Class clsBeobachtungenList

    ''' <summary>
    ''' Filters the list to the records whose column TableColumnString holds Value_Search, the records a
    ''' replace by Value_Replace would change.
    ''' </summary>
    Public Sub LookForReplaceValues(ByVal Value_Search As String, ByVal Value_Replace As String, ByVal TableColumnString As String)
        If TableColumnString.Trim = "" Then Exit Sub
        SetFilter(eFilterModus.BenutzerSQL, TableColumnString.Trim & " = '" & Value_Search.Replace("'", "''") & "'", True)
    End Sub

End Class

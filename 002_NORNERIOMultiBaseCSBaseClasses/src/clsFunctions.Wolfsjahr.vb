' The wolf monitoring year (May to April), as the shape, Excel and Access exports of observations write it.
Partial Public Class clsFunctions

    ''' <summary>Monitoring year of a date: May to December count to their own year, January to April to the year before.</summary>
    Public Function GetWolfsjahr(Datum As Date?) As String
        If Not Datum.HasValue Then Return ""
        Return GetWolfsjahr(Datum.Value.Month, Datum.Value.Year)
    End Function

    Public Function GetWolfsjahr(Monat As Integer, Jahr As Integer) As String
        If Monat < 1 OrElse Monat > 12 OrElse Jahr <= 0 Then Return ""
        Return CStr(If(Monat >= 5, Jahr, Jahr - 1))
    End Function

End Class

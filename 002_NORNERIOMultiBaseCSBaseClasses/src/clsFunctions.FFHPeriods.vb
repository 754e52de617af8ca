Partial Public Class clsFunctions

    ' FFH reporting periods are numbered as the Flag_FFHZeitraum_<n> fields of tblGeometrie: 3 is 2007-2012, 4 is 2013-2018, ...

    ''' <summary>Number of the FFH reporting period that holds Jahr (2007-2012 is 3).</summary>
    Public Function GetFFHDataPeriodNumber(ByVal Jahr As Integer) As Integer
        Return (GetFFHDataPeriodStartJahr(Jahr) - 1989) \ 6
    End Function

    ''' <summary>First year of reporting period Period.</summary>
    Public Function GetFFHDataPeriodStartJahrByPeriod(ByVal Period As Integer) As Integer
        Return 1989 + 6 * Period
    End Function

    ''' <summary>Last year of reporting period Period.</summary>
    Public Function GetFFHDataPeriodEndJahrByPeriod(ByVal Period As Integer) As Integer
        Return GetFFHDataPeriodStartJahrByPeriod(Period) + 5
    End Function

    ''' <summary>The tblGeometrie flag field of the reporting period that holds Jahr, e.g. Flag_FFHZeitraum_4 for 2015.</summary>
    Public Function GetFFHDataPeriodNumberFlagField(ByVal Jahr As Integer) As String
        Return "Flag_FFHZeitraum_" & GetFFHDataPeriodNumber(Jahr)
    End Function

End Class

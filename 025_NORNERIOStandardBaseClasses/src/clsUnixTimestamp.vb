''' <summary>
''' Converts between a Date and counts of seconds or days since 1970-01-01, taking the Date's fields
''' as they are, and turns a second count back into a Date.
''' </summary>
Public Class clsUnixTimestamp
    ''' <summary>
    ''' Whole seconds since 1970-01-01, with no time-zone conversion. A date before
    ''' 1970 gives a negative count.
    ''' </summary>
    Public Shared Function GetTimestamp(ByVal FromDateTime As Date) As Integer
        Dim StartDate As New Date(1970, 1, 1)
        Return FromDateTime.Subtract(StartDate).TotalSeconds
    End Function

    Public Shared Function GetDays(ByVal FromDateTime As Date) As Integer
        Dim StartDate As New Date(1970, 1, 1)
        ' Floor rounds toward earlier days, so 1969-12-31 12:00 gives -0.5 days and returns -1,
        ' not 0.
        Return Math.Floor(FromDateTime.Subtract(StartDate).TotalDays)
    End Function

    Public Shared Function GetDateFromTimestamp(ByVal unixTimestamp As Integer) As Date
        Dim offset As TimeSpan
        Dim startDate As New Date(1970, 1, 1)
        If unixTimestamp = 0 Then Return startDate
        offset = New TimeSpan(0, 0, unixTimestamp)
        Return startDate.Add(offset)
    End Function
End Class

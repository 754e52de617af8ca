Partial Public Class clsFunctions

    ''' <summary>A 6-character time difference "010203" as "01-02-03"; any other value as it is.</summary>
    Public Function Zeitdifferenz_Text(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        If Value.Length <> 6 Then Return Value
        Return Value.Substring(0, 2) & "-" & Value.Substring(2, 2) & "-" & Value.Substring(4, 2)
    End Function

    ''' <summary>A flight distance in metres as kilometres with one decimal ("12345" gives "12.3 km"); non-numbers as they are.</summary>
    Public Function Flugstrecke_Text(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        If Not IsNumeric(Value) Then Return Value
        Return Format(CDbl(Value) / 1000, "0.0 km")
    End Function

End Class

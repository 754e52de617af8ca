Partial Public Class clsFunctions

    ''' <summary>Ring series and number as one text ("S 123"), either part left out when empty.</summary>
    Public Function GetBirdBaseRingnummerText(ByVal Ringserie As String, ByVal Ringnummer As String) As String
        Return (NZ(Ringserie, "").ToString.Trim & " " & NZ(Ringnummer, "").ToString.Trim).Trim
    End Function

    ''' <summary>
    ''' WHERE condition for the rows of Table whose RingnummerText is the ring or one of its aliases
    ''' (clsBirdBaseRingnummer.RingnummernText); matches nothing when the ring has no text.
    ''' </summary>
    Public Function RingnummerInWhereClauseBirdBase(ByVal Ring As clsBirdBaseRingnummer, ByVal Table As String) As String
        Dim sIn As String = Ring.RingnummernTextInSQL
        If sIn.Trim = "" Then Return "(1=0)"
        Return "(UPPER(" & Table & ".RingnummerText) IN (" & sIn & "))"
    End Function

End Class

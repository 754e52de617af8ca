Partial Public Class clsFunctions

    ''' <summary>Ring series and number as one text ("S 123"), either part left out when empty.</summary>
    Public Function GetBirdBaseRingnummerText(ByVal Ringserie As String, ByVal Ringnummer As String) As String
        Return (NZ(Ringserie, "").ToString.Trim & " " & NZ(Ringnummer, "").ToString.Trim).Trim
    End Function

    ''' <summary>
    ''' WHERE condition for the rows of Table whose RingnummerText is the ring or one of its aliases
    ''' (clsBirdBaseRingnummer.RingnummernText); matches nothing when no ring is set or it has no text.
    ''' </summary>
    Public Function RingnummerInWhereClauseBirdBase(ByVal Ring As clsBirdBaseRingnummer, ByVal Table As String) As String
        Dim sIn As String = If(Ring Is Nothing, "", Ring.RingnummernTextInSQL)
        If sIn.Trim = "" Then Return "(1=0)"
        ' The alias table keeps the ring's text in RNText.
        Return "(UPPER(" & Table & If(Table.ToLower = "tblringnummeralias", ".RNText", ".RingnummerText") & ") IN (" & sIn & "))"
    End Function

End Class

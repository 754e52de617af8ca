' Builds SQL text that lists the rating criteria of a species or habitat type, joined with the
' ratings stored for one place and year. The two public builders share their column lists through
' GetFFHKBSColumnsSQL and GetFFHBewertungColumnsSQL. They finish with the ID_DataType condition
' from GetFFHDataTypeFilterSQL. Literals are formatted with FormatGUID and FormatBoolean against
' the application's OLE DB connection, and the caller runs the returned string.
Partial Public Class clsFunctions

    ''' <summary>
    ''' The criteria of a species (tblFFHKBS) that the state asks for (Flag_&lt;Bundesland&gt;) and the project
    ''' uses, each with the values stored for the place and year (tblFFHBewertung), in criteria group order.
    ''' AddParameter takes the rated criteria, AddZusatzInfo the additional information, from it the
    ''' sub-area kind (_TG) with UseZusatzInfoTG, else the survey-area kind (_UG).
    ''' </summary>
    Public Function GetFFHBewertungenSQL(ByVal App As clsApplication, ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer, ByVal Bundesland As eBundeslaender,
                                         ByVal AddParameter As Boolean, ByVal AddZusatzInfo As Boolean, ByVal UseZusatzInfoTG As Boolean, Optional ByVal ID_Projekt As Integer = 1) As String
        ' The connection is passed only to FormatGUID and FormatBoolean, so they can format the
        ' GUID and boolean literals for it.
        Dim oCnn As Object = App.Database.OLEDBConnection
        Dim sb As New System.Text.StringBuilder
        sb.Append("SELECT K.ID_KBS AS ID_KBS, K.ID_Art AS ID_Art, K.ID_KBSGruppe AS ID_KBSGruppe, ")
        sb.Append(GetFFHKBSColumnsSQL("K"))
        sb.Append(", K.ID_Wichtung AS ID_Wichtung, K.ID_Mapping AS ID_Mapping, K.ID_Projekt AS ID_Projekt, (SELECT COUNT(*) FROM tblFFHKBSLog L WHERE L.ID_KBS = K.ID_KBS) AS Anzahl_Logs, ")
        sb.Append(GetFFHBewertungColumnsSQL("B"))
        ' Place, year and species sit in the join condition, not in WHERE, so a criterion with no
        ' stored rating still appears, with its B columns null.
        sb.Append(" FROM tblFFHKBS K LEFT OUTER JOIN tblFFHBewertung B ON B.ID_KBS = K.ID_KBS AND B.ID_Art = " & CInt(ID_Art))
        sb.Append(" AND B.Jahr = " & CInt(Jahr) & " AND B.GUID_Ort = " & FormatGUID(GUID_Ort, oCnn, ",", True))
        ' The enum's integer value picks the flag column, so a value of 3 would test K.Flag_3
        ' against true.
        sb.Append(" WHERE K.ID_Art = " & CInt(ID_Art) & " AND K.Flag_" & CInt(Bundesland) & " = " & FormatBoolean(True, oCnn))
        ' Keeps criteria of the given project and those with no project (null or 0); without a
        ' project argument, project 1 is used.
        sb.Append(" AND (K.ID_Projekt = " & CInt(ID_Projekt) & " OR K.ID_Projekt IS NULL OR K.ID_Projekt = 0)")
        sb.Append(GetFFHDataTypeFilterSQL("K", AddParameter, AddZusatzInfo, UseZusatzInfoTG))
        sb.Append(" ORDER BY K.ID_KBSGruppe, K.ID_KBS")
        Return sb.ToString
    End Function

    ''' <summary>As GetFFHBewertungenSQL, for the criteria of a habitat type (tblFFHKBSLRT, tblFFHLRTBewertung).</summary>
    Public Function GetFFHLRTBewertungenSQL(ByVal App As clsApplication, ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer, ByVal Bundesland As eBundeslaender,
                                            ByVal AddParameter As Boolean, ByVal AddZusatzInfo As Boolean, ByVal UseZusatzInfoTG As Boolean) As String
        Dim oCnn As Object = App.Database.OLEDBConnection
        Dim sb As New System.Text.StringBuilder
        sb.Append("SELECT K.ID_KBSLRT AS ID_KBSLRT, K.ID_LRT AS ID_LRT, K.ID_KBSLRTGruppe AS ID_KBSLRTGruppe, K.ID_LRTArtenliste AS ID_LRTArtenliste, ")
        sb.Append(GetFFHKBSColumnsSQL("K"))
        sb.Append(", K.ID_Mapping AS ID_Mapping, (SELECT COUNT(*) FROM tblFFHKBSLRTLog L WHERE L.ID_KBSLRT = K.ID_KBSLRT) AS Anzahl_Logs, ")
        sb.Append(GetFFHBewertungColumnsSQL("B"))
        ' Same join reasoning as for species; habitat-type criteria get no project filter.
        sb.Append(" FROM tblFFHKBSLRT K LEFT OUTER JOIN tblFFHLRTBewertung B ON B.ID_KBSLRT = K.ID_KBSLRT AND B.ID_LRT = " & CInt(ID_LRT))
        sb.Append(" AND B.Jahr = " & CInt(Jahr) & " AND B.GUID_Ort = " & FormatGUID(GUID_Ort, oCnn, ",", True))
        sb.Append(" WHERE K.ID_LRT = " & CInt(ID_LRT) & " AND K.Flag_" & CInt(Bundesland) & " = " & FormatBoolean(True, oCnn))
        sb.Append(GetFFHDataTypeFilterSQL("K", AddParameter, AddZusatzInfo, UseZusatzInfoTG))
        sb.Append(" ORDER BY K.ID_KBSLRTGruppe, K.ID_KBSLRT")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Each name is aliased to itself, so "K" yields "K.Kriterium AS Kriterium, K.Kriterium_Info AS
    ''' Kriterium_Info, …", and rows read the same names for species and habitat types.
    ''' </summary>
    Private Function GetFFHKBSColumnsSQL(ByVal K As String) As String
        Return String.Join(", ", {"Kriterium", "Kriterium_Info", "Description", "Einheit", "A", "B", "C", "JahrVon", "JahrBis", "ID_DataType", "Grenze_A", "Grenze_C", "IDs_Required", "Flag_Begruendung"}.Select(Function(f) K & "." & f & " AS " & f))
    End Function

    Private Function GetFFHBewertungColumnsSQL(ByVal B As String) As String
        Return String.Join(", ", {"GUID_Bewertung", "Jahr", "GUID_Beobachter", "Bewertung", "Wert", "Wert_Long", "Wert_Double", "Wert_String", "Bewertung_Gutachterlich", "Gutachterlich_Begruendung"}.Select(Function(f) B & "." & f & " AS " & f))
    End Function

    ''' <summary>The ID_DataType condition: rated criteria and/or additional information (all kinds plus the UG or the TG kind).</summary>
    Private Function GetFFHDataTypeFilterSQL(ByVal K As String, ByVal AddParameter As Boolean, ByVal AddZusatzInfo As Boolean, ByVal UseZusatzInfoTG As Boolean) As String
        ' The four general kinds are always accepted; only the area-specific four switch between
        ' TG and UG.
        Dim oZusatz As New List(Of Integer) From {eFFHDataType.DT_Zusatzinfo, eFFHDataType.DT_Zusatzinfo_Integer, eFFHDataType.DT_Zusatzinfo_Double, eFFHDataType.DT_Zusatzinfo_Prozent}
        If UseZusatzInfoTG Then
            oZusatz.AddRange({eFFHDataType.DT_Zusatzinfo_TG, eFFHDataType.DT_Zusatzinfo_Integer_TG, eFFHDataType.DT_Zusatzinfo_Double_TG, eFFHDataType.DT_Zusatzinfo_Prozent_TG})
        Else
            oZusatz.AddRange({eFFHDataType.DT_Zusatzinfo_UG, eFFHDataType.DT_Zusatzinfo_Integer_UG, eFFHDataType.DT_Zusatzinfo_Double_UG, eFFHDataType.DT_Zusatzinfo_Prozent_UG})
        End If
        ' Every integer from DT_Zusatzinfo through DT_Zusatzinfo_Prozent_TG is listed, so any kind
        ' valued in that span counts as additional information. With hypothetical values 10 and 21
        ' this is "10,11,…,21".
        Dim sZusatzAll As String = String.Join(",", Enumerable.Range(eFFHDataType.DT_Zusatzinfo, eFFHDataType.DT_Zusatzinfo_Prozent_TG - eFFHDataType.DT_Zusatzinfo + 1))
        Dim oParts As New List(Of String)
        ' The IS NULL test is needed because NOT IN on a null ID_DataType is not true, which would
        ' drop untyped criteria.
        If AddParameter Then oParts.Add("(" & K & ".ID_DataType IS NULL OR " & K & ".ID_DataType NOT IN (" & sZusatzAll & "))")
        If AddZusatzInfo Then oParts.Add(K & ".ID_DataType IN (" & String.Join(",", oZusatz) & ")")
        ' With neither flag set the condition is always false, so the query returns no rows
        ' instead of every criterion.
        If oParts.Count = 0 Then Return " AND 1=0"
        ' With both flags set the two parts are joined by OR, so rated criteria and the chosen
        ' additional-information kinds come back together.
        Return " AND (" & String.Join(" OR ", oParts) & ")"
    End Function

End Class

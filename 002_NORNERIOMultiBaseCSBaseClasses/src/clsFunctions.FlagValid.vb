' Resets the chosen check flags in tblDatenZusatz to 0 for every record matched by any of several
' criteria, and can also stamp Date_Changed in tblDaten for those same records.
Partial Public Class clsFunctions

    ''' <summary>
    ''' Marks records as not checked: clears the chosen check flags of tblDatenZusatz (Flag_DataValid,
    ''' Flag_KorrekturDataValid, Flag_DruckstatusValid) for the record GUID_Daten, the records in GUIDs,
    ''' the records of the ring Zentrale/Ringserie/Ringnummer and those WhereClause (on GUID_Daten) selects.
    ''' With SetDateChanged the records get a new Date_Changed in tblDaten.
    ''' </summary>
    Public Function Reset_FlagValid(ByVal App As clsApplication, ByVal GUID_Daten As String, ByVal GUIDs As List(Of String), ByVal Zentrale As String,
                                    Optional ByVal Ringserie As String = "", Optional ByVal Ringnummer As String = "", Optional ByVal WhereClause As String = "",
                                    Optional ByVal DataValid As Boolean = True, Optional ByVal KorrekturDataValid As Boolean = True, Optional ByVal DruckstatusValid As Boolean = True,
                                    Optional ByVal SetDateChanged As Boolean = False) As Integer
        ' Without a connection nothing is updated and 0 is returned.
        If App.Database.OLEDBConnection Is Nothing Then Return 0
        Dim oCnn As Object = App.Database.OLEDBConnection
        Dim oTrans As Object = App.Database.OLEDBTransaction
        Dim oSet As New List(Of String)
        ' Each chosen flag uses placeholder {0}, the first entry of oValues, which is 0.
        If DataValid Then oSet.Add("Flag_DataValid={0}")
        If KorrekturDataValid Then oSet.Add("Flag_KorrekturDataValid={0}")
        If DruckstatusValid Then oSet.Add("Flag_DruckstatusValid={0}")
        Dim oValues As New List(Of Object) From {0}
        Dim oWhere As New List(Of String)
        If Not GUID_Empty(GUID_Daten) Then oWhere.Add("GUID_Daten=" & SqlLit(FormatGUID(GUID_Daten, oCnn, ",", True)))
        If GUIDs IsNot Nothing Then
            For Each sGUID As String In GUIDs
                If Not GUID_Empty(sGUID) Then oWhere.Add("GUID_Daten=" & SqlLit(FormatGUID(sGUID, oCnn, ",", True)))
            Next
        End If
        ' For example, Zentrale " x ", Ringserie "a" and Ringnummer "12" give "X A 12".
        Dim sRing As String = (NZ(Zentrale, "").ToString.Trim & " " & NZ(Ringserie, "").ToString.Trim & " " & NZ(Ringnummer, "").ToString.Trim).Trim.ToUpper
        ' The ring criterion is added only with a non-blank Ringnummer, and its text becomes {1}.
        If NZ(Ringnummer, "").ToString.Trim <> "" Then
            oValues.Add(sRing)
            oWhere.Add("GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE UPPER(RingnummerText)={1})")
        End If
        If NZ(WhereClause, "").ToString.Trim <> "" Then oWhere.Add("(" & SqlLit(WhereClause) & ")")
        ' Without a flag or a criterion nothing runs, so an empty WHERE never updates all rows.
        If oSet.Count = 0 OrElse oWhere.Count = 0 Then Return 0
        ' The criteria are joined with OR, so a record matching any one of them is reset.
        Dim sWhere As String = " WHERE " & String.Join(" OR ", oWhere)
        Dim iCount As Integer = ExecuteParam(oCnn, oTrans, "UPDATE tblDatenZusatz SET " & String.Join(", ", oSet) & sWhere, oValues.ToArray)
        If SetDateChanged Then
            ' Only {0} changes to Now, and {1} keeps the ring, so both updates select the same
            ' rows.
            oValues(0) = Now
            ExecuteParam(oCnn, oTrans, "UPDATE tblDaten SET Date_Changed={0} WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDatenZusatz" & sWhere & ")", oValues.ToArray)
        End If
        ' This is ExecuteParam's result for the tblDatenZusatz update only.
        Return iCount
    End Function

End Class

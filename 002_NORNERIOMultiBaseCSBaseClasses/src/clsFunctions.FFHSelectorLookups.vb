''' <summary>FFH look-ups the FFH-Monitoring selectors of part 009 call.</summary>
Partial Public Class clsFunctions

    ''' <summary>The two-letter code of a state as it stands inside a BfN site code (inverse of GetBundeslandFromFFHCode).</summary>
    Public Function GetFFHBundeslandCode(ByVal Bundesland As eBundeslaender) As String
        For Each sCode As String In {"BW", "BY", "BE", "BB", "HB", "HH", "HE", "MV", "NI", "NW", "RP", "SL", "SN", "ST", "SH", "TH"}
            If GetBundeslandFromFFHCode(sCode) = Bundesland Then Return sCode
        Next
        Return ""
    End Function

    ''' <summary>The criterion IDs of the four overall ratings of a species, for "ID_KBS IN (...)".</summary>
    Public Function GetIDKBSInSQLGesamtbewertung() As String
        Return GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & "," & GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & "," &
               GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) & "," & GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr)
    End Function

    ''' <summary>The criterion IDs of the four overall ratings of a habitat type, for "ID_KBSLRT IN (...)".</summary>
    Public Function GetIDKBSLRTInSQLGesamtbewertung() As String
        Return GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) & "," & GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) & "," &
               GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) & "," & GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr)
    End Function

    ''' <summary>
    ''' Sets the column HasBewertungen (added if missing) of a study-area table (rows keyed by GUID_Ort): 1 where the area
    ''' has assessments of the species (ID_Art &gt; 0) or habitat type (ID_LRT &gt; 0) in the year (all years when Jahr is 0), else 0.
    ''' </summary>
    Public Sub UpdateFFHSelectorUGTable(ByVal App As clsApplication, ByVal DT As DataTable, ByVal ID_Art As Integer, ByVal ID_LRT As Integer, ByVal Jahr As Integer)
        If DT Is Nothing OrElse Not DT.Columns.Contains("GUID_Ort") Then Exit Sub
        If Not DT.Columns.Contains("HasBewertungen") Then DT.Columns.Add("HasBewertungen", GetType(Integer))
        Dim sSQL As String = If(ID_LRT > 0, "SELECT DISTINCT GUID_Ort FROM tblFFHLRTBewertung WHERE ID_LRT={0}", "SELECT DISTINCT GUID_Ort FROM tblFFHBewertung WHERE ID_Art={0}")
        If Jahr > 0 Then sSQL &= " AND Jahr={1}"
        Dim oWith As New HashSet(Of String)
        Using oCmd As IDbCommand = CommandParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, sSQL, If(Jahr > 0, New Object() {If(ID_LRT > 0, ID_LRT, ID_Art), Jahr}, New Object() {If(ID_LRT > 0, ID_LRT, ID_Art)}))
            Using oReader As IDataReader = oCmd.ExecuteReader()
                While oReader.Read()
                    oWith.Add(oReader(0).ToString.ToLower)
                End While
            End Using
        End Using
        For Each oRow As DataRow In DT.Rows
            oRow("HasBewertungen") = If(oWith.Contains(NZ(oRow("GUID_Ort"), "").ToString.Trim("{"c, "}"c).ToLower), 1, 0)
        Next
    End Sub

    ''' <summary>Whether assessments of the species are stored for the site and year.</summary>
    Public Function Exist_tblFFHBewertung(ByVal App As clsApplication, ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer) As Boolean
        Return CInt(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT COUNT(*) FROM tblFFHBewertung WHERE ID_Art={0} AND GUID_Ort={1} AND Jahr={2}", ID_Art, New Guid(GUID_Ort), Jahr)) > 0
    End Function

    ''' <summary>Whether assessments of the habitat type are stored for the site and year.</summary>
    Public Function Exist_tblFFHLRTBewertung(ByVal App As clsApplication, ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer) As Boolean
        Return CInt(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT COUNT(*) FROM tblFFHLRTBewertung WHERE ID_LRT={0} AND GUID_Ort={1} AND Jahr={2}", ID_LRT, New Guid(GUID_Ort), Jahr)) > 0
    End Function

    ''' <summary>The faults of a study area's master data: no BfN site code, no state in it, no FFH reporting period set.</summary>
    Public Function CheckFFHOrt(ByVal App As clsApplication, ByVal GUID_Ort As String) As List(Of udtCheckFFHItems)
        Dim oList As New List(Of udtCheckFFHItems)
        Dim DT As New DataTable
        Using oCmd As IDbCommand = CommandParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT * FROM tblGeometrie WHERE GUID_Ort={0}", {New Guid(GUID_Ort)})
            Using oReader As IDataReader = oCmd.ExecuteReader()
                DT.Load(oReader)
            End Using
        End Using
        If DT.Rows.Count = 0 Then Return oList
        Dim R As DataRow = DT.Rows(0)
        Dim sCode As String = NZ(R("ID_Ort_FFH_BfN"), "").ToString.Trim
        Dim oItem As New udtCheckFFHItems With {.GUID_Ort = GUID_Ort, .Ortsbezeichnung = NZ(R("Ortsbezeichnung"), "").ToString, .ID_Ort_FFH_BfN = sCode}
        If sCode = "" Then
            oItem.ErrorMessage = "Das Untersuchungsgebiet hat keine BfN-Ortskennung." : oList.Add(oItem)
        ElseIf GetBundeslandFromFFHCode(sCode) = 0 Then
            oItem.ErrorMessage = "Die BfN-Ortskennung nennt kein Bundesland." : oList.Add(oItem)
        End If
        Dim bPeriod As Boolean = False
        For i As Integer = 3 To 7
            If R.Table.Columns.Contains("Flag_FFHZeitraum_" & i) AndAlso CBool(NZ(R("Flag_FFHZeitraum_" & i), False)) Then bPeriod = True
        Next
        If Not bPeriod Then oItem.ErrorMessage = "Das Untersuchungsgebiet ist keinem Berichtszeitraum zugeordnet." : oList.Add(oItem)
        Return oList
    End Function

    ''' <summary>Shows the criterion of a grid row (Kriterium, Description) in the info bar; clears it when no row is given.</summary>
    Public Sub RefreshFFHInfoData(ByVal InfoBar As NORNERIO.Standard.Controls.InfoBar, ByVal Row As DataGridViewRow)
        If Row Is Nothing Then InfoBar.Clear() : Exit Sub
        Dim Cell = Function(Name As String) If(Row.DataGridView.Columns.Contains(Name), NZ(Row.Cells(Name).Value, "").ToString, "")
        InfoBar.Title = Cell("Kriterium")
        InfoBar.Description = If(Cell("Description") <> "", Cell("Description"), Cell("Kriterium_Info"))
    End Sub

    ''' <summary>The taxon group (tblArten.ID_Gruppe) of the species with a BfN code, as text; "" when no species has it.</summary>
    Public Function GetFFHBFNTaxTyp(ByVal BfN_Code As String) As String
        If App Is Nothing OrElse NZ(BfN_Code, "").ToString.Trim = "" Then Return ""
        Return NZ(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT MIN(ID_Gruppe) FROM tblArten WHERE BfN_Code={0}", BfN_Code.Trim), "").ToString
    End Function

    ''' <summary>The name of that taxon group (tblArtengruppen.Gruppe).</summary>
    Public Function GetFFHBFNTaxTypName(ByVal BfN_Code As String) As String
        Dim sGruppe As String = GetFFHBFNTaxTyp(BfN_Code)
        If sGruppe = "" Then Return ""
        Return NZ(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT MIN(Gruppe) FROM tblArtengruppen WHERE ID_Gruppe={0}", CInt(sGruppe)), "").ToString
    End Function

End Class

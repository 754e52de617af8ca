' Builds a tree summary of how many FFH habitat-type assessments exist per site and reporting
' period, and lets a double-click on a count request the underlying data. DoSummary turns Jahr
' into a set of period end years, queries grouped assessment counts and collects them in
' dictionaries keyed by type, site and year. It then builds one DataTable per habitat type and
' hands it to AddDatasetToList, which adds a parent node with period totals and one child node per
' site. Each child cell carries a udtFFHData tag that the double-click handler reads to raise
' LoadFFHData. Application must be set before DoSummary runs, and _DoWork blocks overlapping runs.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums
Imports WinControls.ListView
Imports System.Text

Public Class FFHLRT_Summary

    Private Const cRegistryName As String = "UserControls.FFHLRT_Summary"


    Private _App As clsApplication = Nothing
    Private _ID_LRT As Integer = 0
    Private _Jahr As Integer = 0
    Private _Mode As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode = eFFHMode.FFHMonitoring
    ''' <summary>
    ''' True while DoSummary runs. It is set before the Try and cleared in the Finally, so an
    ''' exception does not leave it stuck, and callers can only read it through DoWork.
    ''' </summary>
    Private _DoWork As Boolean = False

    ''' <summary>
    ''' Identifies one summary cell. It is stored in each child sub-item's Tag and read back on
    ''' double-click; Jahr always holds a period end year, not a calendar year of the assessment.
    ''' </summary>
    Private Structure udtFFHData
        Dim GUID_Ort As String
        Dim ID_LRT As Integer
        Dim Jahr As Integer
    End Structure

    ''' <summary>
    ''' Raised only by the double-click handler, with the type ID, site GUID and period end year
    ''' taken from the clicked cell's tag.
    ''' </summary>
    Public Event LoadFFHData(ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer)

    Public ReadOnly Property DoWork As Boolean
        Get
            Return _DoWork
        End Get
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' Nothing is ignored and the previous application stays in place, because DoSummary
            ' and this setter both dereference _App for icons, colors, database access and period
            ' functions.
            If value Is Nothing Then Return
            _App = value
            cmdMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Excel_16x16)
            TreeListView.RowSelectColor = _App.System.SelectionColor
        End Set
    End Property

    ''' <summary>
    ''' Read only while DoSummary builds its SQL, so a change shows up only after DoSummary is
    ''' called again; the same holds for ID_LRT and Jahr.
    ''' </summary>
    Public Property Mode As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode)
            _Mode = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 0 or less means no habitat-type filter; a positive value is the only ID kept from
    ''' the query result.
    ''' </summary>
    Public Property ID_LRT As Integer
        Get
            Return _ID_LRT
        End Get
        Set(value As Integer)
            _ID_LRT = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 0 selects a range of periods ending with the current one; any other year selects
    ''' only the single period that year belongs to.
    ''' </summary>
    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            _Jahr = value
        End Set
    End Property

    Public Sub DoSummary()
        Dim strSQL As New System.Text.StringBuilder
        Dim oDataset As DataSet = Nothing
        Dim oDT As DataTable = Nothing
        Dim oDS As DataSet = Nothing
        Dim oRow_New As DataRow = Nothing

        Dim intJahr_Min As Integer = 0
        Dim intJahr_Max As Integer = 0
        Dim intJahr As Integer = 0
        Dim strLRT As String = ""
        Dim strGUID_Ort As String = ""
        Dim strOrtsbezeichnung As String = ""
        Dim strID_Ort_FFH_BfN As String = ""
        Dim intAnzahl As Integer = 0
        Dim intJahrEnde As Integer = 0
        Dim intID_LRT As Integer = 0

        Dim intJahre As New SortedSet(Of Integer)
        Dim intID_LRT_Filter As New SortedSet(Of Integer)
        Dim strOrteProLRT As New Dictionary(Of Integer, List(Of String))
        Dim strLRTs As New SortedList(Of String, Integer)
        Dim strOrte As List(Of String)
        Dim intJahre_GUID_Ort As List(Of Integer)
        Dim htOrte_Jahre_Nutzung As New Dictionary(Of String, List(Of Integer))
        Dim htAnzahl As New Dictionary(Of String, Integer)
        Dim htOrtsbezeichnung As New Dictionary(Of String, String)


        ' A second call while a summary is being built, for example one triggered through the
        ' DoEvents call in AddDatasetToList, returns here without doing anything.
        If _DoWork = True Then Return
        Me.UseWaitCursor = True
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        HeaderOrtsdaten.Text = "Zusammenfassung wird erstellt... Bitte warten..."
        ' Refresh paints the waiting text at once, since the query and tree building below block
        ' the UI thread.
        HeaderOrtsdaten.Refresh()
        _DoWork = True
        Try
        If _Jahr = 0 Then
            intJahr_Min = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(3)
            intJahr_Max = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)
        Else
            intJahr_Min = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr)
            intJahr_Max = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr)
        End If
        If _ID_LRT > 0 Then intID_LRT_Filter.Add(_ID_LRT)
        ' Every year in the range is mapped to its period end year, and the sorted set keeps each
        ' end year once in ascending order; with a single year selected, min equals max and the
        ' set holds one entry.
        For intJahr = intJahr_Min To intJahr_Max
            intJahrEnde = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(intJahr)
            If intJahre.Contains(intJahrEnde) = True Then Continue For
            intJahre.Add(intJahrEnde)
        Next
        With TreeListView
            ' BeginUpdate is balanced by EndUpdate in the Finally block, so drawing resumes even
            ' if the query fails.
            .BeginUpdate()
            .Nodes.Clear()
            .Columns.Clear()

            .CheckBoxes = False
            .ShowLines = False
            .ShowPlusMinus = True
            .ShowRootLines = True

            .Columns.Add("Ortsbezeichnung", 400, HorizontalAlignment.Left)
            For Each intJahrEnde In intJahre
                ' Each header shows the period start year plus one and end year plus one. Headers,
                ' DataTable columns and sub-items all iterate the same sorted set, which keeps the
                ' columns aligned.
                .Columns.Add(CStr(_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(intJahrEnde) + 1) & " - " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodEndJahr(intJahrEnde) + 1), 75, HorizontalAlignment.Center)
            Next
        End With
        strSQL.Clear()
        strSQL.Append("SELECT A.*, tblGeometrie.Ortsbezeichnung, tblGeometrie.ID_Ort_FFH_BfN, tblFFHLRT.Bezeichnung, tblFFHLRT.CodeFFH FROM (")
        strSQL.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, MIN(Jahr) AS Jahr, ")
        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer
                strSQL.Append("MIN(GUID_Ort) AS GUID_Ort, ")
            Case eDBMS.eOracle
                strSQL.Append("MIN(GUID_Ort) AS GUID_Ort, ")
            Case eDBMS.ePostGreSQL
                ' PostgreSQL gets the uuid cast to varchar for MIN and cast back to uuid, while
                ' the other two systems apply MIN to GUID_Ort directly.
                strSQL.Append("CAST(MIN(CAST(GUID_Ort AS varchar)) AS uuid) AS GUID_Ort, ")
        End Select
        strSQL.Append("COUNT(*) AS Anzahl FROM tblFFHLRTBewertung ")
        strSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT=tblFFHKBSLRT.ID_KBSLRT ")
        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer
                strSQL.Append("WHERE ISNULL(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
            Case eDBMS.eOracle
                strSQL.Append("WHERE NVL(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
            Case eDBMS.ePostGreSQL
                strSQL.Append("WHERE COALESCE(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
        End Select
        ' Rows for the four overall-assessment criteria are excluded, so only individual criteria
        ' are counted.
        strSQL.Append("NOT tblFFHLRTBewertung.ID_KBSLRT IN (" &
                      _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) & "," &
                      _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Arteninventar) & "," &
                      _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) & "," &
                      _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Jahr) & ") ")
        ' A row counts only if it holds a rating or some value; NULL, an empty string, zero
        ' ratings and -1 numbers are all treated as no value.
        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer
                strSQL.Append("AND (ISNULL(Bewertung,0) > 0 OR ISNULL(Bewertung_Gutachterlich,0) > 0 OR ISNULL(Wert_String,'') <> '' OR ISNULL(CAST(Wert AS VARCHAR(MAX)),'') <> '' OR ISNULL(Wert_Long,-1) <> -1 OR ISNULL(Wert_Double,-1) <> -1) ")
            Case eDBMS.eOracle
                strSQL.Append("AND (NVL(Bewertung,0) > 0 OR NVL(Bewertung_Gutachterlich,0) > 0 OR Wert_String IS NOT NULL OR DBMS_LOB.GETLENGTH(Wert) > 0 OR NVL(Wert_Long,-1) <> -1 OR NVL(Wert_Double,-1) <> -1) ")
            Case eDBMS.ePostGreSQL
                strSQL.Append("AND (COALESCE(Bewertung,0) > 0 OR COALESCE(Bewertung_Gutachterlich,0) > 0 OR COALESCE(Wert_String,'') <> '' OR COALESCE(Wert,'') <> '' OR COALESCE(Wert_Long,-1) <> -1 OR COALESCE(Wert_Double,-1) <> -1) ")
        End Select

        ' Every mode other than FFHManagement uses the site type of the FFH habitat assessment.
        Select Case Mode
            Case eFFHMode.FFHManagement
                strSQL.Append("AND tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44))")
            Case Else 'Bewertungs FFH-LRT
                strSQL.Append("AND tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12))")
        End Select

        ' Because ID_LRT, GUID_Ort and Jahr are grouping keys, the MIN expressions return them
        ' unchanged, and Anzahl is the number of matching assessment rows for that type, site and
        ' year.
        strSQL.Append("GROUP BY tblFFHLRTBewertung.ID_LRT, GUID_Ort, Jahr) A ")
        strSQL.Append("INNER JOIN tblGeometrie ON tblGeometrie.GUID_Ort=A.GUID_Ort ")
        strSQL.Append("INNER JOIN tblFFHLRT ON A.ID_LRT=tblFFHLRT.ID_LRT ")
        ' This order decides the order in which sites are first seen per type, and with it the
        ' order of child nodes in the tree.
        strSQL.Append("ORDER BY tblFFHLRT.CodeFFH, tblGeometrie.Ortsbezeichnung, Jahr")
        oDataset = _App.Database.GetDataset(strSQL.ToString)
        For Each oRow As DataRow In oDataset.Tables(0).Rows
            intJahr = NZ(oRow("Jahr"), 0)
            intID_LRT = NZ(oRow("ID_LRT"), 0)
            intAnzahl = NZ(oRow("Anzahl"), 0)
            strGUID_Ort = FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString)
            strOrtsbezeichnung = NZ(oRow("Ortsbezeichnung"), "")
            strID_Ort_FFH_BfN = NZ(oRow("ID_Ort_FFH_BfN"), "").ToString.Trim.ToUpper
            intJahrEnde = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(intJahr)
            ' Rows whose year is not itself a period end year are dropped, so assessments stored
            ' under any other year never reach the summary.
            If intJahr <> intJahrEnde Then Continue For
            If intID_LRT_Filter.Count > 0 AndAlso intID_LRT_Filter.Contains(intID_LRT) = False Then Continue For
            ' Only period end years that have a column are kept; without this, a count could land
            ' on a year with no matching column.
            If intJahre.Count > 0 AndAlso intJahre.Contains(intJahr) = False Then Continue For
            If intJahr_Min = 0 Or intJahr < intJahr_Min Then intJahr_Min = intJahr
            If intJahr_Max = 0 Or intJahr > intJahr_Max Then intJahr_Max = intJahr
            ' The list is keyed by the display label "[code] name" and therefore sorted by it,
            ' while the existence check is done on the type ID.
            If strLRTs.ContainsValue(NZ(oRow("ID_LRT"), 0)) = False Then
                strLRT = "[" & NZ(oRow("CodeFFH"), "") & "] " & NZ(oRow("Bezeichnung"), "")
                strLRTs.Add(strLRT, NZ(oRow("ID_LRT"), 0))
            End If
            If strOrteProLRT.ContainsKey(intID_LRT) = False Then
                strOrte = New List(Of String)
                strOrteProLRT.Add(intID_LRT, strOrte)
            End If
            ' Sites are kept once per type in first-seen order; the list becomes the row order of
            ' that type's DataTable.
            If strOrteProLRT(intID_LRT).Contains(strGUID_Ort) = False Then strOrteProLRT(intID_LRT).Add(strGUID_Ort)
            If htOrte_Jahre_Nutzung.ContainsKey(intID_LRT & "-" & strGUID_Ort) = False Then
                intJahre_GUID_Ort = New List(Of Integer)
                htOrte_Jahre_Nutzung.Add(intID_LRT & "-" & strGUID_Ort, intJahre_GUID_Ort)
            End If
            If htOrte_Jahre_Nutzung(intID_LRT & "-" & strGUID_Ort).Contains(intJahr) = False Then htOrte_Jahre_Nutzung(intID_LRT & "-" & strGUID_Ort).Add(intJahr)
            If htOrtsbezeichnung.ContainsKey(strGUID_Ort) = False Then
                ' Labels start with the trimmed upper-case site ID, and the name is appended in
                ' parentheses only when it differs case-insensitively; ID "ab12" with name "Moor"
                ' gives "AB12 (Moor)", while ID "ab12" with name "AB12" gives "AB12".
                If strOrtsbezeichnung.Trim.ToUpper <> strID_Ort_FFH_BfN.Trim.ToUpper Then
                    htOrtsbezeichnung.Add(strGUID_Ort, strID_Ort_FFH_BfN.Trim.ToUpper & " (" & strOrtsbezeichnung.Trim & ")")
                Else
                    htOrtsbezeichnung.Add(strGUID_Ort, strID_Ort_FFH_BfN.Trim.ToUpper)
                End If
            End If
            ' The key is type ID plus "-" plus site GUID plus "-" plus year. Only the first count for a key is kept.
            If htAnzahl.ContainsKey(intID_LRT & "-" & strGUID_Ort & "-" & intJahr) = False Then htAnzahl.Add(intID_LRT & "-" & strGUID_Ort & "-" & intJahr, intAnzahl)
        Next
        ' One DataTable and DataSet are built per habitat type in label order, and the ones from
        ' the previous type are disposed before new ones are created.
        For Each strLRT In strLRTs.Keys
            intID_LRT = strLRTs(strLRT)
            If Not oDT Is Nothing Then
                oDT.Dispose()
                oDT = Nothing
            End If
            If Not oDS Is Nothing Then
                oDS.Dispose()
                oDS = Nothing
            End If
            oDT = New DataTable

            With oDT
                .Columns.Add("GUID_Ort", System.Type.GetType("System.String"))
                .Columns.Add("Ortsbezeichnung", System.Type.GetType("System.String"))
                For Each intJahrEnde In intJahre
                    .Columns.Add(intJahrEnde.ToString, System.Type.GetType("System.Int32"))
                Next
            End With
            oDS = New DataSet
            oDS.Tables.Add(oDT)

            For Each strGUID_Ort In strOrteProLRT(intID_LRT)
                oRow_New = oDT.NewRow
                oRow_New("GUID_Ort") = FormatGUID_Std(strGUID_Ort)
                oRow_New("Ortsbezeichnung") = htOrtsbezeichnung(strGUID_Ort)
                For Each intJahrNutzung As Integer In intJahre
                    ' A period with no assessment for this type and site gets 0, so every year
                    ' column always holds a number.
                    If htOrte_Jahre_Nutzung(intID_LRT & "-" & strGUID_Ort).Contains(intJahrNutzung) = True Then
                        oRow_New(intJahrNutzung.ToString) = htAnzahl(intID_LRT & "-" & strGUID_Ort & "-" & intJahrNutzung)
                    Else
                        oRow_New(intJahrNutzung.ToString) = 0
                    End If
                Next
                oDT.Rows.Add(oRow_New)
            Next
            ' The DataTable becomes one parent node labelled with the type's display label and its
            ' child site nodes.
            AddDatasetToList(oDS, intID_LRT, strLRT, intJahre)
        Next
        Finally
        ' The Finally block restores drawing, cursor, header text and _DoWork even when the query
        ' or tree building throws.
        With TreeListView
            .EndUpdate()
        End With
        Me.UseWaitCursor = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        HeaderOrtsdaten.Text = "Zusammenfassung  (Anzahl der Bewertungen pro Untersuchungsgebiet und Berichtszeitraum)"
        HeaderOrtsdaten.Refresh()
        _DoWork = False
        End Try
    End Sub

    Private Sub AddDatasetToList(ByVal oDataset As DataSet, ByVal ID_LRT As Integer, ByVal Bezeichnung As String, ByVal Jahre As SortedSet(Of Integer))
        Dim strOrtsbezeichnung As String = ""
        Dim oItem As TreeListNode = Nothing
        Dim oSub As WinControls.ListView.ContainerListViewObject.ContainerListViewSubItem = Nothing
        Dim udtFFHData As udtFFHData = Nothing
        Dim htSum As New Dictionary(Of String, Integer)
        Dim strWert As String = ""
        Dim intWert As Integer = 0
        If oDataset Is Nothing Then Return
        'First Scan the complete Dataset for the sum of Field (CSV) for each column
        For Each oRow As DataRow In oDataset.Tables(0).Rows
            For Each oColumn As DataColumn In oDataset.Tables(0).Columns
                ' The two text columns are skipped by a case-insensitive name match, so only the
                ' year columns are summed.
                Select Case oColumn.ColumnName.Trim.ToLower
                    Case "GUID_Ort".ToLower, "Ortsbezeichnung".ToLower
                    Case Else
                        strWert = NZ(oRow(oColumn.ColumnName), 0)
                        'Only summary numbers
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strWert) = True Then
                            ' Removing and re-adding the entry updates the running total for that
                            ' year column.
                            If htSum.ContainsKey(oColumn.ColumnName) = True Then
                                intWert = htSum(oColumn.ColumnName)
                                htSum.Remove(oColumn.ColumnName)
                            Else
                                intWert = 0
                            End If
                            intWert += CInt(strWert)
                            htSum.Add(oColumn.ColumnName, intWert)
                        End If
                End Select
            Next
        Next
        With TreeListView
            oItem = New TreeListNode(Bezeichnung)
            oItem.TextAlign = HorizontalAlignment.Left
            For Each intJahr As Integer In Jahre
                ' A year with no summed value, for example when the table has no rows, shows 0 on
                ' the parent node.
                If htSum.ContainsKey(intJahr.ToString) = True Then
                    intWert = htSum(intJahr.ToString)
                Else
                    intWert = 0
                End If
                oItem.SubItems.Add(CStr(intWert))
            Next

            For Each oRow As DataRow In oDataset.Tables(0).Rows
                strOrtsbezeichnung = NZ(oRow("Ortsbezeichnung"), "")
                ' Rows with a blank label get no child node, but their counts were already added
                ' to the parent totals above.
                If strOrtsbezeichnung.Trim = "" Then Continue For
                'Body
                With oItem.Nodes.Add(strOrtsbezeichnung, -1, -1)
                    For Each intJahr As Integer In Jahre
                        oSub = New WinControls.ListView.ContainerListViewObject.ContainerListViewSubItem(NZ(oRow(intJahr.ToString), "").ToString)
                        oSub.TextAlign = HorizontalAlignment.Left
                        ' Every cell gets its own tag, so double-clicking any child cell
                        ' identifies its type, site and period end year.
                        udtFFHData = New udtFFHData
                        udtFFHData.GUID_Ort = NZ(oRow("GUID_Ort").ToString, "")
                        udtFFHData.Jahr = intJahr
                        udtFFHData.ID_LRT = ID_LRT
                        oSub.Tag = udtFFHData
                        .SubItems.Add(oSub)
                    Next
                    ' DoEvents keeps the window responsive while many nodes are added, and _DoWork
                    ' stops a re-entrant DoSummary call.
                    System.Windows.Forms.Application.DoEvents()
                End With
            Next
            ' The parent is added to the tree only after all its child nodes and totals exist; the
            ' header columns were set up earlier in DoSummary.
            .Nodes.Add(oItem)
        End With
    End Sub

    Private Sub TreeListView_DoubleClick(sender As Object, e As EventArgs) Handles TreeListView.DoubleClick
        Dim oItem As WinControls.ListView.ContainerListViewObject = Nothing
        Dim oSItem As WinControls.ListView.ContainerListViewObject.ContainerListViewSubItem = Nothing
        Dim udtFFHData As udtFFHData
        ' The event arguments are cast to MouseEventArgs to get the click position for hit-testing
        ' the row and then the cell.
        oItem = TreeListView.GetItemAt(DirectCast(e, MouseEventArgs).X, DirectCast(e, MouseEventArgs).Y)
        If oItem Is Nothing Then Return
        If oItem.SubItems.Count > 0 Then
            oSItem = oItem.GetSubItemAt(DirectCast(e, MouseEventArgs).X, DirectCast(e, MouseEventArgs).Y)
            If oSItem Is Nothing Then Return
            ' Parent total cells and the label column carry no tag, so double-clicking them raises
            ' no event.
            If oSItem.Tag Is Nothing Then Return
            udtFFHData = oSItem.Tag
            RaiseEvent LoadFFHData(udtFFHData.ID_LRT, udtFFHData.GUID_Ort, udtFFHData.Jahr)
        End If
    End Sub

End Class

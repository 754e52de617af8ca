' Builds a summary of how many FFH assessments exist per species, location and year, and shows it
' in a DevExpress TreeList. DoSummary first creates the columns through SpalteAnlegen, then runs
' one grouped count query with DBMS-specific SQL and collects the rows into lookup dictionaries.
' It then builds an in-memory DataTable per species and passes each one to AddDatasetToList, which
' appends a species node with yearly totals and one child node per location. Node and column Tags
' carry the species ID, the location GUID and the year, which the double-click handler reads back
' to raise LoadFFHData. Application must be set before DoSummary is called, and _DoWork blocks a
' second summary while one is running.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Public Class FFH_Summary

#Region "Constants"
    Private Const cRegistryName As String = "UserControls.FFH_Summary"

#End Region 'Constants

#Region "Fields"
    ''' <summary>
    ''' The setter ignores Nothing, so once this is assigned it can be replaced but never cleared.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Values of 0 or less leave the species unfiltered in DoSummary.
    ''' </summary>
    Private _ID_Art As Integer = 0
    ''' <summary>
    ''' 0 means the year range comes from the default period; any other value selects the period
    ''' containing this year.
    ''' </summary>
    Private _Jahr As Integer = 0
    Private _Mode As eFFHMode = eFFHMode.FFHMonitoring
    ''' <summary>
    ''' True only while DoSummary runs; it is set before the Try block and reset in its Finally
    ''' block.
    ''' </summary>
    Private _DoWork As Boolean = False

#End Region 'Fields

#Region "Events"
    ''' <summary>
    ''' Raised only for a double-click on a location cell in a year column, passing the parent
    ''' node's species ID, the node's location GUID and the column's year.
    ''' </summary>
    Public Event LoadFFHData(ID_Art As Integer, GUID_Ort As String, Jahr As Integer)

#End Region 'Events

#Region "Properties"
    Public ReadOnly Property DoWork As Boolean
        Get
            Return _DoWork
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then
                Return
            Else
                _App = value
            End If

        End Set
    End Property

    Public Property Mode As eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As eFFHMode)
            _Mode = value
        End Set
    End Property

    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal value As Integer)
            _ID_Art = value
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            _Jahr = value
        End Set
    End Property

#End Region 'Properties

#Region "Public Methods"
    ''' <summary>
    ''' Rebuilds the whole tree: it fixes the year range, creates the columns, queries the counts,
    ''' fills the lookup dictionaries and hands one per-species DataTable to AddDatasetToList.
    ''' </summary>
    Public Sub DoSummary()
        Dim strSQL As New System.Text.StringBuilder
        Dim dsResult As DataSet
        Dim tblDatenMatrix As DataTable = Nothing
        Dim dsDatenMatrix As DataSet = Nothing
        Dim newRow As DataRow = Nothing
        Dim MinJahr As Integer = 0
        Dim MaxJahr As Integer = 0
        Dim Anzahl As Integer = 0
        Dim aktGUID As String = ""
        Dim aktOrtsbez As String = ""
        Dim aktArtBez As String = ""
        Dim aktOrtID As String = ""
        Dim aktArtID As Integer = 0
        Dim aktJahr As Integer = 0
        Dim aktArtBezNeu As String = ""
        Dim sortJahre As New SortedSet(Of Integer)
        Dim sortArten As New SortedSet(Of Integer)
        ' Maps display label to species ID; as a SortedList it yields the species nodes in label
        ' order, which begins with the bracketed BfN code.
        Dim sortBez As New SortedList(Of String, Integer)
        ' Per species ID, the location GUIDs in the order they first appear in the query result.
        Dim listOrt As New Dictionary(Of Integer, List(Of String))
        ' Keys here are "speciesID-GUID" and in listWerte "speciesID-GUID-year"; for example
        ' species 7, GUID g and year 2020 give "7-g-2020".
        Dim listJahr As New Dictionary(Of String, List(Of Integer))
        Dim listOrtsbez As New Dictionary(Of String, String)
        Dim listWerte As New Dictionary(Of String, Integer)
        Dim blnUpdate As Boolean = False

        ' Re-entrancy guard: a call made while a summary is already building returns at once.
        If DoWork Then Return

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        grpInhalt.Text = "Zusammenfassung wird erstellt... Bitte warten..."
        ' Forces a repaint so the waiting text shows before the blocking work on the UI thread
        ' starts.
        grpInhalt.Refresh()
        _DoWork = True
        Try

        'Wenn kein Jahr vorgegeben ist Zeitraum anhand der Referenzierungen ermitteln
        If _Jahr = 0 Then
            ' With no year set, the start comes from GetFFHDataPeriodStartJahrByPeriod(3) and the
            ' end from the period of the current year.
            MinJahr = Application.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(3)
            MaxJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)
        Else
            MinJahr = Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(_Jahr)
            MaxJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr)
        End If

        If _ID_Art > 0 Then
            sortArten.Add(_ID_Art)
        End If

        ' Every year in the range goes into sortJahre, so rows outside the range are skipped
        ' later; if MinJahr exceeds MaxJahr the set stays empty and no year filter applies.
        For aktJahr = MinJahr To MaxJahr
            sortJahre.Add(aktJahr)
        Next

        With TreeListView
            .BeginUpdate()
            ' Records that BeginUpdate ran, so Finally calls EndUpdate only in that case.
            blnUpdate = True
            .Nodes.Clear()
            .Columns.Clear()
            ' The name column gets a Nothing Tag, which the double-click handler uses to ignore
            ' clicks on it.
            SpalteAnlegen("Ortsbezeichnung", 400, Nothing)

            For iJahr As Integer = MinJahr To MaxJahr
                SpalteAnlegen(iJahr.ToString.Trim, 50, iJahr)
            Next
        End With

        'Anzahl Bewertungen pro Jahr und Art und Ort abfragen
        strSQL.Clear()
        ' The inner query counts assessments per species, location and year; the MIN calls only
        ' return the grouped value. The outer query adds location and species names.
        strSQL.Append("SELECT A.*, tblGeometrie.Ortsbezeichnung, tblGeometrie.ID_Ort_FFH_BfN, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.BfN_Code FROM (")
        strSQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(Jahr) AS Jahr, ")

        'Sonderbehandlung GUID_Ort je nach DBMS
        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer
                strSQL.Append("MIN(GUID_Ort) AS GUID_Ort, ")
            Case eDBMS.eOracle
                strSQL.Append("MIN(GUID_Ort) AS GUID_Ort, ")
            Case eDBMS.eAccess
                ' The Access branch casts the GUID to varchar and back, so MIN runs on a text
                ' value.
                strSQL.Append("CAST(MIN(CAST(GUID_Ort AS varchar)) AS uuid) AS GUID_Ort, ")
        End Select

        strSQL.Append("COUNT(*) AS Anzahl FROM tblFFHBewertung ")
        strSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS=tblFFHKBS.ID_KBS ")
        ' Fixed filters: only project 1 and only records with Flag_Zeitraum 0.
        strSQL.Append("WHERE tblFFHKBS.ID_Projekt=1 AND tblFFHBewertung.Flag_Zeitraum=0 AND ")

        'Sonderbehandlung Flag_Deleted für die SQL_Abfrage je nach DBMS
        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer
                ' A NULL Flag_Deleted counts as not deleted.
                strSQL.Append("ISNULL(tblFFHKBS.Flag_Deleted,0)=0 AND ")
            Case eDBMS.eOracle
                strSQL.Append("NVL(tblFFHKBS.Flag_Deleted,0)=0 AND ")
            Case eDBMS.eAccess
                strSQL.Append("COALESCE(tblFFHKBS.Flag_Deleted,0)=0 AND ")
        End Select

        'Auszurechnende BewKBS ausnehmen
        strSQL.Append("NOT tblFFHBewertung.ID_KBS IN (" & _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.BewertungFFH) & "," & _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.BewertungFFHZusammenfassend) & "," & _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.BewertungPhysiognomischStruktureller) & "," & _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.BewertungVorkommensarealText) & ") ")
        'nur datenbesetzte Felder auswählen
        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer
                ' Keeps only records that hold data: a positive rating, a non-empty text or memo,
                ' or a numeric value other than -1. NULL numbers are mapped to -1 and so count as
                ' empty.
                strSQL.Append("AND (ISNULL(Bewertung,0) > 0 OR ISNULL(Bewertung_Gutachterlich,0) > 0 OR ISNULL(Wert_String,'') <> '' OR ISNULL(CAST(Wert AS VARCHAR(MAX)),'') <> ''  OR ISNULL(Wert_Long,-1) <> -1 OR ISNULL(Wert_Double,-1) <> -1) ")
            Case eDBMS.eOracle
                strSQL.Append("AND (NVL(Bewertung,0) > 0 OR NVL(Bewertung_Gutachterlich,0) > 0 OR Wert_String IS NOT NULL OR DBMS_LOB.GETLENGTH(Wert) > 0 OR NVL(Wert_Long,-1) <> -1 OR NVL(Wert_Double,-1) <> -1) ")
            Case eDBMS.eAccess
                strSQL.Append("AND (COALESCE(Bewertung,0) > 0 OR COALESCE(Bewertung_Gutachterlich,0) > 0 OR COALESCE(Wert_String,'') <> '' OR COALESCE(Wert,'') <> '' OR COALESCE(Wert_Long,-1) <> -1 OR COALESCE(Wert_Double,-1) <> -1) ")
        End Select

        ' Monitoring mode limits locations to type 44; every other mode uses type 12.
        Select Case Mode
            Case eFFHMode.FFHMonitoring
                strSQL.Append("AND tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44))")
            Case Else
                strSQL.Append("AND tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12))")
        End Select

        strSQL.Append("GROUP BY tblFFHBewertung.ID_Art, GUID_Ort, Jahr) A ")
        strSQL.Append("INNER JOIN tblGeometrie ON tblGeometrie.GUID_Ort=A.GUID_Ort ")
        strSQL.Append("INNER JOIN tblArten ON A.ID_Art=tblArten.ID_Art ")
        ' This ordering means each species' GUID list in listOrt, and so its child nodes, follows
        ' the location names.
        strSQL.Append("ORDER BY tblArten.BfN_Code, tblGeometrie.Ortsbezeichnung, Jahr")
        dsResult = _App.Database.GetDataset(strSQL.ToString)

        For Each rowData As DataRow In dsResult.Tables(0).Rows
            aktJahr = NZ(rowData("Jahr"), 0)
            aktArtID = NZ(rowData("ID_Art"), 0)
            Anzahl = NZ(rowData("Anzahl"), 0)
            aktGUID = FormatGUID_Std(NZ(rowData("GUID_Ort"), "").ToString)
            aktOrtsbez = CStr(NZ(rowData("Ortsbezeichnung"), ""))
            aktOrtID = NZ(rowData("ID_Ort_FFH_BfN"), "").ToString.Trim.ToUpper

            ' sortArten is empty when no species was given, so every species passes.
            If (sortArten.Count > 0 AndAlso Not sortArten.Contains(aktArtID)) Then Continue For
            If (sortJahre.Count > 0 AndAlso Not sortJahre.Contains(aktJahr)) Then Continue For

            ' Widens the range only when a row falls outside it, which can happen only when the
            ' year filter was empty.
            If MinJahr = 0 Or aktJahr < MinJahr Then
                MinJahr = aktJahr
            End If
            If MaxJahr = 0 Or aktJahr > MaxJahr Then
                MaxJahr = aktJahr
            End If

            ' Only the first row of each species builds its label; for example code "A1",
            ' scientific "Genus species", author "Auth" and German "Name" give "[A1] Genus species
            ' Auth / Name".
            If Not sortBez.ContainsValue(NZ(rowData("ID_Art"), 0)) Then
                aktArtBezNeu = "[" & CStr(NZ(rowData("BfN_Code"), "")) & "] "
                aktArtBezNeu &= CStr(NZ(rowData("Art_Wissenschaftlich"), ""))
                aktArtBezNeu &= " " & CStr(NZ(rowData("Autor"), ""))
                aktArtBezNeu = aktArtBezNeu.Trim
                ' The German name is added only when it differs from the scientific name, ignoring
                ' case and surrounding spaces.
                If NZ(rowData("Art_Wissenschaftlich"), "").ToString.Trim.ToLower <> NZ(rowData("Art_Deutsch"), "").ToString.Trim.ToLower Then
                    aktArtBezNeu &= " / " & CStr(NZ(rowData("Art_Deutsch"), ""))
                End If

                ' Labels must be unique across species, because SortedList.Add rejects a duplicate
                ' key.
                sortBez.Add(aktArtBezNeu, NZ(rowData("ID_Art"), 0))
            End If


            'Ortsliste zur Art
            If Not listOrt.ContainsKey(aktArtID) Then
                Dim listLocal As New List(Of String)
                listOrt.Add(aktArtID, listLocal)
            End If
            If Not listOrt(aktArtID).Contains(aktGUID) Then
                listOrt(aktArtID).Add(aktGUID)
            End If

            'Jahrliste zum Ort
            If Not listJahr.ContainsKey(aktArtID & "-" & aktGUID) Then
                Dim listLocal As New List(Of Integer)
                listJahr.Add(aktArtID & "-" & aktGUID, listLocal)
            End If

            If Not listJahr(aktArtID & "-" & aktGUID).Contains(aktJahr) Then
                listJahr(aktArtID & "-" & aktGUID).Add(aktJahr)
            End If

            'Ortsbezeichnung/Kennung korrekt belegen
            If Not listOrtsbez.ContainsKey(aktGUID) Then
                ' The first row for each GUID fixes its label. Name "Wald" with ID "de12" gives
                ' "Wald (DE12)"; an equal or missing part leaves just the name, or the uppercased
                ' ID when the name is blank.
                If aktOrtsbez.Trim.ToUpper <> aktOrtID.Trim.ToUpper AndAlso aktOrtID.Trim <> "" AndAlso aktOrtsbez.Trim <> "" Then
                    listOrtsbez.Add(aktGUID, aktOrtsbez.Trim & " (" & aktOrtID.Trim.ToUpper.Trim & ")")
                Else
                    If aktOrtsbez.Trim <> "" Then
                        listOrtsbez.Add(aktGUID, aktOrtsbez.Trim)
                    Else
                        listOrtsbez.Add(aktGUID, aktOrtID.Trim.ToUpper)
                    End If
                End If
            End If

            ' The GROUP BY makes each key unique, so this only guards against a duplicate Add
            ' exception.
            If Not listWerte.ContainsKey(aktArtID & "-" & aktGUID & "-" & aktJahr) Then
                listWerte.Add(aktArtID & "-" & aktGUID & "-" & aktJahr, Anzahl)
            End If
        Next
        dsResult?.Dispose()
        dsResult = Nothing

        'Datenmatrix je Art aufbauen
        For Each key As String In sortBez.Keys
            aktArtBez = key
            aktArtID = sortBez(aktArtBez)

            ' The previous species' table can be disposed here because AddDatasetToList has
            ' already copied its values into tree nodes.
            If Not tblDatenMatrix Is Nothing Then
                tblDatenMatrix.Dispose()
                tblDatenMatrix = Nothing
            End If
            If Not dsDatenMatrix Is Nothing Then
                dsDatenMatrix.Dispose()
                dsDatenMatrix = Nothing
            End If

            tblDatenMatrix = New DataTable()
            tblDatenMatrix.Columns.Add("GUID_Ort", Type.GetType("System.String"))
            tblDatenMatrix.Columns.Add("Ortsbezeichnung", Type.GetType("System.String"))
            For iJahr As Integer = MinJahr To MaxJahr
                ' Year columns are named by the year's string form, so AddDatasetToList can find
                ' them with aktJahr.ToString.
                tblDatenMatrix.Columns.Add(iJahr.ToString, Type.GetType("System.Int32"))
            Next

            dsDatenMatrix = New DataSet
            dsDatenMatrix.Tables.Add(tblDatenMatrix)
            For Each aktGUID In listOrt(aktArtID)
                newRow = tblDatenMatrix.NewRow
                newRow.Item("GUID_Ort") = FormatGUID_Std(aktGUID)
                newRow.Item("Ortsbezeichnung") = listOrtsbez(aktGUID)

                For aktJahr = MinJahr To MaxJahr
                    ' Years without assessments get 0. Otherwise the listWerte lookup always
                    ' succeeds, because listJahr and listWerte are filled for the same rows.
                    If listJahr(aktArtID & "-" & aktGUID).Contains(aktJahr) Then
                        newRow.Item(aktJahr.ToString) = listWerte(aktArtID & "-" & aktGUID & "-" & aktJahr)
                    Else
                        newRow.Item(aktJahr.ToString) = 0
                    End If
                Next

                tblDatenMatrix.Rows.Add(newRow)
            Next
            AddDatasetToList(dsDatenMatrix, aktArtID, aktArtBez, MinJahr, MaxJahr)

        Next

        Finally
        ' The Finally block restores the cursor, the group caption and _DoWork even when the query
        ' or the tree building throws.
        If blnUpdate Then
            TreeListView.EndUpdate()
        End If
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        grpInhalt.Text = "Zusammenfassung (Anzahl der Bewertungen pro Untersuchungsgebiet und Jahr)"
        grpInhalt.Refresh()
        _DoWork = False
        End Try
    End Sub

#End Region 'Public Methods

#Region "Private Methods"
    ''' <summary>
    ''' Appends one species node and its location children. The cell values must follow the column
    ''' order from DoSummary: the name column first, then MinJahr to MaxJahr.
    ''' </summary>
    Private Sub AddDatasetToList(ByVal oDataset As DataSet, ByVal ID_Art As Integer, ByVal Artbezeichnung As String, MinJahr As Integer, MaxJahr As Integer)
        Dim aktOrtsbez As String
        Dim parentNode, newNode As TreeListNode
        Dim listData As New List(Of Object)
        Dim listSum As New Dictionary(Of String, Integer)
        Dim strWert As String
        Dim Anzahl As Integer


        If oDataset Is Nothing Then Return
        For Each rowData As DataRow In oDataset.Tables(0).Rows
            For Each column As DataColumn In oDataset.Tables(0).Columns
                ' The two text columns are skipped, matched without regard to case; every other
                ' column is a year and is summed across all locations.
                Select Case column.ColumnName.Trim.ToLower
                    Case "GUID_Ort".ToLower, "Ortsbezeichnung".ToLower
                        'nichts Tun
                    Case Else
                        ' A NULL cell becomes 0, and only values that IsNumber accepts are added
                        ' to the total.
                        strWert = CStr(NZ(rowData(column.ColumnName), 0))
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strWert) Then
                            ' The old total is removed and re-added with the new sum; for example
                            ' cells of 2 and 3 in column "2020" leave 5.
                            If listSum.ContainsKey(column.ColumnName) Then
                                Anzahl = listSum(column.ColumnName)
                                listSum.Remove(column.ColumnName)
                            Else
                                Anzahl = 0
                            End If
                            Anzahl = Anzahl + CInt(strWert)
                            listSum.Add(column.ColumnName, Anzahl)
                        End If
                End Select
            Next
        Next

        With TreeListView
            ' The species node shows the label and then each year's total as a string, with 0 for
            ' years that have no column total.
            listData.Add(Artbezeichnung)
            For aktJahr As Integer = MinJahr To MaxJahr
                If listSum.ContainsKey(aktJahr.ToString) Then
                    Anzahl = listSum(aktJahr.ToString)
                Else
                    Anzahl = 0
                End If
                listData.Add(CStr(Anzahl))
            Next

            ' The species ID in the Tag is read back through ParentNode when a child node is
            ' double-clicked.
            parentNode = .AppendNode(listData.ToArray, Nothing)
            parentNode.Tag = ID_Art

            For Each rowData As DataRow In oDataset.Tables(0).Rows
                aktOrtsbez = CStr(NZ(rowData("Ortsbezeichnung"), ""))
                ' Locations with a blank label get no node.
                If aktOrtsbez.Trim = "" Then Continue For

                ' Clearing the list is possible because ToArray already copied the previous row's
                ' values into the appended node.
                listData.Clear()
                listData.Add(aktOrtsbez)
                For aktJahr As Integer = MinJahr To MaxJahr
                    listData.Add(NZ(rowData(aktJahr.ToString), "").ToString)
                Next
                newNode = .AppendNode(listData.ToArray, parentNode)
                ' The GUID string in the Tag becomes the location argument of LoadFFHData.
                newNode.Tag = CStr(NZ(rowData("GUID_Ort").ToString, ""))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Appends a read-only column that cannot be sorted or moved at the end of the tree. Jahr is
    ''' stored in the Tag and is Nothing for non-year columns.
    ''' </summary>
    Private Sub SpalteAnlegen(ByVal Beschriftung As String, ByVal Breite As Integer, ByVal Jahr As Object)
        Dim newCol As TreeListColumn = TreeListView.Columns.Add()
        With newCol
            .Caption = Beschriftung
            .Width = Breite
            .VisibleIndex = TreeListView.Columns.Count - 1
            .Tag = Jahr
            .OptionsColumn.AllowEdit = False
            .OptionsColumn.AllowSort = False
            .OptionsColumn.AllowMove = False
        End With
    End Sub
    Private Sub TreeListView_DoubleClick(sender As Object, e As EventArgs) Handles TreeListView.DoubleClick
        Dim oMouseEventArgs As MouseEventArgs = TryCast(e, MouseEventArgs)
        ' Falls back to the current cursor position when the event arguments carry no mouse
        ' location.
        Dim point As System.Drawing.Point = If(oMouseEventArgs IsNot Nothing, oMouseEventArgs.Location, TreeListView.PointToClient(System.Windows.Forms.Cursor.Position))
        Dim info As TreeListHitInfo = TreeListView.CalcHitInfo(point)

        ' Species nodes have no parent, so only location rows go on.
        If info.Node Is Nothing OrElse info.Node.ParentNode Is Nothing Then Return
        If info.Column Is Nothing OrElse info.Column.Tag Is Nothing Then Return

        ' Species ID from the parent Tag, GUID from the node Tag and year from the column Tag, as
        ' set in AddDatasetToList and SpalteAnlegen.
        RaiseEvent LoadFFHData(CInt(info.Node.ParentNode.Tag), CStr(info.Node.Tag), CInt(info.Column.Tag))
    End Sub
#End Region 'Private Methods

End Class
End Namespace

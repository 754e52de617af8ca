''' <summary>
''' Shows, as a tree list, how many FFH assessment records exist per species, area and year, and
''' lets a double-click on a count ask the host to load those records. Application must be set
''' first, because DoSummary reads its database and helper functions; ID_Art, Jahr and Mode only
''' narrow the query. DoSummary runs one grouped query, sorts the rows into dictionaries and builds
''' one DataTable per species. It passes each table to AddDatasetToList, which adds a species node
''' with yearly totals and one child row per area. Each area cell carries a udtFFHData Tag, which
''' the double-click handler reads back to raise LoadFFHData.
''' </summary>
Public Class FFH_Summary


    ''' <summary>
    ''' Stored as the Tag of every year cell on an area row, so a double-click can tell which
    ''' species, area and year the count belongs to.
    ''' </summary>
    Private Structure udtFFHData

        Dim GUID_Ort As String
        Dim ID_Art As Integer
        Dim Jahr As Integer

    End Structure

    Private Const cRegistryName As String = "UserControls.FFH_Summary"
    ''' <summary>
    ''' Nothing until the Application setter receives a non-Nothing value; DoSummary dereferences it
    ''' without checking.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' 0 means all species; any positive value limits the summary to that one species through
    ''' SortedArten.
    ''' </summary>
    Private _ID_Art As Integer = 0
    ''' <summary>
    ''' 0 makes DoSummary span from the start year returned for period 3 to the period end of the
    ''' current year; otherwise it spans the period that contains this year.
    ''' </summary>
    Private _Jahr As Integer = 0
    ''' <summary>
    ''' FFHManagement makes the query use area type 44; every other mode uses area type 12.
    ''' </summary>
    Private _Mode As BaseClasses.clsEnums.eFFHMode = BaseClasses.clsEnums.eFFHMode.FFHMonitoring

    ''' <summary>
    ''' True only while DoSummary runs, from just before its Try until its Finally, so a second call
    ''' during that time, for example one reached through DoEvents, returns at once.
    ''' </summary>
    Private _DoWork As Boolean = False

    ''' <summary>
    ''' Raised by the double-click handler with the values taken from the clicked cell's Tag.
    ''' </summary>
    Public Event LoadFFHData(ID_Art As Integer, GUID_Ort As String, Jahr As Integer)

    Public ReadOnly Property DoWork As Boolean
        Get
            Return _DoWork
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the designer and the editor. The setter also loads the menu icon and the row
    ''' selection colour, so those appear only once an application is assigned.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            ' A Nothing value keeps the previous application and leaves the icon and colour
            ' unchanged.
            If Value Is Nothing Then
                Exit Property
            End If

            _App = Value

            'Icons
            cmdMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Menu)


            'Farben
            TreeListView.RowSelectColor = _App.System.SelectionColor

        End Set
    End Property

    Public Property Mode As BaseClasses.clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As BaseClasses.clsEnums.eFFHMode)
            _Mode = value
        End Set
    End Property

    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal Value As Integer)
            _ID_Art = Value
        End Set
    End Property


    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal Value As Integer)
            _Jahr = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the whole tree. It fixes the year range, runs a query grouped by species, area and
    ''' year with row counts, and filters the rows by species and year. It fills lookup dictionaries
    ''' keyed by species, area GUID and the composite "species-GUID-year" key. Then it emits one
    ''' DataTable per species in label order. Any exception reaches the caller, because there is no
    ''' Catch, but the Finally still restores the UI.
    ''' </summary>
    Public Sub DoSummary()

        'lokale Variablen
        Dim oSQL As New System.Text.StringBuilder
        Dim oDataset As DataSet
        Dim oDatatable As DataTable = Nothing
        Dim oDatasetArtenliste As DataSet = Nothing
        Dim oRow As DataRow = Nothing
        Dim iJahr As Integer
        Dim iMinJahr As Integer = 0
        Dim iMaxJahr As Integer = 0
        Dim iAnzahl As Integer
        Dim sGUID_Ort As String = ""
        Dim sOrtsbezeichnung As String = ""
        Dim sArtbezeichnung As String = ""
        Dim iID_Art As Integer = 0
        Dim sOrtsbezeichnoung_BfN_Code As String = ""

        Dim SortedJahre As New SortedSet(Of Integer)
        Dim SortedArten As New SortedSet(Of Integer)
        Dim SortedArtenBezeichnungen As New SortedList(Of String, Integer)
        Dim DataArtGUID_Ort As New Dictionary(Of Integer, List(Of String))
        Dim DataOrt_Jahr As New Dictionary(Of String, List(Of Integer))
        Dim DictOrtsBezeichnoung As New Dictionary(Of String, String)
        Dim DictVergleichswerte As New Dictionary(Of String, Integer)

        ' Re-entry guard: a call made while a summary is being built does nothing.
        If DoWork Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        HeaderOrtsdaten.Text = "Zusammenfassung wird erstellt... Bitte warten..."
        HeaderOrtsdaten.Refresh()

        _DoWork = True
        Try

        ' The resulting range drives the header columns, the year filter and the DataTable
        ' columns, e.g. 2019 to 2024 gives six year columns.
        If _Jahr = 0 Then
            iMinJahr = Application.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(3)
            iMaxJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)
        Else
            iMinJahr = Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(_Jahr)
            iMaxJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr)
        End If
        If _ID_Art > 0 Then SortedArten.Add(_ID_Art)
        ' Every year in the range goes into the filter set. If the start lies after the end, the
        ' set stays empty and no year filter applies.
        For iJahr = iMinJahr To iMaxJahr
            SortedJahre.Add(iJahr)
        Next

        'TreeListView initialisieren
        With TreeListView
            ' Paired with EndUpdate in the Finally block, so painting resumes even when the query
            ' fails.
            .BeginUpdate()

            .Nodes.Clear()
            .Columns.Clear()
            .CheckBoxes = False
            .ShowLines = False
            .ShowPlusMinus = True
            .ShowRootLines = True

            'Spalten einfügen
            .Columns.Add("Ortsbezeichnung", 400, HorizontalAlignment.Left)
            For iJahr = iMinJahr To iMaxJahr
                .Columns.Add(iJahr.ToString.Trim, 50, HorizontalAlignment.Left)
            Next
        End With

        'Datenbestand beschaffen
        oSQL.Clear()
        ' The inner query counts assessment rows per species, area and year; the outer joins add
        ' area and species names for labelling. MIN on the grouped columns just returns the
        ' group's own value.
        oSQL.Append("SELECT A.*, tblGeometrie.Ortsbezeichnung, tblGeometrie.ID_Ort_FFH_BfN, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArten.BfN_Code FROM (")
        oSQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(Jahr) AS Jahr, ")
        Select Case Application.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                oSQL.Append("MIN(GUID_Ort) AS GUID_Ort, ")
            Case Standard.BaseClasses.Enums.eDBMS.eOracle
                oSQL.Append("MIN(GUID_Ort) AS GUID_Ort, ")
            Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                ' The GUID goes through varchar so the MIN aggregate works on text, and is then
                ' cast back to uuid.
                oSQL.Append("CAST(MIN(CAST(GUID_Ort AS varchar)) AS uuid) AS GUID_Ort, ")
        End Select
        oSQL.Append("COUNT(*) AS Anzahl FROM tblFFHBewertung ")
        oSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS=tblFFHKBS.ID_KBS ")
        ' Each dialect's null function makes a missing Flag_Deleted count as 0, so only KBS rows
        ' not flagged as deleted are counted.
        oSQL.Append("WHERE tblFFHKBS.ID_Projekt=1 AND ")
        Select Case Application.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                oSQL.Append("ISNULL(tblFFHKBS.Flag_Deleted,0)=0 AND ")
            Case Standard.BaseClasses.Enums.eDBMS.eOracle
                oSQL.Append("NVL(tblFFHKBS.Flag_Deleted,0)=0 AND ")
            Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                oSQL.Append("COALESCE(tblFFHKBS.Flag_Deleted,0)=0 AND ")
        End Select
        ' Rows of the four overall-assessment KBS groups are left out of the counts.
        oSQL.Append("NOT tblFFHBewertung.ID_KBS IN (" & Application.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & "," &
                    Application.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & "," &
                    Application.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) & "," &
                    Application.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) & ") ")

        ' Counts only rows that hold some value: a positive rating or expert rating, non-empty
        ' text, or a Long or Double other than -1. Null numbers are mapped to -1, so a stored -1
        ' also counts as empty.
        Select Case Application.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                oSQL.Append("AND (ISNULL(Bewertung,0) > 0 OR ISNULL(Bewertung_Gutachterlich,0) > 0 OR ISNULL(Wert_String,'') <> '' OR ISNULL(CAST(Wert AS VARCHAR(MAX)),'') <> ''  OR ISNULL(Wert_Long,-1) <> -1 OR ISNULL(Wert_Double,-1) <> -1) ")
            Case Standard.BaseClasses.Enums.eDBMS.eOracle
                oSQL.Append("AND (NVL(Bewertung,0) > 0 OR NVL(Bewertung_Gutachterlich,0) > 0 OR Wert_String IS NOT NULL OR DBMS_LOB.GETLENGTH(Wert) > 0 OR NVL(Wert_Long,-1) <> -1 OR NVL(Wert_Double,-1) <> -1) ")
            Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                oSQL.Append("AND (COALESCE(Bewertung,0) > 0 OR COALESCE(Bewertung_Gutachterlich,0) > 0 OR COALESCE(Wert_String,'') <> '' OR COALESCE(Wert,'') <> '' OR COALESCE(Wert_Long,-1) <> -1 OR COALESCE(Wert_Double,-1) <> -1) ")
        End Select

        Select Case Mode
            Case BaseClasses.clsEnums.eFFHMode.FFHManagement
                ' Mode selects which area type is summarised. All modes except FFHManagement
                ' share the same type.
                oSQL.Append("AND tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & 44 & "))")
            Case Else
                oSQL.Append("AND tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & 12 & "))")
        End Select

        oSQL.Append("GROUP BY tblFFHBewertung.ID_Art, GUID_Ort, Jahr) A ")
        oSQL.Append("INNER JOIN tblGeometrie ON tblGeometrie.GUID_Ort=A.GUID_Ort ")
        oSQL.Append("INNER JOIN tblArten ON A.ID_Art=tblArten.ID_Art ")
        ' This ordering fixes the order in which areas are first met per species, and therefore
        ' the order of the child rows.
        oSQL.Append("ORDER BY tblArten.BfN_Code, tblGeometrie.Ortsbezeichnung, Jahr")

        oDataset = Application.Database.GetDataset(oSQL.ToString)

        'Datenarrays beschaffen
        For Each oRow In oDataset.Tables(0).Rows
            iJahr = Standard.Components.clsGlobalFunctions.NZ(oRow("Jahr"), 0)
            iID_Art = Standard.Components.clsGlobalFunctions.NZ(oRow("ID_Art"), 0)
            iAnzahl = Standard.Components.clsGlobalFunctions.NZ(oRow("Anzahl"), 0)
            ' Every GUID passes through FormatGUID_Std, so the dictionaries below and the
            ' DataTable rows all use one key format for the same area.
            sGUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Ort"), "").ToString)
            sOrtsbezeichnung = Standard.Components.clsGlobalFunctions.NZ(oRow("Ortsbezeichnung"), "")
            sOrtsbezeichnoung_BfN_Code = Standard.Components.clsGlobalFunctions.NZ(oRow("ID_Ort_FFH_BfN"), "").ToString.Trim.ToUpper

            ' An empty SortedArten means no species filter; otherwise rows of other species are
            ' skipped.
            If SortedArten.Count > 0 Then
                If Not SortedArten.Contains(iID_Art) Then
                    Continue For
                End If
            End If

            If SortedJahre.Count > 0 Then
                If Not SortedJahre.Contains(iJahr) Then
                    Continue For
                End If
            End If

            ' Tracks the lowest and highest year that passes; a zero bound is replaced by the
            ' first year seen. With the year filter active, every passing year already lies inside
            ' the range.
            If iMinJahr = 0 Or iJahr < iMinJahr Then iMinJahr = iJahr
            If iMaxJahr = 0 Or iJahr > iMaxJahr Then iMaxJahr = iJahr

            ' The label is built once per species: "[BfN_Code] scientific name author", plus " /
            ' German name" when that differs ignoring case, e.g. "[X1] Genus species Author /
            ' Name".
            If Not SortedArtenBezeichnungen.ContainsValue(Standard.Components.clsGlobalFunctions.NZ(oRow("ID_Art"), 0)) Then
                sArtbezeichnung = "[" & Standard.Components.clsGlobalFunctions.NZ(oRow("BfN_Code"), "") & "] "
                sArtbezeichnung &= Standard.Components.clsGlobalFunctions.NZ(oRow("Art_Wissenschaftlich"), "")
                sArtbezeichnung &= " " & Standard.Components.clsGlobalFunctions.NZ(oRow("Autor"), "")
                sArtbezeichnung = sArtbezeichnung.Trim
                If Standard.Components.clsGlobalFunctions.NZ(oRow("Art_Wissenschaftlich"), "").ToString.Trim.ToLower <> Standard.Components.clsGlobalFunctions.NZ(oRow("Art_Deutsch"), "").ToString.Trim.ToLower Then
                    sArtbezeichnung &= " / " & Standard.Components.clsGlobalFunctions.NZ(oRow("Art_Deutsch"), "")
                End If

                'sArtbezeichnung ist nicht eindeutig, kann doppelt sein

                If SortedArtenBezeichnungen.ContainsKey(sArtbezeichnung) Then sArtbezeichnung &= " [" & CStr(iID_Art) & "]"
                SortedArtenBezeichnungen.Add(sArtbezeichnung, Standard.Components.clsGlobalFunctions.NZ(oRow("ID_Art"), 0))
            End If

            'Arten - GUIDs
            If Not DataArtGUID_Ort.ContainsKey(iID_Art) Then
                Dim L As New List(Of String)
                DataArtGUID_Ort.Add(iID_Art, L)
            End If
            If Not DataArtGUID_Ort(iID_Art).Contains(sGUID_Ort) Then DataArtGUID_Ort(iID_Art).Add(sGUID_Ort)

            'GUIDs - Jahr
            If Not DataOrt_Jahr.ContainsKey(sGUID_Ort) Then
                Dim L As New List(Of Integer)
                DataOrt_Jahr.Add(sGUID_Ort, L)
            End If
            If Not DataOrt_Jahr(sGUID_Ort).Contains(iJahr) Then DataOrt_Jahr(sGUID_Ort).Add(iJahr)

            'GUID - Bezeichnung
            If Not DictOrtsBezeichnoung.ContainsKey(sGUID_Ort) Then
                If (sOrtsbezeichnung.Trim.ToUpper <> sOrtsbezeichnoung_BfN_Code.Trim.ToUpper) And (sOrtsbezeichnoung_BfN_Code.Trim <> "") And (sOrtsbezeichnung.Trim <> "") Then
                    DictOrtsBezeichnoung.Add(sGUID_Ort, sOrtsbezeichnung.Trim & " (" & sOrtsbezeichnoung_BfN_Code.Trim.ToUpper.Trim & ")")
                ElseIf sOrtsbezeichnung.Trim <> "" Then
                    DictOrtsBezeichnoung.Add(sGUID_Ort, sOrtsbezeichnung.Trim)
                Else
                    DictOrtsBezeichnoung.Add(sGUID_Ort, sOrtsbezeichnoung_BfN_Code.Trim.ToUpper)
                End If

            End If

            'Art & GUID & Jahr - Wert
            If Not DictVergleichswerte.ContainsKey(CStr(iID_Art) & "-" & sGUID_Ort & "-" & CStr(iJahr)) Then
                DictVergleichswerte.Add(CStr(iID_Art) & "-" & sGUID_Ort & "-" & CStr(iJahr), iAnzahl)
            End If

        Next

        ' Runs in the SortedList's label order. The previous species' table and dataset are
        ' disposed before new ones are built.
        For Each sArtbezeichnung In SortedArtenBezeichnungen.Keys
            iID_Art = SortedArtenBezeichnungen.Item(sArtbezeichnung)

            If Not oDatatable Is Nothing Then
                oDatatable.Dispose()
                oDatatable = Nothing
            End If
            If Not oDatasetArtenliste Is Nothing Then
                oDatasetArtenliste.Dispose()
                oDatasetArtenliste = Nothing
            End If

            ' Year columns are Int32 and named by the year text, the names AddDatasetToList uses
            ' to read cells and totals.
            oDatatable = New System.Data.DataTable
            oDatatable.Columns.Add("GUID_Ort", System.Type.GetType("System.String"))
            oDatatable.Columns.Add("Ortsbezeichnung", System.Type.GetType("System.String"))
            For iJahr = iMinJahr To iMaxJahr
                oDatatable.Columns.Add(iJahr.ToString, System.Type.GetType("System.Int32"))
            Next
            oDatasetArtenliste = New DataSet
            oDatasetArtenliste.Tables.Add(oDatatable)

            For Each sGUID_Ort In DataArtGUID_Ort(iID_Art)
                oRow = oDatatable.NewRow

                oRow("GUID_Ort") = Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort)
                oRow("Ortsbezeichnung") = DictOrtsBezeichnoung(sGUID_Ort)
                ' Years with no matching key get 0, so every cell holds a number for the totals.
                For iJahr = iMinJahr To iMaxJahr
                    If DictVergleichswerte.ContainsKey(CStr(iID_Art) & "-" & sGUID_Ort & "-" & CStr(iJahr)) Then
                        oRow(iJahr.ToString) = DictVergleichswerte(CStr(iID_Art) & "-" & sGUID_Ort & "-" & CStr(iJahr))
                    Else
                        oRow(iJahr.ToString) = 0
                    End If
                Next

                oDatatable.Rows.Add(oRow)

            Next

            ' Each species is added to the tree right away, inside the BeginUpdate block.
            AddDatasetToList(oDatasetArtenliste, iID_Art, sArtbezeichnung, iMinJahr, iMaxJahr)

        Next

        Finally
        ' Runs on success and on error: it ends the update, restores the cursor and final header
        ' text, and clears _DoWork so the next call can run.
        TreeListView.EndUpdate()
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        HeaderOrtsdaten.Text = "Zusammenfassung (Anzahl der Bewertungen pro Untersuchungsgebiet und Jahr)"
        HeaderOrtsdaten.Refresh()


        _DoWork = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds one species node. Its subitems are the per-year totals over all rows of the table,
    ''' and one child row per area holds that area's per-year counts, each tagged for the
    ''' double-click handler.
    ''' </summary>
    Private Sub AddDatasetToList(oDataset As DataSet, ID_Art As Integer, Artbezeichnung As String, MinJahr As Integer, MaxJahr As Integer)

        'Warnung: Jede Zeile repräsentiert einen Ort, Zeiten sind unterschiedlich lang

        'lokale Variablen
        Dim sOrtsbezeichnung As String
        Dim oNodeArt As WinControls.ListView.TreeListNode
        Dim oNodePunkt As WinControls.ListView.TreeListNode
        Dim oSubItem As WinControls.ListView.ContainerListViewObject.ContainerListViewSubItem
        Dim udtFFHValues As udtFFHData

        ' Running total per year column, keyed by the column name, e.g. "2019".
        Dim SortedArtenSummen As New Dictionary(Of String, Integer)
        Dim iSumme As Integer

        If oDataset Is Nothing Then Exit Sub

        'Summen bestimmen
        Dim oRow As DataRow
        Dim oColumn As DataColumn
        For Each oRow In oDataset.Tables(0).Rows
            For Each oColumn In oDataset.Tables(0).Columns
                ' Only the GUID and label columns are skipped; every other column is a year
                ' column.
                Select Case oColumn.ColumnName.Trim.ToLower
                    Case "GUID_Ort".ToLower, "Ortsbezeichnung".ToLower
                        'nichts
                    Case Else
                        Dim sValue As String = Standard.Components.clsGlobalFunctions.NZ(oRow(oColumn.ColumnName), 0)
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
                            ' Removing and re-adding the key replaces the total: counts 2 and 3
                            ' for 2019 in two rows leave 5.
                            If SortedArtenSummen.ContainsKey(oColumn.ColumnName) Then
                                iSumme = SortedArtenSummen.Item(oColumn.ColumnName)
                                SortedArtenSummen.Remove(oColumn.ColumnName)
                            Else
                                iSumme = 0
                            End If
                            iSumme += CInt(sValue)
                            SortedArtenSummen.Add(oColumn.ColumnName, iSumme)
                        End If
                End Select
            Next
        Next

        'Node für die Art anlegen
        With TreeListView
            oNodeArt = New WinControls.ListView.TreeListNode(Artbezeichnung)
            ' Years with no total show "0", so the node has one subitem per year column.
            For iJahr As Integer = MinJahr To MaxJahr
                If SortedArtenSummen.ContainsKey(iJahr.ToString) Then
                    iSumme = SortedArtenSummen.Item(iJahr.ToString)
                Else
                    iSumme = 0
                End If
                oNodeArt.SubItems.Add(CStr(iSumme))
            Next

            'pro Fläche eine Zeile
            For Each oRow In oDataset.Tables(0).Rows
                sOrtsbezeichnung = Standard.Components.clsGlobalFunctions.NZ(oRow("Ortsbezeichnung"), "")
                ' Rows with an empty label get no child node, but their counts were already added
                ' to the totals above.
                If sOrtsbezeichnung.Trim = "" Then Continue For

                oNodePunkt = oNodeArt.Nodes.Add(sOrtsbezeichnung, -1, -1)

                'Daten der Jahre eintragen
                For iJahr As Integer = MinJahr To MaxJahr
                    'Tag-Infos
                    oSubItem = New WinControls.ListView.ContainerListViewObject.ContainerListViewSubItem(Standard.Components.clsGlobalFunctions.NZ(oRow(iJahr.ToString), "").ToString)
                    ' A new struct per cell, so each Tag holds its own species, area and year.
                    udtFFHValues = New udtFFHData
                    udtFFHValues.GUID_Ort = Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Ort").ToString, "")
                    udtFFHValues.Jahr = iJahr
                    udtFFHValues.ID_Art = ID_Art

                    oSubItem.Tag = udtFFHValues

                    'Anzeigen
                    oNodePunkt.SubItems.Add(oSubItem)
                Next

                ' Keeps the window responsive while rows are added; a DoSummary call made during
                ' this returns at once because _DoWork is still True.
                Windows.Forms.Application.DoEvents()

            Next

            'Nodeart eintragen
            .Nodes.Add(oNodeArt)
        End With

    End Sub

    ''' <summary>
    ''' The EventArgs is cast to MouseEventArgs to get the pointer position, which finds the row and
    ''' then the cell under it. Only cells carrying a Tag raise LoadFFHData; this code sets a Tag
    ''' only on the year cells of area rows.
    ''' </summary>
    Private Sub TreeListView_DoubleClick(sender As Object, e As EventArgs) Handles TreeListView.DoubleClick
        Dim oItem As WinControls.ListView.ContainerListViewObject
        Dim oSubItem As WinControls.ListView.ContainerListViewObject.ContainerListViewSubItem
        Dim udtFFHValues As udtFFHData

        oItem = TreeListView.GetItemAt(CType(e, MouseEventArgs).X, CType(e, MouseEventArgs).Y)
        If oItem Is Nothing Then Exit Sub
        ' Rows without subitems have no cell to resolve, so the handler stops there.
        If oItem.SubItems.Count <= 0 Then Exit Sub

        oSubItem = oItem.GetSubItemAt(CType(e, MouseEventArgs).X, CType(e, MouseEventArgs).Y)
        If oSubItem Is Nothing Then Exit Sub
        If oSubItem.Tag Is Nothing Then Exit Sub

        udtFFHValues = oSubItem.Tag

        RaiseEvent LoadFFHData(udtFFHValues.ID_Art, udtFFHValues.GUID_Ort, udtFFHValues.Jahr)

    End Sub

End Class

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class ctlFFHAnalysis
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Groups the stored assessment records by species, period end year, federal state and
    ''' biogeographic region, runs the export check on each group and lists every error found in the
    ''' grid.
    ''' </summary>
    Public Sub DoTool_XML_Erros()
        Dim newRow As DataRow
        Dim newColumn As DataColumn
        Dim DT_Errors As DataTable
        Dim strSQL As New Text.StringBuilder
        Dim VGLDataset As DataSet
        Dim FFHImporter_XML As clsExport_XML_BFN_Monitoring_Art_Properties
        Dim ExportFFHArts As clsExport_BFN_Monitoring_Arten
        Dim udtErrors As New List(Of udtCheckFFHItems)
        Dim udtExportDict As Dictionary(Of String, udtExportData)
        Dim udtExportData As udtExportData
        Dim BioReg As eBioGeogrRegion = 0
        Dim Bundesland As eBundeslaender = 0
        Dim x As Double, y As Double
        Dim ID_Art As Integer = 0
        Dim Jahr As Integer = 0
        Dim GUID_Ort As String = ""
        Dim BFNCode As String
        Dim Key As String

        ' Returns without doing anything while _DoWork is True or when no database connection
        ' exists.
        If _DoWork = True Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Analysis_Start()

        'Die Grafik unsichtbar machen und das DataGrid einblenden
        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        strSQL.Append("SELECT DISTINCT tblFFHBewertung.ID_Art AS ID_Art, tblFFHBewertung.GUID_Ort AS GUID_Ort, tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr, tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84 ")
        strSQL.Append("FROM tblFFHBewertung ")
        strSQL.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
        strSQL.Append("WHERE ")
        ' The left join restricted to ID_Ortstyp 12, together with this NOT NULL test, keeps only
        ' places that have that place type. The trailing AND requires a condition to follow, and
        ' the period flag condition is always appended.
        strSQL.Append("tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND ")
        'Das Jahr und die Art gibt an, ob der Exportdatensatz berücksichtigt werden soll
        'Ist das Jahr und/oder die Art 0, dann ist die Auswahl nicht aktiv
        If Me.ID_Art > 0 Then
            strSQL.Append("tblFFHBewertung.ID_Art=" & Me.ID_Art & " AND ")
        End If
        'Flag_NationalVerwendet gibt auch an, ob der Datensatz exportiert wurde oder nicht
        strSQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Me.Jahr) & "=1" & " AND ")
        'Es werden nur Analysen für einen Berichtszeitraum von einem Jahr gemacht
        'Wird das Jahr 2019 abgefragt, dann werden die Jahre 2013 bis 2018 exportiert
        strSQL.Append("(Jahr BETWEEN " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) & " AND " & _
                                         _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Me.Jahr) & " OR ")
        'Es werden alle Eigenbeobachtungen und keine FFH-Monitoringdaten exportiert
        Select Case _App.Database.DBMS
            ' Each database system gets its own form of the Wert = '1' comparison.
            Case 2 'MSSQL
                strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
            Case 3 'Postgres
                strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND to_char(Wert)='1')")
            Case Else 'OLE
                strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
        End Select

        strSQL.Append(") ORDER BY ID_Art, ID_Ort_FFH_BfN, Jahr")

        'Die Daten abfragen
        VGLDataset = _App.Database.GetDataset(strSQL.ToString)


        udtExportDict = New Dictionary(Of String, udtExportData)

        'Ein Dictionary aufbauen aus Bewertungsdatensätzen nur nach Jahr, Art, BfN Code
        'Weil die Flagge "Nutzen für nationale Berichterstattung=1" kann sich zwischen verschiedenen Ölementen im Bericht unterscheiden und für einen anderen Bericht nicht zutreffend sein
        'Aus diesem Grund muss dieser Kontrolle für alle blattelemente immer erneut durchgeführt werden
        For Each R As DataRow In VGLDataset.Tables(0).Rows
            'Abbruch?
            If CancelRequested = True Then
                Analysis_Stop()
                Exit Sub
            End If

            'Die Datenwerte zuweisen
            BFNCode = NZ(R.Item("ID_Ort_FFH_BFN"), "")
            BFNCode = _App.NetObjects.Functions.GetFFHIDOrtBfN(BFNCode)
            ID_Art = NZ(R.Item("ID_Art"), 0)
            Jahr = NZ(R.Item("Jahr"), 0)
            ' Replaces the record year with its period's end year, so records from different years
            ' of one period land in the same group.
            Jahr = CInt(_App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr))
            GUID_Ort = clsGlobalFunctions.FormatGUID_Std(NZ(R.Item("GUID_Ort"), "").ToString)
            x = NZ(R.Item("xWGS84"), 0)
            y = NZ(R.Item("yWGS84"), 0)
            BioReg = _App.NetObjects.Functions.GetFFHBioReg(BFNCode)
            Bundesland = _App.NetObjects.Functions.GetBundeslandFromFFHCode(BFNCode)

            'Nun die Bioreg anhand der Koordinaten bestimmen, wenn der Wert 0 ist, dann zuerst die Bioreg aus dem Code bestimmen
            If BioReg = eBioGeogrRegion.Nicht_Erkannt And (x <> 0 Or y <> 0) Then BioReg = _App.NetObjects.Functions.GetFFHBioReg(x, y)
            If Bundesland = eBundeslaender.None And (x <> 0 Or y <> 0) Then Bundesland = _App.NetObjects.Bundesland.BundeslandFromPoint(New NetTopologySuite.Geometries.Coordinate(x, y), "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")
            'Die Bioregion und das Bundesland darf nicht unbekannt sein
            If BioReg = eBioGeogrRegion.Nicht_Erkannt Or Bundesland = eBundeslaender.None Then Continue For

            'Dann das Jahr und die Bioreg festlegen,
            Key = ID_Art & "-" & Jahr & "-" & Bundesland & "-" & BioReg
            If udtExportDict.ContainsKey(Key) = False Then
                udtExportData = New udtExportData
                udtExportData.BioGeoReg = BioReg
                udtExportData.Bundesland = Bundesland
                udtExportData.ID_Art = ID_Art
                udtExportData.Jahr = Jahr
                udtExportData.GUIDs_Ort = New List(Of String)
                udtExportDict.Add(Key, udtExportData)
            End If
            ' The query is distinct per year, so a place with records in several years of one
            ' period is added once for each of those years.
            udtExportDict(Key).GUIDs_Ort.Add(GUID_Ort)
        Next

        'Dann die KOntrolle durchführen
        'Die Fortschrittanzeige einrichten
        With ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            ' Gets one step per group. With no groups, Maximum is 0 and the loop below does not
            ' run.
            .Maximum = udtExportDict.Count
        End With

        ExportFFHArts = New clsExport_BFN_Monitoring_Arten(_App)

        For Each KVP As KeyValuePair(Of String, udtExportData) In udtExportDict
            'Abbruch?
            If CancelRequested = True Then
                ' On cancel the grid keeps its previous content, and the errors collected so far
                ' are not shown.
                Analysis_Stop()
                Exit Sub
            End If

            ' The exporter is reused, so its place list must be emptied before each group.
            ExportFFHArts.Places.Clear()
            For Each GUID_Ort In KVP.Value.GUIDs_Ort
                ExportFFHArts.Places.Add(GUID_Ort)
            Next

            FFHImporter_XML = New clsExport_XML_BFN_Monitoring_Art_Properties
            With FFHImporter_XML
                .BioReg = KVP.Value.BioGeoReg
                .Bundesland = KVP.Value.Bundesland
                .ID_Art = KVP.Value.ID_Art
                .Jahr = KVP.Value.Jahr
                .GUID_Ort = ""
                .Personenkennzeichen = ""
                .IsTestExport = False
            End With
            ExportFFHArts.Properties = FFHImporter_XML
            ExportFFHArts.CheckExportData()

            'Die Fehler übernehmen
            udtErrors.AddRange(ExportFFHArts.FFHExportErrors)

            'Weitersetzen und fortsetzen
            Me.ProgressBar.PerformStep()
            Me.ProgressBar.Refresh()
            ' Lets pending window messages, such as a cancel request, run. The request is checked
            ' at the start of the next group.
            System.Windows.Forms.Application.DoEvents()
        Next

        'Und die Fehler auflisten
        'Dazu die Tabelle definieren
        DT_Errors = New DataTable
        ' These column names are used again by the Item assignments and by the VisibleColumns
        ' removal below, so a rename must change all of them.
        newColumn = New DataColumn("Art-Code", Type.GetType("System.String"))
        DT_Errors.Columns.Add(newColumn)
        newColumn = New DataColumn("Untersuchungsgebiet", Type.GetType("System.String"))
        DT_Errors.Columns.Add(newColumn)
        newColumn = New DataColumn("Jahr", Type.GetType("System.Int32"))
        DT_Errors.Columns.Add(newColumn)
        newColumn = New DataColumn("Kriterium", Type.GetType("System.String"))
        DT_Errors.Columns.Add(newColumn)
        newColumn = New DataColumn("Fehler", Type.GetType("System.String"))
        DT_Errors.Columns.Add(newColumn)
        newColumn = New DataColumn("GUID_Ort", Type.GetType("System.String"))
        DT_Errors.Columns.Add(newColumn)
        newColumn = New DataColumn("ID_Art", Type.GetType("System.Int32"))
        DT_Errors.Columns.Add(newColumn)

        'Und die Tabelle füllen
        For Each udtError As udtCheckFFHItems In udtErrors
            newRow = DT_Errors.NewRow
            With newRow
                'Den Code nur anhängen, wenn er vorhanden ist und sich vom Namen des Ortes unterscheidet
                If udtError.Ortsbezeichnung.Trim.ToUpper <> Trim(udtError.ID_Ort_FFH_BfN).ToUpper AndAlso udtError.ID_Ort_FFH_BfN.Trim <> "" Then
                    .Item("Untersuchungsgebiet") = udtError.Ortsbezeichnung & " (" & udtError.ID_Ort_FFH_BfN.Trim.ToUpper & ")"
                Else
                    .Item("Untersuchungsgebiet") = udtError.Ortsbezeichnung
                End If
                ' A year of 0 or less leaves the cell empty.
                If udtError.Jahr > 0 Then .Item("Jahr") = udtError.Jahr
                .Item("Kriterium") = udtError.Kriterium
                .Item("Fehler") = udtError.ErrorMessage
                .Item("Art-Code") = udtError.Art_Code
                .Item("GUID_Ort") = udtError.GUID_Ort
                .Item("ID_Art") = udtError.ID_Art
            End With
            DT_Errors.Rows.Add(newRow)
        Next

        'Jetzt die Spalten des Girds entfernen und neue hinzufügen
        GridControl.BeginUpdate()
        'Jetzt die Daten anzeigen
        'Wenn es die erste Datenanzeige ist, dann muss einmal die Struktur von Hand erzeugt werden
        If _IsFirstLoad = True Then
            Dim MdtArtenliste As New clsMasterData(_App, eMasterData.FFHKBS)
            GridControl.DataSource = MdtArtenliste.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        'Den Style des Grids setzen
        SetGridStyle()
        'Und die Daten der Tabelle zuweisen
        GridControl.SetDataSource(DT_Errors, False, True)

        'Die Spalten entfernen
        GridControl.TableDescriptor.VisibleColumns.Remove("GUID_Ort")
        GridControl.TableDescriptor.VisibleColumns.Remove("ID_Art")

        GridControl.EndUpdate(True)

        GridControl.Refresh()

        'Fertig, die Analyse beenden
        Analysis_Stop()
    End Sub

End Class

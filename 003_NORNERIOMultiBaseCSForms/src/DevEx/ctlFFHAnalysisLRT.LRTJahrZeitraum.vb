' Builds two grid analyses for one habitat type (ID_LRT). DoTool_LRT_Jahr_Zeitraum covers the
' monitored sites and, optionally, their sub-areas. DoTool_Bestandsentwicklung covers the site IDs
' in Orte. Each tool checks its inputs, looks up the type's designation, turns the year range into
' a list of period end years and builds a DataTable with fixed columns plus per-period columns
' named "<endYear>: ...". It then fills the rows while advancing the progress bar and checking
' CancelRequested, and binds the table to GridControl. Analysis_Start and Analysis_Stop bracket
' each run through the _DoWork flag, and FortschrittAnordnen lays out the progress panel.
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraCharts.Sankey
Imports System.Windows.Forms

Namespace DevEx
Partial Public Class ctlFFHAnalysisLRT
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Private Konstanten, Variablen, Member und Event-Argument Klassen"

#End Region

#Region "Analyse LRT über ein Jahr oder Bewertungszeitraum"

    ''' <summary>
    ''' Grid analysis of one habitat type over the selected period range. One row is written per
    ''' site that has a period flag set, plus one row per sub-area when IsUsePartPlaces is on. Area
    ''' and, optionally, rating columns are repeated for each period.
    ''' </summary>
    Public Sub DoTool_LRT_Jahr_Zeitraum()

        ' Guard against re-entry: _DoWork stays True from Analysis_Start to Analysis_Stop. Because
        ' the loops below call DoEvents, a second click could otherwise start this method again
        ' inside the running one.
        If _DoWork = True Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return

        ' EingabenGueltig runs before the swap below, so it sees StartJahr and EndJahr in the
        ' order the user entered them.
        If (Not EingabenGueltig(BaseClasses.clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum, Nothing)) Then Return

        ' The swap is written back into StartJahr and EndJahr, so the corrected order persists
        ' after this run.
        If StartJahr > EndJahr Then
            Dim y As Integer = StartJahr
            StartJahr = EndJahr
            EndJahr = y
        End If

        ' Looked up once and written into the "LRT-Typ" column of every row, sub-area rows
        ' included.
        Dim DBKompBez As String

        'Bezeichnung Komponente abfragen
        DBKompBez = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection,
                                                          "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT,
                                                          Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)

        ' Single-element ID list, because GetNumTotal takes a collection of type IDs.
        Dim IDCol As New List(Of Integer)
        IDCol.Add(ID_LRT)

        ' From here on, each return path calls Analysis_Stop, which clears _DoWork and hides the
        ' progress panel.
        Analysis_Start()

        'Start- und Endjahr zuordnen
        StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(StartJahr)

        'End-Bewertungszeiträume ermitteln
        'z.B: Start=2009, Ende=2018, Erg: 2012, 2015, 2018
        Dim BewZeitraeume As New List(Of Integer)
        ' A year is added when it is its own period's end year, or when it is EndJahr. The last,
        ' partly covered period is thus still represented by its end year. Using the periods
        ' ending 2012, 2015 and 2018 with EndJahr = 2017: 2012 and 2015 add themselves, and 2017
        ' differs from its end 2018 but equals EndJahr, so 2018 is added. No year is added twice.
        Dim ende As Integer

        For index = StartJahr To EndJahr
            ende = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(index)
            If index = ende Or index = EndJahr Then
                BewZeitraeume.Add(ende)
            End If
        Next

        '====================================================================
        'Tabelle erzeugen
        '====================================================================

        'Ergebnisanzeige-Kontrolle einstellen
        With Me.GridControl
            ' Shows the grid instead of the Sankey diagram. Refresh repaints before the
            ' long-running work starts.
            .Visible = True
        End With
        SankeyDiagramControl.Visible = False
        Me.Refresh()

        'Grid-Tabelle einrichten
        Dim tbl As New DataTable()
        Dim cln As System.Data.DataColumn

        ' Fixed columns come first. The per-period columns below are named from the end year, for
        ' example "2015: LRT-Fläche". The .Item calls further down rebuild exactly these names
        ' from AnalysisYear, so the two spellings must stay identical.
        cln = New System.Data.DataColumn("LRT-Typ")
        cln.DataType = System.Type.GetType("System.String")
        tbl.Columns.Add(cln)

        cln = New System.Data.DataColumn("Name Untersuchungsgebiet")
        cln.DataType = System.Type.GetType("System.String")
        tbl.Columns.Add(cln)

        If IsUsePartPlaces Then
            cln = New System.Data.DataColumn("Name Teilfläche")
            cln.DataType = System.Type.GetType("System.String")
            tbl.Columns.Add(cln)
        End If

        cln = New System.Data.DataColumn("xCenter")
        cln.DataType = System.Type.GetType("System.Double")
        tbl.Columns.Add(cln)

        cln = New System.Data.DataColumn("yCenter")
        cln.DataType = System.Type.GetType("System.Double")
        tbl.Columns.Add(cln)

        cln = New System.Data.DataColumn("MTB/MTBQ")
        cln.DataType = System.Type.GetType("System.String")
        tbl.Columns.Add(cln)

        Dim tmp As String
        For Each ee In BewZeitraeume
            ' VB evaluates + before &, so the caption is (period start + 1) & " - " & (period end
            ' + 1). If a period ran from 2009 to 2012, the caption prefix would read "2010 -
            ' 2013". The column name itself keeps the unshifted end year.
            tmp = Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(ee) + 1 & " - " & Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(ee) + 1
            cln = New System.Data.DataColumn(ee & ": LRT-Fläche")
            ' Int64 column; the values written to it come from CInt or from Ort.Area.
            cln.DataType = System.Type.GetType("System.Int64")
            cln.Caption = tmp & ": LRT-Fläche"
            tbl.Columns.Add(cln)

            ' The four rating columns exist only when IsUseRatings_Year is set, and the fill code
            ' checks the same flag before writing them.
            If Me.IsUseRatings_Year Then
                'Teil: Leistungsbeschreibung

                cln = New System.Data.DataColumn(ee & ": Bewertung - Habitatstrukturen")
                cln.DataType = System.Type.GetType("System.String")
                cln.Caption = tmp & ": Bewertung - Habitatstrukturen"
                tbl.Columns.Add(cln)

                cln = New System.Data.DataColumn(ee & ": Bewertung - Arteninventar")
                cln.DataType = System.Type.GetType("System.String")
                cln.Caption = tmp & ": Bewertung - Arteninventar"
                tbl.Columns.Add(cln)

                cln = New System.Data.DataColumn(ee & ": Bewertung - Beeinträchtigungen")
                cln.DataType = System.Type.GetType("System.String")
                cln.Caption = tmp & ": Bewertung - Beeinträchtigungen"
                tbl.Columns.Add(cln)

                cln = New System.Data.DataColumn(ee & ": Gesamtbewertung")
                cln.DataType = System.Type.GetType("System.String")
                cln.Caption = tmp & ": Gesamtbewertung"

                tbl.Columns.Add(cln)
            End If
        Next

        'Prozessbalken vorbereiten
        With Me.ProgressBar
            .Position = 0
            .Properties.Step = 1
            .Properties.Minimum = 0
            ' GetNumTotal sizes the bar for this tool, type list and year range. The loops below
            ' step the bar once per period for each written site row and each sub-area row.
            .Properties.Maximum = GetNumTotal(BaseClasses.clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum,
                                              IDCol, StartJahr, EndJahr, Me.IsUsePartPlaces,
                                              Nothing, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Thueringen)
        End With

        ' Cancel check before the monitoring data is loaded.
        If CancelRequested = True Then
            Analysis_Stop()
            Exit Sub
        Else

            'Monitoring laden
            Dim Monitoring As New BaseClasses.clsFFHLRTMonitoring(_App, ID_LRT, _Mode)

            ' Monitoring holds the sites for ID_LRT and _Mode in FFHUGs_LRT. The variables below
            ' are reused across loop iterations.
            Dim lrtFFHUG As BaseClasses.clsFFHLRTMonitoringOrt

            Dim lrtTFs As BaseClasses.clsFFHLRTMonitoringOrte
            Dim lrtFFHTF As BaseClasses.clsFFHLRTMonitoringOrt

            Dim tmpInt As Integer

            'Statistik
            Dim cntValid As Integer
            cntValid += 1
            Dim cntAll As Integer = 0

            'gültige Bewertung?
            Dim hasData As Boolean

            'je UG
            '*****************************************
            'Tabelle füllen
            'je ausgewähltem UG
            'je LRT

            For iLRT As Integer = 0 To Monitoring.FFHUGs_LRT.Count - 1


                If CancelRequested = True Then
                    Analysis_Stop()
                    Exit Sub
                Else

                    ' Each pass handles one monitored site. Sites rejected by IsUGAusgeschlossen
                    ' get no row and do not advance the progress bar.
                    lrtFFHUG = Monitoring.FFHUGs_LRT(iLRT)

                    'if not in Arealist then cycle
                    If IsUGAusgeschlossen(lrtFFHUG.Ort.GUID_Ort) Then Continue For

                    ' Filtern nach Datenzeiträumen
                    ' nur die Objekte, wo für 1 Jahr im Zeitraum Bewertungen vorliegen
                    ' = Flags für Bewertungsstichtag gesetzt

                    hasData = False
                    ' A site qualifies if at least one listed period has its flag set.
                    ' GetFFHDataPeriodNumber maps the end year to a period number. Only numbers 3
                    ' to 7 are tested, so any other number counts as no data. The loop stops at
                    ' the first flagged period.
                    For Each AnalysisYear In BewZeitraeume

                        tmpInt = _App.NetObjects.Functions.GetFFHDataPeriodNumber(AnalysisYear)
                        Select Case tmpInt
                            Case 3
                                If lrtFFHUG.Ort.Flag_FFHZeitraum_3 = True Then hasData = True
                            Case 4
                                If lrtFFHUG.Ort.Flag_FFHZeitraum_4 = True Then hasData = True
                            Case 5
                                If lrtFFHUG.Ort.Flag_FFHZeitraum_5 = True Then hasData = True
                            Case 6
                                If lrtFFHUG.Ort.Flag_FFHZeitraum_6 = True Then hasData = True
                            Case 7
                                If lrtFFHUG.Ort.Flag_FFHZeitraum_7 = True Then hasData = True
                        End Select

                        If hasData = True Then Exit For

                    Next

                    ' Sites without a flagged period are skipped entirely, together with their
                    ' sub-areas.
                    If hasData = False Then Continue For

                    'DataRow einfügen
                    Dim tblRow As System.Data.DataRow = tbl.Rows.Add()

                    ' cntAll counts site rows only. Sub-area rows are not counted, so it drives
                    ' only the placeholder row further down.
                    cntAll = cntAll + 1

                    'Komponente und LRT-Typ eintragen
                    With tblRow
                        .Item("LRT-Typ") = DBKompBez
                    End With

                    ' The same call is made for sub-area rows with the parent site's Ort, so both
                    ' row kinds carry the parent's values in whatever columns it fills.
                    UGSpaltenFuellen(tblRow, lrtFFHUG.Ort)

                    If IsUsePartPlaces Then
                        ' An empty name marks this as the site-level row when sub-area rows are
                        ' present.
                        tblRow.Item("Name Teilfläche") = ""
                    End If

                    ' Without coordinates, xCenter, yCenter and MTB/MTBQ stay DBNull. The
                    ' coordinate is requested in the EPSG system set on this control.
                    If lrtFFHUG.Ort.Fundpunkt.HasCoordinates Then
                        Dim coord = lrtFFHUG.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)
                        tblRow.Item("xCenter") = coord.X
                        tblRow.Item("yCenter") = coord.Y
                        tblRow.Item("MTB/MTBQ") = lrtFFHUG.Ort.Fundpunkt.TK25Raster & "/" & lrtFFHUG.Ort.Fundpunkt.TK25Quadrant
                    End If

                    Dim sString As String

                    'Bewerungen je betrachtetem Bewertungszeitraum
                    For Each AnalysisYear In BewZeitraeume

                        With Me.ProgressBar
                            .Position += .Properties.Step
                            .Refresh()
                            ' DoEvents lets queued window messages run, so the bar repaints and
                            ' input handlers can run before the next CancelRequested check.
                            System.Windows.Forms.Application.DoEvents()
                        End With

                        If CancelRequested = True Then
                            Analysis_Stop()
                            Exit Sub
                        Else

                            tmpInt = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(AnalysisYear)


                            With tblRow
                                'LRT-Fläche
                                sString = lrtFFHUG.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.LRTFlaeche).Wert

                                ' Uses the stored area value if it is numeric. Otherwise it falls
                                ' back to the site's Ort.Area. CInt rounds halves to even, so a
                                ' value of "12.5" is stored as 12.
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sString.Trim) Then
                                    .Item(AnalysisYear & ": LRT-Fläche") = CInt(sString.Trim())
                                Else
                                    .Item(AnalysisYear & ": LRT-Fläche") = lrtFFHUG.Ort.Area
                                End If

                                ' Each rating is read as Bewertung_Text for this end year, one
                                ' Standardbewertung call per rating group.
                                If Me.IsUseRatings_Year Then

                                    'LRT-Leistungsbeschreibung
                                    .Item(AnalysisYear & ": Bewertung - Habitatstrukturen") = lrtFFHUG.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Habitatstrukturen).Bewertung_Text
                                    .Item(AnalysisYear & ": Bewertung - Arteninventar") = lrtFFHUG.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Arteninventar).Bewertung_Text
                                    .Item(AnalysisYear & ": Bewertung - Beeinträchtigungen") = lrtFFHUG.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Beeintraechtigungen).Bewertung_Text
                                    .Item(AnalysisYear & ": Gesamtbewertung") = lrtFFHUG.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung).Bewertung_Text
                                    System.Windows.Forms.Application.DoEvents()
                                End If

                            End With

                        End If

                    Next

                    'keine Teilfläche ausgewählt, fertig
                    If Not Me.IsUsePartPlaces Then Continue For

                    'nur, wenn Teilflächen vorhanden sind
                    lrtTFs = lrtFFHUG.ChildOrte
                    ' Every child place gets its own row. LRT-Typ and the site columns come from
                    ' the parent, while the name, coordinates, area and ratings come from the
                    ' child. Children are not filtered by period flags; the parent's check alone
                    ' decides.
                    If lrtTFs.Count > 0 Then

                        For iTF As Integer = 0 To lrtTFs.Count - 1

                            lrtFFHTF = lrtTFs(iTF)
                            ' Cancel check per sub-area, before its row is added.
                            If CancelRequested = True Then
                                Analysis_Stop()
                                Exit Sub
                            End If

                            'DataRow einfügen (Teilfläche)
                            tblRow = tbl.Rows.Add()

                            With tblRow
                                .Item("LRT-Typ") = DBKompBez
                            End With

                            ' The parent's Ort is passed, so the sub-area row repeats the parent's
                            ' site columns.
                            UGSpaltenFuellen(tblRow, lrtFFHUG.Ort)

                            With tblRow
                                .Item("Name Teilfläche") = lrtFFHTF.Ort.Ortsbezeichnung

                                If lrtFFHTF.Ort.Fundpunkt.HasCoordinates Then
                                    Dim coord = lrtFFHTF.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)
                                    .Item("xCenter") = coord.X
                                    .Item("yCenter") = coord.Y
                                    .Item("MTB/MTBQ") = lrtFFHTF.Ort.Fundpunkt.TK25Raster & "/" & lrtFFHTF.Ort.Fundpunkt.TK25Quadrant
                                End If

                            End With

                            ' Same per-period fill as for the site row, but read from the
                            ' sub-area's own Standardbewertung and Ort.Area. The progress bar
                            ' steps once per period here too.
                            For Each AnalysisYear In BewZeitraeume
                                With Me.ProgressBar
                                    .Position += .Properties.Step
                                    .Refresh()
                                    System.Windows.Forms.Application.DoEvents()
                                End With

                                tmpInt = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(AnalysisYear)

                                If CancelRequested = True Then
                                    Analysis_Stop()
                                    Exit Sub
                                End If

                                With tblRow

                                    'LRT-Fläche
                                    sString = lrtFFHTF.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.LRTFlaeche).Wert

                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sString.Trim) Then
                                        .Item(AnalysisYear & ": LRT-Fläche") = CInt(sString.Trim())
                                    Else
                                        .Item(AnalysisYear & ": LRT-Fläche") = lrtFFHTF.Ort.Area
                                    End If


                                    ' Gives the UI a turn after each area value, before the
                                    ' optional ratings.
                                    System.Windows.Forms.Application.DoEvents()

                                    If Me.IsUseRatings_Year Then
                                        'Bewertungen der LRT-Komponente

                                        'LRT-Leistungsbeschreibung

                                        .Item(AnalysisYear & ": Bewertung - Habitatstrukturen") = lrtFFHTF.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Habitatstrukturen).Bewertung_Text
                                        .Item(AnalysisYear & ": Bewertung - Arteninventar") = lrtFFHTF.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Arteninventar).Bewertung_Text
                                        .Item(AnalysisYear & ": Bewertung - Beeinträchtigungen") = lrtFFHTF.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Beeintraechtigungen).Bewertung_Text
                                        .Item(AnalysisYear & ": Gesamtbewertung") = lrtFFHTF.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung).Bewertung_Text
                                        System.Windows.Forms.Application.DoEvents()

                                    End If

                                End With

                            Next

                        Next

                    End If

                End If

            Next 'LRT

            ' When no site qualified, a single placeholder row explains the empty result. Its
            ' wording depends on whether Mode is FFHManagement.
            If cntAll = 0 Then
                'keine Orte ausgewählt

                Dim tblRow1 As DataRow = tbl.Rows.Add()

                'Komponente und LRT-Typ eintragen
                With tblRow1
                    .Item("LRT-Typ") = DBKompBez
                    Select Case Mode
                        Case BaseClasses.clsEnums.eFFHMode.FFHManagement
                            .Item("Name Untersuchungsgebiet") = "keine FFH-Management Gebiete für den ausgewählten Zeitraum zugewiesen"
                        Case Else
                            .Item("Name Untersuchungsgebiet") = "keine FFH-Untersuchungsgebiete für den ausgewählten Zeitraum zugewiesen"
                    End Select

                End With
            End If

            With Me.GridControl

                .BeginUpdate()

                ' Only on the control's first run, a master-data table is bound to the grid and
                ' then unbound. _IsFirstLoad is cleared afterwards, so later runs skip this step.
                If _IsFirstLoad = True Then
                    Dim md As New BaseClasses.clsMasterData(_App, BaseClasses.clsEnums.eMasterData.NULL_1_YES_2)
                    .DataSource = md.Dataset.Tables(0)
                    .DataSource = Nothing
                    _IsFirstLoad = False
                End If

                SetGridStyle()

                ' Binding happens between BeginUpdate and EndUpdate, so the grid redraws once. The
                ' old sort is cleared, then the grid sorts by type, site name and sub-area name.
                .SetDataSource(tbl, False, True)
                .SortierungAufheben()

                .SortierenNach("LRT-Typ", False, True)

                .SortierenNach("Name Untersuchungsgebiet", False, True)
                .SortierenNach("Name Teilfläche", False, True)

                .EndUpdate(True)

                ' Column widths are fitted to their content, with 400 passed as the limit
                ' argument.
                .SpaltenbreitenAutomatischAnpassen(400)
                .Refresh()

            End With

            ' Normal end of the run: resets the cursor and progress panel and shows the export
            ' buttons that match the visible view.
            Analysis_Stop()

            Exit Sub

        End If

    End Sub

#End Region

#Region "Fortschrittsbalken"

    ''' <summary>
    ''' Lays out the progress panel from one row height h, with the cancel button on the right and
    ''' the bar filling the rest. Example: h = 25 gives margin 5, bar height 12, panel height 35 and
    ''' a button width of at least 100. The bar is centred at (35 - 12) \ 2 = 11 when the client
    ''' height is 35. It ends 10 pixels left of the button.
    ''' </summary>
    Private Sub FortschrittAnordnen()

        Dim zeilenhoehe As Integer = NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.Zeilenhoehe(Font)
        ' Fallback when the layout helper returns no usable height.
        If zeilenhoehe < 1 Then zeilenhoehe = Font.Height + 9
        Dim randAbstand As Integer = Math.Max(4, zeilenhoehe \ 5)
        Dim balkenHoehe As Integer = Math.Max(6, zeilenhoehe \ 2)
        ' The "&" is removed because it is only the mnemonic marker and is not drawn. The 20 adds
        ' padding around the measured text.
        Dim schaltflaechenBreite As Integer = Math.Max(4 * zeilenhoehe, TextRenderer.MeasureText(cmdCancel.Text.Replace("&", ""), cmdCancel.Font).Width + 20)
        ' The height is set only when it differs. A change raises Resize again, which reruns this
        ' method, and the second pass finds the height already correct.
        If PanelProgress.Height <> zeilenhoehe + 2 * randAbstand Then
            PanelProgress.Height = zeilenhoehe + 2 * randAbstand
        End If
        cmdCancel.SetBounds(PanelProgress.ClientSize.Width - randAbstand - schaltflaechenBreite, randAbstand, schaltflaechenBreite, zeilenhoehe)
        ProgressBar.SetBounds(randAbstand, (PanelProgress.ClientSize.Height - balkenHoehe) \ 2, Math.Max(0, cmdCancel.Left - 2 * randAbstand), balkenHoehe)
    End Sub

    ''' <summary>
    ''' Recomputes the layout on every size change of the panel.
    ''' </summary>
    Private Sub PanelProgress_Resize(sender As Object, e As EventArgs) Handles PanelProgress.Resize
        FortschrittAnordnen()
    End Sub


#End Region

#Region "Analyse Start und Stop"

    ''' <summary>
    ''' Called by both tools before their row loops. Setting _DoWork makes later calls to either
    ''' tool return immediately until Analysis_Stop. DoEvents lets the wait cursor appear before the
    ''' work starts.
    ''' </summary>
    Private Sub Analysis_Start()

        'Start
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        _DoWork = True

        If Me._Verlauf IsNot Nothing Then
            ' The _Verlauf view is hidden while a run shows its progress.
            Me._Verlauf.Visible = False
        End If

        Me.PanelProgress.Visible = True
        Me.ProgressBar.Position = 0

    End Sub

    ''' <summary>
    ''' Counterpart of Analysis_Start, called on every cancel and at the end of each run. PDF and
    ''' XLS export are offered only while the grid is visible. Image export is offered when the
    ''' Sankey diagram or the _Verlauf view is visible.
    ''' </summary>
    Private Sub Analysis_Stop()

        'Stop
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        _DoWork = False
        Me.PanelProgress.Visible = False
        Me.ProgressBar.Position = 0

        cmdExportPDF.Visible = Me.GridControl.Visible
        cmdExportXLS.Visible = Me.GridControl.Visible
        cmdExportImage.Visible = Me.SankeyDiagramControl.Visible OrElse Me.IsVerlaufSichtbar
    End Sub

#End Region


#Region "DoTool_Bestandsentwicklung"

    ''' <summary>
    ''' Rating comparison across periods for the site IDs in Orte. One row is written per
    ''' non-excluded site, and only the four rating columns are repeated per period. Unlike the
    ''' other tool, it does no period-flag filtering, adds no placeholder row and sets no sorting.
    ''' </summary>
    Public Sub DoTool_Bestandsentwicklung()

        If _DoWork = True Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return

        If (Not EingabenGueltig(BaseClasses.clsEnums.eFFHLRTAnalysisTool.Bestandsentwicklung, Nothing)) Then Return

        ' Filled once by DLookup and written into every row.
        Dim DBKompBez As String = "" 'Komponentenbezeichnung

        'Bezeichnung Komponente abfragen
        DBKompBez = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection,
                                                          "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT,
                                                          Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
        ' Analysis_Start runs before the period list is built. Here StartJahr is normalized only
        ' afterwards, and StartJahr and EndJahr are not swapped.
        Analysis_Start()

        With Me.GridControl
            .Visible = True
        End With

        SankeyDiagramControl.Visible = False
        Me.Refresh()

        '====================================================================
        'Tabelle erzeugen
        '====================================================================

        'Grid-Tabelle einrichten
        Dim tbl As New DataTable()
        Dim cln As System.Data.DataColumn

        cln = New System.Data.DataColumn("LRT-Typ")
        cln.DataType = System.Type.GetType("System.String")
        tbl.Columns.Add(cln)

        cln = New System.Data.DataColumn("Name Untersuchungsgebiet")
        cln.DataType = System.Type.GetType("System.String")
        tbl.Columns.Add(cln)

        Dim ende As Integer
        StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(StartJahr)

        'Start- und Endjahr zuordnen
        Dim BewZeitraeume As New List(Of Integer)
        ' Same period derivation as in DoTool_LRT_Jahr_Zeitraum: a year is added when it is its
        ' period's end year or EndJahr.
        For index = StartJahr To EndJahr
            ende = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(index)
            If index = ende Or index = EndJahr Then
                BewZeitraeume.Add(ende)
            End If
        Next

        ' The column names "<endYear>: ..." must match the names used in the fill loop below. The
        ' caption shows the period range with both years shifted by one.
        For Each ee In BewZeitraeume

            'Teil: Leistungsbeschreibung
            cln = New System.Data.DataColumn(ee & ": Bewertung - Habitatstrukturen")
            cln.DataType = System.Type.GetType("System.String")
            cln.Caption = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(ee) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(ee) + 1 & ": Bewertung - Habitatstrukturen"
            tbl.Columns.Add(cln)

            cln = New System.Data.DataColumn(ee & ": Bewertung - Arteninventar")
            cln.DataType = System.Type.GetType("System.String")
            cln.Caption = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(ee) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(ee) + 1 & ": Bewertung - Arteninventar"

            tbl.Columns.Add(cln)

            cln = New System.Data.DataColumn(ee & ": Bewertung - Beeinträchtigungen")
            cln.DataType = System.Type.GetType("System.String")
            cln.Caption = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(ee) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(ee) + 1 & ": Bewertung - Beeinträchtigungen"

            tbl.Columns.Add(cln)

            cln = New System.Data.DataColumn(ee & ": Gesamtbewertung")
            cln.DataType = System.Type.GetType("System.String")
            cln.Caption = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(ee) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(ee) + 1 & ": Gesamtbewertung"
            tbl.Columns.Add(cln)
        Next

        'Prozessbalken vorbereiten
        With Me.ProgressBar
            .Position = 0
            .Properties.Step = 1
            .Properties.Minimum = 0
            ' Sized from Orte instead of a type list, with sub-areas off. The loop below steps the
            ' bar once per period for each non-excluded site.
            .Properties.Maximum = GetNumTotal(BaseClasses.clsEnums.eFFHLRTAnalysisTool.Bestandsentwicklung,
                                              Nothing, StartJahr, EndJahr, False,
                                              Orte, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Thueringen)
        End With

        Dim cnt As Integer = 0

        ' Each ID in Orte is checked against the exclusion list. Excluded IDs get no row and no
        ' progress steps.
        For Each id_ort In Orte

            'if not in Arealist then cycle
            If IsUGAusgeschlossen(id_ort) Then Continue For

            'DataRow einfügen
            Dim tblRow As System.Data.DataRow = tbl.Rows.Add()
            cnt += 1

            Dim lrtFFHUGRated As BaseClasses.clsFFHLRTMonitoringOrt
            ' Ratings are loaded separately for each site from ID_LRT, _Mode and the site ID.
            lrtFFHUGRated = New BaseClasses.clsFFHLRTMonitoringOrt(_App, ID_LRT, _Mode, id_ort)

            For Each AnalysisYear In BewZeitraeume
                With Me.ProgressBar
                    .Position += .Properties.Step
                    .Refresh()
                    System.Windows.Forms.Application.DoEvents()
                End With

                ' A cancel ends the run mid-row, and the table built so far is not bound to the
                ' grid.
                If CancelRequested = True Then
                    Analysis_Stop()
                    Exit Sub
                End If

                With tblRow

                    .Item("LRT-Typ") = DBKompBez

                End With

                ' LRT-Typ and the site columns are rewritten on every period pass with the same
                ' values.
                UGSpaltenFuellen(tblRow, lrtFFHUGRated.Ort)

                With tblRow

                    'LRT-Leistungsbeschreibung
                    .Item(AnalysisYear & ": Bewertung - Habitatstrukturen") = lrtFFHUGRated.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Habitatstrukturen).Bewertung_Text
                    .Item(AnalysisYear & ": Bewertung - Arteninventar") = lrtFFHUGRated.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Arteninventar).Bewertung_Text
                    .Item(AnalysisYear & ": Bewertung - Beeinträchtigungen") = lrtFFHUGRated.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Beeintraechtigungen).Bewertung_Text
                    .Item(AnalysisYear & ": Gesamtbewertung") = lrtFFHUGRated.Standardbewertung(AnalysisYear, BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung).Bewertung_Text

                End With

            Next

        Next 'LRT

        ' Same binding sequence as the other tool: one-time first-load binding, grid style, data
        ' source and column width fitting, but without resorting.
        With Me.GridControl

            .BeginUpdate()

            If _IsFirstLoad = True Then
                Dim md As New BaseClasses.clsMasterData(_App, BaseClasses.clsEnums.eMasterData.NULL_1_YES_2)
                .DataSource = md.Dataset.Tables(0)
                .DataSource = Nothing
                _IsFirstLoad = False
            End If

            SetGridStyle()

            .SetDataSource(tbl, False, True)

            .EndUpdate(True)

            .SpaltenbreitenAutomatischAnpassen(400)

            .Refresh()

        End With

        Analysis_Stop()

    End Sub

#End Region

End Class

End Namespace

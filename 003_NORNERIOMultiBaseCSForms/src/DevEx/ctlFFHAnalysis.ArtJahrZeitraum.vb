' Builds species monitoring result tables for this control and shows them in its grid. The two
' public tools, DoTool_Art_Jahr_Zeitraum and DoTool_Bestandsentwicklung, follow the same path:
' check inputs, call Analysis_Start, build a DataTable with fixed columns plus per-year columns,
' and fill it row by row while stepping ProgressBar and polling CancelRequested. At the end they
' bind the table to GridControl and call Analysis_Stop. The shared _DoWork flag is set by
' Analysis_Start and cleared by Analysis_Stop, so a tool that is called while another is running
' returns at once. FortschrittAnordnen lays out the progress panel again whenever it is resized.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms.DevEx
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.Data.Helpers
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors

Namespace DevEx
Partial Public Class ctlFFHAnalysis
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Sums Anzahl_Min per ID_Einheit from tblDaten for one year, the control's ID_Art and the
    ''' places listed in sGUIDsSQL, which is pasted as-is inside the IN (...) list. Each sum goes
    ''' into the row column named "Anzahl_" plus the unit id. For example, a result row with
    ''' ID_Einheit 3 and Anzahl 12 sets oDataRow("Anzahl_3") = 12. The caller chooses which units
    ''' appear by which such columns it created.
    ''' </summary>
    Private Sub AnzahlenEintragen(oDataRow As DataRow, Jahr As Int32, sGUIDsSQL As String)
        Dim oDataSet As DataSet = Application.Database.GetDataset("SELECT ID_Einheit AS ID_Einheit, SUM(Anzahl_Min) AS Anzahl FROM tblDaten WHERE Jahr=" & Jahr & " AND ID_Art=" & ID_Art & " AND GUID_Ort IN (" & sGUIDsSQL & ") GROUP BY ID_Einheit")

        ' With no dataset or no result table nothing is written, and the row keeps whatever values
        ' it already had.
        If oDataSet Is Nothing OrElse oDataSet.Tables.Count = 0 Then Exit Sub

        For Each oTableRow As DataRow In oDataSet.Tables(0).Rows
            ' A NULL unit id becomes 0 and so targets "Anzahl_0". A NULL sum is written as 0.
            ' Units without a matching column are skipped silently.
            Dim sColumn As String = "Anzahl_" & CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oTableRow("ID_Einheit"), 0))
            If oDataRow.Table.Columns.Contains(sColumn) Then oDataRow(sColumn) = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oTableRow("Anzahl"), 0))
        Next
    End Sub
    ''' <summary>
    ''' Produces one row per species and monitoring site, plus optional sub-area rows, with a column
    ''' block for every year from StartJahr to EndJahr. A site gets a row only if it is flagged for
    ''' the FFH period of at least one year in that range.
    ''' </summary>
    Public Sub DoTool_Art_Jahr_Zeitraum()
        Dim alGUIDs As New List(Of Int32)
        Dim oDataTable As DataTable
        Dim oDataColumn As DataColumn
        Dim oDataRow As DataRow
        Dim oMonitoring As clsFFHMonitoring
        Dim oUG As clsFFHMonitoringOrt
        Dim oUGs As clsFFHMonitoringOrte
        Dim oUGTeil As clsFFHMonitoringOrt
        Dim oArt As clsArt
        Dim oCoordinate As NetTopologySuite.Geometries.Coordinate
        Dim iGUID As Int32
        Dim iPeriod As Int32 = 0
        Dim iNumObs As Int32 = 0
        Dim iNum As Int32 = 0
        Dim bIsPeriod_in As Boolean
        Dim sNewWert As String
        Dim iSwap As Int32

        ' DoEvents calls inside the loops let UI events run during the analysis, so this flag is
        ' what keeps a second start from running on top of the first.
        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Not EingabenGueltig(eFFHAnalysisTool.Analysis_Art_Jahr_Zeitraum, Nothing) Then Exit Sub

        ' StartJahr and EndJahr are overwritten, so all later loops and GetNumTotal see an
        ' ascending range; for example, 2020 and 2015 become 2015 to 2020.
        If StartJahr > EndJahr Then
            iSwap = StartJahr
            StartJahr = EndJahr
            EndJahr = iSwap
        End If

        ' Each species id returned here later yields one clsArt for the display name and one
        ' clsFFHMonitoring for its sites.
        alGUIDs = FFHArtenErmitteln()

        Analysis_Start()

        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        ' Column names built here are the keys the fill code below writes to. Renaming a column,
        ' or changing the flags that create it, must be done in both places, because DataRow.Item
        ' with an unknown column name throws an ArgumentException.
        oDataTable = New DataTable

        oDataColumn = New DataColumn("Artbezeichnung")
        oDataColumn.DataType = System.Type.GetType("System.String")
        oDataTable.Columns.Add(oDataColumn)

        oDataColumn = New DataColumn("Name Untersuchungsgebiet")
        oDataColumn.DataType = System.Type.GetType("System.String")
        oDataTable.Columns.Add(oDataColumn)

        If IsUsePartPlaces Then
            oDataColumn = New DataColumn("Name Teilfläche")
            oDataColumn.DataType = System.Type.GetType("System.String")
            oDataTable.Columns.Add(oDataColumn)
        End If

        oDataColumn = New DataColumn("xCenter")
        oDataColumn.DataType = System.Type.GetType("System.Double")
        oDataTable.Columns.Add(oDataColumn)

        oDataColumn = New DataColumn("yCenter")
        oDataColumn.DataType = System.Type.GetType("System.Double")
        oDataTable.Columns.Add(oDataColumn)

        oDataColumn = New DataColumn("MTB/MTBQ")
        oDataColumn.DataType = System.Type.GetType("System.String")
        oDataTable.Columns.Add(oDataColumn)

        ' Per-year columns are named "<year>: <label>", for example "2019: Art vorhanden". With
        ' both rating flags set, each year adds 9 columns, so 2019 to 2020 adds 18 after the 5 or
        ' 6 fixed ones.
        For iJahr As Integer = StartJahr To EndJahr
            oDataColumn = New DataColumn(iJahr & ": Habitatfläche")
            ' Int64 because the cell takes either the numeric LR rating value or the place area.
            oDataColumn.DataType = System.Type.GetType("System.Int64")
            oDataTable.Columns.Add(oDataColumn)

            oDataColumn = New DataColumn(iJahr & ": Art vorhanden")
            oDataColumn.DataType = System.Type.GetType("System.Boolean")
            oDataTable.Columns.Add(oDataColumn)

            oDataColumn = New DataColumn(iJahr & ": höchster Reproduktionsstatus")
            oDataColumn.DataType = System.Type.GetType("System.String")
            oDataTable.Columns.Add(oDataColumn)

            If IsUseRatings_Year Then
                oDataColumn = New DataColumn(iJahr & ": Bewertung - Population")
                oDataColumn.DataType = System.Type.GetType("System.String")
                oDataTable.Columns.Add(oDataColumn)

                oDataColumn = New DataColumn(iJahr & ": Bewertung - Habitat")
                oDataColumn.DataType = System.Type.GetType("System.String")
                oDataTable.Columns.Add(oDataColumn)

                oDataColumn = New DataColumn(iJahr & ": Bewertung - Beeinträchtigungen")
                oDataColumn.DataType = System.Type.GetType("System.String")
                oDataTable.Columns.Add(oDataColumn)

                oDataColumn = New DataColumn(iJahr & ": Gesamtbewertung")
                oDataColumn.DataType = System.Type.GetType("System.String")
                oDataTable.Columns.Add(oDataColumn)

                If IsUseCRatings Then
                    oDataColumn = New DataColumn(iJahr & ": C Merkmal - Habitat")
                    oDataColumn.DataType = System.Type.GetType("System.String")
                    oDataTable.Columns.Add(oDataColumn)

                    oDataColumn = New DataColumn(iJahr & ": C Merkmal - Beeinträchtigungen")
                    oDataColumn.DataType = System.Type.GetType("System.String")
                    oDataTable.Columns.Add(oDataColumn)
                End If
            End If
        Next

        ' The fill loops advance the bar by one step per year for every site row and every
        ' sub-area row they write, so Maximum is the total those steps are measured against.
        With ProgressBar
            .Position = 0
            .Properties.Step = 1
            .Properties.Minimum = 0
            .Properties.Maximum = GetNumTotal(eFFHAnalysisTool.Analysis_Art_Jahr_Zeitraum, alGUIDs, StartJahr, EndJahr, IsUsePartPlaces, Nothing, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Thueringen)
        End With


        ' Cancellation is checked at every loop level. On cancel, Analysis_Stop resets the UI and
        ' the partly filled table is never bound to the grid.
        For Each iGUID In alGUIDs
            If CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If

            oArt = New clsArt(_App, iGUID)

            oMonitoring = New clsFFHMonitoring(_App, iGUID, _Mode)

            iNumObs += 1

            ' iNum counts site rows written for this species only. Sub-area rows do not raise it,
            ' and a value of zero leads to the placeholder row further down.
            iNum = 0

            For i As Integer = 0 To oMonitoring.FFHUGs_Art.Count - 1

                If CancelRequested Then
                    Analysis_Stop()
                    Exit Sub
                End If

                oUG = oMonitoring.FFHUGs_Art(i)

                If IsUGAusgeschlossen(oUG.Ort.GUID_Ort) Then Continue For

                ' GetFFHDataPeriodNumber maps each year to a period number, and only periods 3 to
                ' 7 have a flag on the place, so any other number never qualifies the site. For
                ' example, if the first year maps to period 4 and Flag_FFHZeitraum_4 is set, the
                ' search stops there and the site is included.
                bIsPeriod_in = False

                For iJahr As Integer = StartJahr To EndJahr
                    iPeriod = _App.NetObjects.Functions.GetFFHDataPeriodNumber(iJahr)
                    Select Case iPeriod
                        Case 3
                            If oUG.Ort.Flag_FFHZeitraum_3 Then bIsPeriod_in = True
                        Case 4
                            If oUG.Ort.Flag_FFHZeitraum_4 Then bIsPeriod_in = True
                        Case 5
                            If oUG.Ort.Flag_FFHZeitraum_5 Then bIsPeriod_in = True
                        Case 6
                            If oUG.Ort.Flag_FFHZeitraum_6 Then bIsPeriod_in = True
                        Case 7
                            If oUG.Ort.Flag_FFHZeitraum_7 Then bIsPeriod_in = True
                    End Select
                    If bIsPeriod_in Then Exit For
                Next

                If Not bIsPeriod_in Then Continue For

                ' Rows.Add() with no arguments appends a row whose columns all start as DBNull.
                ' Cells that are not written below stay DBNull.
                oDataRow = oDataTable.Rows.Add()
                iNum += 1

                With oDataRow
                    .Item("Artbezeichnung") = oArt.DisplayText
                    ' Site columns are filled from the site's place by UGSpaltenFuellen.
                    UGSpaltenFuellen(oDataRow, oUG.Ort)

                    ' The site's own row carries an empty sub-area name, which sets it apart from
                    ' its sub-area rows that carry a name.
                    If IsUsePartPlaces Then .Item("Name Teilfläche") = ""

                    ' Without coordinates, xCenter, yCenter and MTB/MTBQ stay DBNull. Otherwise
                    ' the point is converted to the EPSG system, and the map sheet is written as
                    ' raster and quadrant joined by "/".
                    If oUG.Ort.Fundpunkt.HasCoordinates Then
                        oCoordinate = oUG.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)

                        .Item("xCenter") = oCoordinate.X
                        .Item("yCenter") = oCoordinate.Y

                        .Item("MTB/MTBQ") = oUG.Ort.Fundpunkt.TK25Raster & "/" & oUG.Ort.Fundpunkt.TK25Quadrant
                    End If

                End With

                ' Refresh repaints the bar, and DoEvents lets queued UI messages run, such as a
                ' click on the cancel button, before CancelRequested is checked.
                For iJahr As Integer = StartJahr To EndJahr
                    ProgressBar.Position += ProgressBar.Properties.Step
                    ProgressBar.Refresh()
                    System.Windows.Forms.Application.DoEvents()

                    If CancelRequested Then
                        Analysis_Stop()
                        Exit Sub
                    End If

                    iPeriod = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr)

                    With oDataRow
                        ' If the LR rating value is numeric after trimming, it becomes the habitat
                        ' area; for example " 1250 " gives 1250. Any non-numeric text, including
                        ' an empty one, falls back to the place's Area.
                        sNewWert = oUG.Standardbewertung(iJahr, eKBSGruppe.LR).Wert

                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sNewWert.Trim) Then
                            .Item(iJahr & ": Habitatfläche") = CInt(sNewWert.Trim)
                        Else
                            .Item(iJahr & ": Habitatfläche") = oUG.Ort.Area
                        End If

                        ' Presence and highest reproduction status are looked up for this single
                        ' year, so each year's cells are independent of the others.
                        .Item(iJahr & ": Art vorhanden") = oUG.HasNachweis(iJahr)
                        .Item(iJahr & ": höchster Reproduktionsstatus") = oUG.MaxReproduktion(iJahr)

                        ' The same IsUseRatings_Year and IsUseCRatings checks decided column
                        ' creation above, which keeps writes and columns paired.
                        If IsUseRatings_Year Then
                            .Item(iJahr & ": Bewertung - Population") = oUG.Standardbewertung(iJahr, eKBSGruppe.Population).Bewertung_Text
                            .Item(iJahr & ": Bewertung - Habitat") = oUG.Standardbewertung(iJahr, eKBSGruppe.Habitat).Bewertung_Text
                            .Item(iJahr & ": Bewertung - Beeinträchtigungen") = oUG.Standardbewertung(iJahr, eKBSGruppe.Beeintraechtigungen).Bewertung_Text
                            .Item(iJahr & ": Gesamtbewertung") = oUG.Standardbewertung(iJahr, eKBSGruppe.Summe).Bewertung_Text

                            System.Windows.Forms.Application.DoEvents()
                            If IsUseCRatings Then
                                ' The C-feature ratings come from the year's FFHKBSItems entry,
                                ' read once for the habitat group and once for the impairment
                                ' group.
                                .Item(iJahr & ": C Merkmal - Habitat") = oUG.FFHKBSItems(iJahr).Get_C_Bewertungen(eKBSGruppe.Habitat)
                                System.Windows.Forms.Application.DoEvents()
                                .Item(iJahr & ": C Merkmal - Beeinträchtigungen") = oUG.FFHKBSItems(iJahr).Get_C_Bewertungen(eKBSGruppe.Beeintraechtigungen)
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        End If
                    End With
                Next

                ' Each child place of the site gets its own row directly after the site row. The
                ' species and site columns are copied from the parent, while the sub-area name,
                ' coordinates and yearly values come from the child itself.
                If IsUsePartPlaces Then
                    oUGs = oUG.ChildOrte

                    If oUGs.Count > 0 Then
                        For iUG As Integer = 0 To oUGs.Count - 1
                            oUGTeil = oUGs(iUG)

                            If CancelRequested Then
                                Analysis_Stop()
                                Exit Sub
                            End If

                            oDataRow = oDataTable.Rows.Add()

                            With oDataRow
                                .Item("Artbezeichnung") = oArt.DisplayText
                                ' The parent oUG.Ort is passed here, not the sub-area's place, so
                                ' a sub-area row shows its parent site in the site columns.
                                UGSpaltenFuellen(oDataRow, oUG.Ort)

                                .Item("Name Teilfläche") = oUGTeil.Ort.Ortsbezeichnung

                                If oUGTeil.Ort.Fundpunkt.HasCoordinates Then
                                    oCoordinate = oUGTeil.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)

                                    .Item("xCenter") = oCoordinate.X
                                    .Item("yCenter") = oCoordinate.Y

                                    .Item("MTB/MTBQ") = oUGTeil.Ort.Fundpunkt.TK25Raster & "/" & oUGTeil.Ort.Fundpunkt.TK25Quadrant
                                End If

                            End With

                            For iJahr As Integer = StartJahr To EndJahr
                                ProgressBar.Position += ProgressBar.Properties.Step
                                ProgressBar.Refresh()
                                System.Windows.Forms.Application.DoEvents()


                                iPeriod = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr)

                                If CancelRequested Then
                                    Analysis_Stop()
                                    Exit Sub
                                End If

                                With oDataRow
                                    ' This is the same area rule as for the site row, but the
                                    ' fallback is the sub-area's own Area.
                                    sNewWert = oUGTeil.Standardbewertung(iJahr, eKBSGruppe.LR).Wert

                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sNewWert.Trim) Then
                                        .Item(iJahr & ": Habitatfläche") = CInt(sNewWert.Trim)
                                    Else
                                        .Item(iJahr & ": Habitatfläche") = oUGTeil.Ort.Area
                                    End If

                                    .Item(iJahr & ": Art vorhanden") = oUGTeil.HasNachweis(iJahr)
                                    .Item(iJahr & ": höchster Reproduktionsstatus") = oUGTeil.MaxReproduktion(iJahr)

                                    System.Windows.Forms.Application.DoEvents()
                                    If IsUseRatings_Year Then
                                        .Item(iJahr & ": Bewertung - Population") = oUGTeil.Standardbewertung(iJahr, eKBSGruppe.Population).Bewertung_Text
                                        .Item(iJahr & ": Bewertung - Habitat") = oUGTeil.Standardbewertung(iJahr, eKBSGruppe.Habitat).Bewertung_Text
                                        .Item(iJahr & ": Bewertung - Beeinträchtigungen") = oUGTeil.Standardbewertung(iJahr, eKBSGruppe.Beeintraechtigungen).Bewertung_Text
                                        .Item(iJahr & ": Gesamtbewertung") = oUGTeil.Standardbewertung(iJahr, eKBSGruppe.Summe).Bewertung_Text

                                        System.Windows.Forms.Application.DoEvents()

                                        If IsUseCRatings Then
                                            .Item(iJahr & ": C Merkmal - Habitat") = oUGTeil.FFHKBSItems(iJahr).Get_C_Bewertungen(eKBSGruppe.Habitat)
                                            System.Windows.Forms.Application.DoEvents()
                                            .Item(iJahr & ": C Merkmal - Beeinträchtigungen") = oUGTeil.FFHKBSItems(iJahr).Get_C_Bewertungen(eKBSGruppe.Beeintraechtigungen)
                                            System.Windows.Forms.Application.DoEvents()
                                        End If
                                    End If

                                End With

                            Next
                        Next
                    End If
                End If

            Next

            ' When no site for this species passed the exclusion and period checks, one row still
            ' names the species. The message in the site column depends on Mode.
            If iNum = 0 Then
                oDataRow = oDataTable.Rows.Add()

                With oDataRow
                    .Item("Artbezeichnung") = oArt.DisplayText
                    Select Case Mode
                        Case BaseClasses.clsEnums.eFFHMode.Managementumsetzung
                            .Item("Name Untersuchungsgebiet") = "keine FFH-Management Gebiete für den ausgewählten Zeitraum zugewiesen"
                        Case Else
                            .Item("Name Untersuchungsgebiet") = "keine FFH-Untersuchungsgebiete für den ausgewählten Zeitraum zugewiesen"
                    End Select

                End With

            End If

        Next

        ' BeginUpdate and EndUpdate enclose styling, binding and sorting, so the grid redraws once
        ' at the end.
        GridControl.BeginUpdate()

        ' Runs once per control instance: the grid is bound to the FFH_UG master data table and
        ' unbound again before the analysis table is bound, and _IsFirstLoad is then cleared.
        If _IsFirstLoad Then
            Dim o As New clsMasterData(_App, eMasterData.FFH_UG)

            GridControl.DataSource = o.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        SetGridStyle()


        GridControl.SetDataSource(oDataTable, False, True)

        ' Any earlier sort is removed first. Rows are then ordered by species, then site, then
        ' sub-area name.
        GridControl.SortierungAufheben()

        GridControl.SortierenNach("Artbezeichnung", False, True)
        GridControl.SortierenNach("Name Untersuchungsgebiet", False, True)
        GridControl.SortierenNach("Name Teilfläche", False, True)

        GridControl.EndUpdate(True)

        GridControl.SpaltenbreitenAutomatischAnpassen(400)

        GridControl.Refresh()

        ' Clears _DoWork so the next tool can start, and sets export button visibility from the
        ' grid that is now shown.
        Analysis_Stop()
    End Sub
    ''' <summary>
    ''' Derives all sizes from one row height. For example, a height of 20 gives an inner gap of
    ''' max(4, 4) = 4 and a bar height of max(6, 10) = 10, so the panel becomes 28 high. The button
    ''' sits at the right with a gap of 4, and the bar is centred at y = (28 - 10) \ 2 = 9 and
    ''' stretches to 8 pixels left of the button.
    ''' </summary>
    Private Sub FortschrittAnordnen()
        Dim ModusRowHeight As Integer
        Dim RowA As Integer
        Dim RowInnerAbstand As Integer
        Dim CmdCancelWidth As Integer

        ModusRowHeight = NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.Zeilenhoehe(Me.Font)

        ' If Zeilenhoehe returns less than 1, the height falls back to the font height plus 9.
        If ModusRowHeight < 1 Then ModusRowHeight = Me.Font.Height + 9

        RowInnerAbstand = Math.Max(4, (ModusRowHeight \ 5))
        RowA = Math.Max(6, (ModusRowHeight \ 2))

        ' The "&" mnemonic marker is not drawn, so it is removed before measuring. The button is
        ' at least four row heights wide.
        CmdCancelWidth = Math.Max(4 * ModusRowHeight, (TextRenderer.MeasureText(cmdCancel.Text.Replace("&", ""), cmdCancel.Font).Width + 20))

        ' Setting a different Height raises Resize, which calls this method again. On that second
        ' call the height already matches, so the recursion stops after one step.
        If Not PanelProgress.Height = ModusRowHeight + 2 * RowInnerAbstand Then PanelProgress.Height = ModusRowHeight + 2 * RowInnerAbstand

        cmdCancel.SetBounds(PanelProgress.ClientSize.Width - RowInnerAbstand - CmdCancelWidth, RowInnerAbstand, CmdCancelWidth, ModusRowHeight)
        ' Math.Max keeps the bar width at zero or more when the panel is narrower than the button.
        ProgressBar.SetBounds(RowInnerAbstand, (PanelProgress.ClientSize.Height - RowA) \ 2, Math.Max(0, cmdCancel.Left - 2 * RowInnerAbstand), RowA)
    End Sub
    Private Sub PanelProgress_Resize(sender As Object, e As EventArgs) Handles PanelProgress.Resize
        FortschrittAnordnen()
    End Sub
    ''' <summary>
    ''' The cursor and DoEvents come before _DoWork is set, so the wait cursor is drawn before the
    ''' long loop blocks the UI thread. The history view is hidden and the progress panel shown from
    ''' position 0.
    ''' </summary>
    Private Sub Analysis_Start()
        UseWaitCursor = True

        Cursor = Cursors.WaitCursor

        System.Windows.Forms.Application.DoEvents()

        _DoWork = True

        If _Verlauf IsNot Nothing Then _Verlauf.Visible = False

        PanelProgress.Visible = True
        ProgressBar.Position = 0
    End Sub
    ''' <summary>
    ''' Every cancel exit and the normal end of both tools call this after Analysis_Start. It is the
    ''' only place here that clears _DoWork. PDF and XLS export follow grid visibility, and image
    ''' export follows the Sankey diagram or the history view.
    ''' </summary>
    Private Sub Analysis_Stop()
        UseWaitCursor = False

        Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()

        _DoWork = False

        PanelProgress.Visible = False
        ProgressBar.Position = 0

        cmdExportPDF.Visible = GridControl.Visible
        cmdExportXLS.Visible = GridControl.Visible
        cmdExportImage.Visible = SankeyDiagramControl.Visible OrElse IsVerlaufSichtbar
    End Sub
    ''' <summary>
    ''' Builds one row per place in Orte for the single species ID_Art, with population, habitat,
    ''' impairment and overall ratings for each year.
    ''' </summary>
    Public Sub DoTool_Bestandsentwicklung()
        Dim oUG As clsFFHMonitoringOrt
        Dim oArt As clsArt
        Dim oDataTable As DataTable
        Dim oDataColumn As DataColumn
        Dim oDataRow As DataRow
        Dim alPeriods As New Generic.List(Of Int32)
        Dim iPeriodX As Int32
        Dim iNumObs As Int32 = 0

        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Not EingabenGueltig(eFFHAnalysisTool.Analysis_Bestandsentwicklung, Nothing) Then Exit Sub

        Analysis_Start()

        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        oArt = New clsArt(_App, ID_Art)

        oDataTable = New DataTable

        oDataColumn = New DataColumn("Artbezeichnung")
        oDataColumn.DataType = System.Type.GetType("System.String")
        oDataTable.Columns.Add(oDataColumn)

        oDataColumn = New DataColumn("Name Untersuchungsgebiet")
        oDataColumn.DataType = System.Type.GetType("System.String")
        oDataTable.Columns.Add(oDataColumn)

        ' StartJahr is moved back to the start of its FFH data period and written back to the
        ' property. alPeriods gathers the period end year of each year that is itself a period
        ' end, plus the period end year of EndJahr.
        StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(StartJahr)
        For iJahr As Integer = StartJahr To EndJahr
            iPeriodX = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr)
            If iJahr = iPeriodX Or iJahr = EndJahr Then alPeriods.Add(iPeriodX)
        Next

        ' Columns are grouped by rating kind: first all years of population, then all years of
        ' habitat, and so on. The other tool groups them year by year instead.
        For iJahr As Integer = StartJahr To EndJahr
            oDataColumn = New DataColumn(iJahr & ": Bewertung - Population")
            oDataColumn.DataType = System.Type.GetType("System.String")
            oDataTable.Columns.Add(oDataColumn)
        Next

        For iJahr As Integer = StartJahr To EndJahr
            oDataColumn = New DataColumn(iJahr & ": Bewertung - Habitat")
            oDataColumn.DataType = System.Type.GetType("System.String")
            oDataTable.Columns.Add(oDataColumn)
        Next

        For iJahr As Integer = StartJahr To EndJahr
            oDataColumn = New DataColumn(iJahr & ": Bewertung - Beeinträchtigungen")
            oDataColumn.DataType = System.Type.GetType("System.String")
            oDataTable.Columns.Add(oDataColumn)
        Next

        For iJahr As Integer = StartJahr To EndJahr
            oDataColumn = New DataColumn(iJahr & ": Gesamtbewertung")
            oDataColumn.DataType = System.Type.GetType("System.String")
            oDataTable.Columns.Add(oDataColumn)
        Next

        With ProgressBar
            .Position = 0
            .Properties.Step = 1
            .Properties.Minimum = 0
            .Properties.Maximum = GetNumTotal(eFFHAnalysisTool.Analysis_Bestandsentwicklung, Nothing, StartJahr, EndJahr, False, Orte, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Thueringen)
        End With


        ' Excluded places are skipped before a row is created. Each remaining place gets a row and
        ' a clsFFHMonitoringOrt for the species and that place.
        For Each sGUID_Ort As String In Orte

            If IsUGAusgeschlossen(sGUID_Ort) Then Continue For

            oDataRow = oDataTable.Rows.Add()

            iNumObs += 1

            oUG = New clsFFHMonitoringOrt(_App, ID_Art, _Mode, sGUID_Ort)

            For iJahr As Integer = StartJahr To EndJahr
                ProgressBar.Position += ProgressBar.Properties.Step
                ProgressBar.Refresh()
                System.Windows.Forms.Application.DoEvents()

                If CancelRequested Then
                    Analysis_Stop()
                    Exit Sub
                End If

                iPeriodX = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr)

                ' Species and site columns are written only once per row, on the first year pass.
                If iJahr = StartJahr Then
                    With oDataRow
                        .Item("Artbezeichnung") = oArt.DisplayText

                        UGSpaltenFuellen(oDataRow, oUG.Ort)
                    End With
                End If

                With oDataRow
                    .Item(iJahr & ": Bewertung - Population") = oUG.Standardbewertung(iJahr, eKBSGruppe.Population).Bewertung_Text
                    .Item(iJahr & ": Bewertung - Habitat") = oUG.Standardbewertung(iJahr, eKBSGruppe.Habitat).Bewertung_Text
                    .Item(iJahr & ": Bewertung - Beeinträchtigungen") = oUG.Standardbewertung(iJahr, eKBSGruppe.Beeintraechtigungen).Bewertung_Text
                    .Item(iJahr & ": Gesamtbewertung") = oUG.Standardbewertung(iJahr, eKBSGruppe.Summe).Bewertung_Text
                End With
            Next
        Next

        ' No sorting is applied here, so rows keep the order of Orte.
        GridControl.BeginUpdate()

        If _IsFirstLoad Then
            Dim o As New clsMasterData(_App, eMasterData.FFH_UG)

            GridControl.DataSource = o.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        SetGridStyle()

        GridControl.SetDataSource(oDataTable, False, True)
        GridControl.EndUpdate(True)

        GridControl.SpaltenbreitenAutomatischAnpassen(400)

        GridControl.Refresh()

        Analysis_Stop()
    End Sub
End Class
End Namespace

' Builds tabular reports on one selected habitat type (LRT) across data periods and shows them in
' GridControl: the LRT-per-period tool lists study areas (and optionally their part areas) with
' area and ratings, and the stock-development tool lists the chosen places with ratings only. Both
' tools first check the inputs, then call Analysis_Start, which sets _DoWork. They build a
' DataTable with one column group per period, fill it while stepping ProgressBar and polling
' CancelRequested, and bind it to the grid. Analysis_Stop clears _DoWork and the progress UI at
' the end or on cancel. Because DoEvents runs inside the loops, the _DoWork guard at the top of
' each tool stops a second run from starting during the first.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NetTopologySuite.Geometries

Partial Public Class ctlFFHAnalysisLRT
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"
#End Region 'Declarations

#Region "Controls"
#End Region 'Controls

#Region "Tools"

Public Sub DoTool_LRT_Jahr_Zeitraum()

    '////////////////////////////////
    '// Tool: Lebensraumtyp: Jahr/Zeitraum
    '//
    '// Ausgabe in einer Tabelle der LRT-Flächen und Bewertungen je Zeitraum
    '////////////////////////////////

    If _DoWork Then Exit Sub

    ' Without an open OLEDB connection the tool returns silently, with no message, unlike the
    ' selection checks below.
    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

    Dim sTable As String
    Dim dTable As DataTable
    Dim oColumn As DataColumn
    Dim oRow As DataRow
    Dim oLRT_Monitoring As clsFFHLRTMonitoring
    Dim oFFHLRTMonitoringUG As clsFFHLRTMonitoringOrt
    Dim oFFHLRTMonitoringPA As clsFFHLRTMonitoringOrte
    Dim oFFHLRTMonitoringTF As clsFFHLRTMonitoringOrt
    Dim oCoord As Coordinate
    Dim IDLRT As Integer
    Dim lstYears As New List(Of Integer)
    Dim StartYear As Integer
    Dim sText As String
    Dim iCount As Integer = 0
    Dim iCountrecords As Integer = 0
    Dim bYearOK As Boolean = False
    Dim sLRTTyp As String = ""
    Dim lstIDLRT As New List(Of Integer)

    ' Puts the range in ascending order so the For loop over years below runs at least once. Note
    ' that this writes back to the StartJahr and EndJahr members, not to local copies.
    If StartJahr > EndJahr Then
        Dim iSwap As Integer = StartJahr
        StartJahr = EndJahr
        EndJahr = iSwap
    End If

    ' These checks run before Analysis_Start, so an early exit leaves _DoWork unset and the cursor
    ' unchanged.
    If ID_LRT = 0 Then
        MessageBox.Show("Bitte wählen Sie einen LRT-Typ aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
    End If

    If EPSG = 0 Then
        MessageBox.Show("Bitte wählen Sie ein Projektionssystem aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
    End If

    ' The LRT name is looked up once and written into every row's "LRT-Typ" cell, including the
    ' placeholder row used when nothing matches.
    sLRTTyp = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)

    ' GetNumTotal takes a list of LRT ids, so the single selected id is wrapped in a one-element
    ' list.
    lstIDLRT.Add(ID_LRT)

    Analysis_Start()

    ' Moves StartJahr back to the start year of its data period. This overwrites the member, so
    ' the control keeps the aligned value after the run.
    StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(StartJahr)

    ' Collects one entry per data period in the range. IDLRT is reused here to hold the period end
    ' year of iYear. A year is added when it is its own period end, or when it is EndJahr, so a
    ' period that EndJahr cuts short still appears. Example: if periods ended in 2012 and 2018 and
    ' the range were 2010–2015, 2012 would be added at iYear=2012 and 2018 at iYear=2015.
    For iYear = StartJahr To EndJahr
        IDLRT = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iYear)
        If iYear = IDLRT Or iYear = EndJahr Then lstYears.Add(IDLRT)
    Next

    GridControl.Visible = True
    SankeyDiagramControl.Visible = False
    Me.Refresh()

    dTable = New DataTable

    oColumn = New DataColumn("LRT-Typ")
    oColumn.DataType = System.Type.GetType("System.String")
    dTable.Columns.Add(oColumn)

    oColumn = New DataColumn("Name Untersuchungsgebiet")
    oColumn.DataType = System.Type.GetType("System.String")
    dTable.Columns.Add(oColumn)

    ' The part-area column exists only in part-area mode. Every later write to it sits behind the
    ' same flag.
    If IsUsePartPlaces Then
        '--- Kopfdaten
        oColumn = New DataColumn("Name Teilfläche")
        oColumn.DataType = System.Type.GetType("System.String")
        dTable.Columns.Add(oColumn)
    End If

    oColumn = New DataColumn("xCenter")
    oColumn.DataType = System.Type.GetType("System.Double")
    dTable.Columns.Add(oColumn)

    oColumn = New DataColumn("yCenter")
    oColumn.DataType = System.Type.GetType("System.Double")
    dTable.Columns.Add(oColumn)

    oColumn = New DataColumn("MTB/MTBQ")
    oColumn.DataType = System.Type.GetType("System.String")
    dTable.Columns.Add(oColumn)

    ' Adds one column group per period. Column names use the period end year as a key, for example
    ' "2018: LRT-Fläche", and the cell writes below rebuild exactly that string. The captions
    ' shown to the user carry the period range instead.
    For Each IDLRT In lstYears
        ' In VB, + binds tighter than &, so each year is incremented before concatenation. If the
        ' two functions returned 2012 and 2018, the caption prefix would read "2013 - 2019".
        sText = Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(IDLRT) + 1 & " - " & Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(IDLRT) + 1
        '--- LRT-Area
        oColumn = New DataColumn(IDLRT & ": LRT-Fläche")
        oColumn.DataType = System.Type.GetType("System.Int64")
        oColumn.Caption = sText & ": LRT-Fläche"
        dTable.Columns.Add(oColumn)
        If IsUseRatings_Year Then
            oColumn = New DataColumn(IDLRT & ": Bewertung - Habitatstrukturen")
            oColumn.DataType = System.Type.GetType("System.String")
            oColumn.Caption = sText & ": Bewertung - Habitatstrukturen"
            dTable.Columns.Add(oColumn)
            oColumn = New DataColumn(IDLRT & ": Bewertung - Arteninventar")
            oColumn.DataType = System.Type.GetType("System.String")
            oColumn.Caption = sText & ": Bewertung - Arteninventar"
            dTable.Columns.Add(oColumn)
            oColumn = New DataColumn(IDLRT & ": Bewertung - Beeinträchtigungen")
            oColumn.DataType = System.Type.GetType("System.String")
            oColumn.Caption = sText & ": Bewertung - Beeinträchtigungen"
            dTable.Columns.Add(oColumn)
            oColumn = New DataColumn(IDLRT & ": Gesamtbewertung")
            oColumn.DataType = System.Type.GetType("System.String")
            oColumn.Caption = sText & ": Gesamtbewertung"
            dTable.Columns.Add(oColumn)
        End If
    Next

    With ProgressBar
        .Value = 0
        .Step = 1
        .Minimum = 0
        ' The bar maximum comes from GetNumTotal. PerformStep is called once per written row and
        ' period, so the bar only fills exactly if the two counts agree.
        .Maximum = GetNumTotal(clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum, lstIDLRT, StartJahr, EndJahr, IsUsePartPlaces, Nothing, Standard.BaseClasses.Enums.eBundeslaender.Thüringen)
    End With

    If CancelRequested Then
        Analysis_Stop()
        Exit Sub
    End If

    ' Loads the monitoring data for the selected LRT in the current _Mode. Its FFHUGs_LRT
    ' collection drives the main loop.
    oLRT_Monitoring = New clsFFHLRTMonitoring(_App, ID_LRT, _Mode)

    ' iCountrecords counts only study-area rows, not part-area rows. It decides below whether the
    ' placeholder row is needed.
    iCount += 1
    iCountrecords = 0

    For iUG = 0 To oLRT_Monitoring.FFHUGs_LRT.Count - 1
        If CancelRequested Then
            Analysis_Stop()
            Exit Sub
        End If
        oFFHLRTMonitoringUG = oLRT_Monitoring.FFHUGs_LRT(iUG)
        ' bYearOK is reset for each study area. It becomes true as soon as one selected period's
        ' number (3 to 7) has its matching Flag_FFHZeitraum set on the place. Any other period
        ' number never sets it.
        bYearOK = False
        For Each iYear In lstYears
            ' IDLRT now holds a period number rather than a year; it is overwritten again by the
            ' inner loops below.
            IDLRT = _App.NetObjects.Functions.GetFFHDataPeriodNumber(iYear)
            Select Case IDLRT
                Case 3 : If oFFHLRTMonitoringUG.Ort.Flag_FFHZeitraum_3 Then bYearOK = True
                Case 4 : If oFFHLRTMonitoringUG.Ort.Flag_FFHZeitraum_4 Then bYearOK = True
                Case 5 : If oFFHLRTMonitoringUG.Ort.Flag_FFHZeitraum_5 Then bYearOK = True
                Case 6 : If oFFHLRTMonitoringUG.Ort.Flag_FFHZeitraum_6 Then bYearOK = True
                Case 7 : If oFFHLRTMonitoringUG.Ort.Flag_FFHZeitraum_7 Then bYearOK = True
            End Select
            If bYearOK Then Exit For
        Next
        ' Study areas not flagged for any selected period get no row, and their part areas are
        ' skipped as well.
        If bYearOK Then
            oRow = dTable.Rows.Add()
            iCountrecords += 1
            With oRow
                .Item("LRT-Typ") = sLRTTyp
                .Item("Name Untersuchungsgebiet") = oFFHLRTMonitoringUG.Ort.Ortsbezeichnung

                ' Part-area mode gives the study-area row an empty part name, which sets it apart
                ' from the part rows that follow it.
                If IsUsePartPlaces Then .Item("Name Teilfläche") = ""

                ' Coordinates are written only when the find point has them, transformed to the
                ' chosen EPSG. Otherwise xCenter, yCenter and MTB/MTBQ stay DBNull.
                If oFFHLRTMonitoringUG.Ort.Fundpunkt.HasCoordinates Then
                    oCoord = oFFHLRTMonitoringUG.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)
                    .Item("xCenter") = oCoord.X
                    .Item("yCenter") = oCoord.Y
                    .Item("MTB/MTBQ") = oFFHLRTMonitoringUG.Ort.Fundpunkt.TK25Raster & "/" & oFFHLRTMonitoringUG.Ort.Fundpunkt.TK25Quadrant
                End If

                ' Each pass advances the progress bar, lets the UI process events, and checks for
                ' cancel before reading that period's values.
                For Each IDLRT In lstYears
                    ProgressBar.PerformStep()
                    ProgressBar.Refresh()
                    System.Windows.Forms.Application.DoEvents()

                    If CancelRequested Then
                        Analysis_Stop()
                        Exit Sub
                    End If

                    StartYear = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(IDLRT)
                    sText = oFFHLRTMonitoringUG.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche).Wert
                    ' Uses the recorded LRT area when its trimmed text passes IsNumber; for
                    ' example " 1250 " becomes 1250. Otherwise it falls back to the place's Area.
                    ' The Integer result is stored in the Int64 column.
                    If IsNumber(sText.Trim) Then
                        .Item(IDLRT & ": LRT-Fläche") = CType(sText.Trim, Integer)
                    Else
                        .Item(IDLRT & ": LRT-Fläche") = oFFHLRTMonitoringUG.Ort.Area
                    End If
                    ' The four rating cells exist only when ratings are switched on. Each is
                    ' filled from Bewertung_Text of the standard rating for that period and rating
                    ' group.
                    If IsUseRatings_Year Then
                        .Item(IDLRT & ": Bewertung - Habitatstrukturen") = oFFHLRTMonitoringUG.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen).Bewertung_Text
                        .Item(IDLRT & ": Bewertung - Arteninventar") = oFFHLRTMonitoringUG.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar).Bewertung_Text
                        .Item(IDLRT & ": Bewertung - Beeinträchtigungen") = oFFHLRTMonitoringUG.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
                        .Item(IDLRT & ": Gesamtbewertung") = oFFHLRTMonitoringUG.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr).Bewertung_Text
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next
            End With

            ' In part-area mode, each qualifying study area is followed by one row per child
            ' place. Part rows are not checked against the period flags and do not raise
            ' iCountrecords.
            If IsUsePartPlaces Then
                oFFHLRTMonitoringPA = oFFHLRTMonitoringUG.ChildOrte
                If oFFHLRTMonitoringPA.Count > 0 Then
                    For iPA = 0 To oFFHLRTMonitoringPA.Count - 1
                        oFFHLRTMonitoringTF = oFFHLRTMonitoringPA(iPA)
                        If CancelRequested Then
                            Analysis_Stop()
                            Exit Sub
                        End If
                        oRow = dTable.Rows.Add()
                        With oRow
                            .Item("LRT-Typ") = sLRTTyp
                            .Item("Name Untersuchungsgebiet") = oFFHLRTMonitoringUG.Ort.Ortsbezeichnung
                            ' Part rows repeat the parent's name in "Name Untersuchungsgebiet", so
                            ' sorting by that column keeps them together with their study-area
                            ' row.
                            .Item("Name Teilfläche") = oFFHLRTMonitoringTF.Ort.Ortsbezeichnung

                            If oFFHLRTMonitoringTF.Ort.Fundpunkt.HasCoordinates Then
                                oCoord = oFFHLRTMonitoringTF.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)
                                .Item("xCenter") = oCoord.X
                                .Item("yCenter") = oCoord.Y
                                .Item("MTB/MTBQ") = oFFHLRTMonitoringTF.Ort.Fundpunkt.TK25Raster & "/" & oFFHLRTMonitoringTF.Ort.Fundpunkt.TK25Quadrant
                            End If

                            ' This mirrors the study-area period loop, reading the same values
                            ' from the part place's own ratings and Ort.
                            For Each IDLRT In lstYears
                                ProgressBar.PerformStep()
                                ProgressBar.Refresh()
                                System.Windows.Forms.Application.DoEvents()
                                StartYear = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(IDLRT)
                                If CancelRequested Then
                                    Analysis_Stop()
                                    Exit Sub
                                End If
                                sText = oFFHLRTMonitoringTF.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche).Wert
                                If IsNumber(sText.Trim) Then
                                    .Item(IDLRT & ": LRT-Fläche") = CType(sText.Trim, Integer)
                                Else
                                    .Item(IDLRT & ": LRT-Fläche") = oFFHLRTMonitoringTF.Ort.Area
                                End If
                                System.Windows.Forms.Application.DoEvents()
                                If IsUseRatings_Year Then
                                    .Item(IDLRT & ": Bewertung - Habitatstrukturen") = oFFHLRTMonitoringTF.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen).Bewertung_Text
                                    .Item(IDLRT & ": Bewertung - Arteninventar") = oFFHLRTMonitoringTF.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar).Bewertung_Text
                                    .Item(IDLRT & ": Bewertung - Beeinträchtigungen") = oFFHLRTMonitoringTF.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
                                    .Item(IDLRT & ": Gesamtbewertung") = oFFHLRTMonitoringTF.Standardbewertung(IDLRT, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr).Bewertung_Text
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            Next
                        End With
                    Next
                End If
            End If
        End If
    Next

    ' When no study area qualified, a single row is added whose name cell explains that no areas
    ' are assigned for the range. The wording depends on Mode.
    If iCountrecords = 0 Then
        oRow = dTable.Rows.Add()
        With oRow
            .Item("LRT-Typ") = sLRTTyp
            Select Case Mode
                Case clsEnums.eFFHMode.FFHManagement
                    .Item("Name Untersuchungsgebiet") = "keine FFH-Management Gebiete für den ausgewählten Zeitraum zugeweisen"
                Case Else
                    .Item("Name Untersuchungsgebiet") = "keine FFH-Untersuchungsgebiete für den ausgewählten Zeitraum zugeweisen"
            End Select
        End With
    End If

    '////////////////////////////////////////////////////////////////////////////
    GridControl.BeginUpdate()
    ' Only on the first run, the FFHLRT master data table is bound to the grid and then detached
    ' again before the report table is bound. _IsFirstLoad makes this happen once per control
    ' instance.
    If _IsFirstLoad Then
        Dim oFFHLRT As New clsMasterData(_App, clsEnums.eMasterData.FFHLRT)
        GridControl.DataSource = oFFHLRT.Dataset.Tables(0)
        GridControl.DataSource = Nothing
        _IsFirstLoad = False
    End If

    SetGridStyle()
    ' Cancelling exits before this point, so a cancelled run never binds its partial table and the
    ' grid keeps its previous content.
    GridControl.SetDataSource(dTable, False, True)

    ' Clears earlier sort settings, then sorts by LRT, study area and part area. Because the
    ' study-area row has an empty part name, it sorts ahead of its part rows.
    GridControl.TableDescriptor.SortedColumns.Clear()
    GridControl.TableDescriptor.SortedColumns.Add("LRT-Typ", ComponentModel.ListSortDirection.Ascending)
    GridControl.TableDescriptor.SortedColumns.Add("Name Untersuchungsgebiet", ComponentModel.ListSortDirection.Ascending)
    GridControl.TableDescriptor.SortedColumns.Add("Name Teilfläche", ComponentModel.ListSortDirection.Ascending)

    GridControl.EndUpdate(True)
    '////////////////////////////////////////////////////////////////////////////
    GridControl.Refresh()

    ' Analysis_Stop is called on every exit path after Analysis_Start: here at the end and before
    ' each cancel exit.
    Analysis_Stop()

End Sub

''' <summary>
''' Sets _DoWork before calling DoEvents, so events handled during that call already see the run as
''' active. It also shows the progress panel and resets the bar.
''' </summary>
Private Sub Analysis_Start()

    UseWaitCursor = True
    Cursor = Cursors.WaitCursor
    _DoWork = True
    System.Windows.Forms.Application.DoEvents()

    PanelProgress.Visible = True
    ProgressBar.Value = 0

End Sub

''' <summary>
''' Undoes Analysis_Start and then chooses the export buttons based on which view is visible.
''' </summary>
Private Sub Analysis_Stop()

    UseWaitCursor = False
    Cursor = Cursors.Default
    System.Windows.Forms.Application.DoEvents()

    _DoWork = False

    PanelProgress.Visible = False
    ProgressBar.Value = 0

    ' PDF and Excel export follow the grid, and image export follows the Sankey diagram, so
    ' exactly the buttons for the current view stay visible.
    cmdExportPDF.Visible = GridControl.Visible
    cmdExportXLS.Visible = GridControl.Visible
    cmdExportImage.Visible = SankeyDiagramControl.Visible

End Sub

''' <summary>
''' Produces one row per selected place with the four rating texts per period. There are no area,
''' coordinate or part-area columns here, and no period-flag filter.
''' </summary>
Public Sub DoTool_Bestandsentwicklung()

    '////////////////////////////////
    '// Tool: Flora-FFH-Bestandsentwicklung
    '//
    '////////////////////////////////

    If _DoWork Then Exit Sub

    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

    If ID_LRT = 0 Then
        MessageBox.Show("Bitte wählen Sie einen LRT-Typ aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
    End If

    ' At least one place must be selected, because each entry in Orte becomes one report row.
    If Orte.Count = 0 Then
        MessageBox.Show("Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
    End If

    Dim sLRTTyp As String = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)

    Analysis_Start()

    GridControl.Visible = True
    SankeyDiagramControl.Visible = False
    Me.Refresh()

    Dim dTable As New DataTable

    Dim oColumn As New DataColumn("LRT-Typ")
    oColumn.DataType = System.Type.GetType("System.String")
    dTable.Columns.Add(oColumn)

    oColumn = New DataColumn("Name Untersuchungsgebiet")
    oColumn.DataType = System.Type.GetType("System.String")
    dTable.Columns.Add(oColumn)

    Dim years As New List(Of Integer)
    Dim lastyear As Integer

    ' Aligns StartJahr to its period start and builds the period end-year list the same way as the
    ' LRT-per-period tool. Unlike that tool, StartJahr and EndJahr are not swapped first.
    StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(StartJahr)

    For iyear = StartJahr To EndJahr
        lastyear = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iyear)
        If iyear = lastyear Or iyear = EndJahr Then years.Add(lastyear)
    Next

    ' Every period always gets all four rating columns; there is no IsUseRatings_Year switch here.
    ' Captions use the same +1 range text as the other tool.
    For Each year As Integer In years
        oColumn = New DataColumn(year & ": Bewertung - Habitatstrukturen")
        oColumn.DataType = System.Type.GetType("System.String")
        oColumn.Caption = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(year) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(year) + 1 & ": Bewertung - Habitatstrukturen"
        dTable.Columns.Add(oColumn)

        oColumn = New DataColumn(year & ": Bewertung - Arteninventar")
        oColumn.DataType = System.Type.GetType("System.String")
        oColumn.Caption = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(year) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(year) + 1 & ": Bewertung - Arteninventar"
        dTable.Columns.Add(oColumn)

        oColumn = New DataColumn(year & ": Bewertung - Beeinträchtigungen")
        oColumn.DataType = System.Type.GetType("System.String")
        oColumn.Caption = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(year) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(year) + 1 & ": Bewertung - Beeinträchtigungen"
        dTable.Columns.Add(oColumn)

        oColumn = New DataColumn(year & ": Gesamtbewertung")
        oColumn.DataType = System.Type.GetType("System.String")
        oColumn.Caption = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(year) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(year) + 1 & ": Gesamtbewertung"
        dTable.Columns.Add(oColumn)
    Next

    With ProgressBar
        .Value = 0
        .Step = 1
        .Minimum = 0
        ' The totals are counted from Orte, and part areas are switched off, matching the single
        ' row written per place.
        .Maximum = GetNumTotal(clsEnums.eFFHLRTAnalysisTool.Bestandsentwicklung, Nothing, StartJahr, EndJahr, False, Orte, Standard.BaseClasses.Enums.eBundeslaender.Thüringen)
    End With

    Dim ort As clsFFHLRTMonitoringOrt
    Dim row As DataRow
    Dim iCount As Integer = 0

    For Each sort In Orte

        ' The row is added before its monitoring object is built, so a place whose data fails to
        ' load leaves no partial table bound, because the exception leaves the method before
        ' binding.
        row = dTable.Rows.Add()
        iCount += 1

        ' Loads one place's monitoring data for the selected LRT and _Mode. Each item of Orte is
        ' passed to the constructor as given.
        ort = New clsFFHLRTMonitoringOrt(_App, ID_LRT, _Mode, sort)

        For Each year As Integer In years
            ProgressBar.PerformStep()
            ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()

            If CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If

            ' The name cells are rewritten on every period pass with the same values. This is
            ' harmless, but it means they are set only after the first progress step and cancel
            ' check.
            With row
                .Item("LRT-Typ") = sLRTTyp
                .Item("Name Untersuchungsgebiet") = ort.Ort.Ortsbezeichnung
            End With
            row.Item(year & ": Bewertung - Habitatstrukturen") = ort.Standardbewertung(year, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen).Bewertung_Text
            row.Item(year & ": Bewertung - Arteninventar") = ort.Standardbewertung(year, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar).Bewertung_Text
            row.Item(year & ": Bewertung - Beeinträchtigungen") = ort.Standardbewertung(year, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
            row.Item(year & ": Gesamtbewertung") = ort.Standardbewertung(year, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr).Bewertung_Text
        Next

    Next

    '////////////////////////////////////////////////////////////////////////////
    GridControl.BeginUpdate()
    ' This is the same one-time master data bind and detach as in the other tool, shared through
    ' _IsFirstLoad.
    If _IsFirstLoad Then
        Dim oFFHLRT As New clsMasterData(_App, clsEnums.eMasterData.FFHLRT)
        GridControl.DataSource = oFFHLRT.Dataset.Tables(0)
        GridControl.DataSource = Nothing
        _IsFirstLoad = False
    End If

    SetGridStyle()
    ' No sort order is set here, so the sort columns left by an earlier LRT-per-period run may
    ' still be in place.
    GridControl.SetDataSource(dTable, False, True)
    GridControl.EndUpdate(True)
    '////////////////////////////////////////////////////////////////////////////

    GridControl.Refresh()

    Analysis_Stop()

End Sub

#End Region 'Tools

End Class

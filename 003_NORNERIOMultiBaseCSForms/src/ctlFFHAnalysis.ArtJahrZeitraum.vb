' Builds the table results of two FFH monitoring analyses inside the ctlFFHAnalysis user control
' and shows them in GridControl. The first analysis gives one row per species and site, plus
' optional part areas, across a range of years. The second gives one row per selected site for one
' species. Both methods follow the same sequence: return early while _DoWork is set or no OLEDB
' connection exists, check the inputs, call Analysis_Start, build a DataTable with a block of
' columns for each year, set the progress bar size through GetNumTotal, fill the rows, bind the
' table and call Analysis_Stop. Cancellation works by polling CancelRequested inside the loops,
' and frequent DoEvents calls let the UI update that flag while the work runs.
#Region "Imports"

Imports System.ComponentModel

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Sankey
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraCharts.Layouts

Imports NetTopologySuite.Geometries

Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalSettings

#End Region


Partial Public Class ctlFFHAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "Controls"
#End Region

#Region "Private Properties"

#End Region

#Region "Private Routines"

    ''' <summary>
    ''' Puts the control into its busy state: wait cursor, _DoWork set, progress panel shown and
    ''' reset to zero.
    ''' </summary>
    Private Sub Analysis_Start()
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' _DoWork is set before DoEvents, so a second start click handled during DoEvents hits the
        ' _DoWork guard in the public routines and returns instead of starting a nested run.
        _DoWork = True
        System.Windows.Forms.Application.DoEvents()
        PanelProgress.Visible = True
        ProgressBar.Value = 0

    End Sub
    ''' <summary>
    ''' Reverses Analysis_Start and enables the export buttons that fit whichever result view is now
    ''' visible.
    ''' </summary>
    Private Sub Analysis_Stop()
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        _DoWork = False
        PanelProgress.Visible = False
        ProgressBar.Value = 0
        ' The PDF and XLS export buttons follow the grid, and the image export button follows the
        ' Sankey diagram, so only the shown result can be exported.
        cmdExportPDF.Visible = GridControl.Visible
        cmdExportXLS.Visible = GridControl.Visible
        cmdExportImage.Visible = SankeyDiagramControl.Visible

    End Sub

#End Region

#Region "Public Routines"
    ''' <summary>
    ''' Builds one row per species and qualifying study area, plus one row per part area when
    ''' IsUsePartPlaces is set, with a column block for each year from StartJahr to EndJahr. Species
    ''' with no qualifying area get a single placeholder row. The whole run sits in Try/Finally, so
    ''' Analysis_Stop runs on a normal finish, on cancellation and on an exception.
    ''' </summary>
    Public Sub DoTool_Art_Jahr_Zeitraum()
        Dim ID_Arten As New List(Of Integer)
        Dim i2, i3, i4, i6 As Integer
        Dim dt As DataTable
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim o As clsFFHMonitoring
        Dim o_Ort As clsFFHMonitoringOrt
        Dim colOrte As clsFFHMonitoringOrte
        Dim o_Teil_Ort As clsFFHMonitoringOrt
        Dim o_Art As clsArt
        Dim c As Coordinate
        Dim s As String
        Dim IsValid As Boolean = False
        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' A reversed range is swapped in the StartJahr and EndJahr properties themselves, so the
        ' corrected order stays after the run. For example, 2020 to 2015 becomes 2015 to 2020.
        If StartJahr > EndJahr Then
            Dim iTemp As Integer = StartJahr
            StartJahr = EndJahr
            EndJahr = iTemp
        End If
        ' The first selection greater than zero decides the species list: single species, then
        ' species group, then special group. A group contributes only the FFH species returned for
        ' the configured Bundesland.
        If ID_Art > 0 Then
            ID_Arten.Clear()
            ID_Arten.Add(ID_Art)
        ElseIf ID_Artengruppe > 0 Then
            Dim o_Gruppe As New clsArtengruppe(_App, ID_Artengruppe)
            ID_Arten = o_Gruppe.ID_Arten_FFH(_App.System.Bundesland)
        ElseIf ID_SpezielleGruppe > 0 Then
            Dim o_Gruppe As New clsSpezielleArtengruppe(_App, ID_SpezielleGruppe)
            ID_Arten = o_Gruppe.ID_Arten_FFH(_App.System.Bundesland)
        End If
        ' Reached when nothing is selected or a chosen group holds no FFH species. The message is
        ' shown before Analysis_Start, so the busy state is never entered.
        If ID_Arten.Count = 0 Then
            MessageBox.Show("Bitte wählen Sie eine Art oder eine Artengruppe mit FFH-Arten aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' EPSG must be chosen first because the center coordinates are requested in that
        ' projection further down.
        If EPSG = 0 Then
            MessageBox.Show("Bitte wählen Sie ein Projektionssystem aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Analysis_Start()
        Try

        ' This analysis shows a grid, so the Sankey diagram is hidden. Analysis_Stop later reads
        ' these visibilities to decide which export buttons to show.
        SankeyDiagramControl.Visible = False
        GridControl.Visible = True
        '####################################################################################################################################
        'setup table
        '####################################################################################################################################
        dt = New DataTable
        'Bezeichnung
        dc = New DataColumn("Artbezeichnung")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)
        'Bezeichnung obere Ebene
        dc = New DataColumn("Name Untersuchungsgebiet")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)
        'Bezeichnung obere 2. Ebene
        If IsUsePartPlaces Then
            dc = New DataColumn("Name Teilfläche")
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
        End If
        '  center
        dc = New DataColumn("xCenter")
        dc.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(dc)
        dc = New DataColumn("yCenter")
        dc.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(dc)
        dc = New DataColumn("MTB/MTBQ")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)
        ' Each year adds 3 columns, plus 4 when IsUseRatings_Year is set, plus 2 more when
        ' IsUseCRatings is also set. For 2019 to 2020 with both flags and part areas: 6 fixed
        ' columns plus 2 × 9 year columns gives 24 columns. The names are built here with CStr and
        ' read below with "&". Both give text such as "2019: Habitatfläche", so the two spellings
        ' must stay identical.
        For i2 = StartJahr To EndJahr
            dc = New DataColumn(CStr(i2) + ": Habitatfläche")
            dc.DataType = System.Type.GetType("System.Int64")
            dt.Columns.Add(dc)
            dc = New DataColumn(CStr(i2) + ": Art vorhanden")
            dc.DataType = System.Type.GetType("System.Boolean")
            dt.Columns.Add(dc)
            dc = New DataColumn(CStr(i2) + ": höchster Reproduktionsstatus")
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
            If IsUseRatings_Year Then
                dc = New DataColumn(CStr(i2) + ": Bewertung - Population")
                dc.DataType = System.Type.GetType("System.String")
                dt.Columns.Add(dc)
                dc = New DataColumn(CStr(i2) + ": Bewertung - Habitat")
                dc.DataType = System.Type.GetType("System.String")
                dt.Columns.Add(dc)
                dc = New DataColumn(CStr(i2) + ": Bewertung - Beeinträchtigungen")
                dc.DataType = System.Type.GetType("System.String")
                dt.Columns.Add(dc)
                dc = New DataColumn(CStr(i2) + ": Gesamtbewertung")
                dc.DataType = System.Type.GetType("System.String")
                dt.Columns.Add(dc)
                ' The C feature columns depend on both flags. IsUseCRatings alone adds nothing.
                If IsUseCRatings Then
                    dc = New DataColumn(CStr(i2) + ": C Merkmal - Habitat")
                    dc.DataType = System.Type.GetType("System.String")
                    dt.Columns.Add(dc)
                    dc = New DataColumn(CStr(i2) + ": C Merkmal - Beeinträchtigungen")
                    dc.DataType = System.Type.GetType("System.String")
                    dt.Columns.Add(dc)
                End If
            End If
        Next
        '####################################################################################################################################
        'define ProgressBar
        '####################################################################################################################################
        With ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            ' PerformStep is called once per year for each area row and each part area row. The
            ' upper limit comes from GetNumTotal, using the same species list, year range and part
            ' area flag.
            .Maximum = GetNumTotal(clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum, ID_Arten, StartJahr, EndJahr, IsUsePartPlaces, Nothing, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland)
        End With

        ' i3 is reset for each species, so the "no area" placeholder row is decided per species,
        ' not for the whole run.
        For Each i1 As Integer In ID_Arten
            If CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If
            o_Art = New clsArt(_App, i1)
            o = New clsFFHMonitoring(_App, i1, _Mode)

            i6 += 1
            i3 = 0
            ' Study areas come from the clsFFHMonitoring object built for this species and the
            ' current _Mode.
            For i5 As Integer = 0 To o.FFHUGs_Art.Count - 1
                If CancelRequested Then
                    Analysis_Stop()
                    Exit Sub
                End If
                o_Ort = o.FFHUGs_Art.Item(i5)
                '##################################################################################################################
                'prüfen ob der Ort in einem angegeben Zeitraum relevant ist?
                '##################################################################################################################
                IsValid = False
                ' An area qualifies when at least one year in the range maps to an FFH data period
                ' whose flag is set on the area. The loop stops at the first such year.
                For i2 = StartJahr To EndJahr
                    i4 = _App.NetObjects.Functions.GetFFHDataPeriodNumber(i2)
                    ' Only period numbers 3 to 7 are checked. A year mapping to any other number
                    ' never makes an area valid.
                    Select Case i4
                        Case 3
                            If o_Ort.Ort.Flag_FFHZeitraum_3 Then IsValid = True
                        Case 4
                            If o_Ort.Ort.Flag_FFHZeitraum_4 Then IsValid = True
                        Case 5
                            If o_Ort.Ort.Flag_FFHZeitraum_5 Then IsValid = True
                        Case 6
                            If o_Ort.Ort.Flag_FFHZeitraum_6 Then IsValid = True
                        Case 7
                            If o_Ort.Ort.Flag_FFHZeitraum_7 Then IsValid = True

                    End Select
                    If IsValid = True Then
                        Exit For
                    End If
                Next
                ' Areas that are not valid get no row and no progress steps.
                If Not IsValid Then Continue For
                dr = dt.Rows.Add()
                With dr
                    ' i3 counts only study area rows. Part area rows are added only under a
                    ' counted area, so a species with part area rows never gets the placeholder.
                    i3 += 1 ' number of datarows inserted
                    'art
                    .Item("Artbezeichnung") = o_Art.DisplayText
                    '1st level
                    .Item("Name Untersuchungsgebiet") = o_Ort.Ort.Ortsbezeichnung
                    '2nd level
                    If IsUsePartPlaces Then
                        ' The empty part area name makes the parent row sort ahead of its part
                        ' areas under the ascending sort on "Name Teilfläche" applied at the end.
                        .Item("Name Teilfläche") = ""
                    End If
                    '  center
                    If o_Ort.Ort.Fundpunkt.HasCoordinates Then
                        c = o_Ort.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)
                        .Item("xCenter") = c.X
                        .Item("yCenter") = c.Y
                        .Item("MTB/MTBQ") = CStr(o_Ort.Ort.Fundpunkt.TK25Raster) & "/" & o_Ort.Ort.Fundpunkt.TK25Quadrant
                    End If
                End With
                ' Fills the year block for this row. Cancellation is checked after every progress
                ' step, so it takes effect within one year of one area.
                For i2 = StartJahr To EndJahr
                    ProgressBar.PerformStep()
                    ProgressBar.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    If CancelRequested Then
                        Analysis_Stop()
                        Exit Sub
                    End If

                    i4 = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i2)
                    With dr
                        'if habitatfläche is number so take this instead of Größe des Ortes
                        s = o_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Zusatzinfo_Habitat_Flaeche).Wert
                        ' An area value recorded in the year's Zusatzinfo_Habitat_Flaeche rating
                        ' takes priority. Any text that IsNumber rejects, including empty text,
                        ' falls back to the area of the site itself.
                        If IsNumber(s.Trim) Then
                            ' CLng rounds a fractional value to the nearest integer, with
                            ' halves going to the even neighbour (12.5 gives 12), and fits the
                            ' Int64 column.
                            .Item(i2 & ": Habitatfläche") = CLng(s.Trim)
                        Else
                            ' Uses the whole site area, as the comment above says, when no numeric
                            ' habitat area is recorded for that year.
                            .Item(i2 & ": Habitatfläche") = o_Ort.Ort.Area
                        End If
                        'hasnachweis
                        .Item(i2 & ": Art vorhanden") = o_Ort.HasNachweis(i2)
                        'höchster Reproduktionsstatus
                        .Item(i2 & ": höchster Reproduktionsstatus") = o_Ort.MaxReproduktion(i2)
                        ' The four rating columns take the Bewertung_Text of the standard rating
                        ' for that year in each group. Their columns exist only under the same
                        ' flag.
                        If IsUseRatings_Year Then
                            'bewertungen
                            .Item(i2 & ": Bewertung - Population") = o_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population).Bewertung_Text
                            ' The Habitat column is filled from the habitat rating group.
                            .Item(i2 & ": Bewertung - Habitat") = o_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat).Bewertung_Text
                            .Item(i2 & ": Bewertung - Beeinträchtigungen") = o_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
                            .Item(i2 & ": Gesamtbewertung") = o_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Jahr).Bewertung_Text
                            System.Windows.Forms.Application.DoEvents()
                            ' The C features come from that year's FFHKBSItems entry for the
                            ' habitat and impairment groups, mirroring the two rating groups used
                            ' above.
                            If IsUseCRatings Then
                                'c merkmale
                                .Item(i2 & ": C Merkmal - Habitat") = o_Ort.FFHKBSItems(i2).Get_C_Bewertungen(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                                System.Windows.Forms.Application.DoEvents()
                                .Item(i2 & ": C Merkmal - Beeinträchtigungen") = o_Ort.FFHKBSItems(i2).Get_C_Bewertungen(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        End If
                    End With
                Next


                '########################################################################################################################################
                If IsUsePartPlaces Then
                    ' Part areas are written directly after their parent row. They are not checked
                    ' against the period flags, so every child of a qualifying area gets a row.
                    ' Each child repeats the parent's species and area names and adds its own
                    ' name.
                    colOrte = o_Ort.ChildOrte
                    If colOrte.Count > 0 Then
                        '########################################################################################################################################
                        For i7 As Integer = 0 To colOrte.Count - 1
                            o_Teil_Ort = colOrte.Item(i7)

                            If CancelRequested Then
                                Analysis_Stop()
                                Exit Sub
                            End If
                            dr = dt.Rows.Add()
                            With dr
                                'art
                                .Item("Artbezeichnung") = o_Art.DisplayText
                                '1st level
                                .Item("Name Untersuchungsgebiet") = o_Ort.Ort.Ortsbezeichnung
                                '2nd level
                                .Item("Name Teilfläche") = o_Teil_Ort.Ort.Ortsbezeichnung
                                '  center
                                If o_Teil_Ort.Ort.Fundpunkt.HasCoordinates Then
                                    c = o_Teil_Ort.Ort.Fundpunkt.GetCoordinate(EPSG, Nothing)
                                    .Item("xCenter") = c.X
                                    .Item("yCenter") = c.Y
                                    .Item("MTB/MTBQ") = CStr(o_Teil_Ort.Ort.Fundpunkt.TK25Raster) & "/" & o_Teil_Ort.Ort.Fundpunkt.TK25Quadrant
                                End If
                            End With
                            For i2 = StartJahr To EndJahr
                                ProgressBar.PerformStep()
                                ProgressBar.Refresh()
                                System.Windows.Forms.Application.DoEvents()

                                i4 = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i2)
                                If CancelRequested Then
                                    Analysis_Stop()
                                    Exit Sub
                                End If
                                With dr
                                    'habitatfläche
                                    s = o_Teil_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Zusatzinfo_Habitat_Flaeche).Wert
                                    ' Same rule as for the parent row: a numeric recorded habitat
                                    ' area takes priority, otherwise the part area's own area is
                                    ' used.
                                    If IsNumber(s.Trim) Then
                                        .Item(i2 & ": Habitatfläche") = CLng(s.Trim)
                                    Else
                                        .Item(i2 & ": Habitatfläche") = o_Teil_Ort.Ort.Area

                                    End If
                                    'hasnachweis
                                    .Item(i2 & ": Art vorhanden") = o_Teil_Ort.HasNachweis(i2)
                                    'höchster Reproduktionsstatus
                                    .Item(i2 & ": höchster Reproduktionsstatus") = o_Teil_Ort.MaxReproduktion(i2)
                                    System.Windows.Forms.Application.DoEvents()
                                    If IsUseRatings_Year Then
                                        'bewertungen
                                        .Item(i2 & ": Bewertung - Population") = o_Teil_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population).Bewertung_Text
                                        .Item(i2 & ": Bewertung - Habitat") = o_Teil_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat).Bewertung_Text
                                        .Item(i2 & ": Bewertung - Beeinträchtigungen") = o_Teil_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
                                        .Item(i2 & ": Gesamtbewertung") = o_Teil_Ort.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Jahr).Bewertung_Text
                                        System.Windows.Forms.Application.DoEvents()
                                        If IsUseCRatings Then
                                            'c merkmale
                                            .Item(i2 & ": C Merkmal - Habitat") = o_Teil_Ort.FFHKBSItems(i2).Get_C_Bewertungen(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                                            System.Windows.Forms.Application.DoEvents()
                                            .Item(i2 & ": C Merkmal - Beeinträchtigungen") = o_Teil_Ort.FFHKBSItems(i2).Get_C_Bewertungen(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                                            System.Windows.Forms.Application.DoEvents()
                                        End If
                                    End If
                                End With
                            Next
                        Next
                    End If
                End If
            Next
            '########################################################################################################################################
            'wenn kein Ort vorhanden ist dann dies auch darstellen
            '########################################################################################################################################
            If i3 = 0 Then
                ' Placeholder row for a species with no qualifying area, so every selected species
                ' still appears in the grid. The text depends on whether Mode is FFH management.
                dr = dt.Rows.Add()
                With dr
                    'art
                    .Item("Artbezeichnung") = o_Art.DisplayText
                    Select Case Mode
                        Case clsEnums.eFFHMode.FFHManagement
                            .Item("Name Untersuchungsgebiet") = "keine FFH-Management Gebiete für den ausgewählten Zeitraum zugeweisen"
                        Case Else
                            .Item("Name Untersuchungsgebiet") = "keine FFH-Untersuchungsgebiete für den ausgewählten Zeitraum zugeweisen"
                    End Select
                End With
            End If

        Next


        ' Binding, styling and sorting happen between BeginUpdate and EndUpdate, so the grid
        ' redraws once at the end.
        GridControl.BeginUpdate()
        ' Only on the first run of this control: a master-data table is bound and then unbound.
        ' Clearing _IsFirstLoad makes later runs skip this step.
        If _IsFirstLoad Then
            '###################################################################################
            ' keine daten selektieren um prozedur zu beschleuningen
            '###################################################################################
            Dim o_Test As New clsMasterData(_App, clsEnums.eMasterData.FFHKBS)
            GridControl.DataSource = o_Test.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If
        SetGridStyle()
        GridControl.SetDataSource(dt, False, True)
        ' Any previous sort is cleared, then the grid sorts by species, study area and part area.
        ' This puts each part area under its parent row.
        GridControl.TableDescriptor.SortedColumns.Clear()
        Me.GridControl.TableDescriptor.SortedColumns.Add("Artbezeichnung", System.ComponentModel.ListSortDirection.Ascending)
        Me.GridControl.TableDescriptor.SortedColumns.Add("Name Untersuchungsgebiet", System.ComponentModel.ListSortDirection.Ascending)
        Me.GridControl.TableDescriptor.SortedColumns.Add("Name Teilfläche", System.ComponentModel.ListSortDirection.Ascending)
        GridControl.EndUpdate(True)
        GridControl.Refresh()

        Finally
            ' Runs on every exit from the Try block. The cancellation branches have already called
            ' Analysis_Stop before Exit Sub.
            Analysis_Stop()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one row per selected site string in Orte for the single species ID_Art, with the four
    ''' standard rating texts for each year. It has no site validity check, no coordinates, no part
    ''' areas and no grid sort.
    ''' </summary>
    Public Sub DoTool_Bestandsentwicklung()
        Dim colJahr As New List(Of Integer)
        Dim o As clsFFHMonitoringOrt
        Dim o_Art As clsArt
        Dim i1, i2 As Integer
        Dim dt As DataTable
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim a As Integer
        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' Only the single species selection counts here. Group selections are not used by this
        ' analysis.
        If ID_Art = 0 Then
            MessageBox.Show("Bitte wählen Sie eine Art aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Orte.Count = 0 Then
            MessageBox.Show("Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If


        ' The busy state starts here without a Try/Finally. Analysis_Stop is reached only at the
        ' end of the routine or in the cancellation branch.
        Analysis_Start()

        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        o_Art = New clsArt(_App, ID_Art)
        '####################################################################################################################################
        'setup table
        '####################################################################################################################################
        dt = New DataTable
        'Bezeichnung
        dc = New DataColumn("Artbezeichnung")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)
        'Bezeichnung obere Ebene
        dc = New DataColumn("Name Untersuchungsgebiet")
        dc.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(dc)

        ' StartJahr is moved back to the first year of its FFH data period and written to the
        ' property. The table therefore begins at a period start, and later runs reuse the changed
        ' value.
        StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(StartJahr)
        For i1 = StartJahr To EndJahr
            a = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i1)
            If i1 = a Or i1 = EndJahr Then colJahr.Add(a)
        Next

        ' Columns are grouped by rating type, not by year: all Population columns for every year
        ' come first, then Habitat, then Impairments, then Overall. The row filling below is done
        ' by column name, so the order has no effect on it.
        For i1 = StartJahr To EndJahr
            dc = New DataColumn(CStr(i1) + ": Bewertung - Population")
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
        Next
        For i1 = StartJahr To EndJahr
            dc = New DataColumn(CStr(i1) + ": Bewertung - Habitat")
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
        Next
        For i1 = StartJahr To EndJahr
            dc = New DataColumn(CStr(i1) + ": Bewertung - Beeinträchtigungen")
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
        Next
        For i1 = StartJahr To EndJahr
            dc = New DataColumn(CStr(i1) + ": Gesamtbewertung")
            dc.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc)
        Next


        '####################################################################################################################################
        'define ProgressBar
        '####################################################################################################################################
        With ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            ' No species list is given here. The step count is derived from the year range and the
            ' selected sites in Orte.
            .Maximum = GetNumTotal(clsEnums.eFFHAnalysisTool.Bestandsentwicklung, Nothing, StartJahr, EndJahr, False, Orte, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland)
        End With
        '####################################################################################################################################
        For Each s As String In Orte
            ' One row per entry in Orte, in the order of that collection, because this routine
            ' sets no grid sort.
            dr = dt.Rows.Add()
            i1 += 1 ' number of datarows inserted
            ' Each site is loaded for ID_Art and the current _Mode, using its string key from
            ' Orte.
            o = New clsFFHMonitoringOrt(_App, ID_Art, _Mode, s)
            For i2 = StartJahr To EndJahr
                ProgressBar.PerformStep()
                ProgressBar.Refresh()
                System.Windows.Forms.Application.DoEvents()

                If CancelRequested Then
                    Analysis_Stop()
                    Exit Sub
                End If
                a = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i2)
                ' The species and site names are filled once, on the first year, because the row
                ' is the same for all years of this site.
                If i2 = StartJahr Then
                    'art
                    dr.Item("Artbezeichnung") = o_Art.DisplayText
                    '1st level
                    dr.Item("Name Untersuchungsgebiet") = o.Ort.Ortsbezeichnung
                End If
                With dr
                    'bewertungen

                    .Item(i2 & ": Bewertung - Population") = o.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population).Bewertung_Text
                    .Item(i2 & ": Bewertung - Habitat") = o.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat).Bewertung_Text
                    .Item(i2 & ": Bewertung - Beeinträchtigungen") = o.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen).Bewertung_Text
                    .Item(i2 & ": Gesamtbewertung") = o.Standardbewertung(i2, clsEnums.eKBSGruppe.Gesamtbewertung_Jahr).Bewertung_Text
                End With
            Next
        Next
        ' Same binding sequence as the first analysis, including the one-time master-data bind
        ' while _IsFirstLoad is still set.
        GridControl.BeginUpdate()
        If _IsFirstLoad Then
            '###################################################################################
            ' keine daten selektieren um prozedur zu beschleuningen
            '###################################################################################
            Dim o_Test As New clsMasterData(_App, clsEnums.eMasterData.FFHKBS)
            GridControl.DataSource = o_Test.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If
        SetGridStyle()
        GridControl.SetDataSource(dt, False, True)
        GridControl.EndUpdate(True)
        GridControl.Refresh()

        Analysis_Stop()

    End Sub

#End Region


End Class

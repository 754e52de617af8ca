' Runs two FFH analyses for the selected species and sizes the progress bar both of them use.
' DoTool_Sankey counts, for each pair of consecutive monitoring periods, how many site ratings
' moved from one value to another, then binds those counts as flows to the Sankey diagram.
' DoTool_Anzahl_UG_Flaechen sorts the species' sites into buckets by their best rating in the
' selected period and writes counts, areas and names as text rows to the grid. Both tools first
' check the species and selection properties, warn in a message box when one is empty, and wrap
' the work in Analysis_Start and Analysis_Stop while switching which of grid and diagram is
' visible. GetNumTotal supplies the progress maximum, counting database rows or sites times years
' depending on the tool.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.FFH_Analysis_5
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Sankey
Imports Syncfusion.Grouping

Partial Public Class ctlFFHAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "private vars"
    ' set aside: repeat of the fields of ctlFFHAnalysis.vb/.2.vb and the controls of ctlFFHAnalysis.designer.vb
'    Private _App As clsApplication
'    Private _IsFirstLoad As Boolean
'    Private _DoWork As Boolean
'
'    Private _Mode As clsEnums.eFFHMode
'
'    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
'    Friend WithEvents GridControl As NORNERIO.Standard.Controls.GridGroupingEx
'    Friend WithEvents SankeyDiagramControl As DevExpress.XtraCharts.Sankey.SankeyDiagramControl

#End Region

#Region "public properties"
    ' set aside: repeat of the properties in ctlFFHAnalysis.PropertiesInit.vb
'    Public Property GUID_Ort As String
'    Public Property Mode As clsEnums.eFFHMode
'        Get
'            Return _Mode
'        End Get
'        Set(value As clsEnums.eFFHMode)
'            _Mode = value
'        End Set
'    End Property
'
'    Public Property CancelRequested As Boolean
'
'    Public Property TableModus As eTableModus
'    Public Property EndJahr As Integer
'    Public Property StartJahr As Integer
'    Public ReadOnly Property Period As Integer
'
'    Public Property ID_Art As Integer
'    Public Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
'    Public Property SanKeyMode As clsEnums.eFFHSanKeyMode
'    Public Property BioGeoReg As List(Of String)
'    Public Property Ratings As List(Of String)
'    Public Property Orte As List(Of String)
'    Public Property Application As clsApplication

#End Region

    ''' <summary>
    ''' Builds the Sankey flow data. For every selected site and every pair of consecutive periods
    ''' in the year range, it reads the old and new rating and counts identical transitions in
    ''' Matrix, then turns each count into one flow row. It returns silently while work is running
    ''' or when there is no database connection. It warns when no species or no site is selected.
    ''' </summary>
    Public Sub DoTool_Sankey()
        Dim Data As New List(Of clsSankeyData)
        Dim iD As clsSankeyData
        Dim Art As clsArt
        Dim ID_KMon_Jahr_FFH As Integer
        Dim listPeriods As New List(Of Integer)
        Dim ID_Ort_FFH As Integer = 0
        Dim Ort As clsFFHMonitoringOrt
        ' Keys have the form "period|oldRating|newRating" and values count transitions. For
        ' example, two sites rated 2 in period 3 and 1 in period 4 give "3|2|1" mapped to 2.
        ' Because the site is not part of the key, transitions from all sites merge into one flow.
        Dim Matrix As New Dictionary(Of String, Integer)
        Dim Key As String = ""

        Dim Value As String = ""

        If _DoWork Then Exit Sub
        If (_App.Database.OLEDBConnection Is Nothing = True) Then Exit Sub
        If Me.ID_Art = 0 Then
            MessageBox.Show("Bitte wählen Sie eine Art aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If (Me.Orte.Count = 0) Then
                MessageBox.Show("Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me.Analysis_Start()
                Me.GridControl.Visible = False
                Me.SankeyDiagramControl.Visible = True
                Art = New clsArt(_App, Me.ID_Art)
                ' Overwrites the StartJahr property with the first year of the period that
                ' contains it. The year loop and the progress count below therefore start at a
                ' period boundary, and the changed value stays on the control after the run.
                Me.StartJahr = Me._App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.StartJahr)
                ' Collects the period number of each year in the range and skips repeats. Since
                ' the years run upward, listPeriods holds each period once, in year order.
                For Index = Me.StartJahr To Me.EndJahr Step 1
                    ID_KMon_Jahr_FFH = Me._App.NetObjects.Functions.GetFFHDataPeriodNumber(Index)
                    If (listPeriods.Contains(ID_KMon_Jahr_FFH)) Then Continue For
                    listPeriods.Add(ID_KMon_Jahr_FFH)
                Next
                ' With fewer than two periods there is no pair to compare, so the run ends without
                ' setting any diagram data.
                If (listPeriods.Count < 2) Then
                    Me.Analysis_Stop()
                    Exit Sub
                End If
                With Me.ProgressBar
                    .Value = 0
                    .Step = 1
                    .Minimum = 0
                    ' The maximum is sites times years from GetNumTotal; for example, 3 sites over
                    ' 2013 to 2024 give 36.
                    .Maximum = Me.GetNumTotal(clsEnums.eFFHAnalysisTool.Sankey_Bewertungen, Nothing, Me.StartJahr, Me.EndJahr, False, Me.Orte)
                End With
                ' Each selected site GUID loads its monitoring data for the current species and
                ' mode once, and that object serves all of its period pairs.
                For Each GUID_Ort As String In Orte
                    ID_Ort_FFH += 1
                    Ort = New clsFFHMonitoringOrt(Me._App, Me.ID_Art, Me._Mode, GUID_Ort)
                    ' IndexP starts at 1, so each pass compares listPeriods(IndexP - 1) with
                    ' listPeriods(IndexP). Thus n periods yield n - 1 transitions per site and
                    ' rating group.
                    For IndexP = 1 To listPeriods.Count - 1
                        Dim BewertungOld As clsFFHStandardBewertung
                        Dim BewertungNew As clsFFHStandardBewertung

                        ' SanKeyMode picks which rating group is compared; a mode not listed here
                        ' adds no transition for the site.
                        Select Case Me.SanKeyMode
                            Case clsEnums.eFFHSanKeyMode.Gesamtbewertung
                                BewertungOld = Ort.StandardbewertungPeriod(listPeriods(IndexP - 1), clsEnums.eKBSGruppe.Gesamtbewertung_Jahr)
                                BewertungNew = Ort.StandardbewertungPeriod(listPeriods(IndexP), clsEnums.eKBSGruppe.Gesamtbewertung_Jahr)
                                ' Only Bewertung_Total enters the key, together with the source
                                ' period, from which the target period label is derived later.
                                Key = listPeriods(IndexP - 1) & "|" & BewertungOld.Bewertung_Total & "|" & BewertungNew.Bewertung_Total
                                If Not Matrix.ContainsKey(Key) Then Matrix.Add(Key, 0)
                                Matrix(Key) += 1
                            ' In this mode each site adds three counts per transition, one each
                            ' for population, impairments and habitat, into the same keys. Flow totals
                            ' are then three times the number of sites.
                            Case clsEnums.eFFHSanKeyMode.Einzelbewertungen
                                BewertungOld = Ort.StandardbewertungPeriod(listPeriods(IndexP - 1), clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population)
                                BewertungNew = Ort.StandardbewertungPeriod(listPeriods(IndexP), clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population)
                                Key = listPeriods(IndexP - 1) & "|" & BewertungOld.Bewertung_Total & "|" & BewertungNew.Bewertung_Total
                                If Not Matrix.ContainsKey(Key) Then Matrix.Add(Key, 0)
                                Matrix(Key) += 1
                                BewertungOld = Ort.StandardbewertungPeriod(listPeriods(IndexP - 1), clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                                BewertungNew = Ort.StandardbewertungPeriod(listPeriods(IndexP), clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                                Key = listPeriods(IndexP - 1) & "|" & BewertungOld.Bewertung_Total & "|" & BewertungNew.Bewertung_Total
                                If Not Matrix.ContainsKey(Key) Then Matrix.Add(Key, 0)
                                Matrix(Key) += 1
                                BewertungOld = Ort.StandardbewertungPeriod(listPeriods(IndexP - 1), clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                                BewertungNew = Ort.StandardbewertungPeriod(listPeriods(IndexP), clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                                Key = listPeriods(IndexP - 1) & "|" & BewertungOld.Bewertung_Total & "|" & BewertungNew.Bewertung_Total
                                If Not Matrix.ContainsKey(Key) Then Matrix.Add(Key, 0)
                                Matrix(Key) += 1
                            Case clsEnums.eFFHSanKeyMode.Zustand_Population
                                BewertungOld = Ort.StandardbewertungPeriod(listPeriods(IndexP - 1), clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population)
                                BewertungNew = Ort.StandardbewertungPeriod(listPeriods(IndexP), clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population)
                                Key = listPeriods(IndexP - 1) & "|" & BewertungOld.Bewertung_Total & "|" & BewertungNew.Bewertung_Total
                                If Not Matrix.ContainsKey(Key) Then Matrix.Add(Key, 0)
                                Matrix(Key) += 1
                            Case clsEnums.eFFHSanKeyMode.Beeintraechtigungen
                                BewertungOld = Ort.StandardbewertungPeriod(listPeriods(IndexP - 1), clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                                BewertungNew = Ort.StandardbewertungPeriod(listPeriods(IndexP), clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                                Key = listPeriods(IndexP - 1) & "|" & BewertungOld.Bewertung_Total & "|" & BewertungNew.Bewertung_Total
                                If Not Matrix.ContainsKey(Key) Then Matrix.Add(Key, 0)
                                Matrix(Key) += 1
                            Case clsEnums.eFFHSanKeyMode.Zustand_Habitat
                                BewertungOld = Ort.StandardbewertungPeriod(listPeriods(IndexP - 1), clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                                BewertungNew = Ort.StandardbewertungPeriod(listPeriods(IndexP), clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                                Key = listPeriods(IndexP - 1) & "|" & BewertungOld.Bewertung_Total & "|" & BewertungNew.Bewertung_Total
                                If Not Matrix.ContainsKey(Key) Then Matrix.Add(Key, 0)
                                Matrix(Key) += 1
                        End Select

                    Next
                Next
                ' Each Matrix entry becomes one clsSankeyData row. Splitting the key on "|" gives
                ' the source period in Values(0) and the old and new rating in Values(1) and
                ' Values(2).
                For Each KVP As KeyValuePair(Of String, Integer) In Matrix
                    Key = KVP.Key
                    Dim Values As String() = Key.Split("|")
                    iD = New clsSankeyData

                    Value = Application.NetObjects.Functions.GetFFHBewertungText(Values(1))
                    ' An empty rating text is shown as "-" so that every node label starts with
                    ' visible text.
                    If Value.Trim = "" Then Value = "-"
                    ' The period name is appended so that the same rating in two periods forms two
                    ' separate nodes, giving one column of nodes per period.
                    iD.OldItem = Value & " (" & Application.NetObjects.Functions.GetFFHDataPeriodName(Values(0)) & ")"
                    Value = Application.NetObjects.Functions.GetFFHBewertungText(Values(2))
                    If Value.Trim = "" Then Value = "-"
                    ' The target label uses the period number one above the source; Values(0) + 1
                    ' converts the text to a number at run time, so "3" gives 4. That target node
                    ' then equals the source node of the next transition, chaining flows across
                    ' columns whenever consecutive entries of listPeriods differ by one.
                    iD.NewItem = Value & " (" & Application.NetObjects.Functions.GetFFHDataPeriodName(Values(0) + 1) & ")"

                    iD.Count = KVP.Value
                    Data.Add(iD)
                Next

                ' The diagram reads OldItem, NewItem and Count of each row as source node, target
                ' node and flow weight.
                Me.SankeyDiagramControl.SourceDataMember = "OldItem"
                Me.SankeyDiagramControl.TargetDataMember = "NewItem"
                Me.SankeyDiagramControl.WeightDataMember = "Count"
                Me.SankeyDiagramControl.DataSource = Data
                Me.SankeyDiagramControl.NodeLabel.TextOrientation = TextOrientation.Horizontal
                ' Node order and node colours come from the assigned comparer and colorizer
                ' objects.
                Me.SankeyDiagramControl.NodeComparer = New clsFFHSankeyDataNodeComparer
                Me.SankeyDiagramControl.Colorizer = New clsSankeyFFHColorizer
                Me.Analysis_Stop()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports, for the selected species, how many study sites and how much area fall into each
    ''' rating bucket for the selected period, written as one text column in the grid. The busy and
    ''' connection guards run only in non-DEBUG builds. The species, rating and region selections
    ''' must each be non-empty, or a warning is shown instead.
    ''' </summary>
    Public Sub DoTool_Anzahl_UG_Flaechen()
#If Not DEBUG Then
        If _DoWork Then Exit Sub
        If (_App.Database.OLEDBConnection Is Nothing = True) Then Exit Sub
#End If
        If Me.ID_Art = 0 Then
            MessageBox.Show("Bitte wählen Sie eine Art aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If (Me.Ratings.Count = 0) Then
                MessageBox.Show("Bitte wählen Sie mindestens einen Erhaltungszustand aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If (Me.BioGeoReg.Count = 0) Then
                    MessageBox.Show("Bitte wählen Sie mindestens eine Biogeographische Region aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    Me.Analysis_Start()
                    Me.SankeyDiagramControl.Visible = False
                    Me.GridControl.Visible = True
                    ' Refresh repaints the control so the switch from diagram to grid shows before
                    ' the long loop begins.
                    Me.Refresh()

                    ' Index 0 to 3 of UGs, Anzahl_FFH_UG and Flaeche_FFH_UG is the bucket: 0 when
                    ' no positive rating was found in the period, 1 to 3 for the lowest positive
                    ' rating found. The SortedList keeps site names in sorted order for the
                    ' listing.
                    Dim UGs(3) As SortedList(Of String, String)
                    For Index = 0 To 3
                        UGs(Index) = New SortedList(Of String, String)
                    Next
                    Dim Anzahl_FFH_UG(3) As Integer
                    Dim Flaeche_FFH_UG(3) As Double
                    Dim Flaeche_Gesamt As Double = 0.0
                    Dim Anzahl_Gesamt As Double = 0.0
                    Dim Art As clsArt
                    Dim KMon As clsFFHMonitoring
                    Dim KMon_Ort As clsFFHMonitoringOrt
                    Dim Bewertung As clsFFHStandardBewertung
                    Dim Found As Boolean
                    Dim Row As DataRow
                    Dim IDArts As List(Of Integer)

                    Art = New clsArt(_App, Me.ID_Art)

                    Dim dt As New DataTable
                    Dim col As DataColumn
                    ' The table has a single text column, "Auswertung", and each line of the
                    ' report is one row.
                    col = New DataColumn("Auswertung")

                    col.DataType = Type.GetType("System.String")
                    dt.Columns.Add(col)
                    IDArts = New List(Of Integer)
                    IDArts.Add(Me.ID_Art)
                    With Me.ProgressBar
                        .Value = 0
                        .Step = 1
                        .Minimum = 0
                        ' The maximum is the number of non-deleted type-12 geometry rows for the
                        ' species, as counted by GetNumTotal for this tool.
                        .Maximum = Me.GetNumTotal(clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen, IDArts, , , , )
                    End With
                    KMon = New clsFFHMonitoring(_App, Me.ID_Art, Me._Mode)
                    ' One pass per site of the species. The bar advances before any filter runs,
                    ' so skipped sites also count as steps.
                    For Index = 0 To KMon.FFHUGs_Art.Count - 1
                        ProgressBar.PerformStep()
                        ProgressBar.Refresh()
                        ' DoEvents lets the form process input, such as a cancel request, which is
                        ' checked right after. On cancel the grid keeps its previous content.
                        System.Windows.Forms.Application.DoEvents()
                        If CancelRequested Then
                            Me.Analysis_Stop()
                            Exit Sub
                        End If

                        KMon_Ort = KMon.FFHUGs_Art.Item(Index)
                        Dim iBewertung As Integer = 0
                        ' Sites not flagged for the selected period are skipped; a Period outside
                        ' 3 to 7 drops no site here.
                        Select Case Me.Period
                            Case 3
                                If KMon_Ort.Ort.Flag_FFHZeitraum_3 = False Then Continue For
                            Case 4
                                If KMon_Ort.Ort.Flag_FFHZeitraum_4 = False Then Continue For
                            Case 5
                                If KMon_Ort.Ort.Flag_FFHZeitraum_5 = False Then Continue For
                            Case 6
                                If KMon_Ort.Ort.Flag_FFHZeitraum_6 = False Then Continue For
                            Case 7
                                If KMon_Ort.Ort.Flag_FFHZeitraum_7 = False Then Continue For
                        End Select
                        ' A Bundesland of 0 or below means no filter by federal state.
                        If Me.Bundesland > 0 Then
                            If KMon_Ort.Ort.Bundesland_ID_Ort_FFH_BfN <> Me.Bundesland Then Continue For
                        End If
                        ' BioGeoReg must hold lowercase region names to match. A site whose region
                        ' is none of the three listed cases passes this filter.
                        Select Case KMon_Ort.Ort.BioGeoReg_ID_Ort_FFH_BfN
                            Case clsEnums.eBioGeogrRegion.Atlantisch
                                If Me.BioGeoReg.Contains("Atlantisch".ToLower) = False Then Continue For
                            Case clsEnums.eBioGeogrRegion.Kontinental
                                If Me.BioGeoReg.Contains("Kontinental".ToLower) = False Then Continue For
                            Case clsEnums.eBioGeogrRegion.Alpin
                                If Me.BioGeoReg.Contains("Alpin".ToLower) = False Then Continue For
                        End Select
                        ' Every year of the selected period is read, and iBewertung keeps the
                        ' smallest positive total. For example, yearly totals 0, 2, 3, 2 give 2,
                        ' and the value stays 0 when no year has a positive total.
                        Dim piStartJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(Me.Period)
                        Dim piEndJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Me.Period)
                        For Jahr As Integer = piStartJahr To piEndJahr
                            Bewertung = KMon_Ort.Standardbewertung(Jahr, clsEnums.eKBSGruppe.Gesamtbewertung_Jahr)
                            If Bewertung.Bewertung_Total > 0 Then
                                If (Bewertung.Bewertung_Total < iBewertung) Or iBewertung = 0 Then
                                    iBewertung = Bewertung.Bewertung_Total
                                End If
                            End If
                        Next

                        ' iBewertung must lie between 0 and 3 to index these arrays.
                        ' A trimmed name shared by two sites in the same bucket is listed once.
                        If Not UGs(iBewertung).ContainsKey(KMon_Ort.Ort.Ortsbezeichnung.Trim) Then UGs(iBewertung).Add(KMon_Ort.Ort.Ortsbezeichnung.Trim, KMon_Ort.Ort.Ortsbezeichnung.Trim)
                        ' Each counted site adds to its bucket and to the overall totals, so the
                        ' bucket counts sum to Anzahl_Gesamt and the bucket areas sum to
                        ' Flaeche_Gesamt.
                        Anzahl_FFH_UG(iBewertung) += 1
                        Flaeche_FFH_UG(iBewertung) += KMon_Ort.Ort.Area
                        Flaeche_Gesamt += KMon_Ort.Ort.Area
                        Anzahl_Gesamt += 1

                    Next
                    ' When at least one site passed the filters, buckets 1 to 3 are written for
                    ' whichever of A, B and C the user chose, then bucket 0 for "Ohne Angabe".
                    ' Otherwise a single message row is written.
                    If Anzahl_Gesamt > 0 Then
                        For i = 1 To 3

                            Found = False
                            Select Case i
                                Case 1
                                    ' Rating letter A maps to bucket 1, B to 2 and C to 3, and the
                                    ' same index selects the heading text from GetFFHRatingText.
                                    If Me.Ratings.Contains("A") Then Found = True
                                Case 2
                                    If Me.Ratings.Contains("B") Then Found = True
                                Case 3
                                    If Me.Ratings.Contains("C") Then Found = True
                            End Select
                            If Found Then
                                Row = dt.Rows.Add()
                                Row.Item("Auswertung") = "Erhaltungszustand: " & _App.NetObjects.Functions.GetFFHRatingText(i)
                                Row = dt.Rows.Add()
                                Row.Item("Auswertung") = "-----------------------"
                                Row = dt.Rows.Add()
                                ' The share of sites is formatted with "P"; for example, 3 of 12
                                ' gives 0.25 shown as a percent. Anzahl_Gesamt is above zero here,
                                ' so the division is defined.
                                Row.Item("Auswertung") = "Anzahl der Untersuchungsgebiete: " & Anzahl_FFH_UG(i) & " von " & Anzahl_Gesamt & " (" & (Anzahl_FFH_UG(i) / Anzahl_Gesamt).ToString("P") & ")"
                                ' The area line is left out when the sites' total area is zero,
                                ' which also avoids a division by zero.
                                If (Flaeche_Gesamt > 0) Then
                                    Row = dt.Rows.Add()
                                    Row.Item("Auswertung") = "Flächengröße: " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(Flaeche_FFH_UG(i), 0)) & " m² von " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(Flaeche_Gesamt, 0)) & " m² (" & (Flaeche_FFH_UG(i) / Flaeche_Gesamt).ToString("P") & ")"
                                End If
                                If UGs(i).Count > 0 Then
                                    Row = dt.Rows.Add()
                                    Row.Item("Auswertung") = "Untersuchungsgebiete: "
                                    For Each Ort As String In UGs(i).Keys
                                        Row = dt.Rows.Add()
                                        Row.Item("Auswertung") = " - " & Ort
                                    Next
                                End If
                                ' An empty row separates one rating block from the next.
                                Row = dt.Rows.Add()
                                Row.Item("Auswertung") = ""
                            End If
                        Next
                        ' Bucket 0 is written last, without a trailing blank row.
                        If Me.Ratings.Contains("Ohne Angabe") Then
                            Row = dt.Rows.Add()
                            Row.Item("Auswertung") = "Erhaltungszustand: " & _App.NetObjects.Functions.GetFFHRatingText(0)
                            Row = dt.Rows.Add()
                            Row.Item("Auswertung") = "-----------------------"
                            Row = dt.Rows.Add()
                            Row.Item("Auswertung") = "Anzahl der Untersuchungsgebiete: " & Anzahl_FFH_UG(0) & " von " & Anzahl_Gesamt & " (" & (Anzahl_FFH_UG(0) / Anzahl_Gesamt).ToString("P") & ")"
                            If (Flaeche_Gesamt > 0) Then
                                Row = dt.Rows.Add()
                                Row.Item("Auswertung") = "Flächengröße: " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(Flaeche_FFH_UG(0), 0)) & " m² von " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(Flaeche_Gesamt, 0)) & " m² (" & (Flaeche_FFH_UG(0) / Flaeche_Gesamt).ToString("P") & ")"
                            End If
                            If UGs(0).Count > 0 Then
                                Row = dt.Rows.Add()
                                Row.Item("Auswertung") = "Untersuchungsgebiete: "
                                For Each Ort As String In UGs(0).Keys
                                    Row = dt.Rows.Add()
                                    Row.Item("Auswertung") = " - " & Ort
                                Next
                            End If
                        End If

                    Else
                        Row = dt.Rows.Add()
                        ' The wording of the empty-result message depends on whether the control
                        ' runs in FFH management mode.
                        Select Case Me.Mode
                            Case clsEnums.eFFHMode.FFHManagement
                                Row.Item("Auswertung") = "keine FFH-Management Gebiete für den ausgewählten Zeitraum zugeweisen"
                            Case Else
                                Row.Item("Auswertung") = "keine FFH-Untersuchungsgebiete für den ausgewählten Zeitraum zugeweisen"
                        End Select
                    End If

                    With GridControl
                        .BeginUpdate()
                        ' On the first run only, the grid is bound to the FFHKBS master table and
                        ' then unbound again. _IsFirstLoad is then cleared, so later runs skip
                        ' this step.
                        If Me._IsFirstLoad Then

                            Dim masterData As New clsMasterData(_App, clsEnums.eMasterData.FFHKBS)

                            GridControl.DataSource = masterData.Dataset.Tables(0)
                            GridControl.DataSource = Nothing
                            _IsFirstLoad = False

                        End If

                        ' The style is applied before the new table is bound, and BeginUpdate and
                        ' EndUpdate bracket both so the grid redraws once.
                        Me.SetGridStyle()
                        Me.GridControl.SetDataSource(dt, False, True)
                        .EndUpdate(True)
                        .Refresh()
                    End With

                    Me.Analysis_Stop()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the number of steps used as a progress maximum, counted differently for each tool.
    ''' Art_Jahr_Zeitraum, Art_Jahr_Details and Anzahl_UG_Flächen read ID_Arts; Bestandsentwicklung, Sankey and MASSNAHMENBEARBEITUNG
    ''' read Orte. Passing Nothing for the list a tool reads fails.
    ''' </summary>
    Private Function GetNumTotal(ByVal Type As clsEnums.eFFHAnalysisTool, _
                                     Optional ByVal ID_Arts As List(Of Integer) = Nothing, _
                                     Optional ByVal StartJahr As Integer = 0, _
                                     Optional ByVal EndJahr As Integer = 0, _
                                     Optional ByVal UseParts As Boolean = False, _
                                     Optional ByVal Orte As List(Of String) = Nothing, _
                                     Optional ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Uninitialized) As Integer
        ' Num starts at 0, so MASSNAHMENDOKUMENTATION, MASSNAHMENAUSWERTUNG and any tool without a
        ' case return 0.
        Dim Num As Integer = 0
        Select Case Type
            ' Counts one step per year of StartJahr to EndJahr for each type-12 site of each
            ' species. With UseParts, the same per-year count is added for each non-blank child
            ' GUID. For example, 2 sites over 2018 to 2020 give 6, or 12 if each site has one
            ' child. With EndJahr below StartJahr, the year loops add nothing.
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                Dim sql As String
                Dim Ds As DataSet
                Dim GUID_OrtN As String
                Dim GUID_OrtNParts As String()
                For Each ID_Art As Integer In ID_Arts
                    'Monitoring
                    sql = "SELECT GUID_Ort AS GUID_Ort " & _
                                            "FROM tblGeometrie " & _
                                            "WHERE Flag_Deleted=0 AND GUID_Ort IN " & _
                                            "(SELECT GUID_Ort " & _
                                            "FROM tblGeometrieOrtstypen " & _
                                            "WHERE ID_Ortstyp IN (12)) " & _
                                            "AND ID_Art_FFH_BFN=" & ID_Art
                    Ds = Application.Database.GetDataset(sql)
                    For Each Row As DataRow In Ds.Tables(0).Rows
                        'Geometriezähler
                        For Jahr As Integer = StartJahr To EndJahr
                            Num += 1
                        Next
                        If UseParts Then
                            GUID_OrtN = Application.NetObjects.Functions.GetChildOrte(Row.Item("GUID_Ort").ToString, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)
                            ' GetChildOrte returns the child GUIDs as one comma-separated string.
                            ' Blank pieces from the split, such as an empty result, are not
                            ' counted.
                            GUID_OrtNParts = GUID_OrtN.Split(",")
                            For Each GUID_Ort As String In GUID_OrtNParts
                                If GUID_Ort.Trim <> "" Then
                                    'Parts Geometriezähler
                                    For Jahr As Integer = StartJahr To EndJahr
                                        Num += 1
                                    Next
                                End If
                            Next
                        End If
                    Next
                Next
            ' Only the first species in ID_Arts is read. Each site and each of its non-blank
            ' type-13 children adds one step, years are not counted, and children are counted
            ' whatever UseParts says.
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                If ID_Arts.Count = 0 Then Return 0
                Dim sql As String
                Dim Ds As DataSet
                Dim GUID_OrtN As String
                Dim GUID_OrtNParts As String()
                sql = "SELECT GUID_Ort AS GUID_Ort " & _
                                           "FROM tblGeometrie " & _
                                           "WHERE Flag_Deleted=0 AND GUID_Ort IN " & _
                                           "(SELECT GUID_Ort " & _
                                           "FROM tblGeometrieOrtstypen " & _
                                           "WHERE ID_Ortstyp IN (12)) " & _
                                           "AND ID_Art_FFH_BFN=" & ID_Arts(0)
                Ds = Application.Database.GetDataset(sql)
                For Each Row As DataRow In Ds.Tables(0).Rows
                    'Geometriezähler
                    Num += 1
                    GUID_OrtN = Application.NetObjects.Functions.GetChildOrte(Row.Item("GUID_Ort").ToString, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)
                    GUID_OrtNParts = GUID_OrtN.Split(",")
                    For Each GUID_Ort As String In GUID_OrtNParts
                        If GUID_Ort.Trim <> "" Then
                            'Parts Geometriezähler
                            Num += 1
                        End If
                    Next
                Next
            ' One step per non-deleted type-12 geometry row for each species; an empty list
            ' returns 0.
            Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                If ID_Arts.Count = 0 Then Return 0
                Dim sql As String
                Dim Ds As DataSet

                For Each ID_Art As Integer In ID_Arts
                    sql = "SELECT GUID_Ort FROM tblGeometrie " & _
                                           "WHERE Flag_Deleted=0 AND GUID_Ort IN " & _
                                           "(SELECT GUID_Ort " & _
                                           "FROM tblGeometrieOrtstypen " & _
                                           "WHERE ID_Ortstyp IN (12)) AND ID_Art_FFH_BfN=" & ID_Art
                    Ds = Application.Database.GetDataset(sql)
                    For Each Row As DataRow In Ds.Tables(0).Rows
                        Num += 1
                    Next
                Next

            ' Counts sites times years, inclusive of both ends; for example, 4 sites from 2019 to
            ' 2024 give 24.
            Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                If Orte.Count = 0 Then Return 0
                For Each GUID_Ort As String In Orte
                    For Jahr As Integer = StartJahr To EndJahr
                        Num += 1
                    Next
                Next
            ' Counted the same way as Bestandsentwicklung, sites times years. DoTool_Sankey passes
            ' the already adjusted StartJahr.
            Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                If Orte.Count = 0 Then Return 0
                For Each GUID_Ort As String In Orte
                    For Jahr As Integer = StartJahr To EndJahr
                        Num += 1
                    Next
                Next
            Case clsEnums.eFFHAnalysisTool.MASSNAHMENBEARBEITUNG
                ' One step per selected site, independent of years.
                Return Orte.Count
            Case clsEnums.eFFHAnalysisTool.MASSNAHMENDOKUMENTATION
                ' The Select has no cases, so this tool adds nothing to Num and the function
                ' returns 0.
                Select Case Me.TableModus
                    ' set aside: FFH_Analysis_5.eTableModus has no Karteikarte/Zaehlbogen in this version (both cases were empty)
'                    Case eTableModus.Karteikarte
'                    Case eTableModus.Zaehlbogen
                End Select
            Case clsEnums.eFFHAnalysisTool.MASSNAHMENAUSWERTUNG

        End Select
        Return Num
    End Function

End Class

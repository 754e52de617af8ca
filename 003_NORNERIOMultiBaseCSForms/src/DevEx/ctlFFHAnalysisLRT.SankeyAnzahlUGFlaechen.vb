' Two analyses for one habitat type (ID_LRT) run in this part of the control, each writing into
' one of two output controls. DoTool_Sankey counts, per study site, how the rating moves from one
' reporting period to the next, and feeds those counts as weighted links to SankeyDiagramControl.
' DoTool_Anzahl_UG_Flaechen takes the worst positive rating of each site within the selected
' period, tallies sites, names and areas per rating, and writes the report as text rows into
' GridControl. Both return early while _DoWork is set, when there is no database connection, or
' when EingabenGueltig rejects the inputs. Otherwise they wrap their work in Analysis_Start and
' Analysis_Stop, size ProgressBar from GetNumTotal and show only their own output control.
' BerichtszeitraumJahre and UGZeitraeume turn year ranges into period end years and filter those
' by the period flags set on a site.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Namespace DevEx

    Partial Public Class ctlFFHAnalysisLRT
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Fields"

#End Region

#Region "Analysis"

        ''' <summary>
        ''' Builds one flow per (start period, rating at start, rating one period later) and weights
        ''' it by how many site transitions fall on it. Each node label carries the period name, so
        ''' equal ratings in different periods become separate nodes and the diagram chains left to
        ''' right across the periods.
        ''' </summary>
        Public Sub DoTool_Sankey()

            Dim arPeriods() As String
            Dim lstSankeyData As New List(Of clsSankeyData)
            Dim oSankeyData As clsSankeyData
            Dim strLRT As String = ""
            Dim oFFHUG As clsFFHLRTMonitoringOrt
            Dim strItem As String = ""
            Dim Period As Integer
            Dim lstPeriods As New List(Of Integer)
            Dim intNumUGs As Integer = 0
            Dim oLRTs As New Dictionary(Of String, Integer)
            Dim oBewertungBegin As clsFFHStandardBewertung
            Dim oBewertungEnd As clsFFHStandardBewertung

            ' These guards return without calling Analysis_Start, so there is no Analysis_Stop to
            ' match yet.
            If _DoWork Then Return
            If _App.Database.OLEDBConnection Is Nothing Then Return
            If EingabenGueltig(eFFHLRTAnalysisTool.LRT_Sankey, Nothing) = False Then Return
            Call Analysis_Start()
            ' The Sankey view and the grid share one spot, so exactly one of them is made visible.
            GridControl.Visible = False
            SankeyDiagramControl.Visible = True

            strLRT = CStr(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, False))

            '---Periodenbasierte Analyse umstellen! 
            Me.StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.StartJahr)
            ' StartJahr has just been moved to the first year of its period, so the first period
            ' is covered in full. Years of one period map to the same number, and the Contains
            ' check keeps each period once, in ascending year order.
            For lngJahr As Integer = Me.StartJahr To Me.EndJahr
                Period = _App.NetObjects.Functions.GetFFHDataPeriodNumber(lngJahr)
                If lstPeriods.Contains(Period) Then Continue For
                lstPeriods.Add(Period)
            Next lngJahr
            ' One period gives no pair to compare, so the analysis is closed and the diagram keeps
            ' whatever data it had.
            If lstPeriods.Count < 2 Then
                Call Analysis_Stop()
                Return
            End If
            With ProgressBar
                .Position = 0
                .Properties.Step = 1
                .Properties.Minimum = 0
                .Properties.Maximum = Me.GetNumTotal(eFFHLRTAnalysisTool.LRT_Sankey, Nothing, Me.StartJahr, Me.EndJahr, False, Me.Orte, eBundeslaender.Alle)
            End With

            ' Sites come from Me.Orte, not from the database. intNumUGs counts the sites that are
            ' not excluded.
            For Each oOrt As String In Me.Orte
                If Me.IsUGAusgeschlossen(oOrt) Then Continue For
                intNumUGs = intNumUGs + 1
                oFFHUG = New clsFFHLRTMonitoringOrt(_App, ID_LRT, _Mode, oOrt)
                ' lngI starts at 1 so each step compares period lngI-1 with period lngI. For
                ' example, periods 4, 5 and 6 give two steps, 4 to 5 and 5 to 6, per site and
                ' rating group.
                For lngI As Integer = 1 To lstPeriods.Count - 1
                    Select Case Me.SanKeyMode
                        Case eFFHLRTSanKeyMode.Standardmittelwert
                            oBewertungBegin = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI - 1), eKBSLRTGruppe.Gesamt)
                            oBewertungEnd = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI), eKBSLRTGruppe.Gesamt)
                            ' The key holds the start period and both totals, for example "4|2|1".
                            ' Every site making the same change in the same step raises the same
                            ' counter by one.
                            strItem = lstPeriods.Item(lngI - 1) & "|" & oBewertungBegin.Bewertung_Total & "|" & oBewertungEnd.Bewertung_Total
                            If oLRTs.ContainsKey(strItem) = False Then oLRTs.Add(strItem, 0)
                            oLRTs.Item(strItem) = oLRTs.Item(strItem) + 1

                        ' This mode records three transitions per site and step, one per rating
                        ' group. A site can therefore add up to three to the totals, and in the
                        ' same key if the groups share ratings.
                        Case eFFHLRTSanKeyMode.Standardmittelwerte
                            oBewertungBegin = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI - 1), eKBSLRTGruppe.Vegetationstyp_Offenland)
                            oBewertungEnd = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI), eKBSLRTGruppe.Vegetationstyp_Offenland)
                            strItem = lstPeriods.Item(lngI - 1) & "|" & oBewertungBegin.Bewertung_Total & "|" & oBewertungEnd.Bewertung_Total
                            If oLRTs.ContainsKey(strItem) = False Then oLRTs.Add(strItem, 0)
                            oLRTs.Item(strItem) = oLRTs.Item(strItem) + 1

                            oBewertungBegin = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI - 1), eKBSLRTGruppe.Vegetationsstruktur)
                            oBewertungEnd = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI), eKBSLRTGruppe.Vegetationsstruktur)
                            strItem = lstPeriods.Item(lngI - 1) & "|" & oBewertungBegin.Bewertung_Total & "|" & oBewertungEnd.Bewertung_Total
                            If oLRTs.ContainsKey(strItem) = False Then oLRTs.Add(strItem, 0)
                            oLRTs.Item(strItem) = oLRTs.Item(strItem) + 1

                            oBewertungBegin = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI - 1), eKBSLRTGruppe.Lebensraum_natürlich)
                            oBewertungEnd = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI), eKBSLRTGruppe.Lebensraum_natürlich)
                            strItem = lstPeriods.Item(lngI - 1) & "|" & oBewertungBegin.Bewertung_Total & "|" & oBewertungEnd.Bewertung_Total
                            If oLRTs.ContainsKey(strItem) = False Then oLRTs.Add(strItem, 0)
                            oLRTs.Item(strItem) = oLRTs.Item(strItem) + 1
                        Case eFFHLRTSanKeyMode.Vegetationstyp
                            oBewertungBegin = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI - 1), eKBSLRTGruppe.Vegetationstyp_Offenland)
                            oBewertungEnd = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI), eKBSLRTGruppe.Vegetationstyp_Offenland)
                            strItem = lstPeriods.Item(lngI - 1) & "|" & oBewertungBegin.Bewertung_Total & "|" & oBewertungEnd.Bewertung_Total
                            If oLRTs.ContainsKey(strItem) = False Then oLRTs.Add(strItem, 0)
                            oLRTs.Item(strItem) = oLRTs.Item(strItem) + 1
                        Case eFFHLRTSanKeyMode.Vegetationsstruktur
                            oBewertungBegin = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI - 1), eKBSLRTGruppe.Vegetationsstruktur)
                            oBewertungEnd = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI), eKBSLRTGruppe.Vegetationsstruktur)
                            strItem = lstPeriods.Item(lngI - 1) & "|" & oBewertungBegin.Bewertung_Total & "|" & oBewertungEnd.Bewertung_Total
                            If oLRTs.ContainsKey(strItem) = False Then oLRTs.Add(strItem, 0)
                            oLRTs.Item(strItem) = oLRTs.Item(strItem) + 1
                        Case eFFHLRTSanKeyMode.Lebensraum
                            oBewertungBegin = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI - 1), eKBSLRTGruppe.Lebensraum_natürlich)
                            oBewertungEnd = oFFHUG.StandardbewertungPeriod(lstPeriods.Item(lngI), eKBSLRTGruppe.Lebensraum_natürlich)
                            strItem = lstPeriods.Item(lngI - 1) & "|" & oBewertungBegin.Bewertung_Total & "|" & oBewertungEnd.Bewertung_Total
                            If oLRTs.ContainsKey(strItem) = False Then oLRTs.Add(strItem, 0)
                            oLRTs.Item(strItem) = oLRTs.Item(strItem) + 1

                    End Select

                Next lngI
            Next 'Ort
            ' Each dictionary entry becomes one link. The key is split back into start period,
            ' start rating and end rating.
            For Each oItem As KeyValuePair(Of String, Integer) In oLRTs
                strItem = oItem.Key
                arPeriods = strItem.Split("|"c)
                oSankeyData = New clsSankeyData
                With oSankeyData
                    Dim Entwicklungsstadiumtext As String = Me.Application.NetObjects.Functions.GetFFHBewertungText(CInt(arPeriods(1)))
                    ' A blank rating text becomes "-", so unrated sites still get a visible node
                    ' with a non-empty label.
                    If Entwicklungsstadiumtext.Trim = "" Then Entwicklungsstadiumtext = "-"
                    .OldItem = Entwicklungsstadiumtext & " (" & Me.Application.NetObjects.Functions.GetFFHDataPeriodName(CInt(arPeriods(0))) & ")"

                    Dim Entwicklungsstadiumtextafterword As String = Me.Application.NetObjects.Functions.GetFFHBewertungText(CInt(arPeriods(2)))
                    If Entwicklungsstadiumtextafterword.Trim = "" Then Entwicklungsstadiumtextafterword = "-"
                    ' The target period is the start period number plus one, not read from
                    ' lstPeriods. For key "4|2|1" with count 3, the link runs from text(2) in
                    ' period 4 to text(1) in period 5 with weight 3.
                    .NewItem = Entwicklungsstadiumtextafterword & " (" & Me.Application.NetObjects.Functions.GetFFHDataPeriodName(CInt(CDbl(arPeriods(0)) + 1)) & ")"
                    .Count = oItem.Value
                End With
                lstSankeyData.Add(oSankeyData)
            Next
            ' The member names must match the property names of clsSankeyData, because the control
            ' reads source, target and weight from them by name.
            SankeyDiagramControl.SourceDataMember = "OldItem"
            SankeyDiagramControl.TargetDataMember = "NewItem"
            SankeyDiagramControl.WeightDataMember = "Count"
            SankeyDiagramControl.DataSource = lstSankeyData
            SankeyDiagramControl.NodeLabel.TextOrientation = DevExpress.XtraCharts.TextOrientation.Horizontal
            ' The node order and the colours come from these two classes, which are applied on
            ' every run.
            SankeyDiagramControl.NodeComparer = New clsSankeyFFHDataNodeComparer
            SankeyDiagramControl.Colorizer = New clsSankeyFFHColorizer()

            Call Analysis_Stop()

        End Sub

        ''' <summary>
        ''' Only sites linked to ID_LRT through clsFFHLRTMonitoring are counted, after the
        ''' exclusion, period-flag, state and region filters. Each site is placed in the bucket of
        ''' its lowest positive rating over the years of Me.Period, or in bucket 0 if it has none.
        ''' </summary>
        Public Sub DoTool_Anzahl_UG_Flaechen()

            Dim oDS As System.Data.DataTable
            Dim oCol As System.Data.DataColumn
            Dim oRow As System.Data.DataRow
            ' Index 0 holds sites without a rating and 1 to 3 the rated buckets. The tallies,
            ' names and areas share this index.
            Dim oReportAnzahlLRTs(3) As SortedList(Of String, String)
            Dim intAnzahlLRTs(3) As Integer
            Dim dLRTFlaechen(3) As Double
            Dim oLRT As clsFFHLRTMonitoring
            Dim oFFHUG As clsFFHLRTMonitoringOrt
            Dim dblFlaecheNow As Double = 0
            Dim dblFlaecheNowGes As Double = 0
            Dim dblFlaechen_Total As Double = 0
            Dim oStandardbewertung As clsFFHStandardBewertung
            Dim intBewertungLRT_Total As Integer
            Dim bAddRating As Boolean
            Dim lngJahrVon As Integer
            Dim lngJahrBis As Integer


            If _DoWork Then Return
            If _App.Database.OLEDBConnection Is Nothing Then Return
            If EingabenGueltig(eFFHLRTAnalysisTool.LRT_Anzahl_nach_Erhaltungszustand, Nothing) = False Then Return
            Call Analysis_Start()
            GridControl.Visible = True
            SankeyDiagramControl.Visible = False
            ' Refresh shows the changed visibility before the long loop starts.
            Me.Refresh()

            For lngI As Integer = 0 To 3
                oReportAnzahlLRTs(lngI) = New SortedList(Of String, String)
                intAnzahlLRTs(lngI) = 0
                dLRTFlaechen(lngI) = 0
            Next lngI

            ' The report is a single string column. Every heading, figure and name becomes its own
            ' row.
            oDS = New System.Data.DataTable
            oCol = New System.Data.DataColumn("Auswertung")
            oCol.DataType = System.Type.GetType("System.String")
            oDS.Columns.Add(oCol)
            Dim IDs As New List(Of Integer)
            IDs.Add(ID_LRT)

            With ProgressBar
                .Position = 0
                .Properties.Step = 1
                .Properties.Minimum = 0
                .Properties.Maximum = Me.GetNumTotal(eFFHLRTAnalysisTool.LRT_Anzahl_nach_Erhaltungszustand, IDs)
            End With

            oLRT = New clsFFHLRTMonitoring(_App, ID_LRT, _Mode)
            ' The progress bar moves once per linked site, including sites that are skipped, so
            ' its maximum from GetNumTotal is one per site.
            For lngFFHUG As Integer = 0 To oLRT.FFHUGs_LRT.Count - 1
                ProgressBar.Position += ProgressBar.Properties.Step
                ProgressBar.Refresh()
                System.Windows.Forms.Application.DoEvents()
                ' DoEvents lets a cancel click be handled. Stopping here discards the partial
                ' tallies and leaves the grid unchanged.
                If CancelRequested Then
                    Call Analysis_Stop()
                    Return
                End If
                oFFHUG = oLRT.FFHUGs_LRT.Item(lngFFHUG)
                If Me.IsUGAusgeschlossen(oFFHUG.Ort.GUID_Ort) Then Continue For
                ' The total is reset per site. 0 means no positive rating has been found yet.
                intBewertungLRT_Total = 0

                '------------------------------------------------------------------------------------------------------------------
                '18.05.2023: Check, ob der LRT im ausgewählten Berichtszeitraum an diesem Ort vorkommt
                Select Case Me.Period
                    ' Only periods 3 to 7 have flags here. For any other value of Me.Period, no
                    ' site is dropped by this check.
                    Case 3
                        If oFFHUG.Ort.Flag_FFHZeitraum_3 = False Then Continue For
                    Case 4
                        If oFFHUG.Ort.Flag_FFHZeitraum_4 = False Then Continue For
                    Case 5
                        If oFFHUG.Ort.Flag_FFHZeitraum_5 = False Then Continue For
                    Case 6
                        If oFFHUG.Ort.Flag_FFHZeitraum_6 = False Then Continue For
                    Case 7
                        If oFFHUG.Ort.Flag_FFHZeitraum_7 = False Then Continue For
                End Select

                ' A Bundesland of 0 or less means no state filter.
                If Me.Bundesland > 0 Then
                    If oFFHUG.Ort.Bundesland_ID_Ort_FFH_BfN <> Me.Bundesland Then Continue For
                End If
                ' Me.BioGeoReg is compared with lower-case region names, so it has to hold
                ' lower-case entries. Sites in other regions pass unfiltered.
                Select Case oFFHUG.Ort.BioGeoReg_ID_Ort_FFH_BfN
                    Case eBioGeogrRegion.Atlantisch
                        If Me.BioGeoReg.Contains("Atlantisch".ToLower) = False Then Continue For
                    Case eBioGeogrRegion.Kontinental
                        If Me.BioGeoReg.Contains("Kontinental".ToLower) = False Then Continue For
                    Case eBioGeogrRegion.Alpin
                        If Me.BioGeoReg.Contains("Alpin".ToLower) = False Then Continue For
                End Select

                lngJahrVon = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(Me.Period)
                lngJahrBis = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Me.Period)

                ' Every year of the period is read, and the smallest positive total is kept. For
                ' example, yearly totals 2, 0 and 3 give 2, and all zeros keep 0.
                For lngJahr As Integer = lngJahrVon To lngJahrBis

                    oStandardbewertung = oFFHUG.Standardbewertung(lngJahr, eKBSLRTGruppe.Gesamt)
                    If oStandardbewertung.Bewertung_Total > 0 Then
                        If oStandardbewertung.Bewertung_Total < intBewertungLRT_Total Or intBewertungLRT_Total = 0 Then
                            intBewertungLRT_Total = oStandardbewertung.Bewertung_Total
                        End If
                    End If
                Next
                ' The arrays are indexed by rating, so only values 0 to 3 fit. A name already
                ' listed is not added again, so two sites with the same trimmed name are listed
                ' once.
                If oReportAnzahlLRTs(intBewertungLRT_Total).ContainsKey(oFFHUG.Ort.Ortsbezeichnung.Trim) = False Then oReportAnzahlLRTs(intBewertungLRT_Total).Add(oFFHUG.Ort.Ortsbezeichnung.Trim, oFFHUG.Ort.Ortsbezeichnung.Trim)
                intAnzahlLRTs(intBewertungLRT_Total) = intAnzahlLRTs(intBewertungLRT_Total) + 1
                '---- LRT Fläche

                dblFlaecheNow = oLRT.FFHUGs_LRT.GetLRTArea(oFFHUG.GUID_Ort, Jahr)
                ' If no habitat area is recorded for Jahr, the whole site area is used, so the
                ' site still adds to the area sums.
                If dblFlaecheNow = 0 Then dblFlaecheNow = oFFHUG.Ort.Area
                dLRTFlaechen(intBewertungLRT_Total) = dLRTFlaechen(intBewertungLRT_Total) + dblFlaecheNow
                dblFlaechen_Total = dblFlaechen_Total + dblFlaecheNow
                ' Despite its Double type, this is a count of included sites. It is the divisor
                ' for every count share below.
                dblFlaecheNowGes = dblFlaecheNowGes + 1
            Next lngFFHUG

            ' A zero count would make the shares below divide by zero, so that case shows only a
            ' message row instead.
            If dblFlaecheNowGes > 0 Then
                ' Buckets 1, 2 and 3 are printed as ratings A, B and C, each only if the matching
                ' letter is selected in Ratings.
                For i As Integer = 1 To 3
                    bAddRating = False
                    Select Case i
                        Case 1
                            If Ratings.Contains("A") Then bAddRating = True
                        Case 2
                            If Ratings.Contains("B") Then bAddRating = True
                        Case 3
                            If Ratings.Contains("C") Then bAddRating = True
                    End Select

                    If bAddRating Then

                        oRow = oDS.Rows.Add
                        oRow("Auswertung") = "Erhaltungszustand: " & _App.NetObjects.Functions.GetFFHRatingText(i)
                        oRow = oDS.Rows.Add
                        oRow("Auswertung") = "-----------------------"

                        oRow = oDS.Rows.Add
                        ' The share is count divided by included sites. For example, 2 of 5 gives
                        ' 0.4, which the P format shows as a percentage.
                        oRow("Auswertung") = "Anzahl der Untersuchungsgebiete: " & intAnzahlLRTs(i) & " von " &
                                             dblFlaecheNowGes & " (" & (intAnzahlLRTs(i) / dblFlaecheNowGes).ToString("P") & ")"

                        ' The area line is left out when all areas summed to 0, which avoids
                        ' dividing by zero.
                        If dblFlaechen_Total > 0 Then
                            oRow = oDS.Rows.Add
                            oRow("Auswertung") = "Flächengröße: " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(dLRTFlaechen(i), 0)) &
                                                 " m² von " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(dblFlaechen_Total, 0)) & " m² (" & (dLRTFlaechen(i) / dblFlaechen_Total).ToString("P") & ")"
                        End If

                        ' Names come from a SortedList, so they are listed alphabetically and each
                        ' name appears once, while the count above counts every site.
                        If oReportAnzahlLRTs(i).Count > 0 Then
                            oRow = oDS.Rows.Add
                            oRow("Auswertung") = "Untersuchungsgebiete: "
                            For Each strLRT As String In oReportAnzahlLRTs(i).Keys
                                oRow = oDS.Rows.Add
                                oRow("Auswertung") = " - " & strLRT
                            Next
                        End If

                        ' A blank row separates the rating blocks.
                        oRow = oDS.Rows.Add

                        oRow("Auswertung") = ""
                    End If


                Next i

                ' Bucket 0 is printed last and only when "Ohne Angabe" is selected. It ends
                ' without a trailing blank row.
                If Ratings.Contains("Ohne Angabe") Then

                    oRow = oDS.Rows.Add
                    oRow("Auswertung") = "Erhaltungszustand: " & _App.NetObjects.Functions.GetFFHRatingText(0)
                    oRow = oDS.Rows.Add
                    oRow("Auswertung") = "-----------------------"

                    oRow = oDS.Rows.Add
                    oRow("Auswertung") = "Anzahl der Untersuchungsgebiete: " & intAnzahlLRTs(0) & " von " &
                                         dblFlaecheNowGes & " (" & (intAnzahlLRTs(0) / dblFlaecheNowGes).ToString("P") & ")"

                    If dblFlaechen_Total > 0 Then
                        oRow = oDS.Rows.Add
                        oRow("Auswertung") = "Flächengröße: " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(dLRTFlaechen(0), 0)) &
                                             " m² von " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(dblFlaechen_Total, 0)) & " m² (" & (dLRTFlaechen(0) / dblFlaechen_Total).ToString("P") & ")"
                    End If

                    If oReportAnzahlLRTs(0).Count > 0 Then
                        oRow = oDS.Rows.Add
                        oRow("Auswertung") = "Untersuchungsgebiete: "
                        For Each strLRT As String In oReportAnzahlLRTs(0).Keys
                            oRow = oDS.Rows.Add
                            oRow("Auswertung") = " - " & strLRT
                        Next
                    End If
                End If

            Else
                ' The wording depends on Me.Mode: management areas in Bewertung mode, study sites
                ' otherwise.
                oRow = oDS.Rows.Add
                Select Case Me.Mode
                    Case eFFHMode.Bewertung
                        oRow("Auswertung") = "keine FFH-Management Gebiete für den ausgewählten Zeitraum zugewiesen"
                    Case Else
                        oRow("Auswertung") = "keine FFH-Untersuchungsgebiete für den ausgewählten Zeitraum zugewiesen"
                End Select
            End If

            Me.GridControl.BeginUpdate()

            ' On the first run only, the grid is bound once to the master-data table and then
            ' unbound, before the report table is set. _IsFirstLoad is cleared so later runs skip
            ' this step.
            If _IsFirstLoad Then
                Dim oMasterData As New BaseClasses.clsMasterData(Me._App, BaseClasses.clsEnums.eMasterData.FFHAnalyseFlaecheAnzahlLRT)
                GridControl.DataSource = oMasterData.Dataset.Tables(0)
                GridControl.DataSource = Nothing
                _IsFirstLoad = False
            End If

            Call SetGridStyle()
            ' The style is set before the data is bound, and the bind happens inside BeginUpdate
            ' and EndUpdate so the grid redraws once.
            GridControl.SetDataSource(oDS, False, True)

            Me.GridControl.EndUpdate(True)
            Me.GridControl.SpaltenbreitenAutomatischAnpassen(400)

            GridControl.Refresh()

            Call Analysis_Stop()

        End Sub
        ''' <summary>
        ''' Returns the number of progress steps the chosen analysis will make, so callers can set
        ''' ProgressBar.Maximum. The count follows the analysis type, and types without a case here
        ''' give 0.
        ''' </summary>
        Private Function GetNumTotal([Type] As eFFHLRTAnalysisTool,
                                     Optional ByVal ID_LRTs As List(Of Integer) = Nothing,
                                     Optional ByVal StartJahr As Integer = 0,
                                     Optional ByVal EndJahr As Integer = 0,
                                     Optional ByVal UseParts As Boolean = False,
                                     Optional ByVal Orte As List(Of String) = Nothing,
                                     Optional ByVal Bundesland As eBundeslaender = eBundeslaender.Alle) As Integer

            Dim intReturn As Integer = 0
            Dim strSQL As String
            Dim oDS As DataSet
            Dim strFFHUGs_Parts() As String

            Select Case [Type]
                Case eFFHLRTAnalysisTool.LRT_Anzahl_nach_Entwicklungsstadium

                    ' For this type ID_LRTs must be given. Every site of type 12 with the habitat,
                    ' excluding deleted ones, adds one step per year.
                    For Each oID_LRT As Integer In ID_LRTs
                        strSQL = "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_LRT_FFH_BFN=" & oID_LRT
                        oDS = Me.Application.Database.GetDataset(strSQL)
                        For Each oRowUG As Data.DataRow In oDS.Tables(0).Rows

                            ' This loop adds EndJahr - StartJahr + 1 steps, or none when EndJahr
                            ' is before StartJahr. For example, 2019 to 2024 adds 6.
                            For lngJahr As Integer = StartJahr To EndJahr
                                intReturn = intReturn + 1
                            Next lngJahr

                            ' With UseParts, each non-blank child part of type 13 adds the same
                            ' number of years again. Blank entries from the comma split are
                            ' skipped.
                            If UseParts Then
                                strFFHUGs_Parts = Me.Application.NetObjects.Functions.GetChildOrte(oRowUG("GUID_Ort").ToString, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False).Split(","c)
                                For Each strGUID_UG_TF As String In strFFHUGs_Parts
                                    If strGUID_UG_TF.Trim = "" Then Continue For
                                    For lngJahr As Integer = StartJahr To EndJahr
                                        intReturn = intReturn + 1
                                    Next lngJahr
                                Next
                            End If
                        Next oRowUG
                    Next oID_LRT

                ' Only the first ID in the list is used. Each site adds one step, and each of its
                ' non-blank parts adds one more, with no per-year factor.
                Case eFFHLRTAnalysisTool.LRT_spezifische_Merkmale
                    If ID_LRTs.Count = 0 Then Return 0
                    strSQL = "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_LRT_FFH_BFN=" & ID_LRTs.Item(0)
                    oDS = Me.Application.Database.GetDataset(strSQL)

                    For Each oRowUG As Data.DataRow In oDS.Tables(0).Rows
                        intReturn = intReturn + 1  'wegen des Jahres

                        strFFHUGs_Parts = Me.Application.NetObjects.Functions.GetChildOrte(oRowUG("GUID_Ort").ToString, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False).Split(","c)
                        For Each strGUID_UG_TF As String In strFFHUGs_Parts
                            If strGUID_UG_TF.Trim = "" Then Continue For
                            intReturn = intReturn + 1
                        Next
                    Next oRowUG
                ' One step per site for each listed habitat. This matches
                ' DoTool_Anzahl_UG_Flaechen, which steps once per linked site.
                Case eFFHLRTAnalysisTool.LRT_Anzahl_nach_Erhaltungszustand
                    If ID_LRTs.Count = 0 Then Return 0
                    For Each oID_LRT As Integer In ID_LRTs
                        strSQL = "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_LRT_FFH_BfN=" & oID_LRT
                        oDS = Me.Application.Database.GetDataset(strSQL)
                        For Each oRowUG As Data.DataRow In oDS.Tables(0).Rows
                            intReturn = intReturn + 1  'wegen des Jahres
                        Next oRowUG
                    Next oID_LRT
                ' Orte must be given. Each site adds one step per year.
                Case eFFHLRTAnalysisTool.LRT_Flaeche_kumuliert
                    If Orte.Count = 0 Then Return 0

                    For Each sOrtGUID As String In Orte

                        For lngJahr As Integer = StartJahr To EndJahr
                            intReturn = intReturn + 1
                        Next
                    Next

                ' This type returns directly with one step per site.
                Case eFFHLRTAnalysisTool.LRT_FL_Nachweisgrenze_Anzahl_entopische_Punktpflanzenart
                    Return Orte.Count
                ' These two types fall through with nothing added, so they return 0.
                Case eFFHLRTAnalysisTool.LRT_Flaeche_bewertet

                Case eFFHLRTAnalysisTool.LRT_Flaeche_bewertet_mit_Flächennachweis

            End Select


            Return intReturn

        End Function

        ''' <summary>
        ''' Maps a year range to the end year of each reporting period it touches, in ascending
        ''' period order.
        ''' </summary>
        Private Function BerichtszeitraumJahre(JahrVon As Integer, JahrBis As Integer) As List(Of Integer)

            Dim arReturn As New List(Of Integer)
            Dim VonPeriodeIndex As Integer
            Dim BisPeriodenIndex As Integer
            VonPeriodeIndex = _App.NetObjects.Functions.GetFFHDataPeriodNumber(JahrVon)
            BisPeriodenIndex = JahrBis
            ' BisPeriodenIndex first holds the year itself and is then replaced by a period
            ' number. If JahrBis is not after JahrVon, only JahrVon's period is returned.
            BisPeriodenIndex = If(BisPeriodenIndex > JahrVon, _App.NetObjects.Functions.GetFFHDataPeriodNumber(JahrBis), VonPeriodeIndex)

            ' When the end period number is below the start, the loop does not run and the list
            ' comes back empty.
            For i As Integer = VonPeriodeIndex To BisPeriodenIndex
                arReturn.Add(_App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i))
            Next

            Return arReturn

        End Function
        ''' <summary>
        ''' Keeps, in input order, those period years whose period is flagged for the site. The
        ''' input can be a list such as the one BerichtszeitraumJahre returns.
        ''' </summary>
        Private Function UGZeitraeume(oOrt As clsOrt, oPeriodenJahre As List(Of Integer)) As List(Of Integer)

            Dim arReturn As New List(Of Integer)
            Dim flagandreport As Boolean
            For Each iPeriodeJahr As Integer In oPeriodenJahre
                ' Each year is mapped back to its period number. That number selects the matching
                ' Flag_FFHZeitraum property.
                Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(iPeriodeJahr)

                    Case 3
                        flagandreport = oOrt.Flag_FFHZeitraum_3
                    Case 4
                        flagandreport = oOrt.Flag_FFHZeitraum_4
                    Case 5
                        flagandreport = oOrt.Flag_FFHZeitraum_5
                    Case 6
                        flagandreport = oOrt.Flag_FFHZeitraum_6
                    Case 7
                        flagandreport = oOrt.Flag_FFHZeitraum_7
                    ' Periods outside 3 to 7 have no flag, so their years are always dropped.
                    Case Else
                        flagandreport = False
                End Select

                If flagandreport Then arReturn.Add(iPeriodeJahr)
            Next

            Return arReturn

        End Function

#End Region


    End Class

End Namespace

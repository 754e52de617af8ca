' Builds two FFH analysis outputs on this control and sets the size of their progress bars.
' DoTool_Sankey counts, for each site in Orte, how a rating moved between each pair of
' neighbouring assessment periods and binds these flows to the Sankey diagram.
' DoTool_Anzahl_UG_Flaechen puts each monitoring site of the chosen Art into the bucket of its
' best rating within Period, then writes counts, area shares and site names into a one-column grid
' table. Both methods stop early while _DoWork is set, when there is no database connection or
' when the inputs fail validation, and they wrap their work in Analysis_Start and Analysis_Stop.
' GetNumTotal gives the progress-bar maximum by counting sites for each tool type, and
' BerichtszeitraumJahre turns a year span into the end years of its periods.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_5
Imports NORNERIO.Standard.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components

Namespace DevEx


    Partial Public Class ctlFFHAnalysis
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        '#########################################################################
        '#########################################################################
        '## Tool-Sankey

        Public Sub DoTool_Sankey()
            ' Tool 9
            ' Sankey-Diagramm

            Dim lstData As New List(Of clsSankeyData)
            Dim objData As clsSankeyData
            Dim objArt As clsArt
            Dim intPeriodNo, intPeriodYear As Integer
            Dim lst_Peridod As New List(Of Integer)
            Dim intCount As Integer = 0
            Dim objOrt As clsFFHMonitoringOrt
            ' Counts sites per rating transition under the key "sourcePeriod|oldRating|newRating".
            ' For example, "5|2|3" with value 4 means four sites went from rating 2 in period 5 to
            ' rating 3 in the next listed period.
            Dim dic_KBS_Year As New Dictionary(Of String, Integer)
            Dim str_Key As String = ""
            Dim str_Value As String = ""
            Dim strCompare, strActual As String
            Dim objKBSAlt, objKBSNeu As clsFFHStandardBewertung


            ' Abbruch, falls kein Arbeitsverzeichnis existiert
            If _DoWork Then Exit Sub
            ' These checks run before Analysis_Start, so leaving here needs no Analysis_Stop call.
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            If Not EingabenGueltig(eFFHAnalysisTool.Sankey, Nothing) Then Exit Sub

            ' Vorbereitungen starten
            Call Analysis_Start()

            ' Tabelle verbergen
            GridControl.Visible = False
            ' This tool shows the Sankey diagram and hides the grid; DoTool_Anzahl_UG_Flaechen
            ' does the reverse.
            SankeyDiagramControl.Visible = True

            ' Daten der Art auslesen
            objArt = New clsArt(_App, ID_Art)

            ' Liste der Perioden auflösen
            StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(StartJahr)
            ' StartJahr has just been moved back to the first year of its period. Each year up to
            ' EndJahr is then mapped to its period number, and the Contains check keeps each
            ' period once, so the list holds distinct periods in year order.
            For i As Integer = StartJahr To EndJahr
                intPeriodNo = _App.NetObjects.Functions.GetFFHDataPeriodNumber(i)
                If lst_Peridod.Contains(intPeriodNo) Then Continue For
                lst_Peridod.Add(intPeriodNo)
            Next


            ' Mindestans zwei Daten für einen Vergleich notwendig
            If lst_Peridod.Count < 2 Then
                ' Abbruch
                Call Analysis_Stop()
                ' With fewer than two periods there is no pair to compare. Analysis_Stop is still
                ' needed here because Analysis_Start has already run.
                Exit Sub
            End If


            ' Progressbar
            With ProgressBar
                .Position = 0
                .Properties.Step = 1
                .Properties.Minimum = 0
                ' The Sankey case of GetNumTotal gives Orte.Count times the number of years from
                ' the adjusted StartJahr to EndJahr, and this matches the per-site step in the
                ' loop below.
                .Properties.Maximum = GetNumTotal(eFFHAnalysisTool.Sankey, Nothing, StartJahr, EndJahr, False, Orte)
            End With

            For Each strGUIDOrt As String In Orte
                ' The bar moves by one full year range per site before the exclusion check.
                ' Excluded sites therefore still advance it, and after the last site the position
                ' equals the maximum set above.
                ProgressBar.Position = ProgressBar.Position + (EndJahr - StartJahr + 1) * ProgressBar.Properties.Step
                ProgressBar.Refresh()
                If IsUGAusgeschlossen(strGUIDOrt) Then Continue For

                intCount = intCount + 1

                ' Objekte generieren

                objOrt = New clsFFHMonitoringOrt(_App, ID_Art, _Mode, strGUIDOrt)


                ' p starts at 1, so each pass pairs period p-1 with period p. Periods [5, 6, 7]
                ' give the pairs (5,6) and (6,7).
                For p As Integer = 1 To lst_Peridod.Count - 1
                    Select Case SanKeyMode

                        ' Total mode adds one flow per site and period pair, taken from the
                        ' overall rating.
                        Case eFFHSanKeyMode.Total

                            ' BewertungsPeridoe 1 
                            objKBSAlt = objOrt.get_StandardbewertungPeriod(lst_Peridod(p - 1), eKBSGruppe.GesamtBewertung)

                            ' BewertungsPeridoe 2 
                            objKBSNeu = objOrt.get_StandardbewertungPeriod(lst_Peridod(p), eKBSGruppe.GesamtBewertung)

                            ' The earlier period leads the key, so the same rating change in
                            ' different period pairs stays a separate flow; the chart step below
                            ' splits the key again on "|".
                            str_Key = lst_Peridod(p - 1).ToString + "|" + objKBSAlt.Bewertung_Total.ToString + "|" + objKBSNeu.Bewertung_Total.ToString

                            ' A new key is first added with 0 and then incremented, so its value
                            ' always equals the number of times that transition occurred.
                            If dic_KBS_Year.ContainsKey(str_Key) = False Then dic_KBS_Year.Add(str_Key, 0)

                            dic_KBS_Year(str_Key) += 1

                        ' KBS mode adds three flows per site and period pair (Arten, LRT and
                        ' Beeintraechtigungen) into the same dictionary. Equal keys from different
                        ' groups add up: a site rated 2 then 2 in all three groups adds 3 to
                        ' "5|2|2".
                        Case eFFHSanKeyMode.KBS

                            ' Arten
                            ' BewertungsPeridoe 1 Art
                            objKBSAlt = objOrt.get_StandardbewertungPeriod(lst_Peridod(p - 1), eKBSGruppe.Arten)

                            ' BewertungsPeridoe 2 Art
                            objKBSNeu = objOrt.get_StandardbewertungPeriod(lst_Peridod(p), eKBSGruppe.Arten)

                            str_Key = lst_Peridod(p - 1).ToString + "|" + objKBSAlt.Bewertung_Total.ToString + "|" + objKBSNeu.Bewertung_Total.ToString

                            If dic_KBS_Year.ContainsKey(str_Key) = False Then dic_KBS_Year.Add(str_Key, 0)

                            dic_KBS_Year(str_Key) += 1

                            ' Lebensraumtypische Habitatstrukturen
                            ' BewertungsPeridoe 1  Lebensraumtypische Habitatstrukturen
                            objKBSAlt = objOrt.get_StandardbewertungPeriod(lst_Peridod(p - 1), eKBSGruppe.LRT)

                            ' BewertungsPeridoe 2 Lebensraumtypische Habitatstrukturen
                            objKBSNeu = objOrt.get_StandardbewertungPeriod(lst_Peridod(p), eKBSGruppe.LRT)

                            str_Key = lst_Peridod(p - 1).ToString + "|" + objKBSAlt.Bewertung_Total.ToString + "|" + objKBSNeu.Bewertung_Total.ToString

                            If dic_KBS_Year.ContainsKey(str_Key) = False Then dic_KBS_Year.Add(str_Key, 0)

                            dic_KBS_Year(str_Key) += 1

                            ' Beeinträchtigungen
                            ' BewertungsPeridoe 1 Beeinträchtigungen
                            objKBSAlt = objOrt.get_StandardbewertungPeriod(lst_Peridod(p - 1), eKBSGruppe.Beeintraechtigungen)

                            ' BewertungsPeridoe 2 Beeinträchtigungen
                            objKBSNeu = objOrt.get_StandardbewertungPeriod(lst_Peridod(p), eKBSGruppe.Beeintraechtigungen)

                            str_Key = lst_Peridod(p - 1).ToString + "|" + objKBSAlt.Bewertung_Total.ToString + "|" + objKBSNeu.Bewertung_Total.ToString

                            If dic_KBS_Year.ContainsKey(str_Key) = False Then dic_KBS_Year.Add(str_Key, 0)

                            dic_KBS_Year(str_Key) += 1

                        ' The Arten, Lebensraumtyp and Beeintraechtigungen modes each add one flow
                        ' per site and pair from their single group, built the same way as the
                        ' Total mode.
                        Case eFFHSanKeyMode.Arten

                            ' BewertungsPeridoe 1 Art
                            objKBSAlt = objOrt.get_StandardbewertungPeriod(lst_Peridod(p - 1), eKBSGruppe.Arten)

                            ' BewertungsPeridoe 2 Art
                            objKBSNeu = objOrt.get_StandardbewertungPeriod(lst_Peridod(p), eKBSGruppe.Arten)

                            str_Key = lst_Peridod(p - 1).ToString + "|" + objKBSAlt.Bewertung_Total.ToString + "|" + objKBSNeu.Bewertung_Total.ToString

                            If dic_KBS_Year.ContainsKey(str_Key) = False Then dic_KBS_Year.Add(str_Key, 0)

                            dic_KBS_Year(str_Key) += 1

                        Case eFFHSanKeyMode.Lebensraumtyp

                            ' BewertungsPeridoe 1 Lebensraumtypische Habitatstrukturen
                            objKBSAlt = objOrt.get_StandardbewertungPeriod(lst_Peridod(p - 1), eKBSGruppe.LRT)

                            ' BewertungsPeridoe 2 Lebensraumtypische Habitatstrukturen
                            objKBSNeu = objOrt.get_StandardbewertungPeriod(lst_Peridod(p), eKBSGruppe.LRT)

                            str_Key = lst_Peridod(p - 1).ToString + "|" + objKBSAlt.Bewertung_Total.ToString + "|" + objKBSNeu.Bewertung_Total.ToString

                            If dic_KBS_Year.ContainsKey(str_Key) = False Then dic_KBS_Year.Add(str_Key, 0)

                            dic_KBS_Year(str_Key) += 1

                        Case eFFHSanKeyMode.Beeintraechtigungen

                            ' BewertungsPeridoe 1 Beeinträchtigungen
                            objKBSAlt = objOrt.get_StandardbewertungPeriod(lst_Peridod(p - 1), eKBSGruppe.Beeintraechtigungen)

                            ' BewertungsPeridoe 2 Beeinträchtigungen
                            objKBSNeu = objOrt.get_StandardbewertungPeriod(lst_Peridod(p), eKBSGruppe.Beeintraechtigungen)

                            str_Key = lst_Peridod(p - 1).ToString + "|" + objKBSAlt.Bewertung_Total.ToString + "|" + objKBSNeu.Bewertung_Total.ToString

                            If dic_KBS_Year.ContainsKey(str_Key) = False Then dic_KBS_Year.Add(str_Key, 0)

                            dic_KBS_Year(str_Key) += 1

                    End Select
                Next

            Next

            ' Daten für Diagramm aufbereiten
            For Each item As KeyValuePair(Of String, Integer) In dic_KBS_Year

                ' Each key splits back into three parts: index 0 is the source period, 1 the old
                ' rating and 2 the new rating.
                str_Key = item.Key

                Dim str_Keys() As String = str_Key.Split("|"c)

                objData = New clsSankeyData

                With objData

                    ' zu Administratives Problem vorerst 
                    str_Value = Application.NetObjects.Functions.GetFFHBewertungText(CInt(str_Keys(1)))
                    ' An empty rating text becomes "-", so the node label is never blank.
                    If str_Value.Trim = "" Then str_Value = "-"
                    ' The source node is named by its rating text plus its period name. The same
                    ' rating in two periods therefore gives two distinct nodes, which lets flows
                    ' chain from one period to the next.
                    .OldItem = str_Value + " (" + Application.NetObjects.Functions.GetFFHDataPeriodName(CInt(str_Keys(0))) + ")"

                    ' zu Administratives Problem vorerst 
                    str_Value = Application.NetObjects.Functions.GetFFHBewertungText(CInt(str_Keys(2)))
                    If str_Value.Trim = "" Then str_Value = "-"
                    ' The target node uses the period number one higher than the source. For
                    ' "5|2|3", the label is the text for rating 3 with the name of period 6.
                    .NewItem = str_Value + " (" + Application.NetObjects.Functions.GetFFHDataPeriodName(CInt(CDbl(str_Keys(0)) + 1)) + ")"

                    ' The transition count becomes the flow weight, so wider bands mean more
                    ' sites.
                    .Count = item.Value

                End With

                lstData.Add(objData)

            Next


            ' Daten zuweisen
            SankeyDiagramControl.SourceDataMember = "OldItem"
            SankeyDiagramControl.TargetDataMember = "NewItem"
            SankeyDiagramControl.WeightDataMember = "Count"

            ' The list is complete at this point; every transition key has become one entry.
            SankeyDiagramControl.DataSource = lstData


            SankeyDiagramControl.NodeLabel.TextOrientation = DevExpress.XtraCharts.TextOrientation.Horizontal


            SankeyDiagramControl.NodeComparer = New clsSankeyFFHDataNodeComparer
            SankeyDiagramControl.Colorizer = New clsSankeyFFHColorizer

            ' Vorbereitungen abschliessen
            Call Analysis_Stop()


        End Sub

        ' Tool0 und Tool3
        Public Sub DoTool_Anzahl_UG_Flaechen()

            Dim dtTabelle As DataTable
            ' Index 0 collects sites with no rating, and indexes 1 to 3 collect the rating values
            ' mapped below to A, B and C. Each SortedList holds trimmed site names as keys, so
            ' names come out sorted and each name appears once.
            Dim spsStandard(3) As SortedList(Of String, String)
            Dim intUGAnzahl(3) As Integer
            Dim dblUGArea(3) As Double
            Dim strGUIDOrt As String
            Dim dtColumn As DataColumn
            Dim datrow As DataRow
            Dim intStandard As Integer
            Dim objArt As clsArt
            Dim objMonitoring As clsFFHMonitoring
            Dim objOrt As clsFFHMonitoringOrt
            Dim objKBS As clsFFHStandardBewertung
            Dim dblUGAreaTotal As Double = 0
            ' This counts every included site, including those with no rating. It is the
            ' denominator for all count percentages.
            Dim intUGGesamt As Double = 0
            Dim blnAddCriterium As Boolean
            Dim lstArts As List(Of Integer)


            ' Abbruch, falls kein Arbeitsverzeichnis existiert
            If _DoWork Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            If Not EingabenGueltig(eFFHAnalysisTool.VerteilungStandartsUGAnzahl, Nothing) Then Exit Sub

            ' Vorbereitungen starten
            Call Analysis_Start()

            ' Sankey-Tabelle verbergen
            SankeyDiagramControl.Visible = False
            GridControl.Visible = True
            ' Repaints now, so the switch to the grid shows before the long loop starts.
            Me.Refresh()

            For i As Integer = 0 To 3
                spsStandard(i) = New SortedList(Of String, String)
                intUGAnzahl(i) = 0
                dblUGArea(i) = 0
            Next

            ' Daten der Art auslesen
            objArt = New clsArt(_App, ID_Art)

            ' Tabelle erzeugen
            dtTabelle = New DataTable

            ' Spalte Auswertung
            dtColumn = New DataColumn("Auswertung")
            ' The table has this single string column; every output line, including headings and
            ' separators, is one row in it.
            dtColumn.DataType = System.Type.GetType("System.String")
            dtTabelle.Columns.Add(dtColumn)


            ' Progressbar
            With ProgressBar
                .Position = 0
                .Properties.Step = 1
                .Properties.Minimum = 0
                lstArts = New List(Of Integer)
                lstArts.Add(ID_Art)
                ' The maximum is the number of non-deleted geometry rows of type 12 for ID_Art.
                ' The loop below steps once per entry in FFHUGs_Art.
                .Properties.Maximum = GetNumTotal(eFFHAnalysisTool.VerteilungStandartsUGAnzahl, lstArts)

            End With

            ' Klasse erzeugen
            objMonitoring = New clsFFHMonitoring(_App, ID_Art, _Mode)


            ' Auswerten für alle UGs
            For i As Integer = 0 To objMonitoring.FFHUGs_Art.Count - 1

                ' Progressbar
                With ProgressBar
                    .Position = .Position + ProgressBar.Properties.Step
                    .Refresh()
                End With
                ' DoEvents lets the form process input during the loop, so a cancel request can
                ' set CancelRequested between sites. On cancel the method stops without filling
                ' the grid.
                System.Windows.Forms.Application.DoEvents()

                If CancelRequested Then
                    Call Analysis_Stop()
                    Exit Sub
                End If

                ' abrufen
                objOrt = objMonitoring.FFHUGs_Art.Item(i)

                ' Deaktivierte ausschliessen
                If IsUGAusgeschlossen(objOrt.Ort.GUID_Ort) Then Continue For


                ' Standart des Jahres überprüfen
                intStandard = 0

                ' Periods 3 to 7 require the site's matching period flag. For any other Period
                ' value this check is skipped and the site stays in.
                Select Case Period

                    Case 3
                        If objOrt.Ort.Flag_FFHZeitraum_3 = False Then Continue For
                    Case 4
                        If objOrt.Ort.Flag_FFHZeitraum_4 = False Then Continue For
                    Case 5
                        If objOrt.Ort.Flag_FFHZeitraum_5 = False Then Continue For
                    Case 6
                        If objOrt.Ort.Flag_FFHZeitraum_6 = False Then Continue For
                    Case 7
                        If objOrt.Ort.Flag_FFHZeitraum_7 = False Then Continue For

                End Select

                ' Sonderfall Bundesland alle
                If Bundesland > 0 Then
                    ' Bundesland prüfen
                    If objOrt.Ort.Bundesland_ID_Ort_FFH_BfN <> Bundesland Then Continue For
                End If

                ' Biogeograph. Region prüfen
                Select Case objOrt.Ort.BioGeoReg_ID_Ort_FFH_BfN
                    ' The filter is compared against lower-case region names, so BioGeoReg must
                    ' hold them in lower case. A site whose region is none of these three values
                    ' passes this check.
                    Case eBioGeogrRegion.Atlantisch
                        ' Prüfen ob als Kriterium aufnehmen
                        If Not BioGeoReg.Contains("Atlantisch".ToLower) Then Continue For
                    Case eBioGeogrRegion.Kontinental
                        ' Prüfen ob als Kriterium aufnehmen
                        If Not BioGeoReg.Contains("Kontinental".ToLower) Then Continue For
                    Case eBioGeogrRegion.Alpin
                        ' Prüfen ob als Kriterium aufnehmen
                        If Not BioGeoReg.Contains("Alpin".ToLower) Then Continue For
                End Select

                ' The period's first and last year bound the search for the best rating below.
                Dim intStartJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(Period)
                Dim intEndJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Period)

                ' The best rating is the lowest non-zero Bewertung_Total over all years of the
                ' period, e.g. yearly values 2, 0, 3 give 2; with no rating at all intStandard
                ' stays 0 and the site falls into the "Ohne Angabe" bucket. Two sites with the same
                ' trimmed name in the same bucket are listed once by name.
                For w As Integer = intStartJahr To intEndJahr
                    ' KBS abrufen
                    objKBS = objOrt.get_Standardbewertung(w, eKBSGruppe.GesamtBewertung)
                    'analyse the best                
                    If objKBS.Bewertung_Total > 0 Then
                        ' hat Bewertung
                        If objKBS.Bewertung_Total < intStandard Or intStandard = 0 Then
                            ' GesamtBewertung: je UG besser
                            intStandard = objKBS.Bewertung_Total
                        End If
                    End If
                Next

                ' Hinzufügen
                spsStandard(intStandard)(objOrt.Ort.Ortsbezeichnung.Trim) = objOrt.Ort.Ortsbezeichnung.Trim
                ' Every included site adds 1 to the count of its bucket and its area to the bucket
                ' area, even when its name is already listed. Two sites named "Moor" both count,
                ' but "Moor" is listed once.
                intUGAnzahl(intStandard) += 1
                dblUGArea(intStandard) = dblUGArea(intStandard) + objOrt.Ort.Area
                ' The total area covers all buckets, so the area shares of A, B, C and "Ohne
                ' Angabe" add up to the whole included area.
                dblUGAreaTotal = dblUGAreaTotal + objOrt.Ort.Area
                intUGGesamt += 1


            Next

            ' Without any included site, no share is computed; a single message row is written
            ' instead, which avoids dividing by zero.
            If intUGGesamt > 0 Then

                ' Zeilen erzeugen
                ' Tool 3
                For i As Integer = 1 To 3
                    blnAddCriterium = False

                    ' Rating bucket 1 is shown only if Ratings contains "A", bucket 2 only for "B"
                    ' and bucket 3 only for "C". Unselected ratings still count in the totals.
                    Select Case i
                        Case 1
                            If Ratings.Contains("A") Then blnAddCriterium = True

                        Case 2
                            If Ratings.Contains("B") Then blnAddCriterium = True

                        Case 3
                            If Ratings.Contains("C") Then blnAddCriterium = True
                    End Select

                    If blnAddCriterium Then
                        datrow = dtTabelle.Rows.Add()
                        datrow("Auswertung") = "Erhaltungszustand: " + _App.NetObjects.Functions.GetFFHRatingText(i)
                        datrow = dtTabelle.Rows.Add()
                        datrow("Auswertung") = "-----------------------"
                        datrow = dtTabelle.Rows.Add()
                        ' For example, 3 of 8 sites prints "3 von 8" followed by the "P"
                        ' percentage, 37.50 %, with separators set by the current culture.
                        datrow("Auswertung") = "Anzahl der Untersuchungsgebiete: " + intUGAnzahl(i).ToString + " von " + intUGGesamt.ToString + " (" + (intUGAnzahl(i) / intUGGesamt).ToString("P") + ")"

                        ' The area line is left out when the total area is 0, since 0 divided by 0
                        ' as Double would print NaN.
                        If dblUGAreaTotal > 0 Then
                            datrow = dtTabelle.Rows.Add()
                            ' Both areas are rounded to whole square metres before thousand
                            ' separators are added, while the percentage uses the unrounded
                            ' values.
                            datrow("Auswertung") = "Flächengröße: " + clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(dblUGArea(i), 0)) + " m² von " + clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(dblUGAreaTotal, 0)) + " m² (" + (dblUGArea(i) / dblUGAreaTotal).ToString("P") + ")"
                        End If

                        ' prüfen ob Gebiete vorhanden und diese zutueilen
                        If spsStandard(i).Count > 0 Then
                            datrow = dtTabelle.Rows.Add()
                            datrow("Auswertung") = "Untersuchungsgebiete: "
                            ' SortedList keys come in sorted order, so the sites are listed
                            ' alphabetically under their rating.
                            For Each strName As String In spsStandard(i).Keys
                                datrow = dtTabelle.Rows.Add()
                                datrow("Auswertung") = " - " + strName
                            Next
                        End If

                        ' An empty row separates one rating block from the next.
                        datrow = dtTabelle.Rows.Add()
                        datrow("Auswertung") = ""

                    End If

                Next

                ' ohne Angabe hinzufügen bei Table 3
                If Ratings.Contains("Ohne Angabe") Then
                    ' The "Ohne Angabe" block reads bucket 0, which holds sites with no rating
                    ' above 0 in any year of the period. Its heading comes from
                    ' GetFFHRatingText(0).
                    datrow = dtTabelle.Rows.Add()
                    datrow("Auswertung") = "Erhaltungszustand: " + _App.NetObjects.Functions.GetFFHRatingText(0)
                    datrow = dtTabelle.Rows.Add()
                    datrow("Auswertung") = "-----------------------"
                    datrow = dtTabelle.Rows.Add()
                    datrow("Auswertung") = "Anzahl der Untersuchungsgebiete: " + intUGAnzahl(0).ToString + " von " + intUGGesamt.ToString + " (" + (intUGAnzahl(0) / intUGGesamt).ToString("P") + ")"

                    If dblUGAreaTotal > 0 Then
                        datrow = dtTabelle.Rows.Add()
                        datrow("Auswertung") = "Flächengröße: " + clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(dblUGArea(0), 0)) + " m² von " + clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(dblUGAreaTotal, 0)) + " m² (" + (dblUGArea(0) / dblUGAreaTotal).ToString("P") + ")"
                    End If

                    ' prüfen ob Gebiete vorhanden und diese zutueilen
                    If spsStandard(0).Count > 0 Then
                        datrow = dtTabelle.Rows.Add()
                        datrow("Auswertung") = "Untersuchungsgebiete: "
                        For Each strName As String In spsStandard(0).Keys
                            datrow = dtTabelle.Rows.Add()
                            datrow("Auswertung") = " - " + strName
                        Next
                    End If

                End If
            Else
                ' neue Zeile
                datrow = dtTabelle.Rows.Add()
                ' The empty-result message names management areas in FFHMonitoring mode and study
                ' areas in every other mode.
                Select Case Mode
                    Case eFFHMode.FFHMonitoring
                        datrow("Auswertung") = "keine FFH-Management Gebiete für den ausgewählten Zeitraum zugewiesen"
                    Case Else
                        datrow("Auswertung") = "keine FFH-Untersuchungsgebiete für den ausgewählten Zeitraum zugewiesen"
                End Select

            End If

            GridControl.BeginUpdate()

            ' This runs only once per control, because _IsFirstLoad is cleared right after. The
            ' grid is briefly bound to the first table of the FFH_Analysen master data and then
            ' unbound again.
            If _IsFirstLoad Then
                ' in objMonitor arbeiten
                Dim objMonitor As New clsMasterData(_App, eMasterData.FFH_Analysen)
                GridControl.DataSource = objMonitor.Dataset.Tables(0)
                GridControl.DataSource = Nothing
                _IsFirstLoad = False

            End If

            ' Style is set before the new source is attached, and both happen inside BeginUpdate
            ' and EndUpdate.
            SetGridStyle()

            ' Grid-Table anders laden 
            GridControl.SetDataSource(dtTabelle, False, True)

            GridControl.EndUpdate(True)
            ' Column widths are fitted after EndUpdate, so they are measured against the rows just
            ' loaded.
            GridControl.SpaltenbreitenAutomatischAnpassen(400)

            GridControl.Refresh()

            ' Vorbereitungen abschliessen
            Call Analysis_Stop()

        End Sub

        ''' <summary>
        ''' Returns the number of progress steps for the given tool. The cases that read ID_Arts or
        ''' Orte call Count or loop over them, so callers must pass a list for those cases. Tool
        ''' types without a matching case return 0.
        ''' </summary>
        Private Function GetNumTotal(
                                       ByVal Type As eFFHAnalysisTool,
                                       Optional ByVal ID_Arts As List(Of Integer) = Nothing,
                                       Optional ByVal StartJahr As Integer = 0,
                                       Optional ByVal EndJahr As Integer = 0,
                                       Optional UseParts As Boolean = False, Optional Orte As List(Of String) = Nothing,
                                       Optional Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = CType(20016, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)) As Integer

            Dim intTotal As Integer = 0

            ' Monitoring-Gebiete
            Dim strSQL As String
            Dim ds As DataSet
            Dim strTag As String
            Dim lstTag() As String

            Select Case Type

            ' Verteilung der Artvorkommen nach // Tool 4
                Case eFFHAnalysisTool.VerteilungArtvorkommen

                    ' For each Art, every site found counts once per year from StartJahr to
                    ' EndJahr. With UseParts, each child site counts once per year as well: 2
                    ' sites over 3 years, one of them with 2 children, give 2×3 + 2×3 = 12.
                    For Each ID_Art_loop As Integer In ID_Arts

                        ' Alle UGs (ohne Parts abrufen
                        ' Temporal Approach: Number Art and Periodes
                        strSQL = "SELECT GUID_Ort AS GUID_Ort " &
                                 "FROM tblGeometrie " &
                                 "WHERE Flag_Deleted=0 AND GUID_Ort IN " &
                                 "(SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) " &
                                 "AND ID_Art_FFH_BFN=" & ID_Art_loop

                        ds = Application.Database.GetDataset(strSQL)


                        ' arbeiten
                        For Each datrow As DataRow In ds.Tables(0).Rows

                            ' Monitoring-UG *****************************
                            ' jede Periode dazu addieren
                            For i As Integer = StartJahr To EndJahr


                                intTotal = intTotal + 1

                            Next

                            ' prüfen ob Probefläche vorhanden
                            If UseParts Then

                                ' GetChildOrte returns the child ids as one comma-separated
                                ' string. After the split, blank items are skipped, so an empty
                                ' result adds nothing.
                                strTag = Application.NetObjects.Functions.GetChildOrte(datrow("GUID_Ort").ToString, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)
                                lstTag = strTag.Split(","c)

                                For Each strItem As String In lstTag
                                    If strItem.Trim = "" Then Continue For

                                    ' jede Periode dazu addieren
                                    For ii As Integer = StartJahr To EndJahr


                                        intTotal = intTotal + 1

                                    Next


                                Next

                            End If

                        Next

                    Next

            ' Arten
            ' ~= Tool 5

                Case eFFHAnalysisTool.Monitoring_SF_Arten
                    ' Only the first Art in the list is counted. Each site adds 1 and each child
                    ' site adds 1, with no per-year factor.
                    If ID_Arts.Count = 0 Then Return 0

                    ' Above: In tool 5  not multi: only 1 Art 
                    strSQL = "SELECT GUID_Ort AS GUID_Ort " &
                        "FROM tblGeometrie " &
                        "WHERE Flag_Deleted=0 AND GUID_Ort IN " &
                        "(SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) " &
                        "AND ID_Art_FFH_BFN=" & ID_Arts(0)

                    ds = Application.Database.GetDataset(strSQL)

                    For Each datrow As DataRow In ds.Tables(0).Rows

                        ' Monitoring-UG *****************************
                        ' jede Periode dazu addieren

                        intTotal = intTotal + 1

                        ' Art soll nicht abgerufen werden

                        ' prüfen ob Probefläche vorhanden

                        strTag = Application.NetObjects.Functions.GetChildOrte(datrow("GUID_Ort").ToString, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)
                        lstTag = strTag.Split(","c)
                        For Each strItem As String In lstTag
                            If strItem.Trim = "" Then Continue For
                            ' jede Periode dazu addieren

                            intTotal = intTotal + 1

                            ' Art soll nicht abgerufen werden

                        Next

                    Next



                Case eFFHAnalysisTool.VerteilungStandartsUGAnzahl
                    ' Each site of each listed Art adds exactly one step, which matches the one
                    ' step per loop pass in DoTool_Anzahl_UG_Flaechen.
                    If ID_Arts.Count = 0 Then Return 0

                    For Each intID_Art As Integer In ID_Arts
                        strSQL = "SELECT GUID_Ort FROM tblGeometrie " &
                            "WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12))" &
                            " AND ID_Art_FFH_BfN=" & intID_Art
                        ds = Application.Database.GetDataset(strSQL)
                        For Each datrow As DataRow In ds.Tables(0).Rows

                            ' Monitoring-UG *****************************

                            intTotal = intTotal + 1

                        Next
                    Next

                Case eFFHAnalysisTool.Trends
                    ' The result is Orte.Count times the number of years: 4 sites over the years
                    ' 2019 to 2021 give 12.
                    If Orte.Count = 0 Then Return 0


                    For Each strItem As String In Orte


                        ' alle UGs durchlaufen
                        For i As Integer = StartJahr To EndJahr


                            intTotal = intTotal + 1

                        Next

                    Next

                Case eFFHAnalysisTool.Sankey
                    ' This is the same count as Trends; DoTool_Sankey advances the bar by one year
                    ' range per site, so its bar ends exactly at this value.
                    If Orte.Count = 0 Then Return 0

                    ' Orte können nur in einer benommen Subgruppe sein und werden daher nur bei ffh zeitbezug einfach Ort / Tag gerechnet

                    For Each strItem As String In Orte


                        ' alle UGs durchlaufen
                        For ii As Integer = StartJahr To EndJahr


                            intTotal = intTotal + 1
                        Next

                    Next

                Case eFFHAnalysisTool.EntwicklungsstadienAufnahme
                    ' Returns the site count directly, with no per-year factor.
                    Return Orte.Count

                ' Neither inner branch adds anything, so this case and PlausikontrolleBilanz
                ' return 0.
                Case eFFHAnalysisTool.Standartbewertung

                    ' art Ort Periode
                    Select Case TableModus

                        Case eTableModus.AllePeriodenArt

                        Case eTableModus.EinePeriodeArt

                    End Select


                Case eFFHAnalysisTool.PlausikontrolleBilanz

            End Select

            Return intTotal

        End Function

        ''' <summary>
        ''' Turns a year span into the end year of each period it touches. If JahrBis is not after
        ''' JahrVon, only JahrVon's period is used. When JahrVon falls in period 5 and JahrBis in
        ''' period 7, the result is the end years of periods 5, 6 and 7.
        ''' </summary>
        Private Function BerichtszeitraumJahre(JahrVon As Integer, JahrBis As Integer) As List(Of Integer)
            Dim ToolJahre As New List(Of Integer)
            Dim StartPeriod As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(JahrVon)
            ' Comparing the years first means a reversed or equal span yields exactly one period
            ' instead of an empty loop.
            Dim EndPeriod As Integer = If(JahrBis > JahrVon, _App.NetObjects.Functions.GetFFHDataPeriodNumber(JahrBis), StartPeriod)

            For i As Integer = StartPeriod To EndPeriod
                ToolJahre.Add(_App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i))
            Next

            Return ToolJahre

        End Function


        '#########################################################################
        '#########################################################################

    End Class
End Namespace

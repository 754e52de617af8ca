' Runs two analyses on the monitoring data of the selected FFH habitat type (LRT) and shows the
' result in one of two views of this control. DoTool_Sankey counts how the sites' ratings change
' between consecutive data periods and binds those counts as links to SankeyDiagramControl.
' DoTool_Anzahl_UG_Flaechen sorts the filtered sites into rating classes for Me.Period and adds up
' their counts and areas. It writes these as text rows into a one-column DataTable shown in
' GridControl. Both check the user's selections first, sit between Analysis_Start and
' Analysis_Stop, and size ProgressBar through GetNumTotal.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraCharts.Sankey

Partial Public Class ctlFFHAnalysisLRT
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds Sankey links of the form "old rating (period) to new rating (next period)", weighted
    ''' by how many times each transition occurs across the selected sites in Me.Orte. Which rating
    ''' group is compared depends on SanKeyMode.
    ''' </summary>
    Public Sub DoTool_Sankey()

        Dim SankeyData As New List(Of clsSankeyData)
        ' Collects one transition counter per distinct key, with keys of the form
        ' "fromPeriod|oldRating|newRating". Every site and period pair adds to it, and it is
        ' turned into the Sankey data list only after all sites are processed.
        Dim mSankey As clsSankeyData

        Dim mText As String = ""
        Dim Items() As String
        Dim BewertungNr As Integer
        Dim BewertungsNummern As New List(Of Integer)
        Dim icounter As Integer = 0
        Dim mMonOrt As clsFFHLRTMonitoringOrt
        Dim KeysStatistik As New Dictionary(Of String, Integer)
        Dim Key As String = ""
        Dim Text As String = ""

        ' These checks come before Analysis_Start, so a rejected call leaves the visible view and
        ' the progress bar untouched.
        If _DoWork = True Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Me.ID_LRT = 0 Then
            MessageBox.Show("Bitte wählen Sie einen LRT-Typ aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Me.Orte.Count = 0 Then
            MessageBox.Show("Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Analysis_Start()

        Me.GridControl.Visible = False
        Me.SankeyDiagramControl.Visible = True

        mText = CStr(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))

        ' Moves StartJahr back to the first year of the data period that contains it, so the year
        ' loop below covers whole periods.
        Me.StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(StartJahr)
        ' Turns the year range into the ordered list of distinct period numbers. Years of the same
        ' period give the same number and only the first is kept. For example, if the years map to
        ' 3,3,4,4,5, the list becomes 3,4,5.
        For iYear As Integer = Me.StartJahr To Me.EndJahr
            BewertungNr = _App.NetObjects.Functions.GetFFHDataPeriodNumber(iYear)
            If BewertungsNummern.Contains(BewertungNr) = True Then Continue For
            BewertungsNummern.Add(BewertungNr)
        Next iYear
        ' At least two periods are needed to form a transition, so with one period the run stops
        ' with no diagram data.
        If BewertungsNummern.Count < 2 Then
            Analysis_Stop()
            Exit Sub
        End If
        With Me.ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            ' Sites times years in the range. The loop below does not step the bar, so this only
            ' sets its scale.
            .Maximum = Me.GetNumTotal(clsEnums.eFFHLRTAnalysisTool.Sankey_Bewertungen, StartJahr:=Me.StartJahr, EndJahr:=Me.EndJahr, Orte:=Me.Orte)
        End With


        For Each Ort In Me.Orte
            icounter += 1


            ' One monitoring object per site is reused for every period pair and rating group of
            ' that site.
            mMonOrt = New clsFFHLRTMonitoringOrt(_App, ID_LRT, _Mode, Ort)

            ' Walks adjacent pairs in BewertungsNummern: i-1 is the reference period and i is the
            ' new one. With periods 3,4,5 this makes the pairs (3,4) and (4,5).
            For i As Integer = 1 To BewertungsNummern.Count - 1
                Select Case SanKeyMode

                    Case eFFHLRTSanKeyMode.Gesamtbewertung
                        Dim mStdBewRef As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i - 1), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr)
                        Dim mStdBewNeu As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr)

                        ' The key holds the reference period and both rating totals. For example,
                        ' a site rated 2 in period 3 and 1 in period 4 adds to "3|2|1", and every
                        ' site with that same change raises the same counter.
                        Key = BewertungsNummern(i - 1) & "|" & CStr(mStdBewRef.Bewertung_Total) & "|" & CStr(mStdBewNeu.Bewertung_Total)
                        If KeysStatistik.ContainsKey(Key) = False Then KeysStatistik.Add(Key, 0)
                        KeysStatistik(Key) = KeysStatistik(Key) + 1

                    Case eFFHLRTSanKeyMode.Einzelbewertungen
                        Dim mStdBewRef As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i - 1), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
                        Dim mStdBewNeu As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)

                        ' In this mode each site adds three transitions per period pair: impairments,
                        ' habitat structure and species spectrum. All three share one key space,
                        ' so link weights add up to three times the site count.
                        Key = BewertungsNummern(i - 1) & "|" & CStr(mStdBewRef.Bewertung_Total) & "|" & CStr(mStdBewNeu.Bewertung_Total)
                        If KeysStatistik.ContainsKey(Key) = False Then KeysStatistik.Add(Key, 0)
                        KeysStatistik(Key) = KeysStatistik(Key) + 1

                        mStdBewRef = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i - 1), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
                        mStdBewNeu = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)

                        Key = BewertungsNummern(i - 1) & "|" & CStr(mStdBewRef.Bewertung_Total) & "|" & CStr(mStdBewNeu.Bewertung_Total)
                        If KeysStatistik.ContainsKey(Key) = False Then KeysStatistik.Add(Key, 0)
                        KeysStatistik(Key) = KeysStatistik(Key) + 1

                        mStdBewRef = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i - 1), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
                        mStdBewNeu = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)

                        Key = BewertungsNummern(i - 1) & "|" & CStr(mStdBewRef.Bewertung_Total) & "|" & CStr(mStdBewNeu.Bewertung_Total)
                        If KeysStatistik.ContainsKey(Key) = False Then KeysStatistik.Add(Key, 0)
                        KeysStatistik(Key) = KeysStatistik(Key) + 1

                    ' The three single-group modes below do the same counting as Gesamtbewertung,
                    ' but each reads a different rating group.
                    Case eFFHLRTSanKeyMode.Beeintraechtigungen
                        Dim mStdBewRef As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i - 1), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
                        Dim mStdBewNeu As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)

                        Key = BewertungsNummern(i - 1) & "|" & CStr(mStdBewRef.Bewertung_Total) & "|" & CStr(mStdBewNeu.Bewertung_Total)
                        If KeysStatistik.ContainsKey(Key) = False Then KeysStatistik.Add(Key, 0)
                        KeysStatistik(Key) = KeysStatistik(Key) + 1

                    Case eFFHLRTSanKeyMode.Zustand_Habitatstrukturen
                        Dim mStdBewRef As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i - 1), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
                        Dim mStdBewNeu As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)

                        Key = BewertungsNummern(i - 1) & "|" & CStr(mStdBewRef.Bewertung_Total) & "|" & CStr(mStdBewNeu.Bewertung_Total)
                        If KeysStatistik.ContainsKey(Key) = False Then KeysStatistik.Add(Key, 0)
                        KeysStatistik(Key) = KeysStatistik(Key) + 1

                    Case eFFHLRTSanKeyMode.Zustand_Arteninventar
                        Dim mStdBewRef As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i - 1), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
                        Dim mStdBewNeu As clsFFHStandardBewertung = mMonOrt.StandardbewertungPeriod(BewertungsNummern(i), clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)

                        Key = BewertungsNummern(i - 1) & "|" & CStr(mStdBewRef.Bewertung_Total) & "|" & CStr(mStdBewNeu.Bewertung_Total)
                        If KeysStatistik.ContainsKey(Key) = False Then KeysStatistik.Add(Key, 0)
                        KeysStatistik(Key) = KeysStatistik(Key) + 1
                End Select

            Next i

        Next Ort

        ' Each counter becomes one link. Items(0) is the reference period, and Items(1) and
        ' Items(2) are the old and new rating numbers.
        For Each kvp In KeysStatistik
            Key = kvp.Key
            Items = Key.Split(CChar("|"))
            mSankey = New clsSankeyData
            With mSankey
                Text = Application.NetObjects.Functions.GetFFHBewertungText(CInt(Items(1)))
                ' An empty rating text becomes "-", so sites without a rating still get a visible
                ' node.
                If Text.Trim() = "" Then Text = "-"
                ' Adding the period name to the label keeps the same rating in different periods
                ' apart as separate nodes, so the links run from left to right through the
                ' periods.
                .OldItem = Text & " (" & Application.NetObjects.Functions.GetFFHDataPeriodName(CInt(Items(0))) & ")"
                Text = Application.NetObjects.Functions.GetFFHBewertungText(CInt(Items(2)))
                If Text.Trim() = "" Then Text = "-"
                ' The target period name is taken from the key's period number plus one, not from
                ' BewertungsNummern(i).
                .NewItem = Text & " (" & Application.NetObjects.Functions.GetFFHDataPeriodName(CInt(Items(0) + 1)) & ")"
                .Count = kvp.Value
            End With
            SankeyData.Add(mSankey)
        Next kvp

        ' These names must match the property names of clsSankeyData, because the control reads
        ' source, target and weight from the bound list by name.
        Me.SankeyDiagramControl.SourceDataMember = "OldItem"
        Me.SankeyDiagramControl.TargetDataMember = "NewItem"
        Me.SankeyDiagramControl.WeightDataMember = "Count"
        Me.SankeyDiagramControl.DataSource = SankeyData
        Me.SankeyDiagramControl.NodeLabel.TextOrientation = DevExpress.XtraCharts.TextOrientation.Horizontal
        ' Node order and node colours are handled by clsFFHSankeyDataNodeComparer and
        ' clsSankeyFFHColorizer.
        Me.SankeyDiagramControl.NodeComparer = New clsFFHSankeyDataNodeComparer()
        Me.SankeyDiagramControl.Colorizer = New clsSankeyFFHColorizer()

        Analysis_Stop()


    End Sub

    ''' <summary>
    ''' Sorts the habitat-type sites into rating classes for the selected period. The sites are
    ''' filtered by period flag, federal state and biogeographic region. For each class it writes
    ''' the site count, the area and a sorted site list as text rows in the grid.
    ''' </summary>
    Public Sub DoTool_Anzahl_UG_Flaechen()

        ' Index 0 holds sites with no positive rating in the period, and indices 1 to 3 hold the
        ' rating numbers 1 to 3. Each array has four slots, one per index.
        Dim dictSorted(3) As SortedList(Of String, String)
        Dim dictAnzahl(3) As Integer
        Dim dictFlaechen(3) As Double

        Dim Flaeche As Double = 0
        Dim TotalFlaeche As Double = 0
        Dim TotalAnzahl As Double = 0

        Dim mDatatable As DataTable
        Dim mColumn As DataColumn
        Dim mDataROw As DataRow

        Dim mLRTO As clsFFHLRTMonitoringOrt
        Dim mLRT As clsFFHLRTMonitoring
        Dim mStdBew As clsFFHStandardBewertung
        Dim lngBewertung As Integer
        Dim bAppend As Boolean

        If _DoWork = True Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Me.ID_LRT = 0 Then
            MessageBox.Show("Bitte wählen Sie einen LRT-Typ aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Me.Ratings.Count = 0 Then
            MessageBox.Show("Bitte wählen Sie mindestens einen Erhaltungszustand aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Me.BioGeoReg.Count = 0 Then
            MessageBox.Show("Bitte wählen Sie mindestens eine Biogeographische Region aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If


        Analysis_Start()
        Me.GridControl.Visible = True
        Me.SankeyDiagramControl.Visible = False
        Me.Refresh()


        For i As Integer = 0 To 3
            dictSorted(i) = New SortedList(Of String, String)
            dictAnzahl(i) = 0
            dictFlaechen(i) = 0
        Next


        mDatatable = New DataTable
        mColumn = New DataColumn("Auswertung")
        mColumn.DataType = System.Type.GetType("System.String")
        mDatatable.Columns.Add(mColumn)


        ' GetNumTotal takes a list, so the single selected LRT is wrapped in one.
        Dim IDLRTs As New List(Of Integer)
        IDLRTs.Add(Me.ID_LRT)

        With Me.ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            .Maximum = Me.GetNumTotal(clsEnums.eFFHLRTAnalysisTool.Anzahl_UG_Flächen, ID_LRTs:=IDLRTs)
        End With

        mLRT = New clsFFHLRTMonitoring(_App, Me.ID_LRT, Me._Mode)


        ' The bar moves one step for each site, even one the filters below skip. DoEvents lets a
        ' cancel request be handled before the next site is read.
        For i As Integer = 0 To mLRT.FFHUGs_LRT.Count - 1
            Me.ProgressBar.PerformStep()
            Me.ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()
            If Me.CancelRequested = True Then
                Analysis_Stop()
                Exit Sub
            End If

            mLRTO = mLRT.FFHUGs_LRT(i)

            lngBewertung = 0

            ' Only periods 3 to 7 have a flag check; for any other Me.Period no site is skipped
            ' here.
            Select Case Me.Period
                Case 3
                    If mLRTO.Ort.Flag_FFHZeitraum_3 = False Then Continue For
                Case 4
                    If mLRTO.Ort.Flag_FFHZeitraum_4 = False Then Continue For
                Case 5
                    If mLRTO.Ort.Flag_FFHZeitraum_5 = False Then Continue For
                Case 6
                    If mLRTO.Ort.Flag_FFHZeitraum_6 = False Then Continue For
                Case 7
                    If mLRTO.Ort.Flag_FFHZeitraum_7 = False Then Continue For
            End Select

            ' A Bundesland of 0 or less means no federal-state filter.
            If Me.Bundesland > 0 Then
                If mLRTO.Ort.Bundesland_ID_Ort_FFH_BfN <> Me.Bundesland Then Continue For
            End If
            ' The selected regions are stored in lower case, so the enum names are lowered before
            ' the lookup. Sites in a region other than these three are not filtered out.
            Select Case mLRTO.Ort.BioGeoReg_ID_Ort_FFH_BfN
                Case clsEnums.eBioGeogrRegion.Atlantisch
                    If Me.BioGeoReg.Contains("Atlantisch".ToLower) = False Then Continue For
                Case clsEnums.eBioGeogrRegion.Kontinental
                    If Me.BioGeoReg.Contains("Kontinental".ToLower) = False Then Continue For
                Case clsEnums.eBioGeogrRegion.Alpin
                    If Me.BioGeoReg.Contains("Alpin".ToLower) = False Then Continue For
            End Select


            ' Keeps the smallest positive rating over all years of the period, and 0 if no year
            ' has one. For example, yearly totals 2, 0 and 3 give 2, and all zeros leave the site
            ' in class 0.
            For j As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(Me.Period) To _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Me.Period)
                mStdBew = mLRTO.Standardbewertung(j, clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr)

                If mStdBew.Bewertung_Total > 0 Then
                    If mStdBew.Bewertung_Total < lngBewertung Or lngBewertung = 0 Then lngBewertung = mStdBew.Bewertung_Total
                End If
            Next j


            ' Names are sorted alphabetically for output. Two sites with the same trimmed name in
            ' the same rating are listed once.
            dictSorted(lngBewertung)(mLRTO.Ort.Ortsbezeichnung.Trim) = mLRTO.Ort.Ortsbezeichnung.Trim
            dictAnzahl(lngBewertung) = dictAnzahl(lngBewertung) + 1

            ' Uses the LRT area for the site in Me.Jahr. When that is 0 it falls back to the
            ' site's whole area, so each counted site adds some area.
            Flaeche = mLRT.FFHUGs_LRT.GetLRTArea(mLRTO.GUID_Ort, Me.Jahr)

            If Flaeche = 0 Then Flaeche = mLRTO.Ort.Area
            dictFlaechen(lngBewertung) = dictFlaechen(lngBewertung) + Flaeche

            ' The totals include every site that passed the filters, in every class, so the
            ' percentages below are shares of all filtered sites, not only of the selected
            ' ratings.
            TotalFlaeche = TotalFlaeche + Flaeche
            TotalAnzahl = TotalAnzahl + 1

        Next i

        ' This check also guards the divisions by TotalAnzahl below. Integer divided by Double
        ' gives a Double, which is then shown in percent format; for example, 3 of 12 sites shows
        ' as 25 %.
        If TotalAnzahl > 0 Then
            ' Rating numbers 1, 2 and 3 are reported only when the user selected "A", "B" or "C"
            ' in that order.
            For Each Rating As Integer In {1, 2, 3}
                bAppend = False
                Select Case Rating
                    Case 1
                        If Me.Ratings.Contains("A") Then bAppend = True
                    Case 2
                        If Me.Ratings.Contains("B") Then bAppend = True
                    Case 3
                        If Me.Ratings.Contains("C") Then bAppend = True
                End Select

                If bAppend = True Then

                    mDataROw = mDatatable.Rows.Add()
                    mDataROw("Auswertung") = "Erhaltungszustand: " & _App.NetObjects.Functions.GetFFHRatingText(Rating)

                    mDataROw = mDatatable.Rows.Add()
                    mDataROw("Auswertung") = "-----------------------"
                    mDataROw = mDatatable.Rows.Add()
                    mDataROw("Auswertung") = "Anzahl der Untersuchungsgebiete: " & dictAnzahl(Rating) & " von " & TotalAnzahl & " (" & (CDbl(dictAnzahl(Rating) / TotalAnzahl)).ToString("P") & ")"

                    ' The area line is left out when no site has any area, which avoids dividing
                    ' by zero.
                    If TotalFlaeche > 0 Then
                        mDataROw = mDatatable.Rows.Add()
                        mDataROw("Auswertung") = "Flächengröße: " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(CDbl(dictFlaechen(Rating)), 0)) & " m² von " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(CDbl(TotalFlaeche), 0)) & " m² (" & (CDbl(dictFlaechen(Rating) / TotalFlaeche)).ToString("P") & ")"
                    End If

                    If dictSorted(Rating).Count > 0 Then


                        mDataROw = mDatatable.Rows.Add()
                        mDataROw("Auswertung") = "Untersuchungsgebiete: "
                        For Each item As String In dictSorted(Rating).Keys
                            mDataROw = mDatatable.Rows.Add()
                            mDataROw("Auswertung") = " - " & item
                        Next item

                    End If
                    mDataROw = mDatatable.Rows.Add()
                    mDataROw("Auswertung") = ""
                End If
            Next Rating

            ' Class 0 is reported only when "Ohne Angabe" is selected. It uses the same layout but
            ' has no blank line after it.
            If Me.Ratings.Contains("Ohne Angabe") = True Then
                mDataROw = mDatatable.Rows.Add()
                mDataROw("Auswertung") = "Erhaltungszustand: " & _App.NetObjects.Functions.GetFFHRatingText(0)

                mDataROw = mDatatable.Rows.Add()
                mDataROw("Auswertung") = "-----------------------"
                mDataROw = mDatatable.Rows.Add()
                mDataROw("Auswertung") = "Anzahl der Untersuchungsgebiete: " & dictAnzahl(0) & " von " & TotalAnzahl & " (" & (CDbl(dictAnzahl(0) / TotalAnzahl)).ToString("P") & ")"

                If TotalFlaeche > 0 Then
                    mDataROw = mDatatable.Rows.Add()
                    mDataROw("Auswertung") = "Flächengröße: " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(CDbl(dictFlaechen(0)), 0)) & " m² von " & clsGlobalFunctions.FormatTausendertrennzeichen(Math.Round(CDbl(TotalFlaeche), 0)) & " m² (" & (CDbl(dictFlaechen(0) / TotalFlaeche)).ToString("P") & ")"
                End If

                If dictSorted(0).Count > 0 Then


                    mDataROw = mDatatable.Rows.Add()
                    mDataROw("Auswertung") = "Untersuchungsgebiete: "
                    For Each item As String In dictSorted(0).Keys
                        mDataROw = mDatatable.Rows.Add()
                        mDataROw("Auswertung") = " - " & item
                    Next item

                End If
            End If

        Else
            ' No site passed the filters, so the grid gets a single explanatory row, worded by
            ' Me.Mode.
            mDataROw = mDatatable.Rows.Add()
            Select Case Me.Mode
                Case clsEnums.eFFHMode.FFHManagement
                    mDataROw("Auswertung") = "keine FFH-Management Gebiete für den ausgewählten Zeitraum zugeweisen"
                Case Else
                    mDataROw("Auswertung") = "keine FFH-Untersuchungsgebiete für den ausgewählten Zeitraum zugeweisen"
            End Select
        End If

        Me.GridControl.BeginUpdate()
        ' On the first run only, the grid is bound once to the first table of the FFHKBSLRT master
        ' data and unbound again. The flag is then cleared so later runs skip this step.
        If _IsFirstLoad = True Then
            Dim mMD As New clsMasterData(_App, clsEnums.eMasterData.FFHKBSLRT)
            Me.GridControl.DataSource = mMD.Dataset.Tables(0)
            Me.GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        Me.SetGridStyle()
        Me.GridControl.SetDataSource(mDatatable, False, True)
        Me.GridControl.EndUpdate(True)
        Me.GridControl.Refresh()
        Analysis_Stop()


    End Sub

#Region "Sub-Functions"
    ''' <summary>
    ''' Returns the number of work units an analysis will process and is used only as
    ''' ProgressBar.Maximum. Sites are rows of tblGeometrie of place type 12 with the given LRT;
    ''' child places of type 13 are counted as parts. Types with no case body return the initial 0.
    ''' </summary>
    Private Function GetNumTotal(Type As eFFHLRTAnalysisTool, Optional ID_LRTs As List(Of Integer) = Nothing, Optional StartJahr As Integer = Nothing, Optional EndJahr As Integer = Nothing, Optional UseParts As Boolean = False,
                                 Optional Orte As List(Of String) = Nothing, Optional Bundesland As eBundeslaender = eBundeslaender.Uninitialized) As Integer

        GetNumTotal = 0

        Select Case Type
                'Sankey
            Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum

                ' One unit per site and year. With UseParts, each non-blank child place adds one
                ' unit per year as well. For example, two sites over 2019 to 2021, one with two
                ' parts, give 2×3 + 2×3 = 12.
                For Each mID As Integer In ID_LRTs
                    Dim sql As String
                    sql = "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_LRT_FFH_BFN=" & mID

                    Dim ds As DataSet = Application.Database.GetDataset(sql)
                    For Each row As DataRow In ds.Tables(0).Rows
                        For iYear As Integer = StartJahr To EndJahr
                            GetNumTotal += 1
                        Next iYear

                        If UseParts Then
                            Dim Ortsteile As String = Application.NetObjects.Functions.GetChildOrte(row("GUID_Ort").ToString, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)
                            Dim arOrtsteile() As String = Ortsteile.Split(CChar(","))

                            For Each itm As String In arOrtsteile
                                If itm.Trim <> "" Then
                                    For iYear As Integer = StartJahr To EndJahr
                                        GetNumTotal += 1
                                    Next iYear
                                End If
                            Next
                        End If
                    Next row

                Next mID

            Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                ' Only the first LRT in the list is counted: one unit per site plus one per
                ' non-blank child place, with no year factor.
                If ID_LRTs.Count = 0 Then Return 0

                Dim sql As String
                sql = "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_LRT_FFH_BFN=" & ID_LRTs(0)

                Dim ds As DataSet = Application.Database.GetDataset(sql)
                For Each row As DataRow In ds.Tables(0).Rows
                    GetNumTotal += 1
                    Dim Ortsteile As String = Application.NetObjects.Functions.GetChildOrte(row("GUID_Ort").ToString, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)
                    Dim arOrtsteile() As String = Ortsteile.Split(CChar(","))

                    For Each itm As String In arOrtsteile
                        If itm.Trim <> "" Then GetNumTotal += 1
                    Next
                Next row

                'Analyse
            Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                ' One unit per site row of each listed LRT.
                If ID_LRTs.Count = 0 Then Return 0

                For Each mID As Integer In ID_LRTs
                    Dim sql As String
                    sql = "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_LRT_FFH_BfN=" & mID

                    Dim ds As DataSet = Application.Database.GetDataset(sql)
                    For Each row As DataRow In ds.Tables(0).Rows
                        GetNumTotal += 1
                    Next row
                Next mID

                'Standarddarstellung
            Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                ' Sites times years, matching the outer loop shape of DoTool_Sankey.
                If Orte.Count = 0 Then Return 0
                For Each Ort In Orte
                    For iYear As Integer = StartJahr To EndJahr
                        GetNumTotal += 1
                    Next
                Next
            ' One unit per selected site.
            Case eFFHLRTAnalysisTool.Trendaussage
                Return Orte.Count

            Case eFFHLRTAnalysisTool.Altdatenvergleich

            Case eFFHLRTAnalysisTool.TrendanalyseLRT


        End Select

    End Function
#End Region

End Class

' Builds an ABC rating summary for FFH sites: one grid row per species, biogeographic region and
' assessment criterion, with the number of sites and how many were rated A, B, C or not at all.
' DoTool_ABC_Auswertung first loads all ratings for the selected period and filters them by
' species, state, excluded areas and region. It collects distinct site GUIDs in dictionaries keyed
' by species and region, and by species, region and criterion. A second pass sorts each site into
' the A, B or C list using its best rating per criterion. Finally it reads each species' criteria,
' computes counts and shares into a DataTable, and binds that table to GridControl between
' Analysis_Start and Analysis_Stop.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx
Partial Public Class ctlFFHAnalysis
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Runs the whole evaluation synchronously. It returns at once, before Analysis_Start, when
    ''' _DoWork is set or no OLE DB connection exists.
    ''' </summary>
    Public Sub DoTool_ABC_Auswertung()

        Dim objQuery As New Text.StringBuilder
        Dim dsData As DataSet
        Dim drData As DataRow
        Dim dtData As DataTable
        Dim dcData As DataColumn
        Dim drNew As DataRow

        Dim strIndex As String = ""
        Dim strGUID_Ort As String = ""
        Dim intBewertung As Integer = 0
        Dim intID_Art As Integer = 0
        Dim intID_KBS As Integer = 0
        Dim intSum_A As Integer = 0
        Dim intSum_B As Integer = 0
        Dim intSum_C As Integer = 0
        Dim intSum_U As Integer = 0
        Dim intSum_Vrkm As Integer = 0

        ' Keyed "IdArt-REG" (for example "17-ATL"): distinct site GUIDs seen for a species in a
        ' region. Its count is the denominator for every share.
        Dim dicGUIDs_Vrkm As New Dictionary(Of String, Generic.List(Of String))
        ' Keyed "IdArt-REG-IdKBS": sites whose best rating for that criterion is 1 (A); the B and
        ' C dictionaries below hold ratings 2 and 3. Lists are created in the row loop and filled
        ' only in the second pass.
        Dim dicGUIDs_A As New Dictionary(Of String, Generic.List(Of String))
        Dim dicGUIDs_B As New Dictionary(Of String, Generic.List(Of String))
        Dim dicGUIDs_C As New Dictionary(Of String, Generic.List(Of String))
        ' Keyed "IdArt-REG-IdKBS|GUID": the lowest rating from 1 to 3 seen for one site and
        ' criterion, so each site lands in at most one of the A, B and C lists.
        Dim dicBewertungen As New Dictionary(Of String, Integer)
        ' All species that pass the filters; the three region sets decide which of the ATL, KON
        ' and ALP rows are emitted per species.
        Dim intID_Arten As New Generic.SortedSet(Of Integer)
        Dim intID_Arten_ALP As New Generic.SortedSet(Of Integer)
        Dim intID_Arten_ATL As New Generic.SortedSet(Of Integer)
        Dim intID_Arten_KON As New Generic.SortedSet(Of Integer)

        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Analysis_Start()
        GridControl.Visible = True
        SankeyDiagramControl.Visible = False
        Me.Refresh()

        objQuery.Append("SELECT tblFFHBewertung.ID_Art AS ID_Art, tblFFHBewertung.GUID_Ort AS GUID_Ort, tblFFHBewertung.ID_KBS AS ID_KBS, ")
        objQuery.Append("tblFFHKBS.Kriterium AS Kriterium, tblFFHKBS.ID_Mapping AS ID_Mapping, tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe, ")
        objQuery.Append("tblFFHBewertung.Bewertung AS Bewertung, tblFFHBewertung.Bewertung_Gutachterlich AS Bewertung_Gutachterlich, ")
        objQuery.Append("tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr ")
        objQuery.Append("FROM tblFFHBewertung ")
        objQuery.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
        ' Restricts sites to one location type per mode; any other mode adds no location type
        ' join.
        Select Case Mode
            Case clsEnums.eFFHMode.Population
                objQuery.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
            Case clsEnums.eFFHMode.Lebensraum
                objQuery.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=44 ")
        End Select
        objQuery.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        objQuery.Append("WHERE ")
        objQuery.Append("tblFFHBewertung.Flag_Zeitraum=0 AND tblGeometrie.Flag_Deleted=0 AND tblFFHKBS.ID_Mapping > 0 AND ID_Projekt=1 AND ")
        ' An ID_Art of zero or less means all species.
        If ID_Art > 0 Then objQuery.Append("tblFFHBewertung.ID_Art=" & ID_Art & " AND ")
        ' The period helpers map Jahr to a flag column and a year range; only rows flagged for
        ' that period and lying within its years are read.
        objQuery.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 AND ")
        objQuery.Append("Jahr BETWEEN " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) & " AND " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr))
        objQuery.Append(" ORDER BY ID_Art, ID_Ort_FFH_BfN, tblFFHKBS.ID_KBSGruppe, tblFFHKBS.ID_Sort")
        dsData = _App.Database.GetDataset(objQuery.ToString)

        For Each drData In dsData.Tables(0).Rows

            ' Rows without a species or an FFH site code are ignored. The GUID is normalised with
            ' FormatGUID_Std before it is used as a dictionary key.
            If CInt(NZ(drData.Item("ID_Art"), 0)) = 0 Then Continue For
            If CStr(NZ(drData.Item("ID_Ort_FFH_BfN"), "")) = "" Then Continue For
            strGUID_Ort = FormatGUID_Std(NZ(drData.Item("GUID_Ort"), "").ToString)
            If IsUGAusgeschlossen(strGUID_Ort) Then Continue For
            intID_Art = NZ(drData.Item("ID_Art"), 0)
            intID_KBS = NZ(drData.Item("ID_KBS"), 0)

            ' A Bundesland of zero or less disables the state filter; otherwise the state derived
            ' from the FFH code must match.
            If Bundesland > 0 Then
                If _App.NetObjects.Functions.GetBundeslandFromFFHCode(NZ(drData.Item("ID_Ort_FFH_BfN"), "")) <> Bundesland Then Continue For
            End If
            ' The species is recorded before the region check, so a species seen only outside ALP,
            ' ATL and KON is listed here but gets no output rows.
            If intID_Arten.Contains(intID_Art) = False Then intID_Arten.Add(intID_Art)

            ' The region key becomes the prefix for all later keys; rows in other regions are
            ' dropped entirely.
            Select Case _App.NetObjects.Functions.GetFFHBioReg(NZ(drData.Item("ID_Ort_FFH_BfN"), ""))
                Case clsEnums.eBioGeogrRegion.AlpineRegion
                    strIndex = intID_Art & "-ALP"
                    If intID_Arten_ALP.Contains(intID_Art) = False Then intID_Arten_ALP.Add(intID_Art)
                Case clsEnums.eBioGeogrRegion.AtlantiRegion
                    strIndex = intID_Art & "-ATL"
                    If intID_Arten_ATL.Contains(intID_Art) = False Then intID_Arten_ATL.Add(intID_Art)
                Case clsEnums.eBioGeogrRegion.ContinentalRegion
                    strIndex = intID_Art & "-KON"
                    If intID_Arten_KON.Contains(intID_Art) = False Then intID_Arten_KON.Add(intID_Art)
                Case Else
                    Continue For
            End Select
            ' Every retained row counts its site once for the species and region, regardless of
            ' criterion or rating.
            If dicGUIDs_Vrkm.ContainsKey(strIndex) = False Then dicGUIDs_Vrkm.Add(strIndex, New Generic.List(Of String))
            If dicGUIDs_Vrkm.Item(strIndex).Contains(strGUID_Ort) = False Then dicGUIDs_Vrkm.Item(strIndex).Add(strGUID_Ort)

            ' An expert rating above zero overrides the stored one. Values outside 1 to 3, such as
            ' 0 or null, leave the site unrated for this criterion, so it ends up in U.
            intBewertung = NZ(drData.Item("Bewertung"), 0)
            If CInt(NZ(drData.Item("Bewertung_Gutachterlich"), 0)) > 0 Then intBewertung = NZ(drData.Item("Bewertung_Gutachterlich"), 0)

            strIndex = strIndex & "-" & intID_KBS
            ' Empty lists are created for every criterion key seen, so the second pass can index
            ' them directly.
            If dicGUIDs_A.ContainsKey(strIndex) = False Then dicGUIDs_A.Add(strIndex, New Generic.List(Of String))
            If dicGUIDs_B.ContainsKey(strIndex) = False Then dicGUIDs_B.Add(strIndex, New Generic.List(Of String))
            If dicGUIDs_C.ContainsKey(strIndex) = False Then dicGUIDs_C.Add(strIndex, New Generic.List(Of String))
            If intBewertung >= 1 AndAlso intBewertung <= 3 Then
                Dim strKey As String = $"{strIndex}|{strGUID_Ort}"
                ' Keeps the best (lowest) value when a site has several rows for the same
                ' criterion: ratings 2 then 1 store 1.
                If dicBewertungen.ContainsKey(strKey) = False OrElse intBewertung < dicBewertungen(strKey) Then dicBewertungen(strKey) = intBewertung
            End If

        Next

        ' Each key appears once, so a site is counted in exactly one of the three lists per
        ' criterion.
        For Each kvp As KeyValuePair(Of String, Integer) In dicBewertungen
            ' The key prefix contains no pipe, so the text after the last pipe is taken as the
            ' site GUID.
            Dim lastPipe As Integer = kvp.Key.LastIndexOf("|"c)
            Dim strDicKey As String = kvp.Key.Substring(0, lastPipe)
            Dim strGUID As String = kvp.Key.Substring(lastPipe + 1)

            Select Case kvp.Value
                Case 1 : dicGUIDs_A(strDicKey).Add(strGUID)
                Case 2 : dicGUIDs_B(strDicKey).Add(strGUID)
                Case 3 : dicGUIDs_C(strDicKey).Add(strGUID)
            End Select
        Next

        ' Result table with one row per species, region and criterion. The A, B, C and U columns
        ' stay empty whenever the species and region have no sites.
        dtData = New DataTable()

        dcData = New DataColumn("Art_Code")
        dcData.DataType = Type.GetType("System.String")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("Art_Name")
        dcData.DataType = Type.GetType("System.String")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("BGR")
        dcData.DataType = Type.GetType("System.String")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("Kriterium")
        dcData.DataType = Type.GetType("System.String")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("ID_Mapping")
        dcData.DataType = Type.GetType("System.Int32")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("Merkmal")
        dcData.DataType = Type.GetType("System.String")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("Anzahl_SPF")
        dcData.DataType = Type.GetType("System.Int32")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("A_Anzahl")
        dcData.DataType = Type.GetType("System.Int32")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("A_Anteil")
        dcData.DataType = Type.GetType("System.Double")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("B_Anzahl")
        dcData.DataType = Type.GetType("System.Int32")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("B_Anteil")
        dcData.DataType = Type.GetType("System.Double")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("C_Anzahl")
        dcData.DataType = Type.GetType("System.Int32")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("C_Anteil")
        dcData.DataType = Type.GetType("System.Double")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("U_Anzahl")
        dcData.DataType = Type.GetType("System.Int32")
        dtData.Columns.Add(dcData)
        dcData = New DataColumn("U_Anteil")
        dcData.DataType = Type.GetType("System.Double")
        dtData.Columns.Add(dcData)

        ' Criteria come from the species' definition, not from the ratings. A criterion with no
        ' ratings therefore still gets a row with zero A, B and C and all of its sites in U.
        For Each intID_Art In intID_Arten
            objQuery.Clear()
            objQuery.Append("SELECT ID_KBS AS ID_KBS, Kriterium AS Kriterium, ID_KBSGruppe AS ID_KBSGruppe, JahrVon AS JahrVon, JahrBis AS JahrBis, ID_Mapping AS ID_Mapping ")
            objQuery.Append("FROM tblFFHKBS ")
            objQuery.Append("WHERE ID_Art=" & intID_Art & " AND Flag_Deleted=0 AND ID_Mapping > 0 AND ID_Projekt=1 ")
            objQuery.Append("ORDER BY ID_KBSGruppe, ID_Sort")
            dsData = _App.Database.GetDataset(objQuery.ToString)

            For Each drData In dsData.Tables(0).Rows
                ' A JahrVon or JahrBis of zero means an open bound; criteria whose validity range
                ' excludes Jahr are skipped.
                If CInt(NZ(drData.Item("JahrVon"), 0)) > 0 AndAlso Jahr < CInt(NZ(drData.Item("JahrVon"), 0)) Then Continue For
                If CInt(NZ(drData.Item("JahrBis"), 0)) > 0 AndAlso Jahr > CInt(NZ(drData.Item("JahrBis"), 0)) Then Continue For
                intID_KBS = NZ(drData.Item("ID_KBS"), 0)

                ' Output order is fixed as ATL, KON, ALP. Continue For skips only the current
                ' region iteration when the species was not seen in that region.
                For iBGR As Integer = 1 To 3
                    Select Case iBGR
                        Case 1
                            If intID_Arten_ATL.Contains(intID_Art) = False Then Continue For
                            strIndex = intID_Art & "-ATL"
                        Case 2
                            If intID_Arten_KON.Contains(intID_Art) = False Then Continue For
                            strIndex = intID_Art & "-KON"
                        Case 3
                            If intID_Arten_ALP.Contains(intID_Art) = False Then Continue For
                            strIndex = intID_Art & "-ALP"
                    End Select
                    drNew = dtData.Rows.Add()
                    drNew.Item("Art_Code") = _App.NetObjects.Functions.GetFFHBFNArtCode(_App, intID_Art)
                    drNew.Item("Art_Name") = _App.NetObjects.ArtData.ArtData(intID_Art).DisplayText
                    Select Case iBGR
                        Case 1
                            drNew.Item("BGR") = "ATL"
                        Case 2
                            drNew.Item("BGR") = "KON"
                        Case 3
                            drNew.Item("BGR") = "ALP"
                    End Select
                    ' Group numbers 1 to 3 map to fixed labels; any other group leaves Kriterium
                    ' empty.
                    Select Case CInt(NZ(drData.Item("ID_KBSGruppe"), 0))
                        Case 1
                            drNew.Item("Kriterium") = "Zustand der Population"
                        Case 2
                            drNew.Item("Kriterium") = "Habitatqualität"
                        Case 3
                            drNew.Item("Kriterium") = "Beeinträchtigungen"
                    End Select
                    drNew.Item("ID_Mapping") = NZ(drData.Item("ID_Mapping"), 0)
                    drNew.Item("Merkmal") = NZ(drData.Item("Kriterium"), "")

                    ' Computed on the species-region key before the criterion id is appended
                    ' below. strIndex is reset at the top of each region iteration.
                    intSum_Vrkm = 0
                    If dicGUIDs_Vrkm.ContainsKey(strIndex) Then intSum_Vrkm = dicGUIDs_Vrkm(strIndex).Count
                    drNew.Item("Anzahl_SPF") = intSum_Vrkm

                    If intSum_Vrkm > 0 Then
                        intSum_U = intSum_Vrkm

                        strIndex = strIndex & "-" & intID_KBS

                        intSum_A = 0
                        If dicGUIDs_A.ContainsKey(strIndex) Then intSum_A = dicGUIDs_A(strIndex).Count
                        drNew.Item("A_Anzahl") = intSum_A
                        ' Shares use floating division and Math.Round's default
                        ' round-half-to-even: 1 of 8 sites gives 0.125, stored as 0.12.
                        drNew.Item("A_Anteil") = System.Math.Round(intSum_A / intSum_Vrkm, 2)
                        intSum_U = intSum_U - intSum_A

                        intSum_B = 0
                        If dicGUIDs_B.ContainsKey(strIndex) Then intSum_B = dicGUIDs_B(strIndex).Count
                        drNew.Item("B_Anzahl") = intSum_B
                        drNew.Item("B_Anteil") = System.Math.Round(intSum_B / intSum_Vrkm, 2)
                        intSum_U = intSum_U - intSum_B

                        intSum_C = 0
                        If dicGUIDs_C.ContainsKey(strIndex) Then intSum_C = dicGUIDs_C(strIndex).Count
                        drNew.Item("C_Anzahl") = intSum_C
                        drNew.Item("C_Anteil") = System.Math.Round(intSum_C / intSum_Vrkm, 2)
                        ' U is whatever remains and is floored at zero: 10 sites with 4 A, 3 B and
                        ' 1 C give U_Anzahl 2 and U_Anteil 0.2.
                        intSum_U = intSum_U - intSum_C

                        If intSum_U < 0 Then intSum_U = 0
                        drNew.Item("U_Anzahl") = intSum_U
                        drNew.Item("U_Anteil") = System.Math.Round(intSum_U / intSum_Vrkm, 2)
                    End If
                Next
            Next
        Next

        GridControl.BeginUpdate()
        ' On the first run only, the grid is bound to a master-data table and then cleared again.
        ' _IsFirstLoad is then reset, so later runs skip this step.
        If _IsFirstLoad Then
            Dim objMasterData As New clsMasterData(_App, clsEnums.eMasterData.Artengruppe)
            GridControl.DataSource = objMasterData.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        ' Style is applied before the result is bound. Headers are set afterwards by column name,
        ' so they must match the DataColumn names above.
        SetGridStyle()
        GridControl.SetDataSource(dtData, False, True)
        GridControl.SpalteUeberschrift("Art_Code") = "Art (BfN-Code)"
        GridControl.SpalteUeberschrift("Art_Name") = "Artbezeichnung"
        GridControl.SpalteUeberschrift("BGR") = "BGR"
        GridControl.SpalteUeberschrift("ID_Mapping") = "ID_Mapping (BfN)"
        GridControl.SpalteUeberschrift("Anzahl_SPF") = "Anzahl SPF (verwendet)"
        GridControl.SpalteUeberschrift("A_Anzahl") = "A: Anzahl SPF"
        GridControl.SpalteUeberschrift("A_Anteil") = "A: Anteil SPF"
        GridControl.SpalteUeberschrift("B_Anzahl") = "B: Anzahl SPF"
        GridControl.SpalteUeberschrift("B_Anteil") = "B: Anteil SPF"
        GridControl.SpalteUeberschrift("C_Anzahl") = "C: Anzahl SPF"
        GridControl.SpalteUeberschrift("C_Anteil") = "C: Anteil SPF"
        GridControl.SpalteUeberschrift("U_Anzahl") = "Unbekannt: Anzahl SPF"
        GridControl.SpalteUeberschrift("U_Anteil") = "Unbekannt: Anteil SPF"

        ' The existing sort is cleared and rebuilt by species code, then region, all inside
        ' BeginUpdate and EndUpdate.
        GridControl.SortierungAufheben()
        GridControl.SortierenNach("Art_Code", False, True)
        GridControl.SortierenNach("BGR", False, True)
        GridControl.EndUpdate(True)
        GridControl.SpaltenbreitenAutomatischAnpassen(400)
        GridControl.Refresh()

        Analysis_Stop()

    End Sub

End Class
End Namespace

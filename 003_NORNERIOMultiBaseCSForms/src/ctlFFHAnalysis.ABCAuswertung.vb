' Summarises FFH assessment ratings (A, B or C) per species, biogeographic region and assessment
' criterion, and shows the result in GridControl. A first query loads all rated rows for the
' selected mode, species and data period. A loop groups the normalised site GUIDs into
' dictionaries keyed by "species-region" and by "species-region-KBS", and records which species
' occur in which region. A second pass reads, per species, the criteria valid for Jahr and writes
' one result row per criterion and region in which the species occurred, with counts and shares
' per rating. Each run rebuilds all state from scratch.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Text

Partial Public Class ctlFFHAnalysis
    Inherits System.Windows.Forms.UserControl

    'Generic Object Flags

    '------------------------------------------------------------------------

    ' set aside: repeat of the properties in ctlFFHAnalysis.PropertiesInit.vb
'    Public Property GUID_Ort As String
'    Public Property Mode As clsEnums.eFFHMode
'    Public Property Jahr As Integer
'    Public Property ID_Art As Integer
'    Public Property Bundesland As Standard.BaseClasses.Enums.eBundeslaender

    '------------------------------------------------------------------------

    Public Sub DoTool_ABC_Auswertung()
        Dim sql As New StringBuilder
        Dim ds As DataSet
        Dim dsKBS As DataSet
        Dim dtResults As DataTable
        Dim column As DataColumn
        Dim row As DataRow
        Dim intID_Mapping As Integer
        Dim intID_KBS As Integer
        Dim faunistic As String = ""
        Dim strGUID_Ort As String = ""
        Dim intBewertung As Integer
        ' Keyed by "species-region", e.g. "123-ATL", each holding distinct site GUIDs; its count
        ' is the denominator for every share of that species and region.
        Dim lstKBSgroup_Spf As New Dictionary(Of String, List(Of String))
        ' The A, B and C dictionaries are keyed one level finer, e.g. "123-ATL-45", adding the KBS
        ' ID of the rated criterion.
        Dim lstKBSgroup_A As New Dictionary(Of String, List(Of String))
        Dim lstKBSgroup_B As New Dictionary(Of String, List(Of String))
        Dim lstKBSgroup_C As New Dictionary(Of String, List(Of String))
        ' Species seen after the state filter; the three region sets record where each species
        ' occurred. A species with no known region stays in lstAbcs only, so it yields no rows.
        Dim lstAbcs As New SortedSet(Of Integer)
        Dim lstAbcs_ATL As New SortedSet(Of Integer)
        Dim lstAbcs_ALP As New SortedSet(Of Integer)
        Dim lstAbcs_KON As New SortedSet(Of Integer)

        ' Returns while _DoWork is set or when no OLE DB connection exists; both exits come before
        ' Analysis_Start, so no matching Analysis_Stop is needed.
        If _DoWork = True Then
            Exit Sub
        End If
        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        Call Analysis_Start()
        GridControl.Visible = True
        SankeyDiagramControl.Visible = False
        Me.Refresh()

        sql.Append("SELECT tblFFHBewertung.ID_Art AS ID_Art, tblFFHBewertung.GUID_Ort AS GUID_Ort, tblFFHBewertung.ID_KBS AS ID_KBS, ")
        sql.Append("tblFFHKBS.Kriterium AS Kriterium, tblFFHKBS.ID_Mapping AS ID_Mapping, tblFFHKBS.ID_KBSGruppe AS ID_KBSGruppe, ")
        sql.Append("tblFFHBewertung.Bewertung AS Bewertung, tblFFHBewertung.Bewertung_Gutachterlich AS Bewertung_Gutachterlich, ")
        sql.Append("tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr ")
        sql.Append("FROM tblFFHBewertung ")
        sql.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
        ' Restricts sites to location type 12 or 44 by mode; any other mode adds no join, so no
        ' location-type filter applies.
        Select Case Mode
            Case clsEnums.eFFHMode.FFHMonitoring
                sql.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
            Case clsEnums.eFFHMode.FFHManagement
                sql.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=44 ")
        End Select
        sql.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        sql.Append("WHERE ")
        sql.Append("tblGeometrie.Flag_Deleted=0 AND tblFFHKBS.ID_Mapping > 0 AND ID_Projekt=1 AND ")
        ' ID_Art of zero or less means all species.
        If ID_Art > 0 Then
            sql.Append("tblFFHBewertung.ID_Art=" & ID_Art & " AND ")
        End If
        ' Both the period flag field and the year range are derived from Jahr, so the query covers
        ' every year of the period that contains Jahr.
        sql.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 AND ")
        sql.Append("Jahr BETWEEN " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) & " AND " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr))
        sql.Append(" ORDER BY ID_Art, ID_Ort_FFH_BfN, tblFFHKBS.ID_KBSGruppe, tblFFHKBS.ID_Sort")
        ds = _App.Database.GetDataset(sql.ToString)

        For Each dtr As DataRow In ds.Tables(0).Rows
            ' Rows without a species or BfN site code are skipped, because the state and the
            ' region are both derived from that code.
            If NZ(dtr("ID_Art"), 0) = 0 Then Continue For
            If NZ(dtr("ID_Ort_FFH_BfN"), "") = "" Then Continue For
            ' Normalising the GUID lets duplicate checks on the lists treat every spelling of the
            ' same site as one entry.
            strGUID_Ort = FormatGUID_Std(NZ(dtr("GUID_Ort"), "").ToString)
            ' Holds the ID_Art value of the row; it forms the first part of every dictionary key.
            intID_Mapping = NZ(dtr("ID_Art"), 0)
            intID_KBS = NZ(dtr("ID_KBS"), 0)
            ' Bundesland zero means no state filter; otherwise sites whose code maps to a
            ' different state are dropped.
            If Bundesland > 0 AndAlso Not _App.NetObjects.Functions.GetBundeslandFromFFHCode(NZ(dtr("ID_Ort_FFH_BfN"), "")) = Bundesland Then Continue For
            If Not lstAbcs.Contains(intID_Mapping) Then lstAbcs.Add(intID_Mapping)
            Select Case _App.NetObjects.Functions.GetFFHBioReg(NZ(dtr("ID_Ort_FFH_BfN"), ""))
                Case clsEnums.eBioGeogrRegion.Alpin
                    faunistic = intID_Mapping & "-ALP"
                    If Not lstAbcs_ALP.Contains(intID_Mapping) Then lstAbcs_ALP.Add(intID_Mapping)
                Case clsEnums.eBioGeogrRegion.Atlantisch
                    faunistic = intID_Mapping & "-ATL"
                    If Not lstAbcs_ATL.Contains(intID_Mapping) Then lstAbcs_ATL.Add(intID_Mapping)
                Case clsEnums.eBioGeogrRegion.Kontinental
                    faunistic = intID_Mapping & "-KON"
                    If Not lstAbcs_KON.Contains(intID_Mapping) Then lstAbcs_KON.Add(intID_Mapping)
                ' Rows whose site code maps to no known region are dropped before any site is
                ' counted.
                Case Else
                    Continue For
            End Select
            ' Sites are counted once per species and region, whatever criterion or rating the row
            ' carries.
            If Not lstKBSgroup_Spf.ContainsKey(faunistic) Then lstKBSgroup_Spf.Add(faunistic, New List(Of String))
            If Not lstKBSgroup_Spf(faunistic).Contains(strGUID_Ort) Then lstKBSgroup_Spf(faunistic).Add(strGUID_Ort)
            '----------------------------------------------- Bewertung START -----------------------------------------
            intBewertung = NZ(dtr("Bewertung"), 0)
            ' A positive expert rating overrides the stored rating.
            If NZ(dtr("Bewertung_Gutachterlich"), 0) > 0 Then intBewertung = NZ(dtr("Bewertung_Gutachterlich"), 0)
            ' Extends the key with the criterion, e.g. "123-ATL" becomes "123-ATL-45".
            faunistic = faunistic & "-" & intID_KBS
            ' All three lists are created even when the rating is not 1 to 3; such rows count
            ' toward no letter and so end up in the unknown share.
            If Not lstKBSgroup_A.ContainsKey(faunistic) Then lstKBSgroup_A.Add(faunistic, New List(Of String))
            If Not lstKBSgroup_B.ContainsKey(faunistic) Then lstKBSgroup_B.Add(faunistic, New List(Of String))
            If Not lstKBSgroup_C.ContainsKey(faunistic) Then lstKBSgroup_C.Add(faunistic, New List(Of String))
            ' Because the query spans several years, one site can be rated differently for the
            ' same criterion and land in more than one list.
            Select Case intBewertung
                Case 1
                    If Not lstKBSgroup_A(faunistic).Contains(strGUID_Ort) Then lstKBSgroup_A(faunistic).Add(strGUID_Ort)
                Case 2
                    If Not lstKBSgroup_B(faunistic).Contains(strGUID_Ort) Then lstKBSgroup_B(faunistic).Add(strGUID_Ort)
                Case 3
                    If Not lstKBSgroup_C(faunistic).Contains(strGUID_Ort) Then lstKBSgroup_C(faunistic).Add(strGUID_Ort)
            End Select
            '----------------------------------------------- Bewertung END ---------------------------------------
        Next

        'GridControl
        dtResults = New DataTable
        ' Result schema; the header texts set after binding refer to these column names.
        column = New DataColumn("Art_Code")
        column.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(column)
        column = New DataColumn("Art_Name")
        column.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(column)
        column = New DataColumn("BGR")
        column.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(column)
        column = New DataColumn("Kriterium")
        column.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(column)
        column = New DataColumn("ID_Mapping")
        column.DataType = System.Type.GetType("System.Int32")
        dtResults.Columns.Add(column)
        column = New DataColumn("Merkmal")
        column.DataType = System.Type.GetType("System.String")
        dtResults.Columns.Add(column)
        column = New DataColumn("Anzahl_SPF")
        column.DataType = System.Type.GetType("System.Int32")
        dtResults.Columns.Add(column)
        column = New DataColumn("A_Anzahl")
        column.DataType = System.Type.GetType("System.Int32")
        dtResults.Columns.Add(column)
        column = New DataColumn("A_Anteil")
        column.DataType = System.Type.GetType("System.Double")
        dtResults.Columns.Add(column)
        column = New DataColumn("B_Anzahl")
        column.DataType = System.Type.GetType("System.Int32")
        dtResults.Columns.Add(column)
        column = New DataColumn("B_Anteil")
        column.DataType = System.Type.GetType("System.Double")
        dtResults.Columns.Add(column)
        column = New DataColumn("C_Anzahl")
        column.DataType = System.Type.GetType("System.Int32")
        dtResults.Columns.Add(column)
        column = New DataColumn("C_Anteil")
        column.DataType = System.Type.GetType("System.Double")
        dtResults.Columns.Add(column)
        column = New DataColumn("U_Anzahl")
        column.DataType = System.Type.GetType("System.Int32")
        dtResults.Columns.Add(column)
        column = New DataColumn("U_Anteil")
        column.DataType = System.Type.GetType("System.Double")
        dtResults.Columns.Add(column)

        ' SortedSet yields species IDs in ascending order.
        For Each intID_Art As Integer In lstAbcs
            sql.Clear()
            sql.Append("SELECT ID_KBS AS ID_KBS, Kriterium AS Kriterium, ID_KBSGruppe AS ID_KBSGruppe, JahrVon AS JahrVon, JahrBis AS JahrBis, ID_Mapping AS ID_Mapping ")
            sql.Append("FROM tblFFHKBS ")
            sql.Append("WHERE ID_Art=" & intID_Art & " AND Flag_Deleted=0 AND ID_Mapping > 0 AND ID_Projekt=1 ")
            sql.Append("ORDER BY ID_KBSGruppe, ID_Sort")
            dsKBS = _App.Database.GetDataset(sql.ToString)

            For Each dtr As DataRow In dsKBS.Tables(0).Rows
                ' A criterion is skipped when Jahr lies outside its JahrVon to JahrBis range; a
                ' zero bound is open-ended.
                If NZ(dtr("JahrVon"), 0) > 0 AndAlso Jahr < NZ(dtr("JahrVon"), 0) Then Continue For
                If NZ(dtr("JahrBis"), 0) > 0 AndAlso Jahr > NZ(dtr("JahrBis"), 0) Then Continue For
                intID_KBS = NZ(dtr("ID_KBS"), 0)

                ' Passes 1, 2 and 3 stand for ATL, KON and ALP. Continue For inside the Select
                ' skips to the next region, so only regions where the species occurred get a row.
                For bgrloop As Integer = 1 To 3
                    Select Case bgrloop
                        Case 1
                            If Not lstAbcs_ATL.Contains(intID_Art) Then Continue For
                            faunistic = intID_Art & "-ATL"
                        Case 2
                            If Not lstAbcs_KON.Contains(intID_Art) Then Continue For
                            faunistic = intID_Art & "-KON"
                        Case 3
                            If Not lstAbcs_ALP.Contains(intID_Art) Then Continue For
                            faunistic = intID_Art & "-ALP"
                    End Select
                    ' The row is added before its values are set; if the If below is skipped, its
                    ' count and share columns stay empty.
                    row = dtResults.Rows.Add()
                    row("Art_Code") = _App.NetObjects.Functions.GetFFHBFNArtCode(_App, intID_Art)
                    row("Art_Name") = _App.NetObjects.ArtData(intID_Art).DisplayText
                    Select Case bgrloop
                        Case 1
                            row("BGR") = "ATL"
                        Case 2
                            row("BGR") = "KON"
                        Case 3
                            row("BGR") = "ALP"
                    End Select
                    ' Group IDs other than 1 to 3 leave Kriterium empty.
                    Select Case NZ(dtr("ID_KBSGruppe"), 0)
                        Case 1
                            row("Kriterium") = "Zustand der Population"
                        Case 2
                            row("Kriterium") = "Habitatqualität"
                        Case 3
                            row("Kriterium") = "Beeinträchtigungen"
                    End Select
                    row("ID_Mapping") = NZ(dtr("ID_Mapping"), 0)
                    row("Merkmal") = NZ(dtr("Kriterium"), "")
                    Dim intSpf As Integer = 0
                    ' A species present in a region set always has at least one site under that
                    ' key, since both are filled by the same row.
                    If lstKBSgroup_Spf.ContainsKey(faunistic) Then intSpf = lstKBSgroup_Spf(faunistic).Count
                    row("Anzahl_SPF") = intSpf
                    ' Guards the divisions below against a zero site count.
                    If intSpf > 0 Then
                        Dim intSumme As Integer = intSpf
                        ' faunistic is reset at the top of each region pass, so appending the KBS
                        ' ID here never builds up across passes.
                        faunistic = faunistic & "-" & intID_KBS
                        Dim intA As Integer = 0
                        If lstKBSgroup_A.ContainsKey(faunistic) Then intA = lstKBSgroup_A(faunistic).Count
                        row("A_Anzahl") = intA
                        ' Dividing two Integers with / gives a Double, so shares are not
                        ' truncated; Math.Round uses banker's rounding to two places.
                        row("A_Anteil") = Math.Round(intA / intSpf, 2)
                        intSumme = intSumme - intA
                        intA = 0
                        If lstKBSgroup_B.ContainsKey(faunistic) Then intA = lstKBSgroup_B(faunistic).Count
                        row("B_Anzahl") = intA
                        row("B_Anteil") = Math.Round(intA / intSpf, 2)
                        intSumme = intSumme - intA
                        intA = 0
                        If lstKBSgroup_C.ContainsKey(faunistic) Then intA = lstKBSgroup_C(faunistic).Count
                        row("C_Anzahl") = intA
                        row("C_Anteil") = Math.Round(intA / intSpf, 2)
                        ' Unknown = sites minus A, B and C. With 10 sites and A 4, B 3, C 1, it
                        ' gives 2, with shares 0.4, 0.3, 0.1 and 0.2.
                        intSumme = intSumme - intA

                        ' Sites counted under several letters can push the rest below zero, e.g. 5
                        ' sites with A 3 and B 3 give -1, which is clamped to 0.
                        If intSumme < 0 Then intSumme = 0
                        row("U_Anzahl") = intSumme
                        row("U_Anteil") = Math.Round(intSumme / intSpf, 2)
                    End If

                Next

            Next

        Next

        ' BeginUpdate and EndUpdate enclose the rebinding, header and sort changes so the grid
        ' redraws once.
        GridControl.BeginUpdate()
        ' Only on the first run per control instance, the FFHKBS master data table is bound and
        ' then unbound before the result is bound.
        If _IsFirstLoad = True Then
            Dim ClassMaster As New clsMasterData(_App, clsEnums.eMasterData.FFHKBS)
            GridControl.DataSource = ClassMaster.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If
        ' The grid style is applied before binding; the header texts are set after, once the
        ' columns exist in TableDescriptor.
        SetGridStyle()
        GridControl.SetDataSource(dtResults, False, True)
        GridControl.TableDescriptor.Columns("Art_Code").HeaderText = "Art (BfN-Code)"
        GridControl.TableDescriptor.Columns("Art_Name").HeaderText = "Artbezeichnung"
        GridControl.TableDescriptor.Columns("BGR").HeaderText = "BGR"
        GridControl.TableDescriptor.Columns("ID_Mapping").HeaderText = "ID_Mapping (BfN)"
        GridControl.TableDescriptor.Columns("Anzahl_SPF").HeaderText = "Anzahl SPF (verwendet)"
        GridControl.TableDescriptor.Columns("A_Anzahl").HeaderText = "A: Anzahl SPF"
        GridControl.TableDescriptor.Columns("A_Anteil").HeaderText = "A: Anteil SPF"
        GridControl.TableDescriptor.Columns("B_Anzahl").HeaderText = "B: Anzahl SPF"
        GridControl.TableDescriptor.Columns("B_Anteil").HeaderText = "B: Anteil SPF"
        GridControl.TableDescriptor.Columns("C_Anzahl").HeaderText = "C: Anzahl SPF"
        GridControl.TableDescriptor.Columns("C_Anteil").HeaderText = "C: Anteil SPF"
        GridControl.TableDescriptor.Columns("U_Anzahl").HeaderText = "Unbekannt: Anzahl SPF"
        GridControl.TableDescriptor.Columns("U_Anteil").HeaderText = "Unbekannt: Anteil SPF"
        ' Existing sorts are cleared so that rows always order by species code, then by region.
        GridControl.TableDescriptor.SortedColumns.Clear()
        GridControl.TableDescriptor.SortedColumns.Add("Art_Code", ComponentModel.ListSortDirection.Ascending)
        GridControl.TableDescriptor.SortedColumns.Add("BGR", ComponentModel.ListSortDirection.Ascending)
        GridControl.EndUpdate(True)
        GridControl.Refresh()
        ' Pairs with Analysis_Start at the top of the method.
        Call Analysis_Stop()
    End Sub

End Class

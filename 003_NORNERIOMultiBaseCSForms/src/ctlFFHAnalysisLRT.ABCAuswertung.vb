' Builds the ABC evaluation summary that the control shows in its grid, with one row for each LRT,
' region and criterion. It first reads rating rows and collects the distinct site GUIDs per LRT
' and region, and per LRT, region and criterion, in separate A, B and C buckets. It then reads
' each LRT's criteria and writes one output row per region in which that LRT was seen, with counts
' and shares. The string keys built in the first pass must match those built in the second, or
' rows come out with zero counts. Analysis_Start and Analysis_Stop bracket the work, which binds
' the result table to GridControl.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DevExpress.Utils

Partial Public Class ctlFFHAnalysisLRT
    Inherits System.Windows.Forms.UserControl


#Region " ABC-Auswertung "

    ''' <summary>
    ''' Returns at once, without calling Analysis_Start, when _DoWork is set or no OLEDB connection
    ''' exists, so nothing has to be stopped on these early exits.
    ''' </summary>
    Public Sub DoTool_ABC_Auswertung()

        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Analysis_Start()

        ' Shows the grid and hides the Sankey diagram. Refresh repaints this switch before the
        ' database queries begin.
        GridControl.Visible = True

        SankeyDiagramControl.Visible = False
        Refresh()

        Dim SQL As New StringBuilder()
        Dim Dataset As DataSet = Nothing

        ' These Last* variables are working keys, reused across both passes. LastBioReg_Verglichen
        ' first holds LRT and region, such as "17-ATL", and is then extended with the criterion
        ' ID, such as "17-ATL-305".
        Dim LastBioReg_Verglichen As String = ""
        Dim LastOrt_Verglichen As String = ""
        Dim LastBewertung_Verglichen As Integer = 0
        Dim LastLRT_Verglichen As Integer = 0
        Dim LastKriterium_Verglichen As Integer = 0

        ' Per-row counters, reset for each output row in the second pass.
        Dim _SPF_Anzahl_Verwendet As Integer = 0
        Dim _SPF_Anzahl_RL As Integer = 0
        Dim _SPF_A_Anzahl As Integer = 0
        Dim _SPF_B_Anzahl As Integer = 0
        Dim _SPF_C_Anzahl As Integer = 0

        ' Each dictionary maps a key to the distinct normalised site GUIDs. Each list is checked
        ' with Contains before adding, so a site with several rows, for example several years, is
        ' counted once per key.
        Dim DicAnzahlSPF As New Dictionary(Of String, List(Of String))
        Dim DicWertung_A As New Dictionary(Of String, List(Of String))
        Dim DicWertung_B As New Dictionary(Of String, List(Of String))
        Dim DicWertung_C As New Dictionary(Of String, List(Of String))

        ' LRTList drives the second pass in ascending order. Each region set records which LRTs
        ' had at least one row in that region.
        Dim LRTList As New SortedSet(Of Integer)
        Dim BioRegList_ATL As New SortedSet(Of Integer)
        Dim BioRegList_KON As New SortedSet(Of Integer)
        Dim BioRegList_ALP As New SortedSet(Of Integer)

        ' Reads each rating with its criterion group, its mapping, its expert override, the site's
        ' BfN code and the year.
        SQL.Append("SELECT tblFFHLRTBewertung.ID_LRT AS ID_LRT, tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, tblFFHLRTBewertung.ID_KBSLRT AS ID_KBSLRT, ")
        SQL.Append("tblFFHKBSLRT.Kriterium AS Kriterium, tblFFHKBSLRT.ID_Mapping AS ID_Mapping, tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe, ")
        SQL.Append("tblFFHLRTBewertung.Bewertung AS Bewertung, tblFFHLRTBewertung.Bewertung_Gutachterlich AS Bewertung_Gutachterlich, ")
        SQL.Append("tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr ")

        SQL.Append("FROM tblFFHLRTBewertung ")
        SQL.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
        ' The mode adds a site-type join with a fixed ID. Any other mode adds no join, so all
        ' sites qualify.
        Select Case Mode
            Case eFFHMode.FFHMonitoring
                SQL.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
            Case eFFHMode.FFHManagement
                SQL.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=44 ")
        End Select
        SQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")

        SQL.Append("WHERE ")
        ' ID_Mapping > 0 is also used in the criteria query below, so both passes see the same set
        ' of criteria.
        SQL.Append("tblGeometrie.Flag_Deleted=0 AND tblFFHKBSLRT.ID_Mapping > 0 AND ")
        ' An ID_LRT of zero or less means no LRT filter, so every LRT is evaluated.
        If ID_LRT > 0 Then SQL.Append("tblFFHLRTBewertung.ID_LRT=" & ID_LRT & " AND ")
        ' The period flag and the year range both come from Jahr. Every year of the period is
        ' counted, not only the selected one.
        SQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 AND ")
        'Wegen der Abschließen-Funktion sollen auch alte Jahre angezeigt werden und nicht nur das eingestellte Jahr
        SQL.Append("Jahr BETWEEN " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) & " AND " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr))
        ' Aggregation happens in dictionaries, so the results do not depend on this order.
        SQL.Append(" ORDER BY ID_LRT, ID_Ort_FFH_BfN, tblFFHKBSLRT.ID_KBSLRTGruppe, tblFFHKBSLRT.ID_Sort")

        Dataset = _App.Database.GetDataset(SQL.ToString())
        For Each Row As DataRow In Dataset.Tables(0).Rows
            ' Rows without an LRT or a BfN site code are dropped before anything is recorded.
            If NZ(Row("ID_LRT"), 0) = 0 Then Continue For
            If NZ(Row("ID_Ort_FFH_BfN"), "") = "" Then Continue For

            ' The site GUID is normalised with FormatGUID_Std so that the same site always
            ' produces the same string in the distinct lists.
            LastOrt_Verglichen = FormatGUID_Std((NZ(Row("GUID_Ort"), "")).ToString)
            LastLRT_Verglichen = CInt(NZ(Row("ID_LRT"), 0))
            LastKriterium_Verglichen = CInt(NZ(Row("ID_KBSLRT"), 0))
            ' When a Bundesland is set, rows whose BfN code maps to another state are skipped
            ' before the LRT is recorded.
            If Bundesland > eBundeslaender.Uninitialized AndAlso _App.NetObjects.Functions.GetBundeslandFromFFHCode(CStr(NZ(Row("ID_Ort_FFH_BfN"), ""))) <> Bundesland Then Continue For


            ' The LRT is recorded before the region check. An LRT whose rows all fall into Case
            ' Else still enters LRTList but gets no output rows, because it is in no region set.
            If Not LRTList.Contains(LastLRT_Verglichen) Then LRTList.Add(LastLRT_Verglichen)
            ' The region comes from the BfN code. Any region other than the three handled ones
            ' skips the row.
            Select Case _App.NetObjects.Functions.GetFFHBioReg(CStr(NZ(Row("ID_Ort_FFH_BfN"), "")))
                Case eBioGeogrRegion.Alpin
                    LastBioReg_Verglichen = LastLRT_Verglichen & "-ALP"
                    If Not BioRegList_ALP.Contains(LastLRT_Verglichen) Then BioRegList_ALP.Add(LastLRT_Verglichen)
                Case eBioGeogrRegion.Atlantisch
                    LastBioReg_Verglichen = LastLRT_Verglichen & "-ATL"
                    If Not BioRegList_ATL.Contains(LastLRT_Verglichen) Then BioRegList_ATL.Add(LastLRT_Verglichen)
                Case eBioGeogrRegion.Kontinental
                    LastBioReg_Verglichen = LastLRT_Verglichen & "-KON"
                    If Not BioRegList_KON.Contains(LastLRT_Verglichen) Then BioRegList_KON.Add(LastLRT_Verglichen)
                Case Else
                    Continue For
            End Select


            ' This holds distinct sites per LRT and region, whatever the criterion or rating. It
            ' is later used as the denominator for all shares.
            If Not DicAnzahlSPF.ContainsKey(LastBioReg_Verglichen) Then
                DicAnzahlSPF.Add(LastBioReg_Verglichen, New List(Of String))
            End If
            If Not DicAnzahlSPF(LastBioReg_Verglichen).Contains(LastOrt_Verglichen) Then
                DicAnzahlSPF(LastBioReg_Verglichen).Add(LastOrt_Verglichen)
            End If

            ' A positive expert rating replaces the computed rating.
            LastBewertung_Verglichen = CInt(NZ(Row("Bewertung"), 0))
            If NZ(Row("Bewertung_Gutachterlich"), 0) > 0 Then
                LastBewertung_Verglichen = CInt(NZ(Row("Bewertung_Gutachterlich"), 0))

            End If

            ' The key now also includes the criterion, so the A, B and C buckets are kept per
            ' criterion.
            LastBioReg_Verglichen = LastBioReg_Verglichen & "-" & LastKriterium_Verglichen

            ' All three buckets are created even when the rating is not 1 to 3, so the key exists
            ' in each dictionary.
            If Not DicWertung_A.ContainsKey(LastBioReg_Verglichen) Then
                DicWertung_A.Add(LastBioReg_Verglichen, New List(Of String))
            End If
            If Not DicWertung_B.ContainsKey(LastBioReg_Verglichen) Then
                DicWertung_B.Add(LastBioReg_Verglichen, New List(Of String))
            End If
            If Not DicWertung_C.ContainsKey(LastBioReg_Verglichen) Then
                DicWertung_C.Add(LastBioReg_Verglichen, New List(Of String))
            End If

            ' Rating 1 goes to A, 2 to B and 3 to C. Any other value, such as 0, lands in no
            ' bucket and is later counted as unknown. A site rated differently in different rows
            ' can appear in two buckets.
            Select Case LastBewertung_Verglichen
                Case 1
                    If Not DicWertung_A(LastBioReg_Verglichen).Contains(LastOrt_Verglichen) Then
                        DicWertung_A(LastBioReg_Verglichen).Add(LastOrt_Verglichen)
                    End If
                Case 2
                    If Not DicWertung_B(LastBioReg_Verglichen).Contains(LastOrt_Verglichen) Then
                        DicWertung_B(LastBioReg_Verglichen).Add(LastOrt_Verglichen)
                    End If
                Case 3
                    If Not DicWertung_C(LastBioReg_Verglichen).Contains(LastOrt_Verglichen) Then
                        DicWertung_C(LastBioReg_Verglichen).Add(LastOrt_Verglichen)
                    End If
            End Select
        Next

        ' The column names and types must match the values written below and the header captions
        ' set on the grid.
        Dim MyTable As New DataTable

        Dim MyColumn As DataColumn
        MyColumn = New DataColumn("LRT")
        MyColumn.DataType = System.Type.GetType("System.String")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("LRT_Name")
        MyColumn.DataType = System.Type.GetType("System.String")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("BGR")
        MyColumn.DataType = System.Type.GetType("System.String")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("Kriterium")
        MyColumn.DataType = System.Type.GetType("System.String")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("ID_Mapping")
        MyColumn.DataType = System.Type.GetType("System.Int32")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("Merkmal")
        MyColumn.DataType = System.Type.GetType("System.String")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("Anzahl_SPF")
        MyColumn.DataType = System.Type.GetType("System.Int32")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("A_Anzahl")
        MyColumn.DataType = System.Type.GetType("System.Int32")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("A_Anteil")
        MyColumn.DataType = System.Type.GetType("System.Double")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("B_Anzahl")
        MyColumn.DataType = System.Type.GetType("System.Int32")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("B_Anteil")
        MyColumn.DataType = System.Type.GetType("System.Double")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("C_Anzahl")
        MyColumn.DataType = System.Type.GetType("System.Int32")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("C_Anteil")
        MyColumn.DataType = System.Type.GetType("System.Double")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("U_Anzahl")
        MyColumn.DataType = System.Type.GetType("System.Int32")
        MyTable.Columns.Add(MyColumn)

        MyColumn = New DataColumn("U_Anteil")
        MyColumn.DataType = System.Type.GetType("System.Double")
        MyTable.Columns.Add(MyColumn)

        Dim LRTRow As DataRow
        ' The For Each reuses LastLRT_Verglichen as its loop variable. For each LRT, it reads all
        ' mapped criteria that are not deleted, so criteria without any ratings still produce rows
        ' with zero counts.
        For Each LastLRT_Verglichen In LRTList
            SQL.Clear()
            SQL.Append("SELECT ID_KBSLRT AS ID_KBSLRT, Kriterium AS Kriterium, ID_KBSLRTGruppe AS ID_KBSLRTGruppe, JahrVon AS JahrVon, JahrBis AS JahrBis, ID_Mapping AS ID_Mapping ")

            SQL.Append("FROM tblFFHKBSLRT ")

            SQL.Append("WHERE ID_LRT=" & LastLRT_Verglichen & " AND Flag_Deleted=0 AND ID_Mapping > 0 ")

            SQL.Append("ORDER BY ID_KBSLRTGruppe, ID_Sort")

            Dataset = _App.Database.GetDataset(SQL.ToString())

            For Each LRTKriterienRow As DataRow In Dataset.Tables(0).Rows
                ' JahrVon and JahrBis bound the years in which a criterion is valid, and 0 leaves
                ' that side open. For example, JahrVon 2013 with Jahr 2012 skips the criterion.
                If NZ(LRTKriterienRow("JahrVon"), 0) > 0 Then
                    If Jahr < NZ(LRTKriterienRow("JahrVon"), 0) Then
                        Continue For
                    End If
                End If
                If NZ(LRTKriterienRow("JahrBis"), 0) > 0 Then
                    If Jahr > NZ(LRTKriterienRow("JahrBis"), 0) Then
                        Continue For
                    End If
                End If

                LastKriterium_Verglichen = CInt(NZ(LRTKriterienRow("ID_KBSLRT"), 0))

                ' i fixes the order ATL, KON, ALP. Continue For inside the Select skips to the
                ' next i, so rows are only made for regions in which this LRT occurred.
                For i As Integer = 1 To 3
                    Select Case i
                        Case 1
                            If Not BioRegList_ATL.Contains(LastLRT_Verglichen) Then
                                Continue For
                            End If
                            LastBioReg_Verglichen = LastLRT_Verglichen & "-ATL"
                        Case 2
                            If Not BioRegList_KON.Contains(LastLRT_Verglichen) Then
                                Continue For
                            End If
                            LastBioReg_Verglichen = LastLRT_Verglichen & "-KON"
                        Case 3
                            If Not BioRegList_ALP.Contains(LastLRT_Verglichen) Then
                                Continue For
                            End If
                            LastBioReg_Verglichen = LastLRT_Verglichen & "-ALP"
                    End Select

                    LRTRow = MyTable.Rows.Add()
                    ' Adds the BfN LRT code and the German LRT name from the memory data.
                    LRTRow("LRT") = _App.NetObjects.Functions.GetFFHBFNLRTCode(_App, LastLRT_Verglichen)
                    LRTRow("LRT_Name") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.LRT, LastLRT_Verglichen, eSprache.German)

                    Select Case i
                        Case 1
                            LRTRow("BGR") = "ATL"
                        Case 2
                            LRTRow("BGR") = "KON"
                        Case 3
                            LRTRow("BGR") = "ALP"
                    End Select

                    ' Group IDs 1 to 3 get fixed labels. Any other group leaves Kriterium empty.
                    Select Case NZ(LRTKriterienRow("ID_KBSLRTGruppe"), 0)
                        Case 1
                            LRTRow("Kriterium") = "Habitatstrukturen"
                        Case 2
                            LRTRow("Kriterium") = "Arteninventar"
                        Case 3
                            LRTRow("Kriterium") = "Beeinträchtigungen"
                    End Select

                    LRTRow("ID_Mapping") = NZ(LRTKriterienRow("ID_Mapping"), 0)
                    LRTRow("Merkmal") = NZ(LRTKriterienRow("Kriterium"), "")

                    ' A region in the set always has a DicAnzahlSPF key, because both are filled
                    ' from the same row. The guard still yields 0 if the key is missing.
                    _SPF_Anzahl_Verwendet = 0
                    If DicAnzahlSPF.ContainsKey(LastBioReg_Verglichen) Then
                        _SPF_Anzahl_Verwendet = DicAnzahlSPF.Item(LastBioReg_Verglichen).Count
                    End If
                    LRTRow("Anzahl_SPF") = _SPF_Anzahl_Verwendet

                    ' When the site count is 0, the count and share columns stay empty. This check
                    ' also keeps the divisions below from dividing by zero.
                    If _SPF_Anzahl_Verwendet > 0 Then

                        _SPF_Anzahl_RL = _SPF_Anzahl_Verwendet

                        ' The key is rebuilt at the start of each i iteration, so this extension
                        ' does not pile up across regions or criteria.
                        LastBioReg_Verglichen = LastBioReg_Verglichen & "-" & LastKriterium_Verglichen

                        _SPF_A_Anzahl = 0
                        If DicWertung_A.ContainsKey(LastBioReg_Verglichen) Then
                            _SPF_A_Anzahl = DicWertung_A.Item(LastBioReg_Verglichen).Count
                        End If
                        LRTRow("A_Anzahl") = _SPF_A_Anzahl
                        ' Shares are fractions rounded to two places. For example, 2 A-sites out
                        ' of 3 gives 0.67.
                        LRTRow("A_Anteil") = Math.Round(_SPF_A_Anzahl / _SPF_Anzahl_Verwendet, 2)
                        ' Unknown starts from the total, and A, B and C are subtracted in turn,
                        ' leaving the sites with no bucket for this criterion.
                        _SPF_Anzahl_RL = _SPF_Anzahl_RL - _SPF_A_Anzahl

                        _SPF_B_Anzahl = 0
                        If DicWertung_B.ContainsKey(LastBioReg_Verglichen) Then
                            _SPF_B_Anzahl = DicWertung_B.Item(LastBioReg_Verglichen).Count
                        End If

                        LRTRow("B_Anzahl") = _SPF_B_Anzahl
                        LRTRow("B_Anteil") = Math.Round(_SPF_B_Anzahl / _SPF_Anzahl_Verwendet, 2)
                        _SPF_Anzahl_RL = _SPF_Anzahl_RL - _SPF_B_Anzahl

                        _SPF_C_Anzahl = 0
                        If DicWertung_C.ContainsKey(LastBioReg_Verglichen) Then
                            _SPF_C_Anzahl = DicWertung_C.Item(LastBioReg_Verglichen).Count
                        End If

                        LRTRow("C_Anzahl") = _SPF_C_Anzahl
                        LRTRow("C_Anteil") = Math.Round(_SPF_C_Anzahl / _SPF_Anzahl_Verwendet, 2)
                        _SPF_Anzahl_RL = _SPF_Anzahl_RL - _SPF_C_Anzahl

                        ' A site can sit in more than one bucket, so A+B+C can exceed the total.
                        ' For example, 5 sites with A=3, B=3 and C=0 gives -1, which is clamped to
                        ' 0.
                        If _SPF_Anzahl_RL < 0 Then
                            _SPF_Anzahl_RL = 0
                        End If

                        LRTRow("U_Anzahl") = _SPF_Anzahl_RL
                        LRTRow("U_Anteil") = Math.Round(_SPF_Anzahl_RL / _SPF_Anzahl_Verwendet, 2)

                    End If
                Next

            Next
        Next

        GridControl.BeginUpdate()

        ' Done only on the first run. The flag is then cleared, so later runs skip this binding of
        ' the master data.
        If _IsFirstLoad Then

            ' Initial data
            Dim MasterData As New clsMasterData(_App, eMasterData.FFHKBSLRT)
            GridControl.DataSource = MasterData.Dataset.Tables(0)
            GridControl.DataSource = Nothing

            _IsFirstLoad = False
        End If
        ' The style is applied before the new table is bound on every run.
        SetGridStyle()
        ' show datatable data
        GridControl.SetDataSource(MyTable, False, True)

        ' Captions are looked up by the column names created above, so renaming a table column
        ' requires a matching change here.
        GridControl.TableDescriptor.Columns("LRT").HeaderText = "LRT"
        GridControl.TableDescriptor.Columns("BGR").HeaderText = "BGR"
        GridControl.TableDescriptor.Columns("LRT_Name").HeaderText = "LRT (Bezeichnung)"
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

        ' The old sort is cleared, then rows are sorted by LRT and then BGR. As strings, BGR sorts
        ' as ALP, ATL, KON, which differs from the ATL, KON, ALP creation order.
        GridControl.TableDescriptor.SortedColumns.Clear()
        GridControl.TableDescriptor.SortedColumns.Add("LRT", ComponentModel.ListSortDirection.Ascending)
        GridControl.TableDescriptor.SortedColumns.Add("BGR", ComponentModel.ListSortDirection.Ascending)

        ' Ends the update opened by BeginUpdate above, and is followed by a repaint and
        ' Analysis_Stop.
        GridControl.EndUpdate(True)

        GridControl.Refresh()

        Analysis_Stop()

    End Sub

#End Region

End Class

' Builds a species list for one habitat type (Me.ID_LRT) from habitat assessments within a year
' range, and shows it in the grid instead of the Sankey chart. DoTool_LRT_Artenliste queries
' assessment species and filters each row by criterion, study area, excluded areas, biogeographic
' region and federal state. It then aggregates the rows either per study area and species or per
' species alone. Every exit after Analysis_Start passes through Analysis_Stop. EingabenPruefen
' copies the selector's parameters into the control before validating them, so validation always
' sees the current selection.
Imports DevExpress.Data
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Sankey
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls.DevEx

Namespace DevEx
Partial Public Class ctlFFHAnalysisLRT
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region " public "

#Region " Methods "

    Public Sub DoTool_LRT_Artenliste()
        Dim oSQL As New System.Text.StringBuilder
        Dim oDataset As DataSet
        Dim oNewDatatable As New DataTable
        Dim oNewRow As DataRow
        Dim lstData As New List(Of Tuple(Of clsOrt, Integer, String, String, Integer, String))
        Dim oOrt As clsOrt
        Dim sGUID As String
        Dim iBGR As Integer

        ' These early exits happen before Analysis_Start, so none of them needs a matching
        ' Analysis_Stop.
        If _DoWork Then
            Exit Sub
        End If

        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If
        If EingabenGueltig(clsEnums.eFFHLRTAnalysisTool.LRT_Artenliste, Nothing) = False Then
            Exit Sub
        End If

        Analysis_Start()

        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        oSQL.Append("SELECT tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, tblFFHLRTBewertung.Jahr AS Jahr, tblFFHKBSLRT.Kriterium AS Kriterium, ")
        oSQL.Append("tblArten.ID_Art AS ID_Art, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_Deutsch AS Art_Deutsch ")
        oSQL.Append("FROM tblFFHLRTBewertungArten ")
        oSQL.Append("INNER JOIN tblFFHLRTBewertung ON tblFFHLRTBewertung.GUID_Bewertung = tblFFHLRTBewertungArten.GUID_Bewertung ")
        oSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHKBSLRT.ID_KBSLRT = tblFFHLRTBewertung.ID_KBSLRT ")
        oSQL.Append("INNER JOIN tblFFHLRTArten ON tblFFHLRTArten.ID_LRTArt = tblFFHLRTBewertungArten.ID_LRTArt ")
        oSQL.Append("INNER JOIN tblArten ON tblArten.ID_Art = tblFFHLRTArten.ID_Art ")
        ' Min/Max make the inclusive year range independent of input order, e.g. StartJahr 2020
        ' and EndJahr 2015 both select 2015 through 2020.
        oSQL.Append("WHERE tblFFHLRTBewertung.ID_LRT=" & Me.ID_LRT & " AND tblFFHLRTBewertung.Jahr >= " & Math.Min(StartJahr, EndJahr) & " AND tblFFHLRTBewertung.Jahr <= " & Math.Max(StartJahr, EndJahr))

        oDataset = _App.Database.GetDataset(oSQL.ToString)
        If oDataset Is Nothing OrElse oDataset.Tables.Count = 0 Then
            Call Analysis_Stop()
            Exit Sub
        End If

        ' An empty sGUID means no single-study-area restriction applies in the loop.
        sGUID = If(IsGUID(GUID_Ort), FormatGUID_Std(GUID_Ort), "")

        ' Only numeric entries of BioGeoReg are kept. An empty set disables the region filter
        ' further down.
        Dim HashIDFFHBioReg = New HashSet(Of Integer)(
            BioGeoReg.Where(Function(s) IsNumber(s)).Select(Function(s) CInt(s))
        )

        With Me.ProgressBar
            .Position = 0
            .Properties.Step = 1
            .Properties.Minimum = 0
            ' The maximum is at least 1, so the bar keeps a valid range when the query returns no
            ' rows.
            .Properties.Maximum = Math.Max(1, oDataset.Tables(0).Rows.Count)
        End With
        For Each oDataRow As DataRow In oDataset.Tables(0).Rows
            Call Me.ProgressBar.PerformStep()
            If Me.CancelRequested Then
                Call Analysis_Stop()
                Exit Sub
            End If

            ' A blank Merkmal accepts every criterion. Otherwise the trimmed values must match,
            ' ignoring case.
            If Me.Merkmal.Trim <> "" Then
                If String.Equals(NZ(oDataRow("Kriterium"), "").ToString.Trim, Me.Merkmal.Trim, StringComparison.OrdinalIgnoreCase) = False Then
                    Continue For
                End If
            End If

            oOrt = Me.UGOrt(NZ(oDataRow("GUID_Ort"), "").ToString)
            ' A location that is not itself an FFH study area is replaced by its parent, one level
            ' up, so sub-areas count toward their study area.
            If oOrt.IsFFHUG = False AndAlso IsGUID(oOrt.GUID_Parent) Then oOrt = UGOrt(oOrt.GUID_Parent)
            If oOrt.GUID_Ort.Trim = "" Then Continue For
            If sGUID <> "" AndAlso GUID_Equal(oOrt.GUID_Ort, sGUID) = False Then Continue For
            If IsUGAusgeschlossen(oOrt.GUID_Ort) = True Then Continue For

            Dim sFFHCodeBfN As String = oOrt.ID_Ort_FFH_BfN
            If sFFHCodeBfN Is Nothing Then sFFHCodeBfN = ""
            ' A row passes when no region is selected or when the region derived from the BfN code
            ' is among the selected ones.
            If HashIDFFHBioReg.Count > 0 AndAlso HashIDFFHBioReg.Contains(_App.NetObjects.Functions.GetFFHBioReg(sFFHCodeBfN)) = False Then
                Continue For
            End If

            iBGR = _App.NetObjects.Functions.GetBundeslandFromFFHCode(sFFHCodeBfN)
            ' The state filter applies only when the FFH code yields a state and the system state
            ' is set and is not Baden_Wuerttemberg. In every other case all states pass.
            If iBGR > 0 AndAlso _App.System.Bundesland <> Enums.eBundeslaender.Baden_Wuerttemberg AndAlso _App.System.Bundesland > 0 Then
                If iBGR <> _App.System.Bundesland Then Continue For
            End If

            ' Tuple layout: Item1 location, Item2 species ID, Item3 scientific name, Item4 German
            ' name, Item5 year, Item6 criterion. A null ID or year becomes 0.
            lstData.Add(Tuple.Create(oOrt, CInt(NZ(oDataRow("ID_Art"), 0)), NZ(oDataRow("Art_Wissenschaftlich"), "").ToString.Trim, NZ(oDataRow("Art_Deutsch"), "").ToString.Trim, CInt(NZ(oDataRow("Jahr"), 0)), NZ(oDataRow("Kriterium"), "").ToString.Trim))
        Next

        ' Joins the distinct years in ascending order, e.g. 2019, 2017, 2019 gives "2017, 2019".
        Dim gtStr As Func(Of IEnumerable(Of Tuple(Of clsOrt, Integer, String, String, Integer, String)), String) =
            Function(ByVal o As IEnumerable(Of Tuple(Of clsOrt, Integer, String, String, Integer, String))) As String
                Dim sZwischenzeichen As String = ", "

                Return String.Join(sZwischenzeichen, o.Select(Function(z) z.Item5).Distinct().OrderBy(Function(n) n))
            End Function
        ' Criteria are deduplicated ignoring case, sorted with the default string comparer and
        ' joined with "; ".
        Dim gmStr As Func(Of IEnumerable(Of Tuple(Of clsOrt, Integer, String, String, Integer, String)), String) =
            Function(ByVal o As IEnumerable(Of Tuple(Of clsOrt, Integer, String, String, Integer, String))) As String
                Dim sZwischenzeichen As String = "; "

                Return String.Join(sZwischenzeichen, o.Select(Function(z) z.Item6).Distinct(StringComparer.OrdinalIgnoreCase).OrderBy(Function(s) s))
            End Function

        ' In study-area grouping, each area and species pair gives one row. A species assessed
        ' there in 2017 and 2019 shows Jahre "2017, 2019" and the hidden Jahr 2019.
        If Me.Gruppierung = FFHLRT_Analysis_12.eGruppierung.Untersuchungsgebiet Then
            oNewDatatable.Columns.Add(New DataColumn("Name Untersuchungsgebiet", GetType(String)) With {.Caption = "Untersuchungsgebiet"})
            oNewDatatable.Columns.Add(New DataColumn("BGR", GetType(String)) With {.Caption = "Biogeographische Region"})
            oNewDatatable.Columns.Add(New DataColumn("Art_Wissenschaftlich", GetType(String)) With {.Caption = "Art (wissenschaftlich)"})
            oNewDatatable.Columns.Add(New DataColumn("Art_Deutsch", GetType(String)) With {.Caption = "Art (deutsch)"})

            oNewDatatable.Columns.Add(New DataColumn("Jahre", GetType(String)))
            oNewDatatable.Columns.Add(New DataColumn("Merkmale", GetType(String)))
            oNewDatatable.Columns.Add(New DataColumn("GUID_Ort", GetType(String)))
            oNewDatatable.Columns.Add(New DataColumn("ID_LRT", GetType(Integer)))
            oNewDatatable.Columns.Add(New DataColumn("Jahr", GetType(Integer)))

            ' The group key joins the area GUID and the species ID. Rows are sorted by area name
            ' and then by scientific name, both ignoring case by the current culture.
            For Each agg In lstData.GroupBy(Function(z) z.Item1.GUID_Ort & "|" & z.Item2).OrderBy(Function(g) g.First.Item1.Ortsbezeichnung, StringComparer.CurrentCultureIgnoreCase).ThenBy(Function(g) g.First.Item3, StringComparer.CurrentCultureIgnoreCase)
                Dim row = agg.First()
                oNewRow = oNewDatatable.Rows.Add()

                ' UGSpaltenFuellen fills the study-area cells from the resolved location.
                UGSpaltenFuellen(oNewRow, row.Item1)

                oNewRow("BGR") = BGRText(If(row.Item1.ID_Ort_FFH_BfN, ""))

                oNewRow("Art_Wissenschaftlich") = row.Item3
                oNewRow("Art_Deutsch") = row.Item4
                oNewRow("Jahre") = gtStr(agg)
                oNewRow("Merkmale") = gmStr(agg)
                oNewRow("GUID_Ort") = row.Item1.GUID_Ort
                oNewRow("ID_LRT") = CInt(ID_LRT)
                ' Jahr holds the latest year of the group. It stays hidden together with GUID_Ort
                ' and ID_LRT.
                oNewRow("Jahr") = agg.Max(Function(z) z.Item5)
            Next
        Else
            oNewDatatable.Columns.Add(New DataColumn("Art_Wissenschaftlich", GetType(String)) With {.Caption = "Art (wissenschaftlich)"})
            oNewDatatable.Columns.Add(New DataColumn("Art_Deutsch", GetType(String)) With {.Caption = "Art (deutsch)"})
            oNewDatatable.Columns.Add(New DataColumn("Anzahl_UG", GetType(Integer)) With {.Caption = "Anzahl Untersuchungsgebiete"})
            oNewDatatable.Columns.Add(New DataColumn("Anzahl_Nennungen", GetType(Integer)) With {.Caption = "Anzahl Nennungen"})
            oNewDatatable.Columns.Add(New DataColumn("Jahre", GetType(String)))
            oNewDatatable.Columns.Add(New DataColumn("Merkmale", GetType(String)))

            ' Without study-area grouping, the rows group by species ID only and are sorted by
            ' scientific name.
            For Each grp In lstData.GroupBy(Function(z) z.Item2).OrderBy(Function(g) g.First.Item3, StringComparer.CurrentCultureIgnoreCase)
                oNewRow = oNewDatatable.Rows.Add
                oNewRow("Art_Wissenschaftlich") = grp.First.Item3
                oNewRow("Art_Deutsch") = grp.First.Item4
                ' Example: a species found in area A in 2017 and 2019 and in area B in 2019 gives
                ' Anzahl_UG 2 and Anzahl_Nennungen 3. Area GUIDs are compared ignoring case.
                oNewRow("Anzahl_UG") = grp.Select(Function(z) z.Item1.GUID_Ort).Distinct(StringComparer.OrdinalIgnoreCase).Count
                oNewRow("Anzahl_Nennungen") = grp.Count
                oNewRow("Jahre") = gtStr(grp)
                oNewRow("Merkmale") = gmStr(grp)
            Next
        End If

        ' BeginUpdate and EndUpdate bracket the rebinding and the column visibility changes.
        Me.GridControl.BeginUpdate()

        ' On the first run only, the grid is bound to the biogeographic-region master-data table
        ' and then unbound. Clearing _IsFirstLoad keeps this from repeating.
        If Me._IsFirstLoad = True Then
            Dim oMasterData As New clsMasterData(Me._App, clsEnums.eMasterData.FFH_BioGeoRegionen)
            Me.GridControl.DataSource = oMasterData.Dataset.Tables(0)
            Me.GridControl.DataSource = Nothing
            Me._IsFirstLoad = False
        End If
        Call SetGridStyle()
        Me.GridControl.SetDataSource(oNewDatatable, False, True)

        ' The hidden columns exist only in study-area grouping, so the check on GUID_Ort guards
        ' all three calls.
        If oNewDatatable.Columns.Contains("GUID_Ort") Then
            Me.GridControl.SpalteSichtbar("GUID_Ort") = False
            Me.GridControl.SpalteSichtbar("ID_LRT") = False
            Me.GridControl.SpalteSichtbar("Jahr") = False
        End If

        Me.GridControl.EndUpdate(True)
        Me.GridControl.SpaltenbreitenAutomatischAnpassen(400)

        Me.GridControl.Refresh()

        Call Analysis_Stop()
    End Sub

    ''' <summary>
    ''' Maps the region derived from an FFH code to its lowercase label. Any region not listed gives
    ''' "".
    ''' </summary>
    Private Function BGRText(sKennung As String) As String
        Select Case Me._App.NetObjects.Functions.GetFFHBioReg(sKennung)
            Case clsEnums.eBioGeogrRegion.kontinental
                Return "kontinental"
            Case clsEnums.eBioGeogrRegion.atlantisch
                Return "atlantisch"
            Case clsEnums.eBioGeogrRegion.alpin
                Return "alpin"
            Case Else
                Return ""
        End Select
    End Function

#End Region

#Region " Properties "

    Public Property Ueberschrift As String
        Get
            Return Me.grpAuswertung.Text
        End Get
        Set(value As String)
            ' Nothing is stored as "" so the group caption is never null.
            Me.grpAuswertung.Text = If(value, "")
        End Set
    End Property

    ''' <summary>
    ''' Returns False for a missing selector. Otherwise the parameters are copied first and the
    ''' selected tool is validated with the owner window, whereas DoTool_LRT_Artenliste validates
    ''' with Nothing.
    ''' </summary>
    Public Function EingabenPruefen(oAuswahl As FFHLRT_Analysis_Selector, oEigentuemer As IWin32Window) As Boolean
        If oAuswahl Is Nothing Then Return False
        Call ParameterUebernehmen(oAuswahl)
        Return EingabenGueltig(oAuswahl.SelectedTool, oEigentuemer)
    End Function

#End Region

#End Region

End Class
End Namespace

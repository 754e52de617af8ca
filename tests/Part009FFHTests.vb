Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009 FFH-Monitoring controls (selector, summary, assessment) on a small PostgreSQL project database.</summary>
Public Class Part009FFHTests

    Private Const Sachsen As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen

    ''' <summary>A new project database with the FFH species 3001 (one visible criterion, ID_KBS 1) and the
    ''' other species 3002, and one study area (site type 12) of species 3001; returns the area's GUID.</summary>
    Private Shared Function NewSession(ByRef Cs As String, ByRef UG As Guid) As clsApplication
        Dim Name = "mbcs_p009ffh_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Execute(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.System.Bundesland = Sachsen
        UG = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, BfN_Code) VALUES " &
                    "(3001, '" & Guid.NewGuid.ToString & "', '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3, '1355'), " &
                    "(3002, '" & Guid.NewGuid.ToString & "', '4.0.0.3002', 'Turdus merula', 'Amsel', 4, NULL)")
        Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, Flag_" & CInt(Sachsen) & ") VALUES (1, 3001, 5, 'Anzahl Reviere', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1, 1)")
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES ('" & UG.ToString & "', 'Muldeaue', 0, 0, 0, 3, 3001, 'DE-4640-SN-301', 1); " &
                    "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES ('" & UG.ToString & "', 12)")
        Return App
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    Private Shared Function Scalar(Cs As String, Sql As String) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : Return cmd.ExecuteScalar() : End Using
        End Using
    End Function

    Private Shared Sub AddAssessment(Cs As String, UG As Guid, Jahr As Integer, Wert As Integer)
        Execute(Cs, "INSERT INTO tblFFHBewertung (GUID_Bewertung, ID_KBS, ID_Art, GUID_Ort, Jahr, Wert_Long) VALUES ('" & Guid.NewGuid.ToString & "', 1, 3001, '" & UG.ToString & "', " & Jahr & ", " & Wert & ")")
    End Sub

    ' Job: the FFH selector (FFH_Selector) lists the FFH species of the database and, for a chosen species and year,
    ' its study areas, those with assessments of that year not greyed (HasBewertungen).
    <Fact>
    Public Sub Selector_ListsFFHSpeciesAndStudyAreas()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        AddAssessment(Cs, UG, 2020, 4)
        Using F As New Form, S As New FFH_Selector With {.Dock = DockStyle.Fill}
            F.Controls.Add(S)
            F.Show()
            S.Application = App
            Dim Arten = CType(S.Controls.Find("txtArt", True)(0), NORNERIO.Standard.Controls.FilterTextBox).DataTable
            Dim IDs = Arten.Rows.Cast(Of DataRow).Select(Function(r) CInt(NZ(r("ID_Art"), 0))).ToList
            Assert.Contains(3001, IDs)
            Assert.DoesNotContain(3002, IDs)
            S.SetData(3001, 2020, UG.ToString)
            Assert.Equal(3001, S.ID_Art)
            Assert.Equal(2020, S.Jahr)
            Dim Orte = CType(S.Controls.Find("txtUG", True)(0), NORNERIO.Standard.Controls.FilterTextBox).DataTable
            Dim Row = Orte.Rows.Cast(Of DataRow).Single(Function(r) New Guid(r("GUID_Ort").ToString) = UG)
            Assert.Equal(1, CInt(Row("HasBewertungen")))
        End Using
    End Sub

    ' Job: the summary (FFH_Summary) counts the assessments of a species per study area and year in its tree list.
    <Fact>
    Public Sub Summary_CountsAssessmentsPerStudyAreaAndYear()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        AddAssessment(Cs, UG, 2020, 4)
        Using F As New Form, S As New FFH_Summary With {.Dock = DockStyle.Fill}
            F.Controls.Add(S)
            F.Show()
            S.Application = App
            S.ID_Art = 3001
            S.DoSummary()
            Dim Tree = CType(S.Controls.Find("TreeListView", True)(0), WinControls.ListView.TreeListView)
            Dim Art = Tree.Nodes.Single()
            Dim Ort = Art.Nodes.Single()
            Assert.StartsWith("Muldeaue", Ort.Text)
            Dim Col = Tree.Columns.Cast(Of ColumnHeader).ToList.FindIndex(Function(c) c.Text = "2020")
            Assert.Equal("1", Ort.SubItems(Col - 1).Text)
        End Using
    End Sub

    ' Job: the assessment control (FFH_Bewertungen) shows the criteria of species, study area and year and stores the
    ' value typed into the grid.
    <Fact>
    Public Sub Bewertungen_ShowsCriterionAndStoresValue()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        App.User.FFHMonitoring = True
        Using F As New Form, B As New FFH_Bewertungen With {.Dock = DockStyle.Fill}
            F.Controls.Add(B)
            F.Show()
            B.Application = App
            B.GUID_Ort = UG.ToString
            B.ID_Art = 3001
            B.Jahr = 2020
            B.ReloadData()
            Dim Grid = CType(B.Controls.Find("DataGrid_Bewertungen", True)(0), DataGridView)
            Dim Row = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("ID_KBS").Value) = 1)
            Assert.Equal("Anzahl Reviere", CStr(Row.Cells("Kriterium").Value))
            Row.Cells("Wert_Grid").Value = "7"
            Grid.CurrentCell = Row.Cells("Kriterium")
            B.Store(False)
            Assert.Equal(7L, CLng(Scalar(Cs, "SELECT Wert_Long FROM tblFFHBewertung WHERE ID_KBS=1 AND ID_Art=3001 AND Jahr=2020 AND GUID_Ort='" & UG.ToString & "'")))
        End Using
    End Sub

    ' Job: "other data" of the assessment control opens frmShowFFHBewertungen (non-modal) with the stored years of the
    ' species at the study area, showing the assessment of the first year read-only.
    <Fact>
    Public Sub Bewertungen_ShowOtherData_ListsStoredYears()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        AddAssessment(Cs, UG, 2019, 5)
        Using F As New Form, B As New FFH_Bewertungen With {.Dock = DockStyle.Fill}
            F.Controls.Add(B)
            F.Show()
            B.Application = App
            B.GUID_Ort = UG.ToString
            B.ID_Art = 3001
            B.Jahr = 2020
            B.ReloadData()
            B.ShowOtherData()
            Dim Other = System.Windows.Forms.Application.OpenForms.OfType(Of frmShowFFHBewertungen).Single
            Try
                Dim Grid = CType(Other.Controls.Find("DataGrid_Bewertungen", True)(0), DataGridView)
                Dim Row = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("ID_KBS").Value) = 1)
                Assert.StartsWith("5", CStr(Row.Cells("Wert_Grid").Value))
            Finally
                Other.Close()
            End Try
        End Using
    End Sub

    ' Job: frmShowFFHBewertungen, moved to another study area of the species, lists only that area's years and shows
    ' the assessment of its first year, not a year left over from the previous area.
    <Fact>
    Public Sub ShowFFHBewertungen_OtherArea_ListsOnlyItsYears()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        Dim UG2 = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES ('" & UG2.ToString & "', 'Elsteraue', 0, 0, 0, 3, 3001, 'DE-4640-SN-303', 1); " &
                    "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES ('" & UG2.ToString & "', 12)")
        AddAssessment(Cs, UG, 2019, 5)
        AddAssessment(Cs, UG2, 2021, 7)
        Using Frm As New frmShowFFHBewertungen
            Frm.Application = App
            Frm.Bundesland = Sachsen
            Frm.GUID_Ort = UG.ToString
            Frm.ID_Art = 3001
            Frm.Show()
            Frm.GUID_Ort = UG2.ToString
            Dim Grid = CType(Frm.Controls.Find("DataGrid_Bewertungen", True)(0), DataGridView)
            Dim Row = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("ID_KBS").Value) = 1)
            Assert.StartsWith("7", CStr(Row.Cells("Wert_Grid").Value))
            Frm.Close()
        End Using
    End Sub

    ''' <summary>Adds the habitat type 1 (6510) with one criterion (ID_KBSLRT 1) and its study area; returns the area's GUID.</summary>
    Private Shared Function AddHabitatType(Cs As String) As Guid
        Dim UG = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblFFHLRT (ID_LRT, Bezeichnung, CodeFFH) VALUES (1, 'Magere Flachland-Mähwiesen', '6510')")
        Execute(Cs, "INSERT INTO tblFFHKBSLRT (ID_KBSLRT, ID_LRT, ID_KBSLRTGruppe, Kriterium, ID_DataType, Flag_Visible, Flag_" & CInt(Sachsen) & ") VALUES (1, 1, 2, 'Anzahl Kennarten', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1)")
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_LRT_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES ('" & UG.ToString & "', 'Elbwiesen', 0, 0, 0, 3, 1, 'DE-4640-SN-302', 1); " &
                    "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES ('" & UG.ToString & "', 12)")
        Return UG
    End Function

    ' Job: the habitat-type selector (FFHLRT_Selector) lists the habitat types of the database; the habitat assessment
    ' control (FFHLRT_Bewertungen) shows the criteria of the chosen type, area and year and stores the typed value.
    <Fact>
    Public Sub HabitatType_SelectorListsTypes_AssessmentStoresValue()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        App.User.FFHMonitoring = True
        Dim LRTUG = AddHabitatType(Cs)
        Using F As New Form, S As New FFHLRT_Selector, B As New FFHLRT_Bewertungen With {.Dock = DockStyle.Fill}
            F.Controls.Add(B)
            F.Controls.Add(S)
            F.Show()
            S.Application = App
            Dim Typen = CType(S.Controls.Find("txtLRT", True)(0), NORNERIO.Standard.Controls.FilterTextBox).DataTable
            Assert.Contains(1, Typen.Rows.Cast(Of DataRow).Select(Function(r) CInt(NZ(r("ID_LRT"), 0))))
            B.Application = App
            B.GUID_Ort = LRTUG.ToString
            B.ID_LRT = 1
            B.Jahr = 2020
            B.ReloadData()
            Dim Grid = CType(B.Controls.Find("DataGrid_Bewertungen", True)(0), DataGridView)
            Dim Row = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("ID_KBSLRT").Value) = 1)
            Assert.EndsWith("Anzahl Kennarten", CStr(Row.Cells("Kriterium").Value))
            Row.Cells("Wert_Grid").Value = "12"
            Grid.CurrentCell = Row.Cells("Kriterium")
            B.Store(False)
            Assert.Equal(2024, B.Jahr) ' habitat assessments are kept per reporting period (end year)
            Assert.Equal(12L, CLng(Scalar(Cs, "SELECT Wert_Long FROM tblFFHLRTBewertung WHERE ID_KBSLRT=1 AND ID_LRT=1 AND Jahr=" & B.Jahr & " AND GUID_Ort='" & LRTUG.ToString & "'")))
        End Using
    End Sub

    ' Job: the habitat analysis selector (DevEx.FFHLRT_Analysis_Selector of the FFH page) shows the page of the chosen
    ' tool; presetting a habitat type fills that page (the root FFHLRT_Analysis_3 for "Anzahl UG-Flächen").
    <Fact>
    Public Sub AnalysisSelector_PresetsHabitatTypeOnToolPage()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        AddHabitatType(Cs)
        Using F As New Form, S As New NORNERIO.MultiBaseCS.UserControls.DevEx.FFHLRT_Analysis_Selector With {.Dock = DockStyle.Fill}
            F.Controls.Add(S)
            F.Show()
            S.Application = App
            S.SelectedTool = clsEnums.eFFHLRTAnalysisTool.Anzahl_UG_Flächen
            S.LRTVorbelegen(1)
            Assert.Equal(1, S.ID_LRT)
        End Using
    End Sub

    ' Job: the summary (FFH_Summary) shows each species' own count when two species are assessed in the same study
    ' area and year (one assessment of 3001, two of 3002).
    <Fact>
    Public Sub Summary_CountsEachSpeciesOwnAssessmentsInSharedStudyArea()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        AddAssessment(Cs, UG, 2020, 4)
        Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, Flag_" & CInt(Sachsen) & ") VALUES " &
                    "(2, 3002, 5, 'Anzahl Reviere', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1, 1), " &
                    "(3, 3002, 5, 'Anzahl Nester', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1, 1)")
        Execute(Cs, "INSERT INTO tblFFHBewertung (GUID_Bewertung, ID_KBS, ID_Art, GUID_Ort, Jahr, Wert_Long) VALUES " &
                    "('" & Guid.NewGuid.ToString & "', 2, 3002, '" & UG.ToString & "', 2020, 5), " &
                    "('" & Guid.NewGuid.ToString & "', 3, 3002, '" & UG.ToString & "', 2020, 6)")
        Using F As New Form, S As New FFH_Summary With {.Dock = DockStyle.Fill}
            F.Controls.Add(S)
            F.Show()
            S.Application = App
            S.DoSummary()
            Dim Tree = CType(S.Controls.Find("TreeListView", True)(0), WinControls.ListView.TreeListView)
            Dim Col = Tree.Columns.Cast(Of ColumnHeader).ToList.FindIndex(Function(c) c.Text = "2020")
            Dim Otter = Tree.Nodes.Single(Function(n) n.Text.Contains("Lutra")).Nodes.Single()
            Dim Amsel = Tree.Nodes.Single(Function(n) n.Text.Contains("Turdus")).Nodes.Single()
            Assert.Equal("1", Otter.SubItems(Col - 1).Text)
            Assert.Equal("2", Amsel.SubItems(Col - 1).Text)
        End Using
    End Sub

    ' Job: the habitat summary (FFHLRT_Summary) shows each habitat type's own count when two types are assessed in the
    ' same study area and reporting period (one assessment of 6510, two of 6520, all in 2024).
    <Fact>
    Public Sub HabitatSummary_CountsEachTypeOwnAssessmentsInSharedStudyArea()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        Dim LRTUG = AddHabitatType(Cs)
        Execute(Cs, "INSERT INTO tblFFHLRT (ID_LRT, Bezeichnung, CodeFFH) VALUES (2, 'Berg-Mähwiesen', '6520')")
        Execute(Cs, "INSERT INTO tblFFHKBSLRT (ID_KBSLRT, ID_LRT, ID_KBSLRTGruppe, Kriterium, ID_DataType, Flag_Visible, Flag_" & CInt(Sachsen) & ") VALUES " &
                    "(2, 2, 2, 'Anzahl Kennarten', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1), " &
                    "(3, 2, 2, 'Anzahl Störzeiger', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1)")
        Execute(Cs, "INSERT INTO tblFFHLRTBewertung (GUID_Bewertung, ID_KBSLRT, ID_LRT, GUID_Ort, Jahr, Wert_Long) VALUES " &
                    "('" & Guid.NewGuid.ToString & "', 1, 1, '" & LRTUG.ToString & "', 2024, 12), " &
                    "('" & Guid.NewGuid.ToString & "', 2, 2, '" & LRTUG.ToString & "', 2024, 8), " &
                    "('" & Guid.NewGuid.ToString & "', 3, 2, '" & LRTUG.ToString & "', 2024, 3)")
        Using F As New Form, S As New FFHLRT_Summary With {.Dock = DockStyle.Fill}
            F.Controls.Add(S)
            F.Show()
            S.Application = App
            S.DoSummary()
            Dim Tree = CType(S.Controls.Find("TreeListView", True)(0), WinControls.ListView.TreeListView)
            ' The period 2019-2024 is headed "2020 - 2025".
            Dim Col = Tree.Columns.Cast(Of ColumnHeader).ToList.FindIndex(Function(c) c.Text = "2020 - 2025")
            Dim Typ6510 = Tree.Nodes.Single(Function(n) n.Text.StartsWith("[6510]")).Nodes.Single()
            Dim Typ6520 = Tree.Nodes.Single(Function(n) n.Text.StartsWith("[6520]")).Nodes.Single()
            Assert.Equal("1", Typ6510.SubItems(Col - 1).Text)
            Assert.Equal("2", Typ6520.SubItems(Col - 1).Text)
        End Using
    End Sub

    ' Job: the assessment control (FFH_Bewertungen) keeps the percentage of a value-only criterion within 0 to 100:
    ' "100,4" typed into the value cell is put back to the stored (empty) value, not kept as "100,4 %".
    <Fact>
    Public Sub Bewertungen_PercentAbove100_IsPutBack()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim Cs As String = Nothing, UG As Guid
            Dim App = NewSession(Cs, UG)
            App.User.FFHMonitoring = True
            Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, Flag_" & CInt(Sachsen) & ") VALUES (2, 3001, 5, 'Deckung Röhricht', " & CInt(clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung) & ", 1, 1, 1)")
            Using F As New Form, B As New FFH_Bewertungen With {.Dock = DockStyle.Fill}
                F.Controls.Add(B)
                F.Show()
                B.Application = App
                B.GUID_Ort = UG.ToString
                B.ID_Art = 3001
                B.Jahr = 2020
                B.ReloadData()
                Dim Grid = CType(B.Controls.Find("DataGrid_Bewertungen", True)(0), DataGridView)
                Dim Row = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("ID_KBS").Value) = 2)
                Row.Cells("Wert_Grid").Value = "100,4"
                GetType(FFH_Bewertungen).GetMethod("DataGrid_Bewertungen_CellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(B, New Object() {Grid, New DataGridViewCellEventArgs(Row.Cells("Wert_Grid").ColumnIndex, Row.Index)})
                Assert.Equal("", CStr(NZ(Row.Cells("Wert_Grid").Value, "")))
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' Job: the species analysis "Datenausgabe" (DevEx.FFH_Analysis_5) offers the study areas flagged for the period of
    ' the chosen year; choosing a year of another period lists that period's areas (here none) instead of the old ones.
    <Fact>
    Public Sub AnalysisAreaList_FollowsChosenYear()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        Execute(Cs, "UPDATE tblGeometrie SET Flag_FFHZeitraum_3=0")
        Using F As New Form, P As New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_5 With {.Dock = DockStyle.Fill}
            F.Controls.Add(P)
            F.Show()
            P.Application = App
            P.LoadData()
            P.Jahr = 2020
            CType(P.Controls.Find("txtArt", True)(0), NORNERIO.Standard.Controls.DevEx.FilterTextBox).Value = "3001"
            P.ReloadOrte()
            Assert.Equal(UG, Guid.Parse(P.GUID_Ort))
            P.Jahr = 2010
            Assert.Equal("", If(P.GUID_Ort, ""))
        End Using
    End Sub

    ' Job: the species analysis selector (DevEx.FFH_Analysis_Selector, tool "Art/Jahr/Zeitraum") passes a chosen special
    ' species group (listed with its ID negated) to the analysis as that group's own ID, which the analysis needs above 0.
    <Fact>
    Public Sub AnalysisSelector_PassesSpecialSpeciesGroupOn()
        Dim Cs As String = Nothing, UG As Guid
        Dim App = NewSession(Cs, UG)
        Using F As New Form, S As New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_Selector With {.Dock = DockStyle.Fill}
            F.Controls.Add(S)
            F.Show()
            S.Application = App
            S.SelectedTool = clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
            CType(S.Controls.Find("txtArtengruppe", True)(0), NORNERIO.Standard.Controls.DevEx.FilterTextBox).Value = "-7"
            Assert.Equal(0, S.ID_Artengruppe)
            Assert.Equal(7, S.ID_SpezielleGruppe)
        End Using
    End Sub

    Private Shared Function NZ(V As Object, D As Object) As Object
        Return If(V Is Nothing OrElse IsDBNull(V), D, V)
    End Function

End Class

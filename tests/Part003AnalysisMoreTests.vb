Imports Npgsql
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms

''' <summary>Part 003: the BatBase and list analyses of the Auswertung page (ctlAnalysis.WolfNutztierrisse/.15/.21-.27).</summary>
Public Class Part003AnalysisMoreTests

    Private Shared Function Navigation(Name As String, Args() As Object) As Object
        Return GetType(Part003NavigationTests).GetMethod(Name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, Args)
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Starts the main window on a new database, runs Body on its Auswertung page, closes it.</summary>
    Private Shared Sub OnAnalysisPage(Body As Action(Of ctlAnalysis, String))
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        Try
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.ShowProgress = False
            Body(Page, CStr(Args(0)))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: a BatBase analysis (ringings per year) over two ringing records of one bat species: one grid row for the
    ' species with both ringings counted in their year.
    <Fact>
    Public Sub BatBase_BeringungenJahr_CountsRingingsPerSpeciesAndYear()
        OnAnalysisPage(
            Sub(Page, Cs)
                Dim Ringer = Guid.NewGuid
                Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @p0, '2.0.0.2001', 'Myotis myotis', 'Großes Mausohr', 2);" &
                            "INSERT INTO tblArtenDetails (ID_Art, ID_Referenz, Wert_String) VALUES (2001, 64, 'MMYO');" &
                            "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@p1, 7, 'Erika Muster', 1)", Guid.NewGuid, Ringer)
                For Each Ring In {"X 1001", "X 1002"}
                    Dim Id = Guid.NewGuid
                    Execute(Cs, "INSERT INTO tblDaten (GUID_Daten, ID_Art, ID_Kategorie, Datum, ID_FundTyp, Ringnummer, ID_AddIn, GUID_Beobachter) VALUES (@p0, 2001, 2, @p1, 540, @p2, 13, @p3)",
                            Id, New Date(2023, 7, 10), Ring, Ringer)
                    Page.AddGUID(Id.ToString)
                Next

                Page.BatBase_UseAllDataFromRingnummer = False ' the wizard's choice; on, the page reports the widened input in a message box
                Assert.True(Page.DoAnalysis_BatBase(clsEnums.eAnalysisTypeBatBase.Beringungen_Jahr), Page.LastErrorMsg)
                Assert.Equal("Beringungen nach Jahr", Page.Title)
                Dim Row = Assert.Single(CType(Page.GridGroupingControl.DataSource, DataTable).Rows.Cast(Of DataRow))
                Assert.Equal("Erika Muster", Row("Beringer"))
                Assert.Equal("MMYO", Row("Art"))
                Assert.Equal(2, CInt(Row("Anzahl Beri")))
                Assert.Equal(2, CInt(Row("2023")))
            End Sub)
    End Sub

    ''' <summary>Adds a Laubfrosch record at Berlin (13.40 E, 52.52 N, 2023) straight to tblDaten; returns its GUID.</summary>
    Private Shared Function AddRecord(Cs As String) As String
        Dim Id = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @p0, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1);" &
                    "INSERT INTO tblDaten (GUID_Daten, ID_Art, ID_Kategorie, Datum, xWGS84, yWGS84) VALUES (@p1, 1001, 1, @p2, 13.4, 52.52)", Guid.NewGuid, Id, New Date(2023, 5, 1))
        Return Id.ToString
    End Function

    ' Job: the range list (clsRangeList) puts a record into its LAEA 10 km cell within Germany: one row for the
    ' species and that cell.
    <Fact>
    Public Sub RangeListe_PutsRecordIntoItsGridCell()
        OnAnalysisPage(
            Sub(Page, Cs)
                Page.AddGUID(AddRecord(Cs))
                Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.RangeListe, 0), Page.LastErrorMsg)
                Assert.Equal("Rasterliste", Page.Title)
                Dim Row = Assert.Single(CType(Page.GridGroupingControl.DataSource, DataTable).Rows.Cast(Of DataRow))
                Assert.Equal("Laubfrosch", Row("Art_Deutsch"))
                Assert.Equal("10455327", Row("RasterElement"))
            End Sub)
    End Sub

    ' Job: the grouped species list (clsGroupList) lists each species of the selection once.
    <Fact>
    Public Sub GruppierteArtenliste_ListsSpeciesOnce()
        OnAnalysisPage(
            Sub(Page, Cs)
                Page.AddGUID(AddRecord(Cs))
                Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.GruppierteArtenliste, 0), Page.LastErrorMsg)
                Dim Row = Assert.Single(CType(Page.GridGroupingControl.DataSource, DataTable).Rows.Cast(Of DataRow))
                Assert.Equal("Laubfrosch", Row("Art_Deutsch"))
            End Sub)
    End Sub

    ' A record without a species (ID_Art empty) in the selection is not counted under another species.
    <Fact>
    Public Sub GruppierteArtenliste_RecordWithoutSpecies_IsNotCounted()
        OnAnalysisPage(
            Sub(Page, Cs)
                Page.AddGUID(AddRecord(Cs))
                Dim Id = Guid.NewGuid
                Execute(Cs, "INSERT INTO tblDaten (GUID_Daten, Datum) VALUES (@p0, @p1)", Id, New Date(2023, 6, 1))
                Page.AddGUID(Id.ToString)
                Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.GruppierteArtenliste, 0), Page.LastErrorMsg)
                Dim Row = Assert.Single(CType(Page.GridGroupingControl.DataSource, DataTable).Rows.Cast(Of DataRow))
                Assert.Equal("Laubfrosch", Row("Art_Deutsch"))
                Assert.Equal(1, CInt(Row("Anzahl")))
            End Sub)
    End Sub

    ' Job: the wolf livestock-kill analysis totals the killed animals of parameter 187 per animal and C rating.
    ' It read "GUID_Daten" unqualified, which both joined tables hold (PostgreSQL refused it, the page showed zeros).
    <Fact>
    Public Sub WolfNutztierrisse_TotalsKilledAnimalsPerRating()
        OnAnalysisPage(
            Sub(Page, Cs)
                Dim Id = Guid.NewGuid
                Execute(Cs, "INSERT INTO tblMonitoringReferenz (ID_Referenz, ID_Parameter, Referenz) VALUES (5, 187, 'Schaf');" &
                            "INSERT INTO tblDaten (GUID_Daten, ID_AddIn, ID_Nachweissicherheit, ID_Qualitaet, Datum) VALUES (@p0, 48, 264, 1, @p2);" &
                            "INSERT INTO tblMonitoringDaten (GUID_MonitoringDaten, GUID_Daten, ID_Parameter, ID_Referenz, Wert) VALUES (@p1, @p0, 187, 5, '3')", Id, Guid.NewGuid, New Date(2023, 6, 1))
                Page.AddGUID(Id.ToString)
                Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.WolfNutztierrisse, 0), Page.LastErrorMsg)
                Dim Row = CType(Page.GridGroupingControl.DataSource, DataTable).Rows(0)
                Assert.Equal("Schaf", Row("GerisseneTiere"))
                Assert.Equal(3, CInt(Row("C1")))
                Assert.Equal(3, CInt(Row("Summe")))
            End Sub)
    End Sub

    ' Job: the BirdBase ringer statistics count a ringer's birds per species, nestlings (pulli) apart from older birds.
    <Fact>
    Public Sub BirdBaseBeringerStatistik_CountsPulliApart()
        OnAnalysisPage(
            Sub(Page, Cs)
                Dim Ringer = Guid.NewGuid
                Execute(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Code_Beringer, Flag_Visible) VALUES (@p0, 7, 'Erika Muster', 'B12', 1)", Ringer)
                For Each Alter In {clsEnums.eAlter.RufusNestling, clsEnums.eAlter.SecondYear}
                    Dim Id = Guid.NewGuid
                    Execute(Cs, "INSERT INTO tblDaten (GUID_Daten, ID_Art, ID_Alter, GUID_Beobachter) VALUES (@p0, 1001, @p1, @p2)", Id, CInt(Alter), Ringer)
                    Page.AddGUID(Id.ToString)
                Next
                Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.BirdBaseBeringerStatistik, 0), Page.LastErrorMsg)
                Dim Row = Assert.Single(CType(Page.GridGroupingControl.DataSource, DataTable).Rows.Cast(Of DataRow))
                Assert.Equal("B12", Row("Beringernummer"))
                Assert.Equal({1, 1, 2}, {CInt(Row("pulli")), CInt(Row("älter")), CInt(Row("gesamt"))})
            End Sub)
    End Sub

    ' Job: the elevation chart (Orogramm) of selected records counts a record at 0 m in the band below the lowest
    ' height, as the run over the whole database does; only a record without a height goes to "keine Angabe".
    <Fact>
    Public Sub Orogramm_RecordAtHeightZero_IsCountedBelowTheLowestBand()
        OnAnalysisPage(
            Sub(Page, Cs)
                Dim Ids = {Guid.NewGuid, Guid.NewGuid}
                Execute(Cs, "INSERT INTO tblDaten (ID_Daten, GUID_Daten, Hoehe) VALUES (1, @p0, 0), (2, @p1, NULL)", Ids(0), Ids(1))
                For Each Id In Ids : Page.AddGUID(Id.ToString) : Next
                Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.Orogramm, 0), Page.LastErrorMsg)
                Dim Series = Assert.Single(Page.ChartControl.Series)
                ' Default bands: "keine Angabe" first, then "unter 100 m".
                Assert.Equal({1.0, 1.0}, Series.Points.Select(Function(p) p.YValues(0)).Take(2))
            End Sub)
    End Sub

End Class

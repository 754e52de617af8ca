' A UI test that seeds a test database, makes a choice in the SPA wizard, hands that choice to the
' Auswertung page and checks the analysis result. It seeds one source, two species, two places and
' four observations with their rounds. It then opens the wizard on the page's application and
' picks the source, the place Teich and the species Weißstorch. The wizard's results are copied
' into the page as ShowAssistent would copy them, and the SPA breeding-count analysis must return
' exactly one row. Navigation, Execute and Find are shared helpers for starting the program,
' running SQL and reaching controls by name.
Imports Npgsql
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.Assistents.DevEx

''' <summary>Part 001: the SPA analysis wizard (DevEx frmAssiAnalysisSPA) of the Auswertung page.</summary>
Public Class Part001AnalysisSPATests

    ''' <summary>
    ''' Calls a private shared method of Part003NavigationTests through reflection; Invoke writes
    ''' ByRef results back into Args, which is how the caller reads the connection string from
    ''' Args(0) afterwards.
    ''' </summary>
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

    ''' <summary>
    ''' Searches nested controls too and takes the first match; a missing name throws
    ''' IndexOutOfRangeException. CObj lets the unconstrained T be cast.
    ''' </summary>
    Private Shared Function Find(Of T)(Frm As Form, Name As String) As T
        Return CType(CObj(Frm.Controls.Find(Name, True)(0)), T)
    End Function

    ' Job: the wizard picks source, one of two places and one of two species there; the Auswertung page runs the
    ' SPA analysis (per place and round) over just that choice.
    <Fact>
    Public Sub SPAWizard_Choice_PageRunsSPAAnalysisOverIt()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        Try
            Main.Show()
            Dim Cs = CStr(Args(0)), Herkunft = Guid.NewGuid, Teich = Guid.NewGuid, Wald = Guid.NewGuid
            Execute(Cs, "INSERT INTO tblHerkunft (GUID_Herkunft, ID_Herkunft, Herkunft, Flag_Visible, Flag_Deleted) VALUES (@p0, 1, 'SPA-Kartierung', 1, 0);" &
                        "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (3001, @p1, '3.0.0.3001', 'Ciconia ciconia', 'Weißstorch', 3), (3002, @p2, '3.0.0.3002', 'Grus grus', 'Kranich', 3);" &
                        "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@p3, 1, 'Teich', 0, 0, 0, 1), (@p4, 2, 'Wald', 0, 0, 0, 1)",
                        Herkunft, Guid.NewGuid, Guid.NewGuid, Teich, Wald)
            ' Each row holds the place GUID, place name, species ID, year, round and count. Only
            ' the two Teich/3001 rows (2015, round 1, count 3; 2021, round 2, count 5) fall inside
            ' the choice made below.
            For Each r As Object() In {New Object() {Teich, "Teich", 3001, 2015, 1, 3}, New Object() {Teich, "Teich", 3001, 2021, 2, 5}, New Object() {Teich, "Teich", 3002, 2015, 1, 7}, New Object() {Wald, "Wald", 3001, 2015, 1, 9}}
                Dim Id = Guid.NewGuid
                ' The count fills both Anzahl_Min and Anzahl_Max through @p6; the round goes to
                ' tblDatenZusatz, which is tied to the observation by the same @p0.
                Execute(Cs, "INSERT INTO tblDaten (GUID_Daten, GUID_Herkunft, GUID_Ort, Ortsbezeichnung, ID_Art, Jahr, Anzahl_Min, Anzahl_Max) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p6);" &
                            "INSERT INTO tblDatenZusatz (GUID_Daten, Durchgang) VALUES (@p0, @p7)", Id, Herkunft, r(0), r(1), r(2), r(3), r(5), r(4))
            Next
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.ShowProgress = False

            Using Frm As New frmAssiAnalysisSPA(Page.Application)
                Frm.Show()
                Application.DoEvents()
                Dim Wiz = Find(Of NORNERIO.Standard.Controls.DevEx.WizardEx)(Frm, "WizardControl")
                Dim Box = Find(Of NORNERIO.Standard.Controls.DevEx.FilterTextBox)(Frm, "txtHerkunft")
                Box.Value = Herkunft.ToString ' as a pick from the list: Value, then its ValueChanged handler
                ' The handler is called by hand because setting Value alone does not run it; it
                ' fills the place list checked next.
                GetType(frmAssiAnalysisSPA).GetMethod("txtHerkunft_ValueChanged", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Frm, {Box})
                Dim Orte = Find(Of DevExpress.XtraEditors.CheckedListBoxControl)(Frm, "lstOrte")
                Assert.Equal({"Teich", "Wald"}, Orte.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem).Select(Function(i) i.Description))
                Orte.Items(0).CheckState = CheckState.Checked
                Wiz.Weiter() : Wiz.Weiter()
                Dim Arten = Find(Of DevExpress.XtraEditors.CheckedListBoxControl)(Frm, "lstArten")
                ' The list is ordered by name rather than by ID (3002 Kranich comes first), so
                ' index 1 is Weißstorch, ID 3001.
                Assert.Equal({"Kranich", "Weißstorch"}, Arten.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem).Select(Function(i) i.Description))
                Arten.Items(1).CheckState = CheckState.Checked
                ' The page must later report this mode as DataFull.
                Find(Of NORNERIO.Standard.Controls.DevEx.EingabeComboListBox)(Frm, "cboSPAAuswertung_Modus").Value = 4
                Assert.True(Wiz.PerformFinishClick())
                Assert.Equal(DialogResult.OK, Frm.DialogResult)

                ' what ShowAssistent hands the page from the wizard
                GetType(ctlAnalysis).GetField("_SPAIDsArten", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Page, Frm.IDsArten)
                Page.GUIDs = Frm.GUIDsOrte
                Page.SPAAuswertung_Modus = Frm.Auswertung_Modus
                Page.SPAGUID_Herkunft = Frm.GUID_Herkunft
            End Using
            Assert.Equal(clsEnums.eSPAAuswertungModus.DataFull, Page.SPAAuswertung_Modus)
            Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.SPABrutbestandszahlen, 0), Page.LastErrorMsg)
            ' Kranich and Wald are outside the choice, so one row is left. Its first survey is
            ' 2015 with count 3, the second is 2021 with count 5, and the highest round is 2.
            Dim Row = Assert.Single(CType(Page.GridGroupingControl.DataSource, DataTable).Rows.Cast(Of DataRow))
            Assert.Equal({"Weißstorch", "Teich"}, {Row("Artname"), Row("Ortsbezeichnung")})
            Assert.Equal({2015, 3, 2021, 5, 2}, {CInt(Row("Jahr_Ersterfassung")), CInt(Row("Anzahl_Min_Ersterfassung")), CInt(Row("Jahr_2")), CInt(Row("Anzahl_Max_2")), CInt(Row("Max_Durchgang"))})
        Finally
            ' This runs even when an assertion fails, so the main form is not left open for later
            ' tests.
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class

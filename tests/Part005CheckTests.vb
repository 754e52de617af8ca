Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 005: the data check (Datenprüfung, clsCheck_MBCS) of the open database, shown on the Auswertung page.</summary>
Public Class Part005CheckTests

    ''' <summary>Part003NavigationTests' Start (main window on a new database) and SaveObservations (saved through the Eingabe page).</summary>
    Private Shared Function Navigation(Name As String, Args() As Object) As Object
        Return GetType(Part003NavigationTests).GetMethod(Name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, Args)
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String, Key As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                cmd.Parameters.AddWithValue("g", Guid.Parse(Key))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Import menu > Datenprüfung as a user runs it: the wizard is finished (location check off: no state
    ''' outline in a test), the check runs and the Auswertung page shows its result.</summary>
    Friend Shared Function RunCheck(Main As frmMain) As ctlAnalysis
        Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
        Assert.IsType(Of ctlAnalysis)(Main.Page).IsShowJoinedData = False
        Using Answer As New Timer With {.Interval = 200}
            AddHandler Answer.Tick, Sub()
                                        Dim f = Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.Assistents.frmAssiCheckMBCS).FirstOrDefault(Function(x) x.Visible)
                                        If f Is Nothing Then Exit Sub
                                        Answer.Stop()
                                        CallByName(f.Controls.Find("chkCheckLocationInBundesland", True)(0), "Checked", CallType.Let, False)
                                        CType(f.Controls.Find("WizardControl", True)(0), Syncfusion.Windows.Forms.Tools.WizardControl).DoFinish()
                                    End Sub
            Answer.Start()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Import_CheckDataBase)
        End Using
        Assert.False(Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.Assistents.frmAssiCheckMBCS).Any(Function(x) x.Visible))
        Return Assert.IsType(Of ctlAnalysis)(Main.Page)
    End Function

    ' Job: the data check of the open database reports the observation with an invalid date (before 1753) and
    ' not the valid one; the Auswertung page lists the error.
    <Fact>
    Public Sub CheckDatabase_ReportsObservationWithInvalidDate()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 2}), List(Of String))
            Execute(CStr(Args(0)), "UPDATE tblDaten SET Datum='1700-05-01' WHERE GUID_Daten=@g", Saved(1))

            Dim Page = RunCheck(Main)
            Dim Keys = Page.ErrorsTable.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("ErrorFieldName")) = "Datum").Select(Function(r) CStr(r("KeyValue")).ToLower).ToList
            Assert.Contains(Saved(1).ToLower, Keys)
            Assert.DoesNotContain(Saved(0).ToLower, Keys)
            Assert.NotEmpty(Page.GridGroupingControl.Table.Records)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the data check reports the observation whose latitude (yWGS84) lies beyond 90 degrees, and not the one
    ' without coordinates.
    <Fact>
    Public Sub CheckDatabase_ReportsObservationWithLatitudeBeyond90()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 2}), List(Of String))
            Execute(CStr(Args(0)), "UPDATE tblDaten SET yWGS84=95 WHERE GUID_Daten=@g", Saved(1))

            Dim Page = RunCheck(Main)
            Dim Keys = Page.ErrorsTable.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("ErrorFieldName")) = "yWGS84").Select(Function(r) CStr(r("KeyValue")).ToLower).ToList
            Assert.Contains(Saved(1).ToLower, Keys)
            Assert.DoesNotContain(Saved(0).ToLower, Keys)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the check report (Prüfbericht, clsCheck_DataPDF) of the Auswertung page opens in the PDF viewer.
    <Fact>
    Public Sub CheckReport_OpensInPdfViewer()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 1}), List(Of String))
            Execute(CStr(Args(0)), "UPDATE tblDaten SET Datum='1700-05-01' WHERE GUID_Daten=@g", Saved(0))
            Dim Page = RunCheck(Main)
            Page.CheckData_ShowReport(True)
            Dim Viewer = Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF).Single
            Try
                Assert.True(CInt(CType(Viewer.Controls.Find("PdfViewer", True)(0), Object).PageCount) >= 1)
            Finally
                Viewer.Close()
            End Try
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class

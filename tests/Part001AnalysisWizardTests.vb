Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms

''' <summary>Part 001: the analysis wizard (DevEx frmAssiAnalysis) of the Auswertung page.</summary>
Public Class Part001AnalysisWizardTests

    Private Shared Function Navigation(Name As String, Args() As Object) As Object
        Return GetType(Part003NavigationTests).GetMethod(Name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, Args)
    End Function

    ' Job: on the Auswertung page the wizard, set up as the page's ShowAssistent sets it for a chart
    ' analysis, is finished through its own Finish handler; the page then runs the analysis the wizard holds.
    <Fact>
    Public Sub AnalysisWizard_Finish_PageRunsTheChosenAnalysis()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 2}), List(Of String))
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.ShowProgress = False
            For Each GUID In Saved : Page.AddGUID(GUID) : Next

            Using Frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiAnalysis(Page.Application) With {.IsVisibleChartDrawMode = False, .Type = clsEnums.eAnalysisType.Phaenogramm_Monat}
                Frm.Show()
                Application.DoEvents()
                Dim Wiz = CType(Frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
                Assert.True(Wiz.PerformFinishClick())
                Assert.Equal(DialogResult.OK, Frm.DialogResult)
                Assert.Equal(clsEnums.eDataSourceMode.ActiveFilter, Frm.DataSourceModus)
                Assert.False(Frm.IsAddSerieToChart)
                Assert.True(Page.DoAnalysis(Frm.Type, 0))
            End Using
            Assert.Equal("Phänogramm (Monat)", Page.Title)
            Assert.Equal(2.0, Assert.Single(Page.ChartControl.Series).Points.Sum(Function(p) p.YValues(0)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' The wizard's pages follow the analysis type: the Orogramm goes on from the data source page to its height page.
    <Fact>
    Public Sub AnalysisWizard_Orogramm_GoesOnToHeightPage()
        Using Frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiAnalysis(New clsApplication) With {.Type = clsEnums.eAnalysisType.Orogramm}
            Frm.Show()
            Application.DoEvents()
            Dim Wiz = CType(Frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
            Assert.Equal("Page_Datasource", Wiz.SelectedPage.Name)
            Wiz.Weiter()
            Assert.Equal("Page_Orogramm", Wiz.SelectedPage.Name)
        End Using
    End Sub

End Class

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the main window's ribbon, one tab per module page, whose commands run the page's jobs.</summary>
Public Class Part003RibbonTests

    Friend Shared Function Scalar(Cs As String, Sql As String, ParamArray Values() As Object) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The ribbon button of a command on the tab shown.</summary>
    Friend Shared Function RibbonItem(Main As frmMain, Command As eMenuConstants) As DevExpress.XtraBars.BarItem
        Dim Tab = Main.Ribbon.Pages.Single(Function(p) p.Visible)
        Return Main.Ribbon.Items.Cast(Of DevExpress.XtraBars.BarItem).First(Function(i) i.Id = Command AndAlso
                   Tab.Groups.Any(Function(g) g.ItemLinks.Any(Function(l) l.Item Is i OrElse (TypeOf l.Item Is DevExpress.XtraBars.BarSubItem AndAlso CType(l.Item, DevExpress.XtraBars.BarSubItem).ItemLinks.Any(Function(s) s.Item Is i)))))
    End Function

    ' Job: the Eingabe tab's new (Amphibien) and save commands store the entered observation; undo/delete follow its state.
    <Fact>
    Public Sub Eingabe_NewAndSaveCommands_StoreObservation()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Assert.IsAssignableFrom(Of DevExpress.XtraBars.Ribbon.RibbonForm)(Main)
            Part003NavigationTests.SaveObservations(Main, Cs, 1)
            Dim Page = Assert.IsType(Of ctlEingabe)(Main.Page)
            Assert.Equal("Eingabe", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)

            RibbonItem(Main, eMenuConstants.cMenu_Eingabe_Amphibien).PerformClick()
            Assert.Equal("", Page.GUID_Daten.Trim)
            Dim B = CType(Page.Controls.Find("Beobachtung", True)(0), Beobachtung)
            CType(B.Controls.Find("txtArt", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = "1001"
            CType(B.Controls.Find("txtBeobachter", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = Scalar(Cs, "SELECT GUID_Beobachter::text FROM tblBeobachter LIMIT 1").ToString
            CType(B.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "02.05.2024"
            Page.Set_GUID_Ort(Scalar(Cs, "SELECT GUID_Ort::text FROM tblGeometrie LIMIT 1").ToString)
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Eingabe_SaveData))

            Assert.NotEqual("", Page.GUID_Daten.Trim)
            Assert.Equal(2L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblDaten")))
            Assert.True(RibbonItem(Main, eMenuConstants.cMenu_Eingabe_Delete).Enabled)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: text typed into the Eingabe page's date field that is no date ("31.02.2026") and saved with the
    ' ribbon's SaveData without leaving the field leaves the last valid date stored.
    <Fact>
    Public Sub Eingabe_ImpossibleDateSavedFromRibbon_KeepsTheLastValidDate()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Dim Saved = Part003NavigationTests.SaveObservations(Main, Cs, 1)(0)
            Dim Datum = CType(Main.Page.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe)
            Datum.Controls.OfType(Of DevExpress.XtraEditors.DateEdit)().Single().Controls.OfType(Of TextBox)().Single().Text = "31.02.2026"
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Eingabe_SaveData))
            Assert.Equal(#2024-05-01#, CDate(Scalar(Cs, "SELECT Datum FROM tblDaten WHERE GUID_Daten = @p0", Guid.Parse(Saved))))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: a date typed into the Eingabe page's date field and saved with the ribbon's SaveData without
    ' leaving the field is stored (the ribbon takes no focus, so the field is not left).
    <Fact>
    Public Sub Eingabe_DateTypedAndSavedFromRibbon_IsStored()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Dim Saved = Part003NavigationTests.SaveObservations(Main, Cs, 1)(0)
            Dim Datum = CType(Main.Page.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe)
            Datum.Controls.OfType(Of DevExpress.XtraEditors.DateEdit)().Single().Controls.OfType(Of TextBox)().Single().Text = "03.05.2024"
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Eingabe_SaveData))
            Assert.Equal(#2024-05-03#, CDate(Scalar(Cs, "SELECT Datum FROM tblDaten WHERE GUID_Daten = @p0", Guid.Parse(Saved))))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: switching to another module shows that page's tab with its commands (Mono showed a tab put in before the
    ' old one left blank).
    <Fact>
    Public Sub SwitchingModules_ShowsTheTabOfThePage()
        Dim Main = Part003NavigationTests.Start()
        Try
            Main.Show()
            ' The ribbon lays its tabs out when the program idles (no message loop runs here).
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Eingabe)
            Main.Ribbon.Aktualisieren()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Regionen)
            Main.Ribbon.Aktualisieren()
            Assert.Equal("Regionen", Main.Ribbon.SelectedTab.Text)
            Assert.True(Main.Ribbon.SelectedTab.Visible)
            Assert.Equal(1, Main.Ribbon.TabPages.Count)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class

' Drives the Auswertung page of the main window through several scenarios: a month phenogram chart
' with filter marking, painting after a horizontal grid scroll and a data check, the Anzahlliste
' ribbon command with and without data, and GruppierteArtenliste after the analysis wizard. Each
' test starts the main window with Part003NavigationTests.Start through the Navigation helper,
' most save observations through SaveObservations, switch module with Menu_Clicked and then work
' on the ctlAnalysis that Main.Page returns. Modal dialogs opened by the commands are answered by
' Windows Forms timers, which tick on the UI thread inside the dialog's own message loop. Every
' test closes and disposes the main window in Finally.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms

''' <summary>Part 003: the Auswertung module page (ctlAnalysis) in the main window.</summary>
Public Class Part003AnalysisTests

    ''' <summary>Part003NavigationTests' Start (main window on a new database) and SaveObservations (saved through the Eingabe page).</summary>
    Private Shared Function Navigation(Name As String, Args() As Object) As Object
        ' Looks up a non-public shared method of Part003NavigationTests by name and invokes it
        ' with Args. Reflection writes by-reference parameters back into the Args array, so
        ' callers keep using the same array after the call.
        Return GetType(Part003NavigationTests).GetMethod(Name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, Args)
    End Function

    ' Job: the Auswertung module runs one analysis - the month phenogram of the selected observations -
    ' and shows it as a chart whose series holds one count per month.
    <Fact>
    Public Sub Auswertung_PhaenogrammMonat_CountsObservationsPerMonth()
        ' A one-element array, so that Args(0) as it stands after Start is what SaveObservations
        ' receives below.
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        ' The thread's culture is switched to German for the whole test and put back in Finally,
        ' so later tests on this thread keep their own culture.
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            ' Saves two observations; the returned list holds their GUIDs, which are added to the
            ' page one by one as the analysis input.
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 2}), List(Of String))

            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            ' Turned off so the analysis runs without its progress display.
            Page.ShowProgress = False
            For Each GUID In Saved : Page.AddGUID(GUID) : Next

            ' DoAnalysis must return True for the month phenogram built from the GUIDs added
            ' above; the second argument is passed as 0.
            Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.Phaenogramm_Monat, 0))
            Assert.True(Page.HasChart)
            Assert.Equal("Phänogramm (Monat)", Page.Title)
            Dim Series = Assert.Single(Page.ChartControl.Series)
            ' The X values must be exactly the months 1 to 12 as Doubles, since chart point values
            ' are Double; a missing or extra month fails the sequence comparison.
            Assert.Equal(Enumerable.Range(1, 12).Select(Function(m) CDbl(m)), Series.Points.Select(Function(p) p.X))
            ' Both saved observations fall in May, so the fifth point is 2 and every other month
            ' is 0; the sum of 2 equals the number saved.
            Assert.Equal({0, 0, 0, 0, 2, 0, 0, 0, 0, 0, 0, 0}.Select(Function(n) CDbl(n)), Series.Points.Select(Function(p) p.YValues(0)))

            ' The grid's "Filtermarkierung einschalten" marks these records in the filter table, each once.
            Dim SetFilter = GetType(ctlAnalysis).GetMethod("FiltermarkierungSet", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' Two calls with the same two GUIDs must still give 2 flagged rows below, not 4, so
            ' repeated marking adds no duplicate rows.
            SetFilter.Invoke(Page, {Saved}) : SetFilter.Invoke(Page, {Saved})
            Dim App = Page.Application
            ' Counts the filter table rows with Flag_Filter=1 over the application's own
            ' connection.
            Assert.Equal(2, App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", App.Database.FilterTable, "Flag_Filter=1"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: an analysis' grid dragged by its scroll bar to its right end, then Import › Datenprüfung: the
    ' grid shows the check's result (fewer columns) and paints it.
    <Fact>
    Public Sub Auswertung_GridScrolledRight_Datenpruefung_Paints()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        ' Exceptions raised during UI event handling, such as painting, go to
        ' Application.ThreadException; collecting them lets the test fail on a paint error instead
        ' of losing it.
        Dim Errors As New List(Of Exception)
        Dim OnError As New Threading.ThreadExceptionEventHandler(Sub(s, e) Errors.Add(e.Exception))
        AddHandler Application.ThreadException, OnError
        Try
            Main.Show()
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 2}), List(Of String))
            ' A normal 640×600 window narrows the grid; the Single call below needs exactly one
            ' horizontal scroll bar in the table control.
            Main.WindowState = FormWindowState.Normal
            Main.Size = New Drawing.Size(640, 600)
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.ShowProgress = False
            For Each GUID In Saved : Page.AddGUID(GUID) : Next
            ' Anzahlliste fills the grid; DoEvents lets it lay out before the scroll bar is
            ' located and measured.
            Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.Anzahlliste, 0))
            Application.DoEvents()
            Dim Table = Page.GridGroupingControl.TableControl
            Dim Bar = Table.Controls.OfType(Of HScrollBar).Single
            ' Screen point just past the left arrow button, which is taken as a square Bar.Height
            ' wide, plus 4 pixels, at half the bar's height; a 17-pixel-high bar gives (21, 8) in
            ' bar coordinates.
            Dim p = Bar.PointToScreen(New Drawing.Point(Bar.Height + 4, Bar.Height \ 2))
            ' xdotool moves the real mouse: press at that point, drag one full bar width to the
            ' right, release, with short pauses between steps. Shell execute is off so the program
            ' is started directly.
            Using x = Process.Start(New ProcessStartInfo("xdotool", "mousemove " & p.X & " " & p.Y & " mousedown 1 sleep 0.2 mousemove " & (p.X + Bar.Width) & " " & p.Y & " sleep 0.2 mouseup 1") With {.UseShellExecute = False})
                ' The UI thread keeps pumping messages while xdotool runs; otherwise the grid
                ' would receive the mouse events only after the drag had ended.
                While Not x.HasExited
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
            End Using
            ' About 200 ms of extra pumping lets the last scroll messages arrive before the offset
            ' is checked.
            For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
            ' A positive offset proves the drag reached the grid, so what follows runs on a
            ' scrolled grid.
            Assert.True(Table.HorizontalScrollingOffset > 0)

            ' Runs the Datenprüfung through Part005CheckTests, which replaces the grid's content
            ' with the check's result.
            Part005CheckTests.RunCheck(Main)
            ' Refresh paints at once, so a paint error has landed in Errors before the assertion.
            Table.Refresh()
            Assert.Empty(Errors)
        Finally
            ' Removed in Finally so the handler does not stay attached to the shared Application
            ' event after the test.
            RemoveHandler Application.ThreadException, OnError
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>Runs the Auswertung tab's Anzahlliste on the Auswertung page; returns the texts of the message boxes it showed (closed).</summary>
    Private Shared Function RunAnzahlliste(Main As frmMain) As List(Of String)
        ' Texts of every message box the timer closes, in the order they were seen.
        Dim Seen As New List(Of String)
        Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
        Assert.IsType(Of ctlAnalysis)(Main.Page).ShowProgress = False
        ' The timer ticks every 200 ms on the UI thread, also while RunRibbonCommand blocks in a
        ' modal message box, and stops when End Using disposes it.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   ' Message box forms are recognised as form types nested in
                                   ' MessageBox; ToList takes a copy first because closing a form
                                   ' changes Application.OpenForms during the loop.
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       ' The platform's message box form keeps its text in the
                                       ' private field msgbox_text, read by reflection before the
                                       ' box is closed.
                                       Seen.Add(CStr(m.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m))) : m.Close()
                                   Next
                               End Sub
            t.Start()
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Auswertung_Anzahlliste))
        End Using
        Return Seen
    End Function

    ' Job: Auswertung › Anzahlliste counts the observations the Liste lists (two of three saved).
    <Fact>
    Public Sub AuswertungTab_Anzahlliste_CountsObservationsOfTheListe()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        Try
            Main.Show()
            ' Three observations are saved and the filter below keeps only the first two, so a
            ' count of 2 shows the analysis follows the Liste and not the whole table.
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 3}), List(Of String))
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Liste = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Liste)
            ' A user SQL filter on tblDaten.GUID_Daten listing the first two GUIDs, formatted for
            ' the connection by FormatGUID; NoMessage keeps it from showing a message.
            Assert.True(Liste.SetFilter(clsBeobachtungenList.eFilterModus.BenutzerSQL, "tblDaten.GUID_Daten IN (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Saved(0) & "," & Saved(1), Main.Application.Database.OLEDBConnection) & ")", NoMessage:=True))
            Part003ListeTests.CountDone(Liste)
            ' No message box may appear while the command runs.
            Assert.Empty(RunAnzahlliste(Main))
            ' The grid's data source must be a DataTable with exactly one row.
            Dim Row = Assert.Single(Assert.IsType(Of DataTable)(CType(Main.Page, ctlAnalysis).GridGroupingControl.DataSource).Rows.Cast(Of DataRow))
            Assert.Equal(2, CInt(Row("Beobachtungen")))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Auswertung › Anzahlliste with no observations listed tells why it shows nothing.
    <Fact>
    Public Sub AuswertungTab_Anzahlliste_WithoutObservations_ShowsItsMessage()
        ' The new database holds no observations, so the command finds nothing to count.
        Dim Main = CType(Navigation("Start", {""}), frmMain)
        Try
            Main.Show()
            ' Exactly one message box, with exactly this text, must appear.
            Assert.Equal({"Es sind keine Daten für die Auswertung vorhanden."}, RunAnzahlliste(Main))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: after an Auswertung-tab analysis whose wizard chose "Gesamte Datenbank", the Liste tab's
    ' GruppierteArtenliste counts the observations listed (two of three saved), not all of tblDaten.
    <Fact>
    Public Sub ListeTab_GruppierteArtenliste_AfterGesamteDatenbank_CountsTheListedRows()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        ' Created before Try so Finally can dispose it; it waits for the analysis wizard the
        ' ribbon command opens.
        Dim Finish As New Timer With {.Interval = 200}
        AddHandler Finish.Tick, Sub()
                                    ' The wizard is the last open form that is modal, visible and
                                    ' of a type named frmAssiAnalysis; until it appears the tick
                                    ' does nothing.
                                    Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso x.GetType.Name = "frmAssiAnalysis")
                                    If f Is Nothing Then Return
                                    ' Stopped before acting, so the wizard is answered only once
                                    ' even if it stays open over the next ticks.
                                    Finish.Stop()
                                    ' Chooses the Gesamte Datenbank option and finishes the
                                    ' wizard, which lets RunRibbonCommand go on.
                                    CType(f.Controls.Find("optDataBase", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
                                    CType(f.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx).PerformFinishClick()
                                End Sub
        Try
            Main.Show()
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 3}), List(Of String))
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Assert.IsType(Of ctlAnalysis)(Main.Page).ShowProgress = False
            Finish.Start()
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Auswertung_Phaenogramm_Monat))
            ' Stopped again for the case that the wizard never appeared.
            Finish.Stop()

            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Liste = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Liste)
            Assert.True(Liste.SetFilter(clsBeobachtungenList.eFilterModus.BenutzerSQL, "tblDaten.GUID_Daten IN (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Saved(0) & "," & Saved(1), Main.Application.Database.OLEDBConnection) & ")", NoMessage:=True))
            Part003ListeTests.CountDone(Liste)
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Liste_GruppierteArtenliste))
            ' GruppierteArtenliste shows its result on an analysis page, so Main.Page must be a
            ' ctlAnalysis again, with a one-row DataTable.
            Dim Row = Assert.Single(Assert.IsType(Of DataTable)(Assert.IsType(Of ctlAnalysis)(Main.Page).GridGroupingControl.DataSource).Rows.Cast(Of DataRow))
            Assert.Equal(2, CInt(Row("Anzahl")))
        Finally
            Finish.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class

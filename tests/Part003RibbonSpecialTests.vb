' Drives the main window's special module pages (BirdBase, BatBase, Fischkataster, Erweiterungen)
' through their ribbon commands and checks the results both on the page and in the PostgreSQL
' database. Each test starts the window through Part003NavigationTests.Start and gets the
' connection string it passes in. It then seeds rows with Execute, switches module with
' Menu_Clicked, runs commands with RunRibbonCommand and reads rows back with Scalar. Dialogs that
' a command opens modally are answered or closed by Windows Forms timers, whose ticks still fire
' inside the dialog's own message loop while the command call is blocked. Every test closes and
' disposes the window in Finally, and restores the thread culture where it changed it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the ribbon tabs of the special module pages (BirdBase, BatBase, Fischkataster, Erweiterungen), whose commands run the page's jobs.</summary>
Public Class Part003RibbonSpecialTests

    ''' <summary>
    ''' Opens its own connection for each call and disposes it afterwards, so no connection is
    ''' shared between calls or with the application. The seeding calls pass several statements
    ''' separated by semicolons in one SQL text.
    ''' </summary>
    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                ' Parameters are named p0, p1, … in argument order, so the i-th value fills the
                ' @p{i} placeholder in the SQL text.
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Uses the same connection and parameter pattern as Execute but returns the first column of
    ''' the first row. COUNT(*) comes back from PostgreSQL as a 64-bit integer, which is why callers
    ''' compare CLng results with 1L or 0L.
    ''' </summary>
    Private Shared Function Scalar(Cs As String, Sql As String, ParamArray Values() As Object) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The control of type T inside Owner.</summary>
    Private Shared Function FindControl(Of T As Control)(Owner As Control) As T
        ' Searches depth first: each child is tested before its own children, and the first match
        ' in that walk is returned. Owner itself is never tested, and Nothing comes back when no
        ' descendant has type T.
        For Each c As Control In Owner.Controls
            If TypeOf c Is T Then Return CType(c, T)
            Dim Inner = FindControl(Of T)(c)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads a property by name through reflection, whether it is public or not. It is used to
    ''' reach the grid view of the list-search dialog.
    ''' </summary>
    Private Shared Function Member(Owner As Object, Name As String) As Object
        Return Owner.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Owner)
    End Function

    ''' <summary>
    ''' Calls a parameterless instance method by name, searching only non-public ones. This lets a
    ''' test run a dialog's OK handler without a real click.
    ''' </summary>
    Private Shared Sub Invoke(Owner As Object, Name As String)
        Owner.GetType.GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Owner, Nothing)
    End Sub

    ''' <summary>A timer that closes any modal dialog left open (a test must never wait on one) and notes its title.</summary>
    Private Shared Function Closer(Seen As List(Of String)) As Timer
        ' Ticks arrive only while a message loop runs. A modal dialog's ShowDialog supplies that
        ' loop, so the timer can close a dialog opened by the command under test.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               ' ToList copies the matching forms first, because closing a form
                               ' changes Application.OpenForms during the loop.
                               For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                   ' Where the form type has a private msgbox_text field, its text
                                   ' is added after the type name and caption. Other forms add
                                   ' only their caption.
                                   Dim Msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                   ' Each dialog is recorded before it is closed, so a later
                                   ' Assert.Empty(Seen) fails if any dialog appeared.
                                   Seen.Add(f.GetType.Name & ": " & f.Text & If(Msg Is Nothing, "", " " & CStr(Msg.GetValue(f)))) : f.Close()
                               Next
                           End Sub
        Return t
    End Function

    ' Job: on the BirdBase tab, "search ring number" finds the ring entered (centre, series, number) and loads it;
    ' "summary (ringing)" writes the summary PDF of that ring and shows it.
    <Fact>
    Public Sub BirdBase_SearchRingnummer_LoadsRing_AndSummaryPdfIsWritten()
        ' Cs is handed to Start and afterwards serves as the connection string for seeding and
        ' checks.
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Try
            Main.Show()
            ' New GUIDs keep the seeded observer and place apart from the rows Start already put
            ' into the database.
            Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
            ' Seeds the observer and a place with WGS84 coordinates; the ringing below refers to
            ' both by GUID.
            Execute(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@p0, 'Beringer', 0, 1);" &
                        "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p1, 1, 'Teich', 0, 0, 0, 1, 8.5, 52.1)", Ringer, Ort)
            ' The ringing is entered through the business class rather than the page. Centre,
            ' series and number are the three parts the search asks for later.
            Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
            ' The ring has to be stored before the search can find it, and Store reports success
            ' as True.
            Assert.True(B.Store())

            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_BirdBase)
            Dim Page = Assert.IsType(Of BirdBase.ctlBirdBase)(Main.Page)
            Assert.Equal("BirdBase", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
            ' The summary command stays disabled while no ring is loaded; together with the check
            ' after the search, this shows the command follows the page's state.
            Assert.False(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_BirdBase_OpenZusammenfassungBeringung).Enabled)

            ' The search asks for the ring: centre, series and number.
            Using t As New Timer With {.Interval = 200}
                ' The search opens its input dialog modally. This tick types the three parts
                ' separated by spaces, matching the stored ringing, and sets DialogResult to OK,
                ' which closes a modal form. The timer is stopped first so the answer is given
                ' only once.
                AddHandler t.Tick, Sub()
                                       For Each f In Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.frmInputExt).Where(Function(x) x.Visible).ToList
                                           t.Stop()
                                           f.Value = "DEW X 12345"
                                           f.DialogResult = DialogResult.OK
                                       Next
                                   End Sub
                t.Start()
                ' RunRibbonCommand stays blocked while the input dialog is shown and reports True
                ' once the command has run.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_BirdBase_SearchRingnummer))
            End Using
            Assert.True(Page.HasBeringung)
            ' Both GUIDs are parsed before comparing, so letter case or formatting of the stored
            ' text does not matter.
            Assert.Equal(Guid.Parse(B.GUID_Daten), Guid.Parse(Page.Beringung_GUID_Daten))
            Assert.True(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_BirdBase_OpenZusammenfassungBeringung).Enabled)

            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_BirdBase_OpenZusammenfassungBeringung))
            ' Single requires exactly one PDF form to be open. The command has already returned
            ' with that form still open.
            Dim Pdf = Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF).Single
            Dim Viewer = FindControl(Of DevExpress.XtraPdfViewer.PdfViewer)(Pdf)
            Assert.True(Viewer.PageCount > 0)
            ' A unique name in the temp folder keeps repeated runs from sharing a file. Finally
            ' deletes the file even when the header check fails.
            Dim File = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString("N") & ".pdf")
            Try
                Viewer.SaveDocument(File)
                ' A PDF file starts with the four ASCII bytes "%PDF", so this proves the viewer
                ' holds a real document and not just a page count.
                Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(File), 0, 4))
            Finally
                IO.File.Delete(File)
            End Try
            Pdf.Close()
            Assert.Empty(Seen)
        Finally
            ' Close and Dispose run even after a failed assertion, so no window is left behind for
            ' the next test.
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: on the BatBase tab, "new ringing" opens a blank ringing; "store" stores the ringing entered (ring number,
    ' ringer, place with its coordinates, date, species); a second new ringing, "cancel"led, stores nothing and the stored one is shown again.
    <Fact>
    Public Sub BatBase_NewRinging_StoreAndCancelCommands()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        ' The current culture is kept for Finally. German culture writes 8.5 as "8,5", which is
        ' the case the coordinate query below targets.
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        ' Using disposes the closer timer after the Finally block has run.
        Using t = Closer(Seen)
            Try
                Main.Show()
                Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
                Execute(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@p0, 'Beringer', 0, 1);" &
                            "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p1, 1, 'Stollen', 0, 0, 0, 1, 8.5, 52.1)", Ringer, Ort)
                Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_BatBase)
                Dim Page = Assert.IsType(Of BatBase.ctlBatBase)(Main.Page)
                Assert.Equal("BatBase", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
                ' The timer starts after the module switch, so only dialogs raised by the commands
                ' below are closed and recorded.
                t.Start()

                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_BatBase_NeueBeringung), "NeueBeringung")
                Assert.True(Page.Beringung_IsNew)
                ' Fields are found by name anywhere in the page's nested containers, because
                ' searchAllChildren is True, and the first match is used.
                CType(Page.Controls.Find("txtRingnummer", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "H777"
                ' Setting Value on Object is a late-bound call, so the control's own Value
                ' property is used whatever its type.
                CType(Page.Controls.Find("txtBeringer", True)(0), Object).Value = Ringer.ToString
                CType(Page.Controls.Find("txtOrt", True)(0), Object).Value = Ort.ToString
                ' The date is typed as text in day.month.year form, matching the German culture
                ' set above.
                Page.Controls.Find("txtBeringungsdatum", True)(0).Text = "01.05.2024"
                CType(Page.Controls.Find("txtArt", True)(0), Object).Value = "1"
                ' Seen has to stay empty after storing, because any message box the store raised
                ' would have been closed and recorded.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_BatBase_SaveData), "SaveData")
                Assert.Empty(Seen)
                Assert.False(Page.Beringung_IsNew)
                ' The place's coordinates are stored as numbers also under a German culture ("8,5").
                Assert.Equal(1L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblDaten WHERE Ringnummer='H777' AND ID_FundTyp=540 AND GUID_Ort=@p0 AND xWGS84=8.5", Ort)))

                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_BatBase_NeueBeringung), "NeueBeringung")
                ' The failure message joins Seen, so a dialog that stopped the new ringing shows
                ' up in the test output.
                Assert.True(Page.Beringung_IsNew, String.Join("; ", Seen))
                CType(Page.Controls.Find("txtRingnummer", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "H778"
                ' Cancel drops the unsaved "H778" and shows the stored ringing again. The checks
                ' below confirm this through the ring number shown and the absence of any H778
                ' row.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_BatBase_Cancel), "Cancel")
                Assert.False(Page.Beringung_IsNew)
                Assert.Equal("H777", Page.Ringnummer)
                Assert.Equal(0L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblDaten WHERE Ringnummer='H778'")))
                Assert.Empty(Seen)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = Culture
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Job: on the Fischkataster tab, "search fishing record" lists the stored fishing records; the one chosen is loaded
    ' into the page (water body, section).
    <Fact>
    Public Sub Fischkataster_SearchAufnahme_LoadsChosenRecord()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Try
            Main.Show()
            ' The seeded record's GUID_Ort and GUID_Beobachter refer to the place and observer
            ' seeded in the same call.
            Dim Fischer = Guid.NewGuid, Bach = Guid.NewGuid, Aufnahme = Guid.NewGuid
            ' Exactly one record is seeded, so the search list is expected to hold exactly one
            ' row.
            Execute(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@p0, 'Befischer', 0, 1);" &
                        "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p1, 1, 'Mühlenbach', 0, 0, 0, 1, 8.5, 52.1);" &
                        "INSERT INTO tblAufnahme (ID_Aufnahme, GUID_Aufnahme, ID_Aufnahmetyp, GUID_Ort, GUID_Beobachter, Datum, Abschnitt) VALUES (1, @p2, 24, @p1, @p0, '2024-05-01', 'Abschnitt 7')", Fischer, Bach, Aufnahme)
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Fischkataster)
            Dim Page = Assert.IsType(Of ctlFischkataster)(Main.Page)
            Assert.Equal("Fischkataster", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
            ' The fields are checked on the Fischkataster user control nested in the page, not on
            ' the page itself.
            Dim Kataster = FindControl(Of NORNERIO.MultiBaseCS.UserControls.Fischkataster)(Page)

            ' The value -1 means the list dialog never appeared, so the count assertion below
            ' fails with that value.
            Dim Listed As Integer = -1
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       ' The tick answers the list dialog: it records the row
                                       ' count, selects the first row through the non-public grid
                                       ' view with a late-bound call, and runs the OK handler.
                                       For Each f In Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.DevEx.frmListSearch).Where(Function(x) x.Visible).ToList
                                           t.Stop()
                                           Listed = f.Datatable.Rows.Count
                                           Dim View As Object = Member(f, "DataGridView")
                                           View.SelectRow(0)
                                           Invoke(f, "OKButtonClick")
                                           ' If the OK handler left the dialog visible, it is
                                           ' closed so the blocked command can return.
                                           If f.Visible Then f.Close()
                                       Next
                                   End Sub
                t.Start()
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Fischkataster_SearchAufnahme))
            End Using
            Assert.Equal(1, Listed)
            Assert.Equal(Aufnahme, Guid.Parse(Kataster.GUID_Aufnahme))
            ' The water body field shows the place's name, and the section field shows the
            ' record's Abschnitt.
            Assert.Equal("Mühlenbach", CType(Kataster.Controls.Find("txtGewaesser", True)(0), NORNERIO.Standard.Controls.Eingabe).Value)
            Assert.Equal("Abschnitt 7", CType(Kataster.Controls.Find("txtAbschnitt", True)(0), NORNERIO.Standard.Controls.Eingabe).Value)
            ' Once a record with a place is loaded, the map command is enabled.
            Assert.True(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_Fischkataster_ShowOrtInMap).Enabled)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: on the Erweiterungen tab, with the Gewölle add-in chosen there, "new survey" starts a survey record; with a place,
    ' date and remark entered, "store survey" stores it with the add-in type.
    <Fact>
    Public Sub Erweiterungen_NewSurvey_IsStored()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' German culture matches the day.month.year date typed below.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Using t = Closer(Seen)
            Try
                Main.Show()
                Dim Place = Guid.NewGuid
                Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@p0, 1, 'Scheune Hof Meyer', 0, 0, 0, 1)", Place)
                Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Erweiterungen)
                Dim Page = Assert.IsType(Of ctlZusatzmodule)(Main.Page)
                Assert.Equal("Erweiterungen", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
                t.Start()

                ' The add-in is chosen by a ribbon command, and the page reports the choice
                ' through AddInType.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Erweiterungen_Gewoelle))
                Assert.Equal(eAddInType.Gewoelle, Page.AddInType)
                ' The new-record and save commands act on the add-in chosen just before.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.NeuDatensatz))
                Page.GUID_Ort = Place.ToString
                ' The date and remark fields belong to the Gewölle data control nested in the
                ' page.
                Dim Daten = FindControl(Of Zusatzmodule_Daten_Gewoelle)(Page)
                CType(Daten.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "12.04.2024"
                CType(Daten.Controls.Find("txtBemerkung", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "Schleiereule, 14 Gewölle"
                Assert.True(Main.RunRibbonCommand(eMenuConstants.Speichern))
                Assert.Empty(Seen)
                ' The stored row is matched by place, by the add-in type passed as an Integer, and
                ' by the exact remark text.
                Assert.Equal(1L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblAufnahme WHERE GUID_Ort=@p0 AND ID_Aufnahmetyp=@p1 AND Bemerkung='Schleiereule, 14 Gewölle'", Place, CInt(eAddInType.Gewoelle))))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = Culture
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Job: on the Erweiterungen tab "Fischotter", then a place chosen, show the otter add-in's list of the place with the
    ' record stored there (the command chose the otter monitoring type, whose list has no FROM clause, and
    ' ended in the exception dialog).
    <Fact>
    Public Sub Erweiterungen_Fischotter_ListsRecordsOfPlace()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Using t = Closer(Seen)
            Try
                Main.Show()
                Dim Place = Guid.NewGuid
                ' Seeds a place, the species and one data row, tied to the otter add-in through
                ' ID_AddIn with the enum's Integer value.
                Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@p0, 1, 'Mühlgraben', 0, 0, 0, 1);" &
                            "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (158, @p1, '3.0.0.158', 'Lutra lutra', 'Fischotter', 3);" &
                            "INSERT INTO tblDaten (GUID_Daten, GUID_Ort, ID_Art, ID_AddIn, ID_Kategorie, Jahr) VALUES (@p2, @p0, 158, @p3, 3, 2024)", Place, Guid.NewGuid, Guid.NewGuid, CInt(eAddInType.Fischotter))
                Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Erweiterungen)
                Dim Page = Assert.IsType(Of ctlZusatzmodule)(Main.Page)
                t.Start()
                ' Choosing the add-in and then setting the place loads the list. An exception
                ' dialog raised on the way would be recorded in Seen.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Erweiterungen_Fischotter))
                Page.GUID_Ort = Place.ToString
                Assert.Empty(Seen)
                ' The grid is found by name inside the nested Zusatzmodule control.
                Dim Grid = CType(FindControl(Of Zusatzmodule)(Page).Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
                ' Array equality checks both the count and the content, so the list must hold
                ' exactly the one seeded record.
                Assert.Equal({"Fischotter"}, Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(r) CStr(r.Item("Art_Deutsch"))).ToArray)
            Finally
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

End Class

' Covers four BirdBase and analysis features: printing the letter due for a recovery, closing a
' ring issue with the ring list shown, the ringer's ring stock table, and the wolf evidence
' analysis. Sessions come from other test classes by reflection, either a started main window
' (Start of Part003BirdBasePageTests or Part003NavigationTests) or a bare session (NewSession of
' Part003BirdBaseTests). Test data goes in through Npgsql commands, the program's Store methods or
' Database.Execute. Modal dialogs are driven by a timer that looks at the last visible modal form
' on each tick.
Imports Npgsql
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms

''' <summary>Part 003: BirdBase letters (frmCreateBrief), the ringer's ring list (frmCreateRingliste) and the wolf evidence analysis (ctlAnalysis.WolfNachweisarten).</summary>
Public Class Part003BirdBaseLetterTests

    ''' <summary>
    ''' Invokes a non-public shared method by name; by-reference parameters come back in Args.
    ''' </summary>
    Private Shared Function Invoke(T As Type, Name As String, Args() As Object) As Object
        Return T.GetMethod(Name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, Args)
    End Function

    ''' <summary>
    ''' Reads an instance property, public or non-public, by name.
    ''' </summary>
    Private Shared Function Field(Owner As Object, Name As String) As Object
        Return Owner.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Owner)
    End Function

    ''' <summary>
    ''' Opens its own connection for each call, apart from the program's session; values bind in
    ''' order as p0, p1 and so on.
    ''' </summary>
    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Job: "Brief drucken" on a recovery of the BirdBase page (ShowPDF_Briefdruck) opens frmCreateBrief with the letter
    ' due for that record; printing it builds the letter's PDF and hands it to the letter dialog (frmShowBrief).
    <Fact>
    Public Sub Briefdruck_DueLetterOfRecovery_IsBuiltAndHandedToLetterDialog()
        Dim Args As Object() = {""}
        ' After the call Args(0) is read as the connection string of the new database.
        Dim Main = CType(Invoke(GetType(Part003BirdBasePageTests), "Start", Args), frmMain)
        Dim Cs = CStr(Args(0))
        Try
            Main.Show()
            Dim Ringer = Guid.NewGuid, Finder = Guid.NewGuid, Ort = Guid.NewGuid
            ' Two observers with IDs 7 and 8 and one place, inserted in one command with three
            ' parameters.
            Execute(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Nachname, Flag_Deleted, Flag_Visible) VALUES (@p0, 7, 'Beringer', 'Beringer', 0, 1), (@p1, 8, 'Finder', 'Finder', 0, 1);" &
                        "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p2, 1, 'Teich', 0, 0, 0, 1, 8.5, 52.1)", Ringer, Finder, Ort)
            Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
            Assert.True(B.Store())
            ' The recovery of the same ring is recorded by the second observer, who is the
            ' recipient of the due letter.
            Dim W As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Wiederfund, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #6/1/2025#, .GUID_Beobachter = Finder.ToString, .GUID_Ort = Ort.ToString}
            Assert.True(W.Store())
            ' A stored letter of type Fundbestaetigung for the recovery, addressed to the finder;
            ' it is the one the dialog must list.
            Dim Due As New clsBrief(Main.Application) With {.ID_Brieftyp = clsEnums.eBrieftypen.Fundbestaetigung, .GUID_Daten = W.GUID_Daten, .GUID_Beobachter = Finder.ToString}
            Assert.True(Due.Store())

            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BirdBase)
            Dim Page = Assert.IsType(Of BirdBase.ctlBirdBase)(Main.Page)
            Assert.True(Page.LoadRingnummer("DEW", "X", "12345"))

            ' The page opens both dialogs modally: a timer answers them (lists the due letters, prints, closes).
            Dim Seen As New List(Of String), Listed As New List(Of String), Handed As Integer = -1, Ticks As Integer = 0
            Using T As New Timer With {.Interval = 200}
                AddHandler T.Tick, Sub()
                                       ' Only the topmost visible modal form is handled on each
                                       ' tick.
                                       Dim Shown = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                       If TypeOf Shown Is BirdBase.frmShowBrief Then
                                           ' The letter dialog's document count is recorded;
                                           ' Handed being 0 or more also lets frmCreateBrief be
                                           ' closed below.
                                           Handed = CType(Shown, BirdBase.frmShowBrief).CountDocuments
                                           Shown.Close()
                                       ElseIf TypeOf Shown Is BirdBase.frmCreateBrief Then
                                           Ticks += 1
                                           ' First tick on frmCreateBrief: record the listed
                                           ' letters, then start printing.
                                           If Ticks = 1 Then
                                               For Each Item As ComponentFactory.Krypton.Toolkit.KryptonListItem In Field(Shown, "lstBriefeChecked").Items : Listed.Add(Item.ShortText) : Next
                                               Dim Print = Shown.GetType.GetMethod("cmdPrint_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                               ' BeginInvoke posts the print call so this tick
                                               ' returns first; the timer stays free to close the
                                               ' letter dialog that printing opens.
                                               Shown.BeginInvoke(Sub() Print.Invoke(Shown, {Nothing, EventArgs.Empty}))
                                           ElseIf Handed >= 0 OrElse Ticks > 50 Then
                                               Shown.Close()
                                           End If
                                       ElseIf Shown IsNot Nothing Then
                                           ' Any other modal form, such as a message box, is
                                           ' recorded by its title and closed; the titles appear
                                           ' in the failure messages.
                                           Seen.Add(Shown.Text)
                                           Shown.Close()
                                       End If
                                   End Sub
                T.Start()
                ' Blocks while the dialogs run and returns after the timer has closed them.
                Page.ShowPDF_Briefdruck(W.GUID_Daten)
            End Using
            ' Exactly one due letter must be listed, naming the finder as recipient.
            Assert.True(Listed.Count = 1, String.Join(" | ", Seen))
            Assert.Contains(" an Finder", Listed(0))
            ' Exactly one document must reach frmShowBrief.
            Assert.True(Handed = 1, String.Join(" | ", Seen))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: closing a ring issue for a ringer (frmCreateRingliste, OK with "open ring list") shows the ringer's ring list PDF.
    <Fact>
    Public Sub CreateRingliste_Ok_ShowsRingListOfRinger()
        ' A bare session is enough: frmCreateRingliste is opened on its own.
        Dim App = CType(Invoke(GetType(Part003BirdBaseTests), "NewSession", {}), clsApplication)
        Dim Ringer = Guid.NewGuid
        ' The ringer gets observer ID 7 and ringer code B1.
        Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Code_Beringer, Flag_Deleted, Flag_Visible) VALUES (@b, 7, 'Beringer', 'B1', 0, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("b", Ringer)
            cmd.ExecuteNonQuery()
        End Using
        ' A BirdBase ring series DEW X, stored before rings are added to it.
        Dim S As New clsRingserie(App) With {.Zentrale = "DEW", .Ringserie = "X", .ID_AddIn = clsEnums.eAddInType.Birdbase}
        Assert.True(S.Store())
        ' CreateRinge returns the number of rings made: 101 and 102 give 2.
        Assert.Equal(2, S.Ringe.CreateRinge(101, 102, 1, "", Nothing))
        ' Without a WHERE, every ring in tblRinge, here the two just made, is issued to the ringer
        ' with one fixed issue date.
        Using cmd As New NpgsqlCommand("UPDATE tblRinge SET GUID_Beobachter=@b, Date_Ausgabe=@d", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("b", Ringer) : cmd.Parameters.AddWithValue("d", New Date(2025, 3, 1))
            cmd.ExecuteNonQuery()
        End Using
        Using frm As New BirdBase.frmCreateRingliste
            frm.Application = App
            frm.GUID_Beobachter = Ringer.ToString
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            ' After loading, the dialog shows the ringer's name found through GUID_Beobachter.
            Assert.Equal("Beringer", CStr(Field(frm, "txtBeobachter").Value))
            Field(frm, "chkOpenRingliste").Checked = True
            ' OK through the private footer handler; with chkOpenRingliste set, exactly one
            ' frmShowPDF must be open afterwards, which is then closed.
            frm.GetType.GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {})
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Dim Pdf = System.Windows.Forms.Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF).Single
            Pdf.Close()
        End Using
    End Sub

    ' Job: the ring stock of a ringer (the table of a letter to the ringer) counts a lost ring as written off and in the total.
    <Fact>
    Public Sub RingerStock_CountsLostRingAsWrittenOff()
        Dim App = CType(Invoke(GetType(Part003BirdBaseTests), "NewSession", {}), clsApplication)
        Dim Ringer = Guid.NewGuid
        Dim S As New clsRingserie(App) With {.Zentrale = "DEW", .Ringserie = "X", .ID_AddIn = clsEnums.eAddInType.Birdbase}
        Assert.True(S.Store())
        ' Three rings, 101 to 103.
        Assert.Equal(3, S.Ringe.CreateRinge(101, 103, 1, "", Nothing))
        Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 'Beringer', 0, 1); " &
                                       "UPDATE tblRinge SET GUID_Beobachter=@b, Date_Ausgabe=@d; UPDATE tblRinge SET ID_Ringverwendung=521 WHERE Ringnummer='103'", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("b", Ringer) : cmd.Parameters.AddWithValue("d", New Date(2025, 3, 1))
            cmd.ExecuteNonQuery()
        End Using
        ' The stock table is laid out in display columns: Spalte4 holds the captions, Spalte6 the
        ' matching values.
        Dim Rows = New clsBeobachter(App, Ringer.ToString).DataTable_Ringbestand.Rows.Cast(Of DataRow)
        ' Finds the single row whose Spalte4 equals the caption, treating non-string cells such as
        ' DBNull as empty, and returns its Spalte6 as text.
        Dim Total = Function(Caption As String) CStr(Rows.Single(Function(r) CStr(If(TypeOf r("Spalte4") Is String, r("Spalte4"), "")) = Caption)("Spalte6"))
        Assert.Equal("3", Total("Gesamtbestand:"))
        Assert.Equal("1", Total("davon abgeschrieben:"))
        ' Available is the total minus written off: 3 − 1 = 2.
        Assert.Equal("2", Total("verfügbar:"))
    End Sub

    ' Job: the wolf evidence analysis (Wolf Nachweisarten) counts the records of each evidence type per C rating;
    ' quality 3 counts as false whatever the rating, other types fall under "sonstiges", the last row totals all.
    <Fact>
    Public Sub WolfNachweisarten_CountsPerTypeAndRating()
        Dim Main = CType(Invoke(GetType(Part003NavigationTests), "Start", {""}), frmMain)
        Try
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.ShowProgress = False
            ' Each array holds ID_AddIn, ID_Nachweissicherheit, ID_Qualitaet and ID_Art, in the
            ' column order of the INSERT below.
            Dim Rows = {({48, 264, 1, 0}), ({48, 1306, 1, 0}), ({49, 264, 3, 0}), ({13, 0, 1, 146})}
            For Each R In Rows
                Dim Id = Guid.NewGuid
                ' Each record is inserted straight into tblDaten with the same fixed date and then
                ' added to the page's input by GUID.
                Main.Application.Database.Execute("INSERT INTO tblDaten (GUID_Daten, ID_AddIn, ID_Nachweissicherheit, ID_Qualitaet, ID_Art, Datum) VALUES ('" & Id.ToString & "', " & String.Join(", ", R) & ", '2023-06-01')")
                Page.AddGUID(Id.ToString)
            Next
            ' LastErrorMsg is shown if the analysis fails.
            Assert.True(Page.DoAnalysis(clsEnums.eAnalysisType.WolfNachweisarten, 0), Page.LastErrorMsg)
            Assert.Equal("Wolf (Nachweisarten)", Page.Title)
            Dim Table = CType(Page.GridGroupingControl.DataSource, DataTable)
            ' Looks up the one result row by its Nachweisart text; Single fails on a missing or
            ' doubled row.
            Dim Row = Function(Name As String) Table.Rows.Cast(Of DataRow).Single(Function(x) CStr(x("Nachweisart")) = Name)
            Dim Wolf = Row(clsEnums.GetEnumDescription(clsEnums.eAddInType.Wolf))
            ' The Wolf row has one record under C1, one under C2, none under C3 or Falsch, and a
            ' Summe of 2.
            Assert.Equal({1, 1, 0, 0, 2}, {CInt(Wolf("C1")), CInt(Wolf("C2")), CInt(Wolf("C3")), CInt(Wolf("Falsch")), CInt(Wolf("Summe"))})
            ' The third record, the only one with ID_Qualitaet 3, is counted as Falsch in the
            ' Luchs row.
            Assert.Equal(1, CInt(Row(clsEnums.GetEnumDescription(clsEnums.eAddInType.Luchs))("Falsch")))
            ' The fourth record is counted under sonstiges as NichtBewertet.
            Assert.Equal(1, CInt(Row("sonstiges")("NichtBewertet")))
            ' The Summe row's total counts all four inserted records.
            Assert.Equal(4, CInt(Row("Summe")("Summe")))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class

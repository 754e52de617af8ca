Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql

''' <summary>Part 005: the portal imports Artenfinder, InSax and naturgucker.de (clsImport as the import menu runs them) against their local stand-ins (stubs/).</summary>
Public Class Part005ImportRestTests

    ''' <summary>A new MultiBaseCS database with a logged-in user, the stork Ciconia ciconia (3001) and the beetle Carabus auratus (2002).</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        ' Guid format "N" gives 32 lowercase hex digits, so the 8-character suffix makes an
        ' identifier that needs no quoting in CREATE DATABASE.
        Dim Name = "mbcs_imprest_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' The connection string is the same server and credentials, with only the database swapped
        ' for the new clone.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Exec(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        ' Passing ErrorMsg as the assertion message shows why the schema update failed.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.TestLauf = True
        App.System.MainWindow = New Form
        App.User.GUID_User = Guid.NewGuid.ToString("B")
        Exec(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (3001, '" & Guid.NewGuid.ToString & "', '4.0.0.3001', 'Ciconia ciconia', 'Weißstorch', 4)")
        Exec(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2002, '" & Guid.NewGuid.ToString & "', '5.0.0.2002', 'Carabus auratus', 'Goldlaufkäfer', 5)")
        Return App
    End Function

    ''' <summary>
    ''' Opens a fresh connection for every statement. It runs outside the session's own connection
    ''' and any transaction it holds.
    ''' </summary>
    Private Shared Sub Exec(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ' Job: released Artenfinder sightings in the chosen period (local stand-in) come into the database with species, date,
    ' count, observer and their UTM 32 position; a sighting outside the period stays out.
    <Fact>
    Public Sub ArtenfinderImport_BringsSightingsOfThePeriod()
        Using Srv As New ArtenfinderServiceStandIn.ArtenfinderServer(8096)
            Srv.Accounts("af-user") = "5bc321d213e91c51bdc9f308e3206873acf1293f"
            ' AddSighting returns the record dictionary, so the test can add the observer and
            ' later read its "guid" key.
            Dim S = Srv.AddSighting("Ciconia ciconia", "Weißstorch", New Date(2024, 5, 1), 565000, 5933000, "2", 7)
            S("erfasser") = "Stefan Storch"
            ' This 2023 sighting falls outside the 2024 period set below. The Single() call on the
            ' result proves the import left it out.
            Srv.AddSighting("Ciconia ciconia", "Weißstorch", New Date(2023, 5, 1), 565000, 5933000, "4", 7)
            Srv.Start()
            Dim Cs As String = ""
            Dim App = NewSession(Cs)
            Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.REST_Artenfinder, .ShowProgress = False, .ShowImportResultMsgBox = False}
            With Import.Properties_Import_Artenfinder
                .Benutzername = "af-user" : .PasswordSHA1 = "5bc321d213e91c51bdc9f308e3206873acf1293f"
                .StartDatum = New Date(2024, 1, 1) : .EndDatum = New Date(2024, 12, 31)
            End With
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
            Dim Row = App.Database.GetDataset("SELECT d.ID_Art, d.Datum, d.Anzahl_Min, d.xWGS84, d.yWGS84, d.GUID_Daten, b.Beobachter FROM tblDaten d LEFT JOIN tblBeobachter b ON d.GUID_Beobachter = b.GUID_Beobachter").Tables(0).Rows.Cast(Of DataRow).Single()
            Assert.Equal({"3001", "2024-05-01", "2", Guid.Parse(CStr(S("guid"))).ToString}, {CStr(Row(0)), CDate(Row(1)).ToString("yyyy-MM-dd"), CStr(Row(2)), Row(5).ToString})
            Assert.InRange(CDbl(Row(3)), 9.9, 10.1)
            Assert.InRange(CDbl(Row(4)), 53.5, 53.6)
            Assert.False(IsDBNull(Row(6)))
        End Using
    End Sub

    ' Job: beetle observations uploaded to an InSax portal (local stand-in) are downloaded again for a period and come into
    ' another database with species, date, count, observer and position.
    <Fact>
    Public Sub InSaxImport_DownloadsPortalRecordsIntoOtherDatabase()
        Using Srv As New InsectPortalsServiceStandIn.InsectPortalsServer(8094)
            Srv.InSaxClients("5D0C2B7A-1E4F-4C3B-9A8D-2F6E7B1C0A93") = "Insekten Sachsen"
            Srv.InSaxAccounts("is@example.org") = "geheim"
            Srv.InSaxTaxa.Add("Carabus auratus")
            Srv.Start()
            Dim CsA As String = "", CsB As String = ""
            Dim AppA = NewSession(CsA)
            Dim B As New clsBeobachtung(AppA) With {.ID_Art = 2002, .Datum = New DateTime(2024, 5, 1), .AnzahlMin = 2}
            ' Store must succeed for the export to have a GUID_Daten to send. LastCanStoreErrors
            ' explains any failure.
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            Dim GB = Guid.NewGuid.ToString
            ' The UPDATE has no WHERE clause. It still touches only B, because database A holds
            ' just this one observation.
            Exec(CsA, "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES ('" & GB & "', 1, 'Muster, Erika', 0, 1); UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5, GUID_Beobachter = '" & GB & "'")
            Dim Export As New clsExport_REST_InSax(AppA) With {.ShowProgress = False, .Properties = New clsExport_REST_InSax_Properties With {
                .EMailAdresse = "is@example.org", .Password = "geheim", .ClientID = "{5d0c2b7a-1e4f-4c3b-9a8d-2f6e7b1c0a93}", .PortalName = "Insekten Sachsen"}}
            Export.Observations.Add(B.GUID_Daten)
            ' AndAlso runs DoExport only after StartExport has succeeded.
            Assert.True(Export.StartExport() AndAlso Export.DoExport())
            Assert.Single(Srv.InSaxRecords)

            ' A second, empty database receives the records, so any row found there came through
            ' the portal.
            Dim AppB = NewSession(CsB)
            Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = AppB, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.REST_InSax, .ShowProgress = False, .ShowImportResultMsgBox = False}
            With Import.Properties_Import_InSax
                .EMailAdresse = "is@example.org" : .Password = "geheim" : .ClientID = "{5d0c2b7a-1e4f-4c3b-9a8d-2f6e7b1c0a93}" : .PortalName = "Insekten Sachsen"
                .StartDatum = New Date(2024, 1, 1) : .EndDatum = New Date(2024, 12, 31)
            End With
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
            Dim Row = AppB.Database.GetDataset("SELECT d.ID_Art, d.Datum, d.Anzahl_Min, d.xWGS84, d.yWGS84, d.GUID_Daten, b.Beobachter FROM tblDaten d LEFT JOIN tblBeobachter b ON d.GUID_Beobachter = b.GUID_Beobachter").Tables(0).Rows.Cast(Of DataRow).Single()
            ' Species, date, count, coordinates and observer name all come back. GUID_Daten equals
            ' B's, so the record keeps its identity across the round trip.
            Assert.Equal({"2002", "2024-05-01", "2", "13.4", "52.5", Guid.Parse(B.GUID_Daten).ToString, "Muster, Erika"},
                         {CStr(Row(0)), CDate(Row(1)).ToString("yyyy-MM-dd"), CStr(Row(2)), CDbl(Row(3)).ToString(Globalization.CultureInfo.InvariantCulture), CDbl(Row(4)).ToString(Globalization.CultureInfo.InvariantCulture), Row(5).ToString, CStr(Row(6))})
        End Using
    End Sub

    ' Job: the import menu's dispatcher opens the naturgucker.de wizard (login checked against the local stand-in, period,
    ' observer) and the import it prepares brings the account's sighting of that period into the database, at its position.
    <Fact>
    Public Sub NaturguckerWizard_ThenImport_BringsSightingOfThePeriod()
        Dim Md5 = "5f4dcc3b5aa765d61d8327deb882cf99"
        Using Srv As New NaturguckerServiceStandIn.NaturguckerServer(8092, New Dictionary(Of String, String) From {{"ng@example.org", Md5}}, New Dictionary(Of Integer, String) From {{4711, "Ciconia ciconia"}})
            Dim G = Guid.NewGuid.ToString
            ' The date, latitude and longitude are text in German day.month.year and decimal-point
            ' form. The expected row at the end is derived from them.
            Srv.Sightings.Add(New Dictionary(Of String, String) From {{"guid", G}, {"datum", "01.05.2024"}, {"fiart", "4711"}, {"anzahl", "2"}, {"lat", "51.0400"}, {"lng", "13.7300"}, {"email1", "ng@example.org"}, {"bemerkung", "Nest"}})
            Srv.Start()
            Dim Cs As String = ""
            Dim App = NewSession(Cs)
            Dim GB = Guid.NewGuid.ToString
            Exec(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES ('" & GB & "', 1, 'Storch, Stefan', 0, 1)")
            Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
            ' The wizard's date fields get "01.01.2024"-style text, so the thread runs in de-DE.
            ' The Finally block restores the original culture.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Dim Seen As New List(Of String)
            ' ShowAssistent blocks in a modal dialog. The timer ticks on the UI thread inside that
            ' modal loop and fills in the wizard.
            Dim Answer As New Timer With {.Interval = 200}
            AddHandler Answer.Tick, Sub()
                                        Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                        If f Is Nothing Then Return
                                        Seen.Add(f.GetType.Name)
                                        ' Any other modal form is closed and recorded in Seen. The
                                        ' check that Seen holds only the wizard makes an
                                        ' unexpected dialog fail the test.
                                        If TypeOf f IsNot NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportNaturgucker Then f.Close() : Return
                                        ' Stopping the timer keeps ticks from re-entering while
                                        ' the wizard pages are being filled.
                                        Answer.Stop()
                                        Dim W = CType(f.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
                                        CType(f.Controls.Find("txtBenutzername", True)(0), NORNERIO.Standard.Controls.DevEx.EingabeText).Value = "ng@example.org"
                                        CType(f.Controls.Find("txtPassword", True)(0), NORNERIO.Standard.Controls.DevEx.EingabePassword).Value = "password"
                                        W.PerformNextClick()
                                        CType(f.Controls.Find("txtDatumStart", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "01.01.2024"
                                        CType(f.Controls.Find("txtDatumEnde", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "31.12.2024"
                                        W.PerformNextClick()
                                        CType(f.Controls.Find("txtBeobachter", True)(0), NORNERIO.Standard.Controls.DevEx.FilterTextBox).Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GB)
                                        ' The timer restarts before Finish, so a dialog that
                                        ' Finish opens would be caught, closed and recorded.
                                        Answer.Start()
                                        W.PerformFinishClick()
                                    End Sub
            Try
                Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.REST_Naturgucker, .ShowProgress = False, .ShowImportResultMsgBox = False}
                ' The timer has to be running before ShowAssistent, because that call does not
                ' return until the wizard closes.
                Answer.Start()
                Assert.True(Import.ShowAssistent())
                Answer.Stop()
                Assert.Equal({"frmAssiImportNaturgucker"}, Seen)
                Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
            Finally
                ' Disposing the timer and restoring the culture in Finally keep a failed assertion
                ' from leaking either into later tests.
                Answer.Dispose()
                Threading.Thread.CurrentThread.CurrentCulture = Culture
            End Try
            Dim Row = App.Database.GetDataset("SELECT ID_Art, Datum, Anzahl_Min, GUID_Beobachter, xWGS84, yWGS84 FROM tblDaten").Tables(0).Rows.Cast(Of DataRow).Single()
            Assert.Equal({"3001", "2024-05-01", "2", GB, "13.73", "51.04"}, {CStr(Row(0)), CDate(Row(1)).ToString("yyyy-MM-dd"), CStr(Row(2)), Row(3).ToString, CDbl(Row(4)).ToString(Globalization.CultureInfo.InvariantCulture), CDbl(Row(5)).ToString(Globalization.CultureInfo.InvariantCulture)})
        End Using
    End Sub

End Class

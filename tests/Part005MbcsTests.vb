Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql

''' <summary>Part 005: the MultiBaseCS exchange file (.mbce) and the web portals, on PostgreSQL sessions.</summary>
Public Class Part005MbcsTests

    ''' <summary>A new MultiBaseCS database, its schema created through the session's UpdateDataBase.</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_mb_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.TestLauf = True
        App.System.MainWindow = New Form
        Return App
    End Function

    Private Shared Sub AddSpecies(Cs As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function AddObservation(App As clsApplication, Cs As String, Bemerkung As String) As clsBeobachtung
        AddSpecies(Cs)
        Dim B As New clsBeobachtung(App) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 1), .Bemerkung = Bemerkung}
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Return B
    End Function

    ' Job: observations of a PostgreSQL database go into a MultiBaseCS exchange file (.mbce).
    <Fact>
    Public Sub MbcsExport_WritesObservationsToExchangeFile()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim B = AddObservation(App, Cs, "Amsel am Teich")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "p005_" & Guid.NewGuid.ToString("N") & ".mbce")
        Dim Export As New clsExport_MBCS_MultiBaseCS(App) With {.FileName = FileName, .ShowProgress = False, .Properties = New clsExport_MBCS_MultiBaseCS_Properties}
        Export.GUIDs_Daten.Add(B.GUID_Daten)
        Assert.True(Export.StartExport())
        Assert.True(Export.DoExport())
        Using c As New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & FileName)
            c.Open()
            Using cmd As New System.Data.SqlServerCe.SqlCeCommand("SELECT Bemerkung FROM tblDaten", c)
                Assert.Equal("Amsel am Teich", cmd.ExecuteScalar())
            End Using
        End Using
        IO.File.Delete(FileName)
    End Sub

    ''' <summary>Imports an exchange file the way the import dispatcher does for MBCS_File (source opened by SetImportDataBase, in a transaction).</summary>
    Private Shared Function ImportMbce(App As clsApplication, FileName As String) As clsImport_MBCS_MultiBaseCS
        Dim Import As New clsImport_MBCS_MultiBaseCS(App) With {.FileName = FileName, .ShowProgress = False}
        Assert.True(App.NetObjects.Functions.SetImportDataBase(App, FileName, False, Import.Properties.DataBase, Import.Properties.Dataset, False, ""))
        App.Database.BeginTransaction()
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
        App.Database.CommitTransaction()
        Return Import
    End Function

    ' Job: observations exported to an exchange file (.mbce) are imported by the MBCS import engine into a second,
    ' empty database: the observation arrives with its species, place and observer.
    <Fact>
    Public Sub MbcsExport_ThenImport_BringsObservationIntoEmptyDatabase()
        Dim CsA As String = "", CsB As String = ""
        Dim AppA = NewSession(CsA)
        Dim Ort = Guid.NewGuid, Beobachter = Guid.NewGuid
        Dim B = AddObservation(AppA, CsA, "Amsel am Bach")
        Using c As New NpgsqlConnection(CsA)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Bachaue', 0, 0, 0, 1); " &
                                           "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 1, 'Erika Muster', 0, 1); " &
                                           "UPDATE tblDaten SET GUID_Ort=@o, GUID_Beobachter=@b WHERE GUID_Daten=@d", c)
                cmd.Parameters.AddWithValue("o", Ort) : cmd.Parameters.AddWithValue("b", Beobachter) : cmd.Parameters.AddWithValue("d", Guid.Parse(B.GUID_Daten))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "p005_" & Guid.NewGuid.ToString("N") & ".mbce")
        Dim Export As New clsExport_MBCS_MultiBaseCS(AppA) With {.FileName = FileName, .ShowProgress = False, .Properties = New clsExport_MBCS_MultiBaseCS_Properties}
        Export.GUIDs_Daten.Add(B.GUID_Daten)
        Assert.True(Export.StartExport() AndAlso Export.DoExport())

        Dim AppB = NewSession(CsB)
        AddSpecies(CsB)
        ImportMbce(AppB, FileName)
        Dim Row = AppB.Database.GetDataset("SELECT tblDaten.Bemerkung, tblDaten.ID_Art, tblGeometrie.Ortsbezeichnung, tblBeobachter.Beobachter FROM (tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort) INNER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter").Tables(0).Rows.Cast(Of DataRow).Single()
        Assert.Equal({"Amsel am Bach", "2001", "Bachaue", "Erika Muster"}, Row.ItemArray.Select(Function(v) CStr(v)).ToArray())
        IO.File.Delete(FileName)
    End Sub

    ' Rule: a record the target already holds is not inserted again; importing the same file twice leaves one observation.
    <Fact>
    Public Sub MbcsImport_SameFileTwice_KeepsOneObservation()
        Dim CsA As String = "", CsB As String = ""
        Dim AppA = NewSession(CsA)
        Dim B = AddObservation(AppA, CsA, "Amsel im Hof")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "p005_" & Guid.NewGuid.ToString("N") & ".mbce")
        Dim Export As New clsExport_MBCS_MultiBaseCS(AppA) With {.FileName = FileName, .ShowProgress = False, .Properties = New clsExport_MBCS_MultiBaseCS_Properties}
        Export.GUIDs_Daten.Add(B.GUID_Daten)
        Assert.True(Export.StartExport() AndAlso Export.DoExport())
        Dim AppB = NewSession(CsB)
        AddSpecies(CsB)
        Assert.Equal(1, ImportMbce(AppB, FileName).Counter_Inserted(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblDaten))
        Assert.Equal(0, ImportMbce(AppB, FileName).Counter_Inserted(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblDaten))
        Assert.Equal("1", CStr(AppB.Database.GetDataset("SELECT COUNT(*) FROM tblDaten").Tables(0).Rows(0)(0)))
        IO.File.Delete(FileName)
    End Sub

    ' Rule: a ringing whose ring the target already holds is skipped by the import of a loaded exchange file, and so is
    ' its dependent data (here its tblDatenZusatz row), while the other centre's ringing of the file comes with its own
    ' and gets the first case number of the other centres' counter, not the home one's.
    <Fact>
    Public Sub MbcsDatasetImport_RingingAlreadyThere_SkipsItsDependentData()
        Dim CsA As String = "", CsB As String = ""
        Dim AppA = NewSession(CsA)
        Dim Ring = "UPDATE tblDaten SET ID_AddIn=14, ID_Fundtyp=540, Zentrale='DEW', Ringserie='X', Ringnummer='912345' WHERE Bemerkung LIKE '%beringt'"
        Dim B = AddObservation(AppA, CsA, "Amsel beringt")
        Dim B2 As New clsBeobachtung(AppA) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 2), .Bemerkung = "Amsel gesehen"}
        Assert.True(B2.Store())
        AppA.Database.Execute(Ring & "; UPDATE tblDaten SET ID_AddIn=14, ID_Fundtyp=540, Zentrale='DEH', Ringserie='X', Ringnummer='912346' WHERE Bemerkung='Amsel gesehen'")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "p005_" & Guid.NewGuid.ToString("N") & ".mbce")
        Dim Export As New clsExport_MBCS_MultiBaseCS(AppA) With {.FileName = FileName, .ShowProgress = False, .Properties = New clsExport_MBCS_MultiBaseCS_Properties}
        Export.GUIDs_Daten.Add(B.GUID_Daten) : Export.GUIDs_Daten.Add(B2.GUID_Daten)
        Assert.True(Export.StartExport() AndAlso Export.DoExport())
        Dim AppB = NewSession(CsB)
        AddObservation(AppB, CsB, "schon beringt")
        AppB.Database.Execute(Ring & "; INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Zentrale, ID_Personentyp, Flag_Deleted, Flag_Visible) VALUES ('" & Guid.NewGuid.ToString & "', 'Vogelwarte', 'DEW', 3, 0, 1)")
        AppB.Database.Execute("UPDATE tblDatenZusatz SET ID_Vorgang=5, Aktenzeichen='BH5/" & Now.Year & "'") ' the home centre's counter stands at 5
        AppB.UserRights.AllowEditBirdBaseOrte = True
        Dim Import As New clsImport_MBCS_MultiBaseCS(AppB) With {.FileName = FileName, .ShowProgress = False}
        Assert.True(AppB.NetObjects.Functions.SetImportDataBase(AppB, FileName, True, Import.Properties.DataBase, Import.Properties.Dataset, False, ""))
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
        Assert.Equal("2 2", AppB.Database.GetDataset("SELECT (SELECT COUNT(*) FROM tblDaten), (SELECT COUNT(*) FROM tblDatenZusatz)").Tables(0).Rows(0).ItemArray.Aggregate("", Function(a, v) (a & " " & CStr(v)).Trim))
        Assert.Equal("BA1/" & Now.Year, CStr(AppB.Database.GetDataset("SELECT Aktenzeichen FROM tblDatenZusatz WHERE GUID_Daten='" & Guid.Parse(B2.GUID_Daten).ToString & "'").Tables(0).Rows(0)(0)))
        IO.File.Delete(FileName)
    End Sub

    ' Job: Import menu > MultiBaseCS-Datei: the import dispatcher brings the exchange file's observation into the
    ' database and ends the import when the engine reports it done (the session is no longer busy).
    <Fact>
    Public Sub MbcsFileImport_ThroughDispatcher_BringsObservationAndEnds()
        Dim CsA As String = "", CsB As String = ""
        Dim AppA = NewSession(CsA)
        Dim B = AddObservation(AppA, CsA, "Amsel am Zaun")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "p005_" & Guid.NewGuid.ToString("N") & ".mbce")
        Dim Export As New clsExport_MBCS_MultiBaseCS(AppA) With {.FileName = FileName, .ShowProgress = False, .Properties = New clsExport_MBCS_MultiBaseCS_Properties}
        Export.GUIDs_Daten.Add(B.GUID_Daten)
        Assert.True(Export.StartExport() AndAlso Export.DoExport())
        Dim AppB = NewSession(CsB)
        AddSpecies(CsB)
        Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = AppB, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.MBCS_File, .ShowProgress = False, .ShowImportResultMsgBox = False, .FileName = FileName}
        Assert.True(Import.SetImportDataBase()) ' as ShowAssistent opens the file
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
        Assert.Equal("Amsel am Zaun", CStr(AppB.Database.DLookup("Bemerkung", "tblDaten", "")))
        Assert.False(AppB.IsBusy)
        IO.File.Delete(FileName)
    End Sub

    ' Job: an observation goes to the naturgucker portal (local stand-in) and comes back from it into another database.
    <Fact>
    Public Sub NaturguckerExport_ThenImport_BringsObservationIntoOtherDatabase()
        Dim Md5 = "5f4dcc3b5aa765d61d8327deb882cf99"
        Using Srv As New NaturguckerServiceStandIn.NaturguckerServer(8092, New Dictionary(Of String, String) From {{"ng@example.org", Md5}}, New Dictionary(Of Integer, String) From {{4711, "Turdus merula"}})
            Srv.Start()
            Dim CsA As String = "", CsB As String = ""
            Dim AppA = NewSession(CsA)
            Dim B = AddObservation(AppA, CsA, "Amsel im Park")
            B.AnzahlMin = 3
            Assert.True(B.Store())
            Using c As New NpgsqlConnection(CsA)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblArtenIDMapping (ID_ArtenIDMapping, ID_Art, ID_SubSystem, SubSystem, ID_Art_SubSystem) VALUES (1, 2001, 6, 'Naturgucker', 4711)", c) : cmd.ExecuteNonQuery() : End Using
            End Using
            Dim Export As New clsExport_REST_Naturgucker(AppA) With {.ShowProgress = False, .Properties = New clsExport_REST_Naturgucker_Properties With {.EMailAdresse = "ng@example.org", .PasswordMD5 = Md5}}
            Export.Observations.Add(B.GUID_Daten)
            Assert.True(Export.StartExport())
            Assert.True(Export.DoExport())
            Assert.Single(Srv.Sightings)

            Dim AppB = NewSession(CsB)
            AddSpecies(CsB)
            Dim Import As New clsImport_REST_Naturgucker(AppB) With {.ShowProgress = False, .Properties = New clsImport_REST_Naturgucker_Properties With {.EMailAdresse = "ng@example.org", .PasswordMD5 = Md5}}
            AppB.Database.BeginTransaction()
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
            Dim Guid = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(B.GUID_Daten, AppB.Database.OLEDBConnection, ",", True)
            Assert.Equal("Amsel im Park", AppB.Database.DLookup("Bemerkung", "tblDaten", "GUID_Daten=" & Guid))
            Assert.Equal("2001", CStr(AppB.Database.DLookup("ID_Art", "tblDaten", "GUID_Daten=" & Guid)))
        End Using
    End Sub

    Private Shared Function Find(Of T As Control)(f As Control, Name As String) As T
        Return f.Controls.Find(Name, True).OfType(Of T).First()
    End Function

    ' Job: the export wizard (DevEx) for MultiBaseCS files opens non-modally; choosing XML turns the file name into an .xml file.
    <Fact>
    Public Sub MbcsExportWizard_XmlFormat_ChangesFileExtension()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Using f As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportMBCS(App)
            f.Show()
            Application.DoEvents()
            CObj(Find(Of Control)(f, "txtFileName")).Value = IO.Path.Combine(IO.Path.GetTempPath(), "export.mbs")
            CType(Find(Of Control)(f, "optXML"), DevExpress.XtraEditors.CheckEdit).Checked = True
            Assert.EndsWith("export.xml", f.FileName)
        End Using
    End Sub

    ' Job: the import wizard (DevEx) opens non-modally on an exchange file written by the export and lists what the file holds.
    <Fact>
    Public Sub MbcsImportWizard_ShowsCountsOfExchangeFile()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim B = AddObservation(App, Cs, "Amsel am Weg")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "p005_" & Guid.NewGuid.ToString("N") & ".mbce")
        Dim Export As New clsExport_MBCS_MultiBaseCS(App) With {.FileName = FileName, .ShowProgress = False, .Properties = New clsExport_MBCS_MultiBaseCS_Properties With {.ExportReferences = False}}
        Export.GUIDs_Daten.Add(B.GUID_Daten)
        Assert.True(Export.StartExport() AndAlso Export.DoExport())
        Dim Db As New clsApplication_Database
        Db.ConnectDataBase(FileName, True, False, "", True)
        Using f As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportMBCS(App) With {.ImportModus = NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportMBCS.eMBCEImportModus.DataBase, .DataBase = Db}
            f.Show()
            Application.DoEvents()
            Dim Source = CObj(Find(Of Control)(f, "GridGrouping")).DataSource
            Dim Table As DataTable = If(TypeOf Source Is DataTable, Source, CType(Source, BindingSource).DataSource)
            Dim Row = Table.Rows.Cast(Of DataRow).First(Function(r) r.ItemArray.Contains("Anzahl Beobachtungen"))
            Assert.Contains("1", Row.ItemArray.Select(Function(v) CStr(v)))
        End Using
        Db.CloseConnection()
        IO.File.Delete(FileName)
    End Sub

    ' Job: the import dispatcher picks the step before an import by type: the FFH-Monitoring XML import has no wizard and goes on
    ' with the busy state kept for the import; the data converter has none and stops, ending the busy state it began.
    <Fact>
    Public Sub ImportDispatcher_ShowAssistent_PicksStepByType()
        Dim App As New clsApplication
        Dim Imp As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.XML_FFH_Monitoring}
        Assert.True(Imp.ShowAssistent())
        Assert.True(App.IsBusy)
        App.BusyEnd("Import")
        Imp.Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.MBCS_Datenkonverter
        Assert.False(Imp.ShowAssistent())
        Assert.False(App.IsBusy)
    End Sub

    ' Job: the export dispatcher picks the wizard by type; a format that has none (FlorWin XML) goes on without a dialog.
    <Fact>
    Public Sub ExportDispatcher_ShowAssistent_FormatWithoutWizardGoesOn()
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = New clsApplication, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExportTypes.XML_FlorWin}
        Assert.True(Exp.ShowAssistent())
    End Sub

End Class

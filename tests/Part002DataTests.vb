Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: the data classes on a PostgreSQL session (clsApplication).</summary>
Public Class Part002DataTests

    ''' <summary>A new MultiBaseCS database, its schema created through the session's UpdateDataBase.</summary>
    Friend Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_data_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ' Job: an observation is stored and read back through clsBeobachtung.
    <Fact>
    Public Sub Observation_IsStoredAndReadBack()
        Dim App = NewSession()
        Dim B As New clsBeobachtung(App)
        B.ID_Art = 1001
        B.Bemerkung = "Laubfrosch am Teich"
        B.Datum = New DateTime(2024, 5, 1)
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Assert.NotEqual("", B.GUID_Daten)

        Dim Loaded As New clsBeobachtung(App, B.GUID_Daten)
        Assert.Equal(1001, Loaded.ID_Art)
        Assert.Equal("Laubfrosch am Teich", Loaded.Bemerkung)
        Assert.Equal(New DateTime(2024, 5, 1), Loaded.Datum.Value.Date)
    End Sub

    ' An observer name typed over the stored one and then taken back keeps the stored observer and adds none.
    <Fact>
    Public Sub Observation_TypedObserverTakenBack_KeepsStoredObserver()
        Dim App = NewSession()
        Dim B As New clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        B.Beobachter = "Anna Berg"
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Dim Loaded As New clsBeobachtung(App, B.GUID_Daten)
        Dim Stored = Loaded.GUID_Beobachter
        Assert.Equal("Anna Berg", Loaded.Beobachter)
        Loaded.Beobachter = "Unbekannt X"
        Loaded.Beobachter = "Anna Berg"
        Assert.True(Loaded.Store(), String.Join("; ", Loaded.LastCanStoreErrors))
        Assert.Equal(Stored, New clsBeobachtung(App, B.GUID_Daten).GUID_Beobachter)
        Assert.Equal(0, New clsBeobachter(App, "Unbekannt X", "", "").ID_Beobachter)
    End Sub

    ' Job: the observation list filtered by species counts the stored observations of that species.
    <Fact>
    Public Sub ObservationList_SpeciesFilter_CountsStoredObservation()
        Dim App = NewSession()
        For Each ID_Art In {1001, 1002}
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, ID_Kategorie) VALUES (@id, @guid, @code, @name, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
                cmd.Parameters.AddWithValue("id", ID_Art)
                cmd.Parameters.AddWithValue("guid", Guid.NewGuid)
                cmd.Parameters.AddWithValue("code", "1.0.0." & ID_Art)
                cmd.Parameters.AddWithValue("name", "Art " & ID_Art)
                cmd.ExecuteNonQuery()
            End Using
        Next
        For Each ID_Art In {1001, 1002, 1001}
            Dim B As New clsBeobachtung(App)
            B.ID_Art = ID_Art
            B.Datum = New DateTime(2024, 5, 1)
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Next

        Dim List As New clsBeobachtungenList(App)
        Assert.Equal("", List.SetFilter(clsBeobachtungenList.eFilterModus.ID_Art, "1001"))
        Assert.Equal(2, List.RecordsAll())
    End Sub
    ' Job: the data-maintenance pass after a reference update fills the BirdBase species name from the scientific name.
    <Fact>
    Public Sub DataMaintenance_AfterReferenzUpdate_FillsBirdBaseName()
        Dim App = NewSession()
        Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @guid, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("guid", Guid.NewGuid)
            cmd.ExecuteNonQuery()
        End Using
        Dim DM As New clsDataMaintenance(App)
        Assert.True(DM.DoWorkAfterReferenzUpdate())
        Assert.Equal("Turdus merula", App.Database.DLookup("Art_BirdBase", "tblArten", "ID_Art=2001"))
    End Sub

    ' Job: a correction item read without a create date on a machine whose culture is not German, then
    ' deleted by someone else, is not written anew by Store (the empty date was recognised only by its
    ' German text, so the item counted as never stored and Store inserted it again).
    <Fact>
    Public Sub KorrekturElement_NoCreateDateDeletedMeanwhile_IsNotRecreated()
        Dim App = NewSession()
        Dim B As New clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Dim G = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblKorrekturElemente (GUID_KorrekturElement, GUID_Daten, ID_Status) VALUES (@g, @d, 0)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("g", G)
            cmd.Parameters.AddWithValue("d", Guid.Parse(B.GUID_Daten))
            cmd.ExecuteNonQuery()
        End Using

        Dim K As clsKorrekturElement
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            K = New clsKorrekturElement(App, G.ToString)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try

        Using cmd As New NpgsqlCommand("DELETE FROM tblKorrekturElemente WHERE GUID_KorrekturElement=@g", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("g", G)
            cmd.ExecuteNonQuery()
        End Using
        K.Bemerkung = "Art pruefen"
        Assert.False(K.Store())
        Assert.True(K.WurdeGeloescht)
    End Sub

    ' Job: master data > literature, a new entry stored (frmEditLiteratur asks CanStore first): a title that differs from a
    ' stored one only by an underscore is no duplicate (PostgreSQL's LIKE took "_" for any one character, so the title was
    ' refused as already present).
    <Fact>
    Public Sub Literatur_TitleWithUnderscore_IsNoDuplicateOfOtherTitle()
        Dim App = NewSession()
        Using cmd As New NpgsqlCommand("INSERT INTO tblLiteratur (ID_Literatur, GUID_Literatur, Titel, Flag_Deleted) VALUES (1, @g, 'Rote Liste 2020', 0)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("g", Guid.NewGuid)
            cmd.ExecuteNonQuery()
        End Using
        Dim L As New clsLiteratur(App)
        L.Titel = "Rote_Liste 2020"
        Assert.True(L.CanStore, String.Join("; ", L.LastCanStoreErrors))
    End Sub

    ' Job: a box number typed for a place that had none is stored and read back (the setter compared
    ' the Nullable values with <>, which gives Nothing when one side is empty, so nothing was taken).
    <Fact>
    Public Sub Ort_BoxNumberForPlaceWithoutNumber_IsStored()
        Dim App = NewSession()
        Dim Ort = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Kasten am Teich', 0, 0, 0, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("o", Ort)
            cmd.ExecuteNonQuery()
        End Using
        Dim O As New clsOrt(App, Ort.ToString)
        O.KastenNummer = 17
        Assert.True(O.Store())
        Assert.Equal(New Integer?(17), New clsOrt(App, Ort.ToString).KastenNummer)
    End Sub

    ' Job: the place types are replaced as the place-type wizard does it (clear, add the new ones, store) on a place
    ' whose types were not read before; the stored type that was left out is gone afterwards.
    <Fact>
    Public Sub Ort_PlaceTypesClearedBeforeRead_StoredTypeIsReplaced()
        Dim App = NewSession()
        Dim Ort = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Teich', 0, 0, 0, 1); " &
                                       "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, 12)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("o", Ort)
            cmd.ExecuteNonQuery()
        End Using
        Dim O As New clsOrt(App, Ort.ToString)
        Assert.True(O.Mapping_Ortstypen_Clear())
        Assert.True(O.Mapping_ID_Ortstyp_Add(28))
        Assert.True(O.Store())
        Using cmd As New NpgsqlCommand("SELECT ID_Ortstyp FROM tblGeometrieOrtstypen WHERE GUID_Ort = @o", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("o", Ort)
            Using r = cmd.ExecuteReader()
                Dim Typen As New List(Of Integer)
                While r.Read() : Typen.Add(Convert.ToInt32(r(0))) : End While
                Assert.Equal(28, Assert.Single(Typen))
            End Using
        End Using
    End Sub

    ' Job: a place deleted without replacement loses its own file links only; a file that is also linked to
    ' another record stays linked there. Its child places go with it, hidden ones too.
    <Fact>
    Public Sub Ort_DeletedWithoutReplacement_KeepsFileLinkOfOtherRecord()
        Dim App = NewSession()
        Dim Ort = Guid.NewGuid
        Dim Other = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Teich', 0, 0, 0, 1); " &
                                       "INSERT INTO tblFilesMapping (GUID_FileMapping, GUID_Parent, GUID_File) VALUES (@m1, @o, @f), (@m2, @d, @f); " &
                                       "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, Flag_Visible, ID_Verwendung, Flag_Group, Geometrietyp, GUID_Parent) VALUES (@c, 2, 'Ufer', 0, 0, 0, 0, 1, @o)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("o", Ort)
            cmd.Parameters.AddWithValue("c", Guid.NewGuid)
            cmd.Parameters.AddWithValue("d", Other)
            cmd.Parameters.AddWithValue("f", Guid.NewGuid)
            cmd.Parameters.AddWithValue("m1", Guid.NewGuid)
            cmd.Parameters.AddWithValue("m2", Guid.NewGuid)
            cmd.ExecuteNonQuery()
        End Using
        Assert.True(New clsOrt(App, Ort.ToString, False).Delete("", True))
        Using cmd As New NpgsqlCommand("SELECT (SELECT COUNT(*) FROM tblFilesMapping WHERE GUID_Parent = @d), (SELECT COUNT(*) FROM tblFilesMapping WHERE GUID_Parent = @o)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("o", Ort)
            cmd.Parameters.AddWithValue("d", Other)
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(1L, Convert.ToInt64(r(0)))
                Assert.Equal(0L, Convert.ToInt64(r(1)))
            End Using
        End Using
        Assert.Equal(0, CInt(App.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND Ortsbezeichnung='Ufer'")))
    End Sub

    ' Job: the export field list built for chosen records (not for all records) offers the count types those
    ' records use as fields.
    <Fact>
    Public Sub ShapeFieldList_CountTypeOfChosenRecord_BecomesField()
        Dim App = NewSession()
        Dim B As New clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Using cmd As New NpgsqlCommand("INSERT INTO tblUserRefList (ID_URef, ID_UF, ItemValue, Flag_Visible, Flag_Deleted) VALUES (98761, 119, 'Jungtiere', 1, 0); " &
                                       "INSERT INTO tblDatenAnzahl (GUID_DatenAnzahl, GUID_Daten, ID_AnzahlTyp, Anzahl) VALUES (@a, @d, 98761, 3)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("a", Guid.NewGuid)
            cmd.Parameters.AddWithValue("d", Guid.Parse(B.GUID_Daten))
            cmd.ExecuteNonQuery()
        End Using
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.Beobachtungen, .IsInsertAnzahlen = True, .UseForAllGUIDs = False}
        List.Add_GUID(B.GUID_Daten)
        List.Init()
        Assert.Contains(Enumerable.Range(0, List.Count).Select(Function(i) List.Item(i)), Function(f) f.DataSourceType = clsShapeField.eDataSourceType.Anzahlen AndAlso f.FieldCaption = "Jungtiere")
    End Sub

    ' Job: the range list with record years (clsRangeList.DataTableJahre) has one count column per year from the
    ' earliest to the latest record year. A record with neither date nor year, worked after a dated one, does not
    ' pull the range down to year 0 (it did: the columns ran from Anzahl_0 to Anzahl_2023).
    <Fact>
    Public Sub RangeList_RecordWithoutYear_KeepsYearColumns()
        Dim App = NewSession()
        Dim Dated = Guid.NewGuid, Undated = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @g, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1);" &
                                       "INSERT INTO tblDaten (GUID_Daten, ID_Art, ID_Kategorie, Datum, xWGS84, yWGS84) VALUES (@d1, 1001, 1, @t, 13.4, 52.52);" &
                                       "INSERT INTO tblDaten (GUID_Daten, ID_Art, ID_Kategorie, xWGS84, yWGS84) VALUES (@d2, 1001, 1, 13.4, 52.52)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("g", Guid.NewGuid)
            cmd.Parameters.AddWithValue("d1", Dated)
            cmd.Parameters.AddWithValue("d2", Undated)
            cmd.Parameters.AddWithValue("t", New Date(2023, 5, 1))
            cmd.ExecuteNonQuery()
        End Using

        ' One run per record, so the dated record is worked first.
        Dim R As New clsRangeList(App) With {.IsShowJahre = True, .Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland}
        R.GUIDsDaten.Add(Dated.ToString)
        R.DoWork(False)
        R.GUIDsDaten.Clear()
        R.GUIDsDaten.Add(Undated.ToString)
        R.DoWork(False)

        Dim Table = R.DataTableJahre
        Assert.True(Table.Columns.Contains("Anzahl_2023"))
        Assert.False(Table.Columns.Contains("Anzahl_0"))
        Dim Row = Assert.Single(Table.Rows.Cast(Of DataRow))
        Assert.Equal(1, CInt(Row("Anzahl_2023")))
    End Sub

    ' Job: the name check of the reference editor (clsReferenzEditor.Do_CheckNamen) below a taxon looks only at that
    ' taxon's subtree: a sibling whose code merely starts with the same digits (1.0.0.50 next to 1.0.0.5) is not in it,
    ' so its name does not count as a duplicate of a name below the taxon (it did: the check ran over "1.0.0.5%").
    <Fact>
    Public Sub ReferenzEditor_CheckNamen_LeavesOutSiblingWithLongerCode()
        Dim App = NewSession()
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = CType(App.Database.OLEDBConnection, NpgsqlConnection).Database}.ConnectionString
        Using cmd As New NpgsqlCommand("CREATE TABLE MultiBaseCS_Referenz (ID INT);" &
                                       "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, ID_Parent, Art_Wissenschaftlich, ID_Kategorie, ID_ArtenTyp) VALUES " &
                                       "(5, @g1, '1.0.0.5', 0, 'Hyla', 1, 100), (51, @g2, '1.0.0.5.51', 5, 'Hyla arborea', 1, 140), (50, @g3, '1.0.0.50', 0, 'Hyla arborea', 1, 140)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("g1", Guid.NewGuid)
            cmd.Parameters.AddWithValue("g2", Guid.NewGuid)
            cmd.Parameters.AddWithValue("g3", Guid.NewGuid)
            cmd.ExecuteNonQuery()
        End Using

        Dim Editor As New clsReferenzEditor(App)
        Editor.DataBase_SetDataBasePath("Provider=NPGSQL;" & Cs)
        Dim Table = Editor.Do_CheckNamen(CType(1, clsEnums.eKategorie), 0, 5)
        Assert.Empty(Table.Rows)
    End Sub

    ' Job: a spatial filter (clsSpatialQuery_Daten.Filter_Database) on a SQL Server Compact database marks the record
    ' inside the area in tblDaten.Flag_Filter, as on Access (it handed the record to the filter table, which CE has not).
    <Fact>
    Public Sub SpatialQuery_CompactDatabase_FlagsRecordInsideArea()
        Dim SdfFile = IO.Path.Combine(IO.Path.GetTempPath(), "p002sq_" & Guid.NewGuid.ToString("N") & ".sdf")
        Dim App As New clsApplication
        With App.NetObjects.Access
            Assert.True(.CreateDatabase(SdfFile, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact))
            Dim Conn = .ConnectDatabase(SdfFile, "", True, False)
            .Execute(Conn, "CREATE TABLE tblDaten(GUID_Daten uniqueidentifier, xWGS84 float, yWGS84 float, Flag_Filter bit)", 0, Nothing)
            .Execute(Conn, "INSERT INTO tblDaten VALUES ('6f9619ff-8b86-d011-b42d-00c04fc964ff', 10.5, 52.5, 0)", 0, Nothing)
            Conn.Close()
        End With
        App.Database.ConnectDataBase(SdfFile, ShowError:=False)
        Dim Query As New clsSpatialQuery_Daten(App)
        Assert.True(Query.AddGeometry(New NetTopologySuite.IO.WKTReader().Read("POLYGON ((10 52, 11 52, 11 53, 10 53, 10 52))"), 4326))
        Assert.True(Query.Filter_Database())
        Assert.Equal(1, CInt(App.Database.DLookup("COUNT(*)", "tblDaten", "Flag_Filter=1")))
        App.Database.CloseConnection()
        IO.File.Delete(SdfFile)
    End Sub

End Class

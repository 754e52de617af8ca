Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>
''' Part 002 (NORNERIO.MultiBaseCS.BaseClasses). Only the files that compile today are covered:
''' the session start (clsApplication, database, login) waits for 014's database layer.
''' </summary>
Public Class Part002Tests

    ' Job: FFH species assessment - the three criteria (population, habitat, impairment)
    ' are combined into one overall grade.
    <Fact>
    Public Sub FFHAggregation_ThreeCriteria_GivesTableGrade()
        Dim Agg As New clsFFHAggregation()
        Agg.AddBewertung("P1", 1, clsEnums.eFFHDataType.DT_Integer, 1, 0)
        Agg.AddBewertung("H1", 2, clsEnums.eFFHDataType.DT_Prozent, 1, 0)
        Agg.AddBewertung("B1", 3, clsEnums.eFFHDataType.DT_Auswahl, 3, 0)
        Assert.Equal(2, Agg.BewertungGesamt)
        Agg.Gutachterlich_Beein = 1
        Assert.Equal(1, Agg.BewertungGesamt)
    End Sub

    ' Additional-info rows (eFFHDataType 6 to 22) must not make a criterion count.
    <Fact>
    Public Sub FFHAggregation_ZusatzinfoRows_DoNotCount()
        Dim Agg As New clsFFHAggregation()
        Agg.AddBewertung("P1", 1, clsEnums.eFFHDataType.DT_Zusatzinfo_Integer, 3, 0)
        Agg.AddBewertung("H1", 2, clsEnums.eFFHDataType.DT_Keine_Eingabe, 3, 0)
        Assert.False(Agg.HasItems_Pop)
        Assert.False(Agg.HasItems_Hab)
        Assert.Equal(0, Agg.BewertungGesamt)
    End Sub

    ' The same sub-criterion rated twice keeps the better (lower) rating; the worst sub-criterion
    ' decides the group; with two criteria the grade follows their sum.
    <Fact>
    Public Sub FFHAggregation_DuplicateKeysKeepLowerRating()
        Dim Agg As New clsFFHAggregation()
        Agg.AddBewertung(" K1 ", 2, clsEnums.eFFHDataType.DT_Integer, 3, 0)
        Agg.AddBewertung("K1", 2, clsEnums.eFFHDataType.DT_Integer, 2, 0)
        Agg.AddBewertung("K2", 2, clsEnums.eFFHDataType.DT_Integer, 1, 0)
        Assert.Equal(2, Agg.BewertungHabitatAuto)
        Agg.AddBewertung("B1", 3, clsEnums.eFFHDataType.DT_Integer, 3, 0)
        Assert.Equal(2, Agg.BewertungGesamt)
    End Sub

    ' Job: placeholder species. Per category there is one "Kein Nachweis" and one "Nicht kartierte Art"
    ' species (ID ranges 10000001.. and 10000011..); only those show their category in the species text.
    <Fact>
    Public Sub ArtData_PlaceholderSpecies_ShowTheirCategory()
        Dim F As New clsFunctions()
        Dim NichtKartiert As New clsArtData With {.ID_Art = F.Get_ID_Art_NichtKartiert(clsEnums.eKategorie.Fische), .ID_Kategorie = clsEnums.eKategorie.Fische, .Art_Deutsch = "Nicht kartiert"}
        Assert.Equal(10000012, NichtKartiert.ID_Art)
        Assert.True(NichtKartiert.IsNichtKartiert)
        Assert.False(NichtKartiert.IsNegativNachweis)
        Assert.Equal("Nicht kartiert (Fische)", NichtKartiert.DisplayText)
        Dim Negativ As New clsArtData With {.ID_Art = F.Get_ID_Art_NegativNachweis(clsEnums.eKategorie.Voegel), .ID_Kategorie = clsEnums.eKategorie.Voegel}
        Assert.True(Negativ.IsNegativNachweis)
        Dim Art As New clsArtData With {.ID_Art = 1234, .ID_Kategorie = clsEnums.eKategorie.Fische, .Art_Wissenschaftlich = "Salmo trutta", .Art_Deutsch = "Forelle"}
        Assert.False(Art.IsDummyArt OrElse Art.IsNegativNachweis OrElse Art.IsNichtKartiert)
        Assert.Equal("Salmo trutta / Forelle", Art.DisplayText)
        Assert.Equal(0, F.Get_ID_Art_DummyArt(clsEnums.eKategorie.Alle))
    End Sub

    ''' <summary>A fresh PostgreSQL database for one test; Dispose drops it.</summary>
    Private NotInheritable Class FreshDb
        Implements IDisposable
        Public ReadOnly Name As String = "mbcs_test_002_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Public ReadOnly Connection As NpgsqlConnection
        Public Sub New()
            Using c As New NpgsqlConnection(TestDb.ConnectionString)
                c.Open()
                Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
            End Using
            Connection = New NpgsqlConnection(New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString)
            Connection.Open()
        End Sub
        Public Sub Exec(SQL As String)
            Using cmd As New NpgsqlCommand(SQL, Connection) : cmd.ExecuteNonQuery() : End Using
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
            NpgsqlConnection.ClearAllPools()
            Using c As New NpgsqlConnection(TestDb.ConnectionString)
                c.Open()
                Using cmd As New NpgsqlCommand("DROP DATABASE IF EXISTS " & Name & " WITH (FORCE)", c) : cmd.ExecuteNonQuery() : End Using
            End Using
        End Sub
    End Class

    ' Job: database parameters and data version (tblParameter / tblVersion, as 008 defines them),
    ' read by clsApplication_DataBase_Parameter.TableVersion and HasIndexes.
    <Fact>
    Public Sub Functions_ParameterAndVersion_RoundTripOnPostgreSQL()
        Using Db As New FreshDb()
            Dim F As New clsFunctions()
            ' No tables yet: nothing stored, TableVersion reads as 0 ("create all tables").
            Assert.Equal("", F.GetVersion(Db.Connection, Nothing, clsEnums.eVersion.Version))
            Assert.False(F.SetParameter(Db.Connection, Nothing, clsEnums.eParameter.HasIndexes, "1"))
            Db.Exec("CREATE TABLE tblParameter (ID_Parameter integer NOT NULL, Parameter varchar(255), Wert text)")
            Db.Exec("CREATE TABLE tblVersion (ID integer NOT NULL, Version integer, RefVersion integer, StdEPSG varchar(255))")
            Assert.True(F.SetParameter(Db.Connection, Nothing, clsEnums.eParameter.HasIndexes, "1"))
            Assert.True(F.SetParameter(Db.Connection, Nothing, clsEnums.eParameter.HasIndexes, "0"))
            Assert.Equal("0", F.GetParameter(Db.Connection, Nothing, clsEnums.eParameter.HasIndexes))
            Assert.True(F.SetVersion(Db.Connection, Nothing, clsEnums.eVersion.Version, "430"))
            Assert.True(F.SetVersion(Db.Connection, Nothing, clsEnums.eVersion.StdEPSG, "25833"))
            Assert.Equal("430", F.GetVersion(Db.Connection, Nothing, clsEnums.eVersion.Version))
            Assert.Equal("25833", F.GetVersion(Db.Connection, Nothing, clsEnums.eVersion.StdEPSG))
            Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM tblParameter", Db.Connection)
                Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    ' Only a database with the marker table counts as a MultiBaseCS database (else connecting and
    ' UpdateDataBase refuse it).
    <Fact>
    Public Sub Functions_IsMultiBaseCSDataBase_NeedsMarkerTable()
        Using Db As New FreshDb()
            Dim F As New clsFunctions()
            Assert.False(F.IsMultiBaseCSDataBase(Db.Connection, "", Nothing))
            Db.Exec("CREATE TABLE MultiBaseCS (ID integer)")
            Assert.True(F.IsMultiBaseCSDataBase(Db.Connection, "", Nothing))
        End Using
    End Sub

    ' Locks are suspended during a structure update and come back afterwards, per entity.
    <Fact>
    Public Sub Functions_DisableEnableLock_RestoresLocksOfThatEntityOnly()
        Using Db As New FreshDb()
            Dim F As New clsFunctions()
            Db.Exec("CREATE TABLE tblLockStatus (GUID_Item varchar(38), GUID_User varchar(38), ID_Entity integer, Date_Locked timestamp, ID_Locktype integer, ID_Locktype_Tmp integer, Beschreibung text, Flag_Deleted smallint)")
            Db.Exec("INSERT INTO tblLockStatus (GUID_Item, ID_Entity, ID_Locktype, ID_Locktype_Tmp) VALUES ('a', 1, 5, 0), ('b', 2, 7, 0)")
            Assert.True(F.Disable_Lock(Db.Connection, clsEnums.eLockEntity.Beobachtungen, 30, Nothing, True))
            Using cmd As New NpgsqlCommand("SELECT string_agg(GUID_Item || ':' || ID_Locktype || '/' || ID_Locktype_Tmp, ',' ORDER BY GUID_Item) FROM tblLockStatus", Db.Connection)
                Assert.Equal("a:0/5,b:7/0", CStr(cmd.ExecuteScalar()))
                F.Enable_Lock(Db.Connection, clsEnums.eLockEntity.Beobachtungen, 30, Nothing, True)
                Assert.Equal("a:5/0,b:7/0", CStr(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    ' Job: the WERBEO service keeps one last work date per portal, survey and user (tblParameter);
    ' storing the date of user "AB" keeps the stored date of user "ABC" of the same portal and survey.
    <Fact>
    Public Sub Functions_WerbeoLastWorkDate_KeepsUserWithLongerName()
        Using Db As New FreshDb()
            Dim F As New clsFunctions()
            Db.Exec("CREATE TABLE tblParameter (ID_Parameter integer NOT NULL, Parameter varchar(255), Wert text)")
            Assert.True(F.SetWerbeoLastWorkDate(Db.Connection, Nothing, True, 3, 7, "ABC", New Date(2024, 5, 1)))
            Assert.True(F.SetWerbeoLastWorkDate(Db.Connection, Nothing, True, 3, 7, "AB", New Date(2024, 6, 1)))
            Assert.Equal(New Date(2024, 5, 1), F.GetWerbeoLastWorkDate(Db.Connection, Nothing, True, 3, 7, "ABC"))
        End Using
    End Sub

End Class

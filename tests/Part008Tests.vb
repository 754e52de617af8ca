' Tests of schema creation on PostgreSQL and of the select lists built for several database
' systems. OnEmptyDatabase creates a throwaway database, runs the test body on an open connection
' and drops the database afterwards; Scalar runs one statement with positional parameters p0, p1
' and so on. The creation test builds tables, single-field indexes, multi-field indexes, trigger
' functions, triggers and views in that order, counts what it created and checks the counts
' against the PostgreSQL catalogs. The other tests re-add a dropped field and check column
' prefixes, quoting and casts of the select list.
Imports Npgsql
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Public Class Part008Tests

    ''' <summary>Runs a test on a fresh, empty PostgreSQL database that is dropped afterwards.</summary>
    Private Shared Sub OnEmptyDatabase(work As Action(Of NpgsqlConnection))
        ' Twelve hex characters of a new GUID keep the name unique and free of characters that
        ' would need quoting.
        Dim name = "p008_" & Guid.NewGuid.ToString("N").Substring(0, 12)
        Dim csb As New NpgsqlConnectionStringBuilder(TestDb.ConnectionString)
        Using admin As New NpgsqlConnection(TestDb.ConnectionString)
            admin.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & name, admin) : cmd.ExecuteNonQuery() : End Using
            Try
                csb.Database = name
                Using cn As New NpgsqlConnection(csb.ConnectionString)
                    cn.Open()
                    ' The test body works on its own connection to the new database; the admin
                    ' connection stays open for the drop.
                    work(cn)
                End Using
            Finally
                ' PostgreSQL will not drop a database with open sessions, so the pooled
                ' connections to it are cleared first.
                NpgsqlConnection.ClearAllPools()
                ' Runs in Finally, so the database is dropped even when an assertion in the body
                ' fails.
                Using cmd As New NpgsqlCommand("DROP DATABASE IF EXISTS " & name, admin) : cmd.ExecuteNonQuery() : End Using
            End Try
        End Using
    End Sub

    Private Shared Function Scalar(cn As NpgsqlConnection, sql As String, ParamArray values() As Object) As Object
        Using cmd As New NpgsqlCommand(sql, cn)
            For i = 0 To values.Length - 1
                ' Values are bound by position as p0, p1 and so on, which the SQL refers to as
                ' @p0, @p1.
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub CreatesEveryTableIndexTriggerAndViewOnAnEmptyPostgreSQLDatabase()
        OnEmptyDatabase(
            Sub(cn)
                Dim access As New clsAccess
                Dim tables As New clsTables
                Dim nTables = 0, nIndexes = 0, nTriggers = 0, nViews = 0

                For i = 0 To tables.Count - 1
                    Dim t = tables.Table(i)
                    ' Only tables flagged as program database tables are created and counted.
                    If Not t.IsMultiBaseCSDBTable Then Continue For
                    Assert.True(clsFunctions.CreateTable(t, cn), t.TableName)
                    nTables += 1
                Next

                ' one index per field, with the field filters of the program's index check
                For i = 0 To tables.Count - 1
                    Dim t = tables.Table(i)
                    If Not t.IsMultiBaseCSDBTable Then Continue For
                    For j = 0 To t.Fields.Count - 1
                        Dim f = t.Fields(j)
                        ' Skips fields that get no index: excluded ones, MEMO and LONGBINARY,
                        ' strings without a length and Object-typed fields.
                        If f.ExcludeIndex OrElse f.FieldSQLType.ToUpper = "MEMO" OrElse f.FieldSQLType.ToUpper = "LONGBINARY" Then Continue For
                        If (f.DataType Is GetType(String) AndAlso f.FieldLength = 0) OrElse f.DataType Is GetType(Object) Then Continue For
                        ' Key, GUID and primary key fields are skipped; names are trimmed and
                        ' compared case-insensitively.
                        If {t.KeyFieldName, t.GUIDFieldName, t.PrimaryKeyDefinition}.Any(Function(k) k.Trim.ToLower = f.FieldName.ToLower) Then Continue For
                        Assert.True(clsFunctions.CreateIndex(t, f, cn), t.TableName & "." & f.FieldName)
                        nIndexes += 1
                    Next
                Next

                Dim multi As New clsMultiIndexes(False)
                For i = 0 To multi.Count - 1
                    ' Keeps only indexes meant for any system or for PostgreSQL; IF NOT EXISTS
                    ' makes a repeat harmless.
                    If multi(i).DBMS <> DBMSTables.Any AndAlso multi(i).DBMS <> eDBMS.ePostGreSQL Then Continue For
                    access.Execute(cn, "CREATE INDEX IF NOT EXISTS " & multi(i).Name & " ON " & multi(i).TableName & " (" & multi(i).MultiIndexSQL & ")")
                Next

                Dim procs As New clsTriggerProcedures
                For i = 0 To procs.Count - 1
                    ' Each trigger function wraps its DECLARE part and body in a plpgsql function
                    ' returning trigger; the whole statement is upper-cased before it runs.
                    access.Execute(cn, ("CREATE OR REPLACE FUNCTION " & procs(i).Name & "() RETURNS trigger AS $BODY$ " & procs(i).DeclareSQL & " " &
                                        "BEGIN " & procs(i).TriggerProcedureSQL & " END; $BODY$ LANGUAGE plpgsql;").ToUpper)
                Next
                Dim triggers As New clsTriggers
                For i = 0 To triggers.Count - 1
                    ' Only PostgreSQL triggers are created and counted; unlike indexes and views,
                    ' the Any case is not taken here.
                    If triggers(i).DBMS <> eDBMS.ePostGreSQL Then Continue For
                    access.Execute(cn, ("CREATE TRIGGER " & triggers(i).Name & " " & triggers(i).SQLStatement).ToUpper)
                    nTriggers += 1
                Next

                Dim views As New clsViews
                For i = 0 To views.Count - 1
                    If views(i).DBMS <> DBMSTables.Any AndAlso views(i).DBMS <> eDBMS.ePostGreSQL Then Continue For
                    access.Execute(cn, ("CREATE OR REPLACE VIEW " & views(i).Name & " AS " & views(i).SQLStatement).ToUpper)
                    nViews += 1
                Next

                ' Exactly one catalog table per created table in the current schema.
                Assert.Equal(CLng(nTables), CLng(Scalar(cn, "SELECT count(*) FROM pg_tables WHERE schemaname = current_schema()")))
                ' At least one index per created field plus one per table; the multi-field indexes
                ' and any others only add to the total, hence at least.
                Assert.True(CLng(Scalar(cn, "SELECT count(*) FROM pg_indexes WHERE schemaname = current_schema()")) >= nIndexes + nTables)
                ' tgisinternal excludes triggers PostgreSQL creates itself, leaving only the
                ' created ones.
                Assert.Equal(CLng(nTriggers), CLng(Scalar(cn, "SELECT count(*) FROM pg_trigger WHERE NOT tgisinternal")))
                ' PostgreSQL keeps unquoted index names in lower case, so the name is compared
                ' through lower().
                Assert.Equal(1L, CLng(Scalar(cn, "SELECT count(*) FROM pg_indexes WHERE indexname = lower(@p0)", "Index_Kombi_Daten")))
                Assert.Equal(CLng(nViews), CLng(Scalar(cn, "SELECT count(*) FROM pg_views WHERE schemaname = current_schema()")))
                ' a table without primary key whose last field is GEOMETRY (left out here)
                Dim geo = (New clsTables).Table(clsTables.eTables.tblAlter)
                ' A tblAlter definition renamed and stripped of its key and GUID fields, so the
                ' table has no primary key.
                geo.TableName = "tblGeoOhneSchluessel" : geo.KeyFieldName = "" : geo.GUIDFieldName = ""
                geo.Fields(geo.Fields.Count - 1).FieldSQLType = "GEOMETRY"
                Assert.True(clsFunctions.CreateTable(geo, cn))
            End Sub)
    End Sub

    <Fact>
    Public Sub FieldOfALaterTableVersionIsAddedToTheExistingTable()
        OnEmptyDatabase(
            Sub(cn)
                Dim table = (New clsTables).Table(clsTables.eTables.tblAufnahme)
                ' The table is created complete first, then a column is dropped.
                Assert.True(clsFunctions.CreateTable(table, cn))
                ' the table as an older version left it: without the field Datum
                Scalar(cn, "ALTER TABLE tblAufnahme DROP COLUMN Datum")

                For j = 0 To table.Fields.Count - 1
                    Dim f = table.Fields(j)
                    ' information_schema keeps unquoted names in lower case, so the field name is
                    ' lowered; fields already present are skipped.
                    If CLng(Scalar(cn, "SELECT count(*) FROM information_schema.columns WHERE table_name = 'tblaufnahme' AND column_name = lower(@p0)", f.FieldName)) = 0 Then
                        Assert.True(clsFunctions.CreateField(table, f, cn), f.FieldName)
                    End If
                Next

                ' The re-added Datum column has the timestamp type.
                Assert.Equal("timestamp without time zone", CStr(Scalar(cn, "SELECT data_type FROM information_schema.columns WHERE table_name = 'tblaufnahme' AND column_name = 'datum'")))
                Scalar(cn, "INSERT INTO tblAufnahme (GUID_Aufnahme, GUID_Ort) VALUES (@p0, @p1)", Guid.NewGuid, Guid.NewGuid)
                ' The insert gives no Datum, yet a DateTime comes back rather than DBNull, so the
                ' added column fills in a value of its own.
                Assert.IsType(Of DateTime)(Scalar(cn, "SELECT Datum FROM tblAufnahme"))
            End Sub)
    End Sub

    <Fact>
    Public Sub SelectListForAzureSQLIsBracketedAndCastsMemoFields()
        Dim table = (New clsTables).Table(clsTables.eTables.tblAlter)
        ' The select list for Azure SQL with schema dbo.
        Dim sql = table.FieldsSQL("dbo", True, True, DBMSTables.azureSQL)
        ' Columns are fully qualified with schema and table, and aliases are bracketed.
        Assert.StartsWith("dbo.tblAlter.ID_Alter AS [ID_Alter],", sql)
        ' The memo field Beschreibung is cast to NVARCHAR(4000) for Azure SQL.
        Assert.Contains(",CAST (dbo.tblAlter.Beschreibung AS NVARCHAR(4000)) AS [Beschreibung],", sql)
        ' Oracle quotes the same aliases and casts nothing
        Assert.Contains(",dbo.tblAlter.Beschreibung AS ""Beschreibung"",", table.FieldsSQL("dbo", True, True, eDBMS.eOracle))
    End Sub

    ' Job: a schema given with its database ("mydb.dbo") qualifies each column of the select list (the dot before the
    ' table name was left out because the schema already held a dot, giving "mydb.dbotblAlter.ID_Alter").
    <Fact>
    Public Sub SelectListForSchemaWithDatabase_SeparatesSchemaAndTable()
        Dim table = (New clsTables).Table(clsTables.eTables.tblAlter)
        ' SQL Server gets the same bracketed aliases, with the schema and table parted by a dot.
        Assert.StartsWith("mydb.dbo.tblAlter.ID_Alter AS [ID_Alter],", table.FieldsSQL("mydb.dbo", True, True, eDBMS.eSQLServer))
    End Sub

End Class

' Re-initialises a fresh PostgreSQL database through the private phase methods of the
' initialisation wizard and checks the outcome with plain SQL. The test creates a uniquely named
' database and adds a MultiBaseCS marker table. It then lets the session's UpdateDataBase build
' the schema and plants old rows. The phases are invoked by reflection, in a fixed order, on one
' connection taken from the session. Afterwards direct Npgsql queries check that tblHerkunft is
' empty and that the logins in tblUser aggregate to just Admin. The database is dropped in the
' Finally block whether or not an assertion failed.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 001: the wizard that re-initialises MultiBaseCS databases (frmAssiInitDataBase), on PostgreSQL.</summary>
<Collection("Part001")>
Public Class Part001InitDataBaseTests

    Private Shared Function Sql(Cs As String, Text As String, ParamArray Values() As Object) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Text, c) With {.CommandTimeout = 300}
                For i = 0 To Values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, Values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Runs one phase of the wizard's InitDataBase.</summary>
    Private Shared Function Phase(Frm As Object, Name As String, Arg As Object) As Object
        ' GetMethod looks up a non-public instance method by name and passes Arg as its single
        ' argument. If the name is not found, GetMethod returns Nothing and the Invoke call throws
        ' NullReferenceException.
        Return Frm.GetType.GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Arg})
    End Function

    ' Job: initialise a database: its data tables are emptied, the table structure is checked and a new administrator is created.
    ' The phases run in InitDataBase's order; its confirmation is a native task dialog, which Linux lacks (the program then only warns).
    <Fact>
    Public Sub InitDataBase_EmptiesTheDataTables_AndCreatesTheAdministrator()
        ' An eight-character slice of a fresh GUID keeps concurrent runs from colliding. The name
        ' is concatenated into the DDL because identifiers cannot be bound as parameters.
        Dim Name = "mbcs_init_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Sql(TestDb.ConnectionString, "CREATE DATABASE " & Name)
        ' The session takes a provider-prefixed string, so Provider=NPGSQL; is put in front of the
        ' Npgsql string rewritten to point at the new database. PgCs strips that prefix again for
        ' direct Npgsql use.
        Dim Cs = "Provider=NPGSQL;" & New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Dim PgCs = Cs.Substring("Provider=NPGSQL;".Length)
        Try
            Sql(PgCs, "CREATE TABLE MultiBaseCS (ID INT)")
            Dim App As New clsApplication
            Dim ErrorMsg As String = ""
            App.Database.ConnectDataBaseConnectionString(Cs, ErrorMsg, False, True, True)
            Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
            ' These rows are what the wizard has to remove: one origin row and one user whose
            ' login is not Admin.
            Sql(PgCs, "INSERT INTO tblHerkunft (GUID_Herkunft, ID_Herkunft, Herkunft) VALUES (@p0, 1, 'Altdaten')", Guid.NewGuid)
            Sql(PgCs, "INSERT INTO tblUser (GUID_User, ID_User, Login) VALUES (@p0, 7, 'Alt')", Guid.NewGuid)

            Using Frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiInitDataBase(App)
                ' All four phases share this one session connection, which is closed after the
                ' last phase.
                Dim Cnn = App.NetObjects.Access.ConnectDataBase_ConnectionString(Cs, False)
                Phase(Frm, "InitDataBase_ClearTables", Cnn)
                ' The table-version phase is the only one whose return value is checked. It is
                ' given the provider-prefixed string rather than the connection.
                Assert.True(CBool(Phase(Frm, "InitDataBase_CheckTableVersion", Cs)))
                Phase(Frm, "InitDataBase_ClearAdminCheck", Cnn)
                Phase(Frm, "InitDataBase_CreateAdmin", Cnn)
                App.NetObjects.Access.CloseConnection(Cnn, True)
            End Using

            Assert.Equal(0L, CLng(Sql(PgCs, "SELECT count(*) FROM tblHerkunft")))
            Assert.Equal("Admin", CStr(Sql(PgCs, "SELECT string_agg(Login, ',') FROM tblUser")))
        Finally
            ' Pooled connections to the test database are released first. WITH (FORCE) then ends
            ' any remaining sessions so that the drop can go through.
            NpgsqlConnection.ClearAllPools()
            Sql(TestDb.ConnectionString, "DROP DATABASE IF EXISTS " & Name & " WITH (FORCE)")
        End Try
    End Sub
End Class

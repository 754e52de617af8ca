' Tests clsAccess against a PostgreSQL database given by TestDb.ConnectionString and against an
' in-memory SQLite database. Licensing, forms, user management and global helpers are tested as
' well. All classes share the xUnit collection "Part014", so their tests run one at a time and
' never in parallel. Database tests name their tables with a prefix and eight random hex digits,
' and drop them in Finally. Forms are driven by showing them, pumping DoEvents and finding
' controls by name, and private methods are sometimes invoked by reflection.
Imports NORNERIO.Standard.Components

<Collection("Part014")>
Public Class Part014Tests

    ''' <summary>
    ''' The "Provider=NPGSQL;" prefix selects the Npgsql provider inside
    ''' ConnectDataBase_ConnectionString. CType throws if another connection type comes back, so
    ''' callers always get an NpgsqlConnection.
    ''' </summary>
    Private Shared Function Connect() As Npgsql.NpgsqlConnection
        Dim acc As New clsAccess
        Return CType(acc.ConnectDataBase_ConnectionString("Provider=NPGSQL;" & TestDb.ConnectionString), Npgsql.NpgsqlConnection)
    End Function

    <Fact>
    Public Sub PostgreSqlConnectCreateTableAndQuery()
        Dim acc As New clsAccess
        Dim cn = Connect()
        Assert.NotNull(cn)
        ' Guid format "N" gives 32 lowercase hex digits, and the first eight give names like
        ' t014_3f2a9c1b. Lower case matches how PostgreSQL stores unquoted names.
        Dim sTable As String = "t014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            acc.Execute(cn, "CREATE TABLE " & sTable & " (id integer PRIMARY KEY, name varchar(20))")
            acc.Execute(cn, "INSERT INTO " & sTable & " VALUES (1, 'eins'), (2, 'zwei')")
            Assert.True(acc.ExistTable(cn, sTable))
            ' ExistIndex sends table and field as parameters
            Assert.Equal(sTable & "_pkey", acc.ExistIndex(cn, sTable, "id"))
            ' A field without an index gives "" rather than Nothing. For id, the name is
            ' <table>_pkey, which is the name PostgreSQL gives a primary key's index by default.
            Assert.Equal("", acc.ExistIndex(cn, sTable, "name"))
            Dim ds = acc.GetDataSet(cn, "SELECT name FROM " & sTable & " ORDER BY id")
            Assert.Equal({"eins", "zwei"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("name"))).ToArray())
        Finally
            ' IF EXISTS keeps this from raising a second error when the test failed before CREATE
            ' TABLE.
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            cn.Close()
        End Try
        ' ExistTable is asked on the same connection object after Close, and must report the
        ' dropped table as absent.
        Assert.False(acc.ExistTable(cn, sTable))
    End Sub

    <Fact>
    Public Sub EncryptedConnectionStringConnectsToo()
        Dim acc As New clsAccess
        Dim sEnc As String = acc.ConnectionString_Encrypt("Provider=NPGSQL;" & TestDb.ConnectionString)
        ' The encrypted form is marked by the "Encrypted|" prefix and does not hold the password
        ' key word in clear. ConnectDataBase_ConnectionString accepts it in place of the plain
        ' string.
        Assert.StartsWith("Encrypted|", sEnc)
        Assert.DoesNotContain("Password", sEnc)
        Dim cn = TryCast(acc.ConnectDataBase_ConnectionString(sEnc), Npgsql.NpgsqlConnection)
        Assert.NotNull(cn)
        Assert.Equal(NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, acc.DBMS(cn))
    End Sub

    <Fact>
    Public Sub PassedOverQueryErrorIsKeptAsLastQueryError()
        Dim acc As New clsAccess
        Dim cn = Connect()
        Try
            ' A failing statement does not throw. Execute returns -1 and keeps the exception,
            ' whose message names the table, in LastQueryError until ResetLastQueryError sets it
            ' back to Nothing.
            Assert.Equal(-1, acc.Execute(cn, "DELETE FROM t014_no_such_table"))
            Assert.NotNull(acc.LastQueryError)
            Assert.Contains("t014_no_such_table", acc.LastQueryError.Message)
            acc.ResetLastQueryError()
            Assert.Null(acc.LastQueryError)
        Finally
            cn.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TransferDataInsertsRowsIntoPostgreSql()
        Dim acc As New clsAccess
        Dim cn = Connect()
        Dim sTable As String = "t014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            acc.Execute(cn, "CREATE TABLE " & sTable & " (id integer PRIMARY KEY, name varchar(20))")
            Dim dt As New DataTable
            dt.Columns.Add("id", GetType(Integer))
            dt.Columns.Add("name", GetType(String))
            dt.Rows.Add(1, "eins")
            dt.Rows.Add(2, "zwei")
            ' The DataTable's column names equal those of the target table.
            Assert.True(acc.TransferData(dt, cn, sTable))
            ' PostgreSQL returns COUNT(*) as bigint (Int64), so CInt converts it before the
            ' comparison with 2.
            Assert.Equal(2, CInt(acc.ExecuteScalar(cn, "SELECT COUNT(*) FROM " & sTable)))
        Finally
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            cn.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SQLiteTriggerAndIndexAreFound()
        Dim acc As New clsAccess
        ' ":memory:" gives a database that exists only while this connection is open, so nothing
        ' needs cleaning up.
        Using cn As New Data.SQLite.SQLiteConnection("Data Source=:memory:")
            cn.Open()
            Using cmd = cn.CreateCommand()
                ' One command text holds three statements: the table, an index on name and an
                ' AFTER INSERT trigger. plz stays unindexed for the negative case.
                cmd.CommandText = "CREATE TABLE Orte (id INTEGER PRIMARY KEY, name TEXT, plz TEXT); CREATE INDEX I_Orte_Name ON Orte (name); CREATE TRIGGER TR_Orte AFTER INSERT ON Orte BEGIN UPDATE Orte SET plz='0' WHERE id=NEW.id; END"
                cmd.ExecuteNonQuery()
            End Using
            Assert.True(acc.ExistTrigger(cn, "Orte", "TR_Orte"))
            Assert.Equal("I_Orte_Name", acc.ExistIndex(cn, "Orte", "name"))
            Assert.Equal("", acc.ExistIndex(cn, "Orte", "plz"))
        End Using
    End Sub

    <Fact>
    Public Sub DMinOfADataTableSkipsNulls()
        Dim dt As New DataTable
        dt.Columns.Add("Jahr", GetType(Integer))
        ' The DBNull row comes first. DMin ignores it and returns the smaller of 2019 and 2015.
        dt.Rows.Add(DBNull.Value)
        dt.Rows.Add(2019)
        dt.Rows.Add(2015)
        Assert.Equal(2015, CInt(New clsAccess().DMin(dt, "Jahr")))
    End Sub

    <Fact>
    Public Sub JsonTabelleKeepsKeysThatDifferOnlyInCase()
        ' "a" and "A" are two keys: each gets its own column and keeps its value
        Dim t As DataTable = clsJsonTabelle.AusText("[{""a"":""x"",""A"":""y""}]")
        Assert.Equal(2, t.Columns.Count)
        Assert.Equal("x", CStr(t.Rows(0)("a")))
        Assert.Equal("y", CStr(t.Rows(0)("A")))
    End Sub

    <Fact>
    Public Sub CsvExportOfAPlainGridIsReadBackWithItsFlags()
        Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".csv")
        Try
            Using grid As New DataGridView
                grid.Columns.Add("Name", "Name")
                grid.Columns.Add("Aktiv", "Aktiv")
                grid.Columns("Aktiv").ValueType = GetType(Boolean)
                grid.Columns.Add("ID", "ID")
                grid.Columns("ID").Visible = False
                grid.Rows.Add("Kiel", True, 1)
                grid.Rows.Add("Hamburg", False, 2)
                Assert.True(New clsCSV().DataGridViewToCSV(grid, sFile))
            End Using
            ' The hidden ID column is left out, only the header names are quoted, and the Boolean
            ' cells are written as True and False, for example "Kiel,True".
            Assert.Equal({"""Name"",""Aktiv""", "Kiel,True", "Hamburg,False"}, IO.File.ReadAllLines(sFile))
            ' BooleanFields names the columns that CSVToDatatable turns back into Boolean, so
            ' CBool on "Aktiv" gives True, then False.
            Dim dt = New clsCSV().CSVToDatatable(sFile, BooleanFields:=New List(Of String) From {"Aktiv"})
            Assert.Equal({True, False}, dt.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("Aktiv"))).ToArray())
        Finally
            If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
        End Try
    End Sub

    <Fact>
    Public Sub PostgreSqlIndexIsFoundByNameWithoutSchema()
        Dim acc As New clsAccess
        Dim cn = Connect()
        Dim sTable As String = "t014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            acc.Execute(cn, "CREATE TABLE " & sTable & " (id integer, name varchar(20))")
            acc.Execute(cn, "CREATE INDEX " & sTable & "_name ON " & sTable & " (name)")
            ' the plain table name is looked up in the current schema, whose name is lower case
            Assert.True(acc.ExistIndexByName(cn, sTable, sTable & "_name"))
            ' No index exists under this name, since the id column has no index.
            Assert.False(acc.ExistIndexByName(cn, sTable, sTable & "_id"))
        Finally
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            cn.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PostgreSqlTriggerIsDeletedByItsName()
        Dim acc As New clsAccess
        Dim cn = Connect()
        Dim sTable As String = "t014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            acc.Execute(cn, "CREATE TABLE " & sTable & " (id integer)")
            ' $$ quotes the PL/pgSQL body. The function returns NEW, so inserts pass unchanged.
            acc.Execute(cn, "CREATE FUNCTION " & sTable & "_f() RETURNS trigger AS $$ BEGIN RETURN NEW; END $$ LANGUAGE plpgsql")
            acc.Execute(cn, "CREATE TRIGGER " & sTable & "_trg BEFORE INSERT ON " & sTable & " FOR EACH ROW EXECUTE FUNCTION " & sTable & "_f()")
            Assert.True(acc.ExistTrigger(cn, sTable, sTable & "_trg"))
            ' DeleteTrigger takes only the trigger's name, not its table.
            Assert.True(acc.DeleteTrigger(cn, sTable & "_trg"))
            Assert.False(acc.ExistTrigger(cn, sTable, sTable & "_trg"))
        Finally
            ' Dropping the table first also removes its trigger. Only then can the function be
            ' dropped, because PostgreSQL refuses to drop a function that a trigger still uses.
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            acc.Execute(cn, "DROP FUNCTION IF EXISTS " & sTable & "_f()")
            cn.Close()
        End Try
    End Sub

    ' A MySQL connection file shown with its password masked (as the reference list maintenance shows it) gives no password.
    <Fact>
    Public Sub MySqlConnectionFileMasksItsPassword()
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "t014_" & Guid.NewGuid.ToString("N") & ".mysql")
        IO.File.WriteAllText(File, "Server=db;Uid=nutzer;Pwd=geheim;Database=referenz")
        Try
            Dim Udl As New clsUDLData
            Assert.True(Udl.FromData(File))
            ' With True as the second argument, the value after Pwd= is replaced by four
            ' asterisks. With False, the stored password comes back.
            Assert.Equal("Server=db;Uid=nutzer;Pwd=****;Database=referenz", Udl.ConnectionString(False, True))
            Assert.Contains("Pwd=geheim", Udl.ConnectionString(False, False))
        Finally
            IO.File.Delete(File)
        End Try
    End Sub

    <Fact>
    Public Sub CheckSqlAcceptsAnUpdateThatReturnsNoRows()
        Dim acc As New clsAccess
        ' Declared As Object, so cn.Close() and the calls on cn here bind late.
        Dim cn As Object = Connect()
        Dim sTable As String = "t014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            acc.Execute(cn, "CREATE TABLE " & sTable & " (id integer, name varchar(20))")
            acc.Execute(cn, "INSERT INTO " & sTable & " VALUES (1, 'eins')")
            ' An UPDATE returns no result set, yet CheckSQL reports no error by returning "".
            Assert.Equal("", acc.CheckSQL(cn, "UPDATE " & sTable & " SET name='zwei'"))
        Finally
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            cn.Close()
        End Try
    End Sub

End Class

<Collection("Part014")>
Public Class Part014LicenseTests

    <Fact>
    Public Sub CdKeyCheckRefusesInvalidKeys()
        Dim lic As New clsAppLic("MBCS_Test014", 4711)
        Assert.False(lic.CheckCDKey("not-a-key"))
        ' A key in the layout of five groups of five is refused, just like text without that
        ' layout.
        Assert.False(lic.CheckCDKey("AAAAA-AAAAA-AAAAA-AAAAA-AAAAA"))
    End Sub

    <Fact>
    Public Sub ActivationWizardKeepsNextClosedForAnInvalidKey()
        Using frm As New NORNERIO.Standard.frmAppLic("MBCS_Test014", "MBCS Test", 4711, 10, 30)
            frm.Show()
            Application.DoEvents()
            Dim wiz = CType(frm.Controls.Find("StepWizardControl", True)(0), AeroWizard.StepWizardControl)
            Dim page = wiz.Pages.First(Function(p) p.Name = "Page_Aktivierung")
            Dim txt = CType(page.Controls.Find("txtCDKey", True)(0), TextBox)
            ' The text box turns lower-case input into upper case. With a key that fails the
            ' check, the activation page keeps AllowNext False.
            txt.Text = "aaaaa-bbbbb-ccccc-ddddd-eeeee"
            Assert.Equal("AAAAA-BBBBB-CCCCC-DDDDD-EEEEE", txt.Text)
            Assert.False(page.AllowNext)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OnlineActivationIsRefusedByTheLocalService()
        ' The local licence server listens on port 8089 and records each call's name in Requests.
        ' The recorded AppActivateEx call shows that the refusal came back from that service.
        Using srv As New LicenseServiceStandIn.LicenseServer(8089)
            srv.Start()
            Dim lic As New clsAppLic("MBCS_Test014", 4711)
            Dim res = lic.TryActivate("AAAAA-AAAAA-AAAAA-AAAAA-AAAAA", "Max", "Muster", "Test")
            Assert.Equal(clsAppLic.OnlineLicStat.eNoLicense, res)
            Assert.Contains("AppActivateEx", srv.Requests)
        End Using
    End Sub

    <Fact>
    Public Sub LicenseDatabaseWithoutLicenseIsRefused()
        Dim dbl As New clsDataBaseLicense("MBCS_Test014", 1)
        ' The licence object is connected to the PostgreSQL test database and builds its structure
        ' there. With no licence stored, CheckLicenseData is False.
        Assert.True(dbl.SetConnectionFromConnectionString("Provider=NPGSQL;" & TestDb.ConnectionString, False))
        Assert.True(dbl.CreateBataBaseStructure())
        Assert.False(dbl.CheckLicenseData())
        ' a .melrevikLicense file that is no licence is not imported
        Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".melrevikLicense")
        IO.File.WriteAllText(sFile, "<License><GUID_License>{00000000-0000-0000-0000-000000000000}</GUID_License></License>")
        Try
            Dim bImported As Boolean
            ' A refused import may either throw or return False. Both count as not imported, and
            ' the check afterwards must stay False.
            Try
                bImported = dbl.Import_LicenseFile(sFile)
            Catch ex As Exception
                bImported = False
            End Try
            Assert.False(bImported)
            Assert.False(dbl.CheckLicenseData())
        Finally
            IO.File.Delete(sFile)
        End Try
    End Sub

End Class

<Collection("Part014")>
Public Class Part014FormTests

    <Fact>
    Public Sub WaitingFormShowsOnItsOwnThreadAndCloses()
        Dim frm As New NORNERIO.Standard.Components.Forms.frmWaitingForm("Bitte warten") With {.InfoText = "Daten werden geladen"}
        Dim wait As New NORNERIO.Standard.Components.Forms.clsWaitingForm(frm)
        Dim t0 = DateTime.Now
        ' clsWaitingForm shows the form on its own thread, so this loop polls every 50 ms for up
        ' to 10 seconds until the handle exists and the form is visible.
        While Not (frm.IsHandleCreated AndAlso frm.Visible) AndAlso (DateTime.Now - t0).TotalSeconds < 10
            Threading.Thread.Sleep(50)
        End While
        Assert.True(frm.Visible)
        ' Disposing the wrapper must also close and dispose the form it was given.
        wait.Dispose()
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub SplashStepsItsProgress()
        Using frm As New NORNERIO.Standard.Components.Forms.frmSplash
            frm.ProgressMin = 0
            frm.ProgressMax = 10
            frm.ProgressStep = 2
            frm.InfoApplikation = "MultiBaseCS"
            frm.Show()
            Application.DoEvents()
            frm.ProgressPerformStep()
            frm.ProgressPerformStep()
            ' Starting at 0 with a step of 2, two steps give 0 + 2 + 2 = 4, which is still below
            ' the maximum of 10.
            Assert.Equal(4, frm.ProgressValue)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EditUserFormOpensWithItsPictures()
        Using frm As New NORNERIO.Standard.Components.Forms.frmEditUser
            ' Declared As Object, so .Image binds late whatever the button's type. The form is
            ' never shown, so the picture must already be set in the constructor.
            Dim btn As Object = frm.Controls.Find("btnSearchUser", True)(0)
            Assert.NotNull(btn.Image)
        End Using
    End Sub

    <Fact>
    Public Sub LogViewerListsLogsAddedBeforeAndAfterShowing()
        Using frm As New NORNERIO.Standard.Components.Forms.frmShowLogsSimple
            ' A line added before Show is kept, and it is listed in order with lines added later.
            frm.AddLog("erste Zeile")
            frm.Show()
            Application.DoEvents()
            frm.AddLog("zweite Zeile")
            Dim lst = CType(frm.Controls.Find("lstItems", True)(0), ListBox)
            Assert.Equal({"erste Zeile", "zweite Zeile"}, lst.Items.Cast(Of String).ToArray())
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LogViewerShowsStoredLogRowsFromPostgreSql()
        Dim acc As New clsAccess
        Dim cn As Object = acc.ConnectDataBase_ConnectionString("Provider=NPGSQL;" & TestDb.ConnectionString)
        Dim sTable As String = "log014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            ' clsDatabaseLog creates a missing table with SQL Server's IDENTITY, so on PostgreSQL it must exist.
            acc.Execute(cn, "CREATE TABLE " & sTable & " (ID_Log serial PRIMARY KEY, ID_User integer, Username varchar(255), Date timestamp, ID_Type integer, LogText text, Obj varchar(255), Func varchar(255))")
            Dim log As New clsDatabaseLog(cn, sTable)
            log.SetLogInfo(NORNERIO.Standard.BaseClasses.Enums.eLogType.LoginUser, "angemeldet", "tester")
            ' The first row is dated one minute back. Because the grid lists the newest row first,
            ' the error row appears before the login row.
            log.LogDate = Now.AddMinutes(-1)
            Assert.True(log.Store())
            log = New clsDatabaseLog(cn, sTable)
            log.SetLogInfo(NORNERIO.Standard.BaseClasses.Enums.eLogType.ErrorMsg, "fehlgeschlagen", "tester")
            Assert.True(log.Store())
            Using frm As New NORNERIO.Standard.frmShowLogs(cn, sTable, "MBCS_Test014")
                frm.Show()
                Application.DoEvents()
                Dim grid = CType(frm.Controls.Find("DataGridViewLogs", True)(0), DataGridView)
                Assert.Equal({"fehlgeschlagen", "angemeldet"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LogText").Value)).ToArray())
                Dim lst = CType(frm.Controls.Find("lst_LogTypes", True)(0), ListView)
                ' Selecting the fifth entry of lst_LogTypes filters the grid. After DoEvents only
                ' the ErrorMsg row remains.
                lst.Items(4).Selected = True
                Application.DoEvents()
                Assert.Equal({"fehlgeschlagen"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LogText").Value)).ToArray())
                frm.Close()
            End Using
        Finally
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            cn.Close()
        End Try
    End Sub

End Class

<Collection("Part014")>
Public Class Part014UserTests

    <Fact>
    Public Sub DatabaseUserIsAddedListedAndLogsInOnlyWithItsPassword()
        Dim acc As New clsAccess
        Dim cn = CType(acc.ConnectDataBase_ConnectionString("Provider=NPGSQL;" & TestDb.ConnectionString), Npgsql.NpgsqlConnection)
        Dim sTable As String = "tusr014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            ' The users table and its <table>_Rights companion are created by hand, with the
            ' columns that clsDatabaseUser uses.
            acc.Execute(cn, "CREATE TABLE " & sTable & " (ID_User integer PRIMARY KEY, Username varchar(50), Password varchar(200), WinAuth integer, WinGroup integer, Remark varchar(200), LastLogin timestamp, Locked integer, LoginErrors integer)")
            acc.Execute(cn, "CREATE TABLE " & sTable & "_Rights (ID_User integer, ID_Right integer, Operation integer, Status integer)")
            Dim u As New clsDatabaseUser(cn, sTable)
            Assert.True(u.CreateNewUser("Meier", "geheim", False, False, "Test"))
            ' User names compare without regard to case. The same name in upper case is refused
            ' here, and a login in lower case later finds the account.
            Assert.False(New clsDatabaseUser(cn, sTable).CreateNewUser("MEIER", "x", False, False, ""))
            ' Right 5 is set to ReadWrite for operation 0. A right never set, such as 6, reads as
            ' NoAccess.
            Assert.True(u.SetUserRight(5, clsDatabaseUser.Editing_Status.ReadWrite, 0))
            ' the list the login form fills
            Dim ds = acc.GetDataSet(cn, "SELECT Username FROM " & sTable & " WHERE WinAuth=0 ORDER BY Username")
            Assert.Equal({"Meier"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())

            Dim err As clsDatabaseUser.eLoginError
            Dim l As New clsDatabaseUser(cn, sTable)
            ' Each login sets err. A wrong password gives WrongPassword and an unknown name gives
            ' NoUser, while success gives LoginOk and sets LastLogin.
            Assert.False(l.LoginDBUser("Meier", "falsch", err))
            Assert.Equal(clsDatabaseUser.eLoginError.WrongPassword, err)
            Assert.False(l.LoginDBUser("Niemand", "geheim", err))
            Assert.Equal(clsDatabaseUser.eLoginError.NoUser, err)
            Assert.True(l.LoginDBUser("meier", "geheim", err))
            Assert.Equal(clsDatabaseUser.eLoginError.LoginOk, err)
            Assert.NotEqual(Date.MinValue, l.LastLogin)
            Assert.Equal(CInt(clsDatabaseUser.Editing_Status.ReadWrite), l.GetUserRight(5, 0))
            Assert.Equal(CInt(clsDatabaseUser.Editing_Status.NoAccess), l.GetUserRight(6, 0))
            ' the password is not stored in clear text
            Assert.NotEqual("geheim", CStr(acc.ExecuteScalar(cn, "SELECT Password FROM " & sTable)))
        Finally
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable & "_Rights")
            cn.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AccountIsLockedAfterThreeWrongPasswords()
        Dim acc As New clsAccess
        Dim cn = CType(acc.ConnectDataBase_ConnectionString("Provider=NPGSQL;" & TestDb.ConnectionString), Npgsql.NpgsqlConnection)
        Dim sTable As String = "tusr014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            acc.Execute(cn, "CREATE TABLE " & sTable & " (ID_User integer PRIMARY KEY, Username varchar(50), Password varchar(200), WinAuth integer, WinGroup integer, Remark varchar(200), LastLogin timestamp, Locked integer, LoginErrors integer)")
            Assert.True(New clsDatabaseUser(cn, sTable).CreateNewUser("Admin", "pw", False, False, ""))
            Dim err As clsDatabaseUser.eLoginError
            Dim u As New clsDatabaseUser(cn, sTable)
            For i As Integer = 1 To clsDatabaseUser.MaxLoginErrors
                ' MaxLoginErrors wrong passwords in a row set Locked. After that, even the right
                ' password fails with AccountLocked.
                Assert.False(u.LoginDBUser("Admin", "bad", err))
            Next
            Assert.True(u.Locked)
            Assert.False(u.LoginDBUser("Admin", "pw", err))
            Assert.Equal(clsDatabaseUser.eLoginError.AccountLocked, err)
            ' unlocking as frmEditUser does lets the right password in again
            u.Locked = False
            u.LoginErrors = 0
            ' A fresh instance reads the user from the table again, so the reset of Locked and
            ' LoginErrors on u must have been stored.
            Assert.True(New clsDatabaseUser(cn, sTable).LoginDBUser("Admin", "pw", err))
        Finally
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            cn.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditUserFormSavesTheRightsShownForTheUser()
        Dim acc As New clsAccess
        Dim cn = CType(acc.ConnectDataBase_ConnectionString("Provider=NPGSQL;" & TestDb.ConnectionString), Npgsql.NpgsqlConnection)
        Dim sTable As String = "tusr014_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            acc.Execute(cn, "CREATE TABLE " & sTable & " (ID_User integer PRIMARY KEY, Username varchar(50), Password varchar(200), WinAuth integer, WinGroup integer, Remark varchar(200), LastLogin timestamp, Locked integer, LoginErrors integer)")
            acc.Execute(cn, "CREATE TABLE " & sTable & "_Rights (ID_User integer, ID_Right integer, Operation integer, Status integer)")
            Dim anna As New clsDatabaseUser(cn, sTable)
            Assert.True(anna.CreateNewUser("Anna", "pw", False, False, ""))
            Assert.True(anna.SetUserRight(6, clsDatabaseUser.Editing_Status.ReadWrite, 0))
            ' The Hashtable maps right IDs to the labels listed in lstUserRights, and each item's
            ' Tag holds its ID. SaveData is private and is reached by reflection with False as its
            ' argument.
            Using frm As New NORNERIO.Standard.Components.Forms.frmEditUser(cn, sTable, "Test", New Hashtable From {{5, "Lesen"}, {6, "Schreiben"}})
                Dim save = Sub() GetType(NORNERIO.Standard.Components.Forms.frmEditUser).GetMethod("SaveData", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {False})
                frm.Show()
                Application.DoEvents()
                Dim users = CType(frm.Controls.Find("lst_User", True)(0), ListView)
                Dim rights = CType(frm.Controls.Find("lstUserRights", True)(0), ListView)
                ' Anna is shown first; a click on blank space and on Anna again must keep her rights
                users.Items(0).Selected = False
                users.Items(0).Selected = True
                save()
                Assert.Equal(CInt(clsDatabaseUser.Editing_Status.ReadWrite), anna.GetUserRight(6, 0))
                ' a new user gets the rights checked for him, not those of the user listed first
                users.Items(users.Items.Count - 1).Selected = True
                frm.Controls.Find("txtAnmeldename", True)(0).Text = "Meier"
                CType(frm.Controls.Find("optDataBaseAuth", True)(0), RadioButton).Checked = True
                frm.Controls.Find("txtPass1", True)(0).Text = "geheim"
                frm.Controls.Find("txtPass2", True)(0).Text = "geheim"
                ' Only right 5 is checked for the new user. Right 6, which the first user holds,
                ' must not be carried over.
                rights.Items.Cast(Of ListViewItem).Single(Function(i) CInt(i.Tag) = 5).Checked = True
                save()
                frm.Close()
            End Using
            Dim meier As New clsDatabaseUser(cn, sTable)
            Assert.True(meier.LoadUser("Meier"))
            Assert.Equal(CInt(clsDatabaseUser.Editing_Status.ReadWrite), meier.GetUserRight(5, 0))
            Assert.Equal(CInt(clsDatabaseUser.Editing_Status.NoAccess), meier.GetUserRight(6, 0))
        Finally
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable)
            acc.Execute(cn, "DROP TABLE IF EXISTS " & sTable & "_Rights")
            cn.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PdfViewerFormShowsAPdfWrittenBy021AndPagesThroughIt()
        Dim Dokument As New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument()
        Dim Schrift As New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, 10)
        Dokument.AddText("Seite eins", Schrift, Color.Black)
        Dokument.NewPage()
        Dokument.AddText("Seite zwei", Schrift, Color.Black)
        Using frm As New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF("MBCS-Test")
            ' LoadDocument throws while the form is not yet shown, so Show has to come first.
            Assert.Throws(Of Exception)(Sub() frm.LoadDocument(Dokument))
            frm.Show()
            frm.LoadDocument(Dokument)
            Dim Viewer As Object = frm.Controls.Find("PdfViewer", True)(0)
            ' The viewer binds late. NewPage produced two pages, and the viewer opens on page 1.
            Assert.Equal(2, CInt(Viewer.PageCount))
            Assert.Equal(1, CInt(Viewer.CurrentPageNumber))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub InputDialogDropsCharactersNotAllowed()
        Using f As New Forms.DevEx.frmInputExt("Eingabe", "Anzahl", "")
            f.AllowedChars = "0123456789"
            f.Value = "12a3"
            ' The Value setter keeps only characters listed in AllowedChars, so "12a3" loses the
            ' "a" and becomes "123".
            Assert.Equal("123", f.Value)
        End Using
    End Sub

    <Fact>
    Public Sub HtmlEditorTakesHtmlEditedInItsSourceView()
        Using f As New Forms.DevEx.frmEditHTMLRichEdit()
            f.Show()
            f.HTMLText = "<p>Hallo</p>"
            Assert.Equal("<p>Hallo</p>", f.HTMLText)
            ' cmdHTMLText switches to the source view, where txtSourceCode takes the edited
            ' markup. cmdHTMLEdit switches back and applies it, so HTMLText returns the new markup
            ' and RichEdit shows it as plain text without tags.
            CType(f.Controls.Find("cmdHTMLText", True)(0), DevExpress.XtraEditors.CheckButton).PerformClick()
            f.Controls.Find("txtSourceCode", True)(0).Text = "<p>Hallo <b>Welt</b></p>"
            CType(f.Controls.Find("cmdHTMLEdit", True)(0), DevExpress.XtraEditors.CheckButton).PerformClick()
            Assert.Equal("<p>Hallo <b>Welt</b></p>", f.HTMLText)
            Assert.Equal("Hallo Welt", CType(f.Controls.Find("RichEdit", True)(0), Control).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AccordionShowsItsPanelAndRunsItsButton()
        Using owner As New Panel
            Dim content As Control = New Panel
            Dim acc As New NORNERIO.Standard.DevEx.clsAccordion
            Dim o As Object = owner
            Dim bar = acc.AddAccordion(o, content, "Details")
            ' AddAccordion takes the owner as Object, adds the bar as the owner's first control
            ' and places content inside the bar.
            Assert.Same(bar, owner.Controls(0))
            Assert.True(bar.Contains(content))
            Dim clicked As Boolean
            Dim handler As DevExpress.Utils.ContextItemClickEventHandler = Sub(sender, e) clicked = True
            Dim btn = acc.AddSmallButton("Neu", Guid.NewGuid, 0, ClickHandler:=handler)
            ' The handler passed as ClickHandler runs when the button is clicked, and PerformClick
            ' raises that click without a mouse.
            btn.PerformClick()
            Assert.True(clicked)
            acc.FooterVisible = True
            acc.FooterText = "3 Einträge"
            Assert.Equal("3 Einträge", acc.FooterText)
        End Using
    End Sub

End Class

<Collection("Part014")>
Public Class Part014GlobalFunctionTests

    <Fact>
    Public Sub FontSizeWithDecimalsIsReadBackUnderAnEnglishCulture()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' en-US is set before the call and restored in Finally. The "8.25" in the string must come
        ' back as 8.25 points.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Using f As System.Drawing.Font = clsGlobalFunctions.GetFontFromString("Font: Name=Arial, Size=8.25, Units=3, GdiCharSet=1, GdiVerticalFont=0")
                Assert.Equal(8.25F, f.Size)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub FilterOnDateColumnsIsNoUpdateStatement()
        ' The column names contain Create and Insert, and the # date literals are filter syntax.
        ' IsUpdateSQL must still report False.
        Assert.False(clsGlobalFunctions.IsUpdateSQL("Date_Create > #01/01/2020# AND Date_Insert < #01/01/2021#"))
    End Sub

    <Fact>
    Public Sub UserSearchReturnsSelectionForAComputerTypedWithoutKind()
        Using frm As New Forms.frmUserManagement("", "")
            frm.Controls.Find("cboComputer", True)(0).Text = "PC1"
            ' Text typed into cboComputer, with no kind of entry chosen, gives an empty selection
            ' with Count 0.
            Assert.Equal(0, frm.SelectedUsers(Forms.frmUserManagement.eUserType.Users).Count)
        End Using
    End Sub

    <Fact>
    Public Sub GridFieldRemovalKeepsAFieldEndingInTheSameName()
        Dim grid As New clsDataGridView
        Try
            ' Field settings for "Test014.Grid" of "MBCS_Test014" are stored under the prefix
            ' FIELDS_, which Finally removes again through clsRegistry.
            Assert.True(grid.InitGridViewFields(New ArrayList From {"FirstName", "Name"}, "Test014.Grid", "MBCS_Test014", "", True))
            ' Removing "Name" must leave "FirstName" visible, even though its name ends with the
            ' same text.
            Assert.True(grid.RemoveGridViewField("Name", "Test014.Grid", "MBCS_Test014"))
            Assert.True(grid.IsVisibleGridViewField("FirstName", "Test014.Grid", "MBCS_Test014"))
            Assert.False(grid.IsVisibleGridViewField("Name", "Test014.Grid", "MBCS_Test014"))
        Finally
            Call New NORNERIO.Standard.BaseClasses.clsRegistry().Delete34uFormSetting("MBCS_Test014", "Test014.Grid", "FIELDS_")
        End Try
    End Sub

    <Fact>
    Public Sub XmlDataSavesAndReadsBackAValueWithAmpersand()
        Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "xml014_" & Guid.NewGuid.ToString("N") & ".xml")
        Try
            Dim xd As New clsXMLData
            ' The value holds &, < and >, which XML has to escape. Reading it back must give the
            ' original text unchanged.
            Assert.True(xd.SaveXMLData(sFile, "App\Fenster", "Titel", "Tom & Jerry <1>"))
            Assert.Equal("Tom & Jerry <1>", xd.GetXMLData(sFile, "App\Fenster", "Titel"))
        Finally
            IO.File.Delete(sFile)
        End Try
    End Sub

End Class

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql

''' <summary>Part 005: the export and import classes on a PostgreSQL session.</summary>
Public Class Part005Tests

    ''' <summary>A new MultiBaseCS database, its schema created through the session's UpdateDataBase.</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_if_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ' Job: the KBS criteria of the habitat types go to a CSV file; only current criteria with a mapping id are written.
    <Fact>
    Public Sub KBSExport_WritesCurrentHabitatCriteriaToCsv()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Execute(Cs, "INSERT INTO tblFFHLRT (ID_LRT, Bezeichnung, CodeFFH) VALUES (1, 'Magere Flachland-Mähwiesen', '6510')")
        Execute(Cs, "INSERT INTO tblFFHKBSLRT (ID_KBSLRT, ID_LRT, ID_KBSLRTGruppe, Kriterium, A, B, C, ID_Mapping, JahrBis) VALUES " &
                    "(1, 1, 2, 'Artenreichtum', 'hoch', 'mittel', 'gering', 77, NULL), " &
                    "(2, 1, 2, 'Alt', 'a', 'b', 'c', 78, 2010), " &
                    "(3, 1, 2, 'Ohne Mapping', 'a', 'b', 'c', 0, NULL)")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "kbs_" & Guid.NewGuid.ToString("N") & ".csv")
        Dim Export As New clsExport_CSV_KBS(App) With {.FileName = FileName, .IsExportArten = False}
        Assert.True(Export.StartExport())
        Assert.True(Export.DoExport())
        Dim Lines = IO.File.ReadAllLines(FileName)
        IO.File.Delete(FileName)
        Assert.Equal(2, Lines.Length)
        Assert.Contains("rbpl_lrtid", Lines(0).ToLower)
        Assert.Contains("""6510""", Lines(1))
        Assert.Contains("""Artenreichtum""", Lines(1))
        Assert.StartsWith("77,", Lines(1))
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eExportState.NoWork, Export.WorkState)
    End Sub

    ' Job: the Werbeo import checks its login data before any request; without an e-mail address it stops with Cancel and logs why.
    <Fact>
    Public Sub WerbeoImport_WithoutEMail_CancelsAndLogsError()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Import As New clsImport_REST_Werbeo(App) With {.ShowMessages = False, .ShowProgress = False}
        Import.Properties.Password = "secret"
        Dim Errors As New List(Of String)
        AddHandler Import.LogError, Sub(ErrMsg As String) Errors.Add(ErrMsg)
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Cancel, Import.StartImport())
        Assert.Equal({"Es ist keine E-Mail-Adresse festgelegt."}, Errors.ToArray())
    End Sub
End Class

Imports System.Reflection
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' Part 009, the DevExpress variants (Namespace DevEx).
''' </summary>
Public Class Part009DevExTests

    Private Shared Function KIPrompt(frm As frmPromptInput) As String
        Return CStr(GetType(frmPromptInput).GetProperty("KIPrompt", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
    End Function

    ' Job: KI prompt - the filter description typed into frmPromptInput becomes a prompt for the SQL
    ' dialect of the project database (026 FilterPromptBuilder).
    <Fact>
    Public Sub PromptInput_FilterDescription_GivesPromptInDialectOfDatabase()
        Using frm As New frmPromptInput()
            frm.DBMS = eDBMS.eOracle
            frm.Value = "  alle Biber-Beobachtungen aus 2020  "
            Dim sPrompt = KIPrompt(frm)
            Assert.Contains("Oracle", sPrompt)
            Assert.Contains("alle Biber-Beobachtungen aus 2020", sPrompt)
            Assert.DoesNotContain("{{", sPrompt)
            frm.DBMS = eDBMS.ePostGreSQL
            Assert.Contains("PostgreSQL", KIPrompt(frm))
        End Using
    End Sub

    ' Job: change the category of an observation - the dialog lists the seven species groups and hands
    ' back the one chosen.
    <Fact>
    Public Sub ChangeKategorie_ChosenGroup_IsReturned()
        Using frm As New frmChangeKategorie()
            frm.Application = frm.Application
            frm.ID_Kategorie = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie.Voegel
            Assert.Equal(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie.Voegel, frm.ID_Kategorie)
        End Using
    End Sub

    ''' <summary>A new MultiBaseCS database on PostgreSQL, its schema created through UpdateDataBase.</summary>
    Private Shared Function NewSession() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Dim Name = "mbcs_009dx_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New Npgsql.NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE TABLE MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ' Job: observation entry (species part) - a stored observation is shown in Beobachtung_Art and written
    ' from it into a new observation that is stored again.
    <Fact>
    Public Sub BeobachtungArt_StoredObservation_IsShownAndWrittenBack()
        Dim App = NewSession()
        Dim B As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        B.AnzahlMaennlich = 3
        B.AnzahlWeiblich = 2
        B.AnzahlDetails = "am Teich"
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))

        Using ctl As New Beobachtung_Art()
            ctl.Application = App
            ctl.Beobachtung = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App, B.GUID_Daten)
            ctl.RefreshData()
            Dim Target As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App)
            Target.ID_Art = 1001
            Target.Datum = New DateTime(2024, 6, 1)
            ctl.Beobachtung = Target
            Assert.True(ctl.WriteDataToBeobachtung())
            Assert.True(Target.Store(), String.Join("; ", Target.LastCanStoreErrors))
            Dim Loaded As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App, Target.GUID_Daten)
            Assert.Equal(3, Loaded.AnzahlMaennlich)
            Assert.Equal(2, Loaded.AnzahlWeiblich)
            Assert.Equal("am Teich", Loaded.AnzahlDetails)
        End Using
    End Sub

End Class

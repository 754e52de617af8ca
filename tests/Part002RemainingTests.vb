' Tests that each of two FFH report classes lays out a PDF for one species at one site from a
' freshly prepared project database. NewSession clones the project template into a new database,
' adds the marker table, connects a clsApplication to it and brings the schema up to date with
' UpdateDataBase. Each test then inserts a site row into tblGeometrie and its own data through the
' session's connection, fills the report's site, species and year, saves the document to memory
' and checks for the PDF header.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: the classes brought in last (FFH report PDFs).</summary>
Public Class Part002RemainingTests

    Private Shared Function NewSession() As clsApplication
        ' Eight hex characters of a new GUID keep parallel runs from sharing a database.
        Dim Name = "mbcs_p002r_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' CREATE DATABASE takes no parameters, so the name is joined in; it holds only
            ' letters, digits and underscores.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS keeps this from failing when the template already has the marker
            ' table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' ErrorMsg becomes the failure text when the update fails.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ' Job: the FFH summary report of a species at a site is laid out as a PDF, its observations
    ' of the reporting period included.
    <Fact>
    Public Sub FFHSummaryPDF_SiteWithObservation_GivesPdf()
        Dim App = NewSession()
        Dim GUID_Ort = Guid.NewGuid
        Dim Cnn = CType(App.Database.OLEDBConnection, NpgsqlConnection)
        Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung) VALUES (@g, 'Teichgebiet')", Cnn)
            cmd.Parameters.AddWithValue("g", GUID_Ort) : cmd.ExecuteNonQuery()
        End Using
        Dim B As New clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2009, 5, 1)
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        ' No WHERE clause: the fresh database holds only the observation just stored, so it alone
        ' gets the site and year.
        Using cmd As New NpgsqlCommand("UPDATE tblDaten SET GUID_Ort=@g, Jahr=2009", Cnn)
            cmd.Parameters.AddWithValue("g", GUID_Ort) : cmd.ExecuteNonQuery()
        End Using
        ' The count of 1 shows the 2009 observation is selected for report year 2010.
        Dim Where = App.NetObjects.Functions.GetFFHBeobachtungenWhereClause(App, 1001, GUID_Ort.ToString, 2010, True, True)
        Assert.Equal(1, CInt(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", Where, 0, Nothing)))

        Dim Report As New clsFFHSummaryPDF With {.Application = App, .GUID_Ort = GUID_Ort.ToString, .ID_Art = 1001, .Jahr = 2010}
        Dim Pdf = Report.GetPDFDocumentEx()
        Assert.NotNull(Pdf)
        Using s As New IO.MemoryStream
            Pdf.Save(s)
            Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(s.ToArray, 0, 4))
        End Using
    End Sub

    ' Job: the FFH registration form of a species at a site, printed with only the BfN criteria, when the species
    ' also has an additional-information criterion (data type 6 to 17) without a BfN mapping: that row is left out
    ' and the form is laid out as a PDF.
    <Fact>
    Public Sub FFHRegistrationFormPDF_OnlyBfN_UnmappedZusatzinfo_GivesPdf()
        Dim App = NewSession()
        App.System.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen
        Dim GUID_Ort = Guid.NewGuid
        Dim Cnn = CType(App.Database.OLEDBConnection, NpgsqlConnection)
        ' The state column is named Flag_ plus the number of the Sachsen enum value, the state set
        ' on the session above.
        Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung) VALUES (@g, 'Teichgebiet');" &
                                       "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, Flag_" & CInt(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen) & ") " &
                                       "VALUES (1, 1001, 8, 'Gewässertyp', " & CInt(clsEnums.eFFHDataType.DT_Zusatzinfo) & ", 1, 1, 1)", Cnn)
            cmd.Parameters.AddWithValue("g", GUID_Ort) : cmd.ExecuteNonQuery()
        End Using
        Dim Items As New clsFFHKBSItems(App, GUID_Ort.ToString, 1001, 2010) With {.AddZusatzInfo = True}
        ' With AddZusatzInfo on, the unmapped criterion counts as one item.
        Assert.Equal(1, Items.Dataset_Items)

        ' OnlyBFNParameter leaves out that unmapped row, yet a PDF must still come out.
        Dim Report As New clsFFHRegistrationFormPDF(App) With {.GUID_Ort = GUID_Ort.ToString, .ID_Art = 1001, .Jahr = 2010, .OnlyBFNParameter = True}
        Dim Pdf = Report.GetPDFDocumentEx()
        Assert.NotNull(Pdf)
        Using s As New IO.MemoryStream
            Pdf.Save(s)
            Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(s.ToArray, 0, 4))
        End Using
    End Sub

End Class

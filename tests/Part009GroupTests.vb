Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009: entering a group observation (one place and date, several species) in the group control on a PostgreSQL session.</summary>
Public Class Part009GroupTests

    ''' <summary>A new MultiBaseCS database with two species (1001, 1002), one observer and one place.</summary>
    Private Shared Function NewSession(ByRef Observer As Guid, ByRef Place As Guid) As clsApplication
        Dim Name = "mbcs_p009g_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Observer = Guid.NewGuid : Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @a, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1), (1002, @c, '1.0.0.1002', 'Bufo bufo', 'Erdkröte', 1);" &
                                           "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1);" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("c", Guid.NewGuid)
                cmd.Parameters.AddWithValue("b", Observer) : cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return App
    End Function

    Private Shared Function Field(Of T As Control)(G As Control, Name As String) As T
        Return CType(G.Controls.Find(Name, True)(0), T)
    End Function

    ' Job: the head data of a group (place, date, observer) is entered in the group control and stored with
    ' its first species; a second species joins the group; the control reads the group back with both.
    <Fact>
    Public Sub GroupControl_PlaceDateTwoSpecies_IsStoredAndReadBack()
        Dim Observer, Place As Guid
        Dim App = NewSession(Observer, Place)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using Host As New Form, G As New Gruppenbeobachtung With {.Dock = DockStyle.Fill}
                Host.Controls.Add(G)
                G.Application = App
                Host.Show()
                G.Group_AddNew()
                Assert.True(G.Group_IsNew)
                Dim Group = G.GUID_Group
                Field(Of NORNERIO.Standard.Controls.FilterTextBox)(G, "txtBeobachter").Value = Observer.ToString
                Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtDatum").Value = "01.05.2024"
                G.Set_GUID_Ort(Place.ToString, False, False)
                ' The species of each observation comes from the observation dialog; the group control holds the head data.
                G.BeobachtungGroupBasis.ID_Kategorie = clsEnums.eKategorie.Amphibien_Reptilien
                G.BeobachtungGroupBasis.ID_Art = 1001
                Dim ErrorMsg As String = ""
                Assert.True(G.Group_Store(False, ErrorMsg), ErrorMsg)
                ' The second species: a copy of the group's first observation with another species.
                Dim Second = New clsBeobachtung(App, G.GUID_Daten_BeobachtungGroupBasis).CopyBeobachtung()
                Second.ID_Art = 1002
                Assert.True(Second.Store(True))

                Using Reader As New Gruppenbeobachtung
                    Reader.Application = App
                    Reader.GUID_Group = Group
                    Assert.Equal(2, Reader.GUID_Daten.Count)
                    Dim Species = Reader.GUID_Daten.Select(Function(d) New clsBeobachtung(App, d)).ToList
                    Assert.Equal({1001, 1002}, Species.Select(Function(b) b.ID_Art).OrderBy(Function(a) a).ToArray)
                    For Each b In Species
                        Assert.Equal(Place, Guid.Parse(b.GUID_Ort))
                        Assert.Equal(Observer, Guid.Parse(b.GUID_Beobachter))
                        Assert.Equal(New DateTime(2024, 5, 1), b.Datum.Value.Date)
                    Next
                    Assert.Equal(Place, Guid.Parse(Reader.GUID_Ort))
                End Using
                ' In a geographic display system the shape info line is refreshed too (cleared: no shapefile is set).
                App.Optionen.ViewSettings.EPSG = 4326
                Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtShapeInfo").Value = "alt"
                G.RefreshDataFundpunkt(10.5, 52.3)
                Assert.Equal("", Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtShapeInfo").Value)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' Rule: a group without head data (no date, observer or place) is not stored; the control says why.
    <Fact>
    Public Sub GroupControl_WithoutHeadData_IsRefused()
        Dim Observer, Place As Guid
        Dim App = NewSession(Observer, Place)
        Using Host As New Form, G As New Gruppenbeobachtung With {.Dock = DockStyle.Fill}
            Host.Controls.Add(G)
            G.Application = App
            Host.Show()
            G.Group_AddNew()
            Dim ErrorMsg As String = ""
            Assert.False(G.Group_Store(False, ErrorMsg))
            Assert.Contains("Kopfdaten", ErrorMsg)
            Assert.Equal(0, CInt(App.Database.DCount("*", "tblDaten", "")))
        End Using
    End Sub

    ' Job: a group whose release (Herausgabe) and use (Verwendung) fields are left blank is stored; the blank fields
    ' count as 0 ("nothing chosen"), as HasData treats them.
    <Fact>
    Public Sub GroupControl_BlankReleaseAndUse_IsStored()
        Dim Observer, Place As Guid
        Dim App = NewSession(Observer, Place)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using Host As New Form, G As New Gruppenbeobachtung With {.Dock = DockStyle.Fill}
                Host.Controls.Add(G)
                G.Application = App
                Host.Show()
                G.Group_AddNew()
                Field(Of NORNERIO.Standard.Controls.FilterTextBox)(G, "txtBeobachter").Value = Observer.ToString
                Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtDatum").Value = "01.05.2024"
                G.Set_GUID_Ort(Place.ToString, False, False)
                G.BeobachtungGroupBasis.ID_Kategorie = clsEnums.eKategorie.Amphibien_Reptilien
                G.BeobachtungGroupBasis.ID_Art = 1001
                Field(Of NORNERIO.Standard.Controls.FilterTextBox)(G, "txtHerausgabe").Value = ""
                Field(Of NORNERIO.Standard.Controls.FilterTextBox)(G, "txtVerwendung").Value = ""
                Dim ErrorMsg As String = ""
                Assert.True(G.Group_Store(False, ErrorMsg), ErrorMsg)
                Dim Stored = New clsBeobachtung(App, G.GUID_Daten_BeobachtungGroupBasis)
                Assert.Equal(0, Stored.ID_Herausgabegenauigkeit)
                Assert.Equal(0, Stored.ID_Verwendung)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

End Class

' Tests for the Beobachtung entry control, each run against its own new PostgreSQL database.
' NewSession copies a project template into a freshly named database, connects a clsApplication to
' it, updates the schema, then seeds species 1001, an observer and a place. The observer and place
' GUIDs are handed back to the caller by reference. Each test hosts the control on a shown Form,
' sets Application, starts a new record with Beobachtung_AddNew, and then fills fields, stores the
' record or clicks buttons. Results are checked through the control, clsBeobachtung or the
' database.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009: entering an observation in the entry form (Beobachtung) on a PostgreSQL session.</summary>
Public Class Part009EntryTests

    ''' <summary>A new MultiBaseCS database with one species (1001), one observer and one place.</summary>
    Private Shared Function NewSession(ByRef Observer As Guid, ByRef Place As Guid) As clsApplication
        ' The random 8-character lowercase hex suffix keeps each run's database apart, and it
        ' stays valid as an unquoted identifier.
        Dim Name = "mbcs_p009e_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' CREATE DATABASE runs on the server connection from TestDb, because the new database
            ' does not exist yet.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Same server and credentials, with only the target database switched to the copy.
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Makes sure a MultiBaseCS table exists in the copy before the application connects to
            ' it.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' The schema update must succeed before seeding, so the inserts below land in the updated
        ' tables; a failure reports ErrorMsg.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Observer = Guid.NewGuid : Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Species 1001, observer Observer and place Place are the values the tests type into
            ' the form; all three inserts run as one command.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @a, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1);" &
                                           "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1);" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", Observer) : cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return App
    End Function

    ''' <summary>
    ''' Searches nested child controls by name and takes the first match; a missing name throws on
    ''' index 0.
    ''' </summary>
    Private Shared Function Field(Of T As Control)(B As Beobachtung, Name As String) As T
        Return CType(B.Controls.Find(Name, True)(0), T)
    End Function

    ' Job: a new observation is entered in the entry form (species, place, observer, date), saved and read back.
    <Fact>
    Public Sub EntryForm_NewObservation_IsStoredAndReadBack()
        Dim Observer, Place As Guid
        Dim App = NewSession(Observer, Place)
        ' The form takes dates as German users type them (dd.MM.yyyy).
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE, "01.05.2024" is read as 1 May 2024; the Finally block restores the previous
        ' culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using Host As New Form, B As New Beobachtung With {.Dock = DockStyle.Fill}
                Host.Controls.Add(B)
                B.Application = App
                Host.Show()
                B.Beobachtung_AddNew(clsEnums.eKategorie.Amphibien_Reptilien)
                Assert.True(B.Beobachtung_IsNew)
                Field(Of NORNERIO.Standard.Controls.FilterTextBox)(B, "txtArt").Value = "1001"
                Field(Of NORNERIO.Standard.Controls.FilterTextBox)(B, "txtBeobachter").Value = Observer.ToString
                Field(Of NORNERIO.Standard.Controls.Eingabe)(B, "txtDatum").Value = "01.05.2024"
                B.Set_GUID_Ort(Place.ToString, False, False)
                Dim ErrorMsg As String = ""
                Assert.True(B.Beobachtung_Store(False, ErrorMsg), ErrorMsg)
                ' A non-empty GUID_Daten is the key that the reload below uses.
                Assert.NotEqual("", B.GUID_Daten)

                ' Reads the record back through clsBeobachtung, not through the form, so the
                ' stored values themselves are checked.
                Dim Loaded As New clsBeobachtung(App, B.GUID_Daten)
                Assert.Equal(1001, Loaded.ID_Art)
                Assert.Equal(Observer, Guid.Parse(Loaded.GUID_Beobachter))
                Assert.Equal(Place, Guid.Parse(Loaded.GUID_Ort))
                ' Comparing only .Date ignores any time part stored with the date.
                Assert.Equal(New DateTime(2024, 5, 1), Loaded.Datum.Value.Date)
                ' The stored record with its species cleared is refused with the species message.
                Field(Of NORNERIO.Standard.Controls.FilterTextBox)(B, "txtArt").Value = ""
                Assert.False(B.Beobachtung_Store(False, ErrorMsg))
                ' ErrorMsg is reused, so this checks the text from the second store only.
                Assert.Contains("Artnamen", ErrorMsg)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' Rule: an observation without a species is not stored; the form reports why and the database stays empty.
    <Fact>
    Public Sub EntryForm_WithoutSpecies_IsRefusedWithMessage()
        Dim Observer, Place As Guid
        Dim App = NewSession(Observer, Place)
        Using Host As New Form, B As New Beobachtung With {.Dock = DockStyle.Fill}
            Host.Controls.Add(B)
            B.Application = App
            Host.Show()
            B.Beobachtung_AddNew(clsEnums.eKategorie.Amphibien_Reptilien)
            Field(Of NORNERIO.Standard.Controls.FilterTextBox)(B, "txtBeobachter").Value = Observer.ToString
            Dim ErrorMsg As String = ""
            Assert.False(B.Beobachtung_Store(False, ErrorMsg))
            Assert.NotEqual("", ErrorMsg)
            ' DCount with empty criteria counts every row of tblDaten, so 0 means the refused
            ' store wrote nothing.
            Assert.Equal(0, CInt(App.Database.DCount("*", "tblDaten", "")))
        End Using
    End Sub

    ' Job: the info buttons above the detail grid switch it between species and record information.
    <Fact>
    Public Sub EntryForm_InfoButtons_ShowSpeciesAndRecordInfo()
        Dim Observer, Place As Guid
        Dim App = NewSession(Observer, Place)
        Using Host As New Form, B As New Beobachtung With {.Dock = DockStyle.Fill}
            Host.Controls.Add(B)
            B.Application = App
            Host.Show()
            ' Passing ID_Art:=1001 preselects the seeded species, so no typing is needed before
            ' the info buttons are used.
            B.Beobachtung_AddNew(clsEnums.eKategorie.Amphibien_Reptilien, ID_Art:=1001)
            Dim Grid = Field(Of DataGridView)(B, "GridViewArt")
            ' The buttons are private, so reflection reads the instance field named with a leading
            ' underscore and casts it to a Krypton ButtonSpecAny.
            Dim Info = Function(Name As String) CType(GetType(Beobachtung).GetField("_" & Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(B), ComponentFactory.Krypton.Toolkit.ButtonSpecAny)
            ' Collects column 1 of every real row, skipping the grid's new-row placeholder, so
            ' each click's content can be compared.
            Dim Values = Function() Grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList
            Info("cmdInfoArt").PerformClick()
            Assert.Contains("Laubfrosch", Values())
            Info("cmdInfoBeobachtung").PerformClick()
            Assert.Equal(Beobachtung.eDetailModus.InfoBeobachtung, B.DetailModus)
            ' After the switch, the species name must no longer be among the grid values.
            Assert.DoesNotContain("Laubfrosch", Values())
        End Using
    End Sub

End Class

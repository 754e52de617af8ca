' Tests the species search dialog, both Habides+ export wizards, the place search and the origin
' dialog. Each runs against a fresh database holding two bird species. NewSession clones the
' template, updates the schema and inserts the species through the application's own connection.
' Invoke runs a non-public parameterless method and Field reads a property by name. Together they
' call handlers such as RefreshList and the OK handler in the order a user would trigger them.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 009: the species search dialog and the Habides+ wizard that uses it (001).</summary>
Public Class Part009SearchTests

    ''' <summary>A new project database with two birds (category Vögel): Amsel 2001, Kohlmeise 2002.</summary>
    Private Shared Function NewSession() As clsApplication
        ' A random suffix from a new GUID keeps each test's database distinct.
        Dim Name = "mbcs_p009s_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        For Each r In {({2001, "Turdus merula", "Amsel"}), ({2002, "Parus major", "Kohlmeise"})}
            ' The rows go through App.Database.OLEDBConnection, cast to NpgsqlConnection, so they
            ' are written on the connection the application already opened. The cast fails if that
            ' connection is not an Npgsql one.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (@id, @g, @code, @wiss, @de, 4)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
                cmd.Parameters.AddWithValue("id", r(0)) : cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                ' SystemCode is "4.0.0." plus the ID, for example "4.0.0.2001".
                ' SearchArt_FindsSpeciesByName expects this value back as Selected_Path.
                cmd.Parameters.AddWithValue("code", "4.0.0." & r(0)) : cmd.Parameters.AddWithValue("wiss", r(1)) : cmd.Parameters.AddWithValue("de", r(2))
                cmd.ExecuteNonQuery()
            End Using
        Next
        Return App
    End Function

    ''' <summary>
    ''' Finds only non-public instance methods and passes no arguments, so the target must take no
    ''' parameters. If the name is not found, GetMethod returns Nothing and the call throws.
    ''' </summary>
    Private Shared Sub Invoke(Target As Object, Method As String)
        Target.GetType.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, Nothing)
    End Sub

    ''' <summary>
    ''' Despite its name, this reads a property, public or not, not a field.
    ''' </summary>
    Private Shared Function Field(Target As Object, Name As String) As Object
        Return Target.GetType.GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).GetValue(Target)
    End Function

    ' Job: the user types part of a species name in the species search; the hit is listed and OK returns its ID.
    <Fact>
    Public Sub SearchArt_FindsSpeciesByName()
        Dim App = NewSession()
        Using F As New NORNERIO.MultiBaseCS.UserControls.frmSearchArt(App)
            F.Kategorie_Init = clsEnums.eKategorie.Voegel
            F.Show()
            ' RefreshForm runs after Show and after Kategorie_Init is set, so the dialog opens on
            ' the bird category.
            F.RefreshForm()
            ' The lower-case "amsel" must find "Amsel", so the search is expected to ignore case.
            CType(Field(F, "txtSuchwert"), NORNERIO.Standard.Controls.Eingabe).Value = "amsel"
            Invoke(F, "RefreshList")
            Invoke(F, "FormFooter_OKButtonClick")
            Assert.Equal(DialogResult.OK, F.DialogResult)
            ' Exactly one ID is expected, so Kohlmeise must not match the search value.
            Assert.Equal({2001}, F.Selected_ID_Arts.ToArray)
            Assert.Equal("4.0.0.2001", F.Selected_Path)
        End Using
    End Sub

    ' Job: in the Habides+ wizard a species is added to the species list and the list's clear button empties it.
    <Fact>
    Public Sub HabidesPlus_SpeciesAddAndClear()
        Dim App = NewSession()
        Using F As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportHabidesPlus(App)
            F.Show()
            ' AddListItem takes the species ID as text. IDs_Art then reports it back as the
            ' integer 2001.
            F.AddListItem(NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportHabidesPlus.eListType.Species, "2001")
            Dim List = CType(Field(F, "lstSpecies"), NORNERIO.Standard.Controls.DevEx.ListBoxEx)
            Assert.Equal(1, List.Items.Count)
            Assert.Equal({2001}, F.IDs_Art.ToArray)
            ' SpeciesLeeren is expected to empty both the ID collection and the visible list box.
            Invoke(F, "SpeciesLeeren")
            Assert.Empty(F.IDs_Art)
            Assert.Equal(0, List.Items.Count)
        End Using
    End Sub

    ' Job: the Habides+ export wizard the program opens (root form): a species goes into its list, the remove button takes
    ' the selected one out again and the clear button empties the list.
    <Fact>
    Public Sub HabidesPlusWizard_SpeciesRemoveAndClearButtons()
        Dim App = NewSession()
        ' This wizard lives in the Assistents namespace itself and shows its list in a
        ' KryptonListBox, not the DevEx ListBoxEx used above.
        Using F As New NORNERIO.MultiBaseCS.Assistents.frmAssiExportHabidesPlus(App)
            F.Show()
            F.AddListItem(NORNERIO.MultiBaseCS.Assistents.frmAssiExportHabidesPlus.eListType.Species, "2001")
            F.AddListItem(NORNERIO.MultiBaseCS.Assistents.frmAssiExportHabidesPlus.eListType.Species, "2002")
            Dim List = CType(Field(F, "lstSpecies"), ComponentFactory.Krypton.Toolkit.KryptonListBox)
            Assert.Equal(2, List.Items.Count)
            ' Each list item's ShortText is read by late binding with CallByName. It joins the
            ' scientific and German names, for example "Turdus merula / Amsel".
            Assert.Contains("Turdus merula / Amsel", List.Items.Cast(Of Object).Select(Function(i) CStr(CallByName(i, "ShortText", CallType.Get))))
            List.SelectedIndex = 0
            ' The remove button acts on the selected entry, so index 0 is selected first. One of
            ' the two species must remain afterwards.
            CType(Field(F, "cmdRemoveSpecies"), ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup).PerformClick()
            Assert.Equal(1, F.IDs_Art.Count)
            Assert.Equal(1, List.Items.Count)
            CType(Field(F, "cmdClearSpecies"), ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup).PerformClick()
            Assert.Empty(F.IDs_Art)
            Assert.Equal(0, List.Items.Count)
        End Using
    End Sub

    ' Job: the place search lists the place whose name the user types and hands back its GUID.
    <Fact>
    Public Sub SearchOrte_FindsPlaceByName()
        Dim App = NewSession()
        Dim Teich = Guid.NewGuid
        ' Two places are seeded, and only "Teich am Wald" contains the query text "teich".
        For Each r In {({Teich, "Teich am Wald"}), ({Guid.NewGuid, "Wiese"})}
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @n, 0, 0, 0, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
                cmd.Parameters.AddWithValue("o", r(0)) : cmd.Parameters.AddWithValue("n", r(1))
                cmd.ExecuteNonQuery()
            End Using
        Next
        Using F As New NORNERIO.MultiBaseCS.UserControls.frmSearchOrte(App)
            F.Show()
            CType(Field(F, "txtQuery"), ComponentFactory.Krypton.Toolkit.KryptonTextBox).Text = "teich"
            Invoke(F, "RefreshData")
            ' Both sides pass through Guid, so a difference in braces or letter case in
            ' Selected_GUID_Ort does not fail the comparison.
            Assert.Equal(Teich.ToString, Guid.Parse(F.Selected_GUID_Ort).ToString)
            Assert.Single(F.Selected_GUIDs_Ort)
        End Using
    End Sub

    ' Job: a new origin (Herkunft) is entered in its master-data dialog and stored.
    <Fact>
    Public Sub EditHerkunft_StoresNewOrigin()
        Dim App = NewSession()
        Using F As New NORNERIO.MultiBaseCS.Forms.frmEditHerkunft With {.Application = App}
            F.Show()
            CType(Field(F, "txtHerkunft"), NORNERIO.Standard.Controls.Eingabe).Value = "Kartierung Teiche 2024"
            ' Store is non-public and is called with one argument, False. Its Boolean result must
            ' be True.
            Assert.True(CBool(F.GetType.GetMethod("Store", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, {False})))
            ' A positive ID_Herkunft shows the new row received its key.
            Assert.True(F.ID_Herkunft > 0)
        End Using
        ' The stored text is looked up again through the application's DLookup, separately from
        ' the dialog.
        Assert.Equal("Kartierung Teiche 2024", CStr(App.Database.DLookup("Herkunft", "tblHerkunft", "Herkunft='Kartierung Teiche 2024'")))
    End Sub

End Class

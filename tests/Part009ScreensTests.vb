' Tests two screens, each against its own PostgreSQL database cloned from the project template. A
' test calls NewSession to create and connect that database, seeds rows with Execute, and then
' drives the screen. It checks either the row stored in tblGeometrie or the state the control
' reports. Private controls and handlers are reached by reflection: Member reads a named instance
' property, public or not, and the OK handler is invoked directly rather than clicked. Each test
' builds a separate database, so no test sees another's rows.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009 left-out screens brought in: the beaver-territory item dialog and the species combo.</summary>
Public Class Part009ScreensTests

    ''' <summary>
    ''' The database name is the prefix plus eight hex digits of a new GUID, so repeated or parallel
    ''' runs get distinct databases. Cs is handed back by reference so the test can read and write
    ''' tables directly.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_p009s_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' CREATE DATABASE takes no bound parameters, so the name is concatenated in. It holds
            ' only the prefix and hex digits, so it needs no quoting.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The MultiBaseCS table is created on a separate connection before the application
            ' connects. UpdateDataBase then brings the schema up to date.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' ErrorMsg is passed as the assertion message, so a failed schema update shows the reason.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values As Object())
        Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand(Sql, c)
            c.Open()
            For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Looks up an instance property by name, whether public or not, and casts its value to T. If
    ''' no such property exists, GetProperty returns Nothing and the call throws.
    ''' </summary>
    Private Shared Function Member(Of T)(Owner As Object, Name As String) As T
        Return CType(Owner.GetType.GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Owner), T)
    End Function

    ' Job: a beaver-territory item opened from the Erweiterungen page's item list (EditItem) is edited in
    ' DevEx.frmEditBiberrevierItem; OK stores name, number and detail type of the place.
    <Fact>
    Public Sub BiberrevierItem_OK_StoresPlace()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Place = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@p0, 'Burg alt', 0, 0, 0, 1);" &
                    "INSERT INTO tblUserRefList (ID_URef, ID_UF, ItemValue, Flag_Visible, Flag_Deleted) VALUES (9701, 97, 'Biberburg', 1, 0), (9702, 97, 'Biberdamm', 1, 0)", Place)
        Using F As New DevEx.frmEditBiberrevierItem(App, New clsOrt(App, Place.ToString, False), False)
            F.Show()
            ' Member(Of Object) yields Object, so .Value is resolved by late binding at run time.
            Member(Of Object)(F, "txtOrtsbezeichnung").Value = "Biberburg am Mühlgraben"
            Member(Of Object)(F, "txtNummer").Value = "B-17"
            ' The detail field is given 9702 as text, the ID of the seeded 'Biberdamm' list row
            ' rather than 'Biberburg'.
            Member(Of Object)(F, "txtBiberrevierdetail").Value = "9702"
            ' The OK handler has no parameters, so Invoke gets Nothing as its argument array.
            GetType(DevEx.frmEditBiberrevierItem).GetMethod("FormFooter_OKButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
            Assert.Equal(DialogResult.OK, F.DialogResult)
        End Using
        Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT Ortsbezeichnung, Nummer, ID_Biberrevierdetail FROM tblGeometrie WHERE GUID_Ort=@o", c)
            c.Open()
            cmd.Parameters.AddWithValue("o", Place)
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                ' The integer ID_Biberrevierdetail is read back through CStr, so 9702 compares
                ' equal to "9702".
                Assert.Equal({"Biberburg am Mühlgraben", "B-17", "9702"}, {CStr(r(0)), CStr(r(1)), CStr(r(2))})
            End Using
        End Using
    End Sub

    ' Job: the species combo (Combo_Art) lists the species of one category and reports the chosen species.
    <Fact>
    Public Sub ComboArt_ListsCategory_ReportsSelection()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Autor, Art_Deutsch, ID_Kategorie) VALUES " &
                    "(1001, @p0, '1.0.0.1001', 'Hyla arborea', 'Laurenti, 1768', 'Laubfrosch', 5), (1002, @p1, '1.0.0.1002', 'Castor fiber', 'Linnaeus, 1758', 'Biber', 6)", Guid.NewGuid, Guid.NewGuid)
        ' Category 5 is the one the Hyla row carries. Castor fiber has category 6 and must not
        ' appear.
        Using F As New Form, C As New Combo_Art With {.Application = App, .Kategorie = CType(5, clsEnums.eKategorie)}
            F.Controls.Add(C)
            F.Show()
            ' The display mode is set before RefreshCombo, so each item text is the scientific
            ' name followed by the author.
            App.Optionen.Options.ArtDisplayModus = clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
            C.RefreshCombo()
            Dim Box = Member(Of ComboBox)(C, "cboArt")
            Dim Items = Box.Items.Cast(Of ListViewItem).ToList
            ' The texts are sorted so the assertion does not depend on list order. "-" sorts
            ' before "H", so the empty-choice entry comes first.
            Assert.Equal({"- keine Auswahl -", "Hyla arborea Laurenti, 1768"}, Items.Select(Function(i) i.Text).OrderBy(Function(s) s).ToArray)
            Dim Changed = 0
            ' The handler is attached after RefreshCombo, so only the selection below is counted,
            ' and it must raise the event exactly once.
            AddHandler C.ArtChanged, Sub() Changed += 1
            Box.SelectedItem = Items.First(Function(i) i.Text.StartsWith("Hyla"))
            Assert.Equal(1, Changed)
            Assert.Equal(1001, C.Selected_ID_Art)
        End Using
    End Sub
End Class

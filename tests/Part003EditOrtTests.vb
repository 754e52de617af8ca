' Builds a fresh PostgreSQL database from the project template, lets the program bring it up to
' date and inserts one place row directly. It then opens frmEditOrt on that place, checks the name
' it shows, types a new name, runs the form's private OK handler by reflection and reads the place
' back through a new clsOrt.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 003 place edit dialog (frmEditOrt) on a small PostgreSQL project database.</summary>
Public Class Part003EditOrtTests

    ' Job: a place renamed in frmEditOrt and confirmed with OK is stored and read back.
    <Fact>
    Public Sub EditOrt_RenamedPlace_IsStored()
        ' Eight hex characters of a new GUID in "N" format give a fresh name such as
        ' mbcs_p003o_3f9a0c1e. It holds only letters, digits and underscores, so it can go
        ' unquoted into CREATE DATABASE.
        Dim Name = "mbcs_p003o_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' This runs on a connection to the server's configured database, since the new one
            ' does not exist yet. TEMPLATE copies the project template.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' The server and credentials stay the same; only the database changes to the new one.
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Dim Ort = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' ErrorMsg is the assertion message, so a failed update shows the program's reason.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The row is written outside the program, so the dialog must read a row it did not
            ' write itself.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Teich alt', 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("o", Ort) : cmd.ExecuteNonQuery()
            End Using
        End Using
        Using F As New NORNERIO.MultiBaseCS.Forms.frmEditOrt(App, Ort.ToString)
            F.Application = App
            ' The form is shown before its field is read, and by then the field must hold the
            ' stored name.
            F.Show()
            Dim Txt = CType(F.Controls.Find("txtOrtsbezeichnung", True)(0), NORNERIO.Standard.Controls.Eingabe)
            Assert.Equal("Teich alt", Txt.Value)
            Txt.Value = "Teich neu"
            ' The private OK handler is invoked with no arguments instead of a button click. It
            ' must store the change before the Using block disposes the form.
            GetType(NORNERIO.MultiBaseCS.Forms.frmEditOrt).GetMethod("FormFooter_OKButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
        End Using
        ' A separate clsOrt is built from the same GUID string and reads the name back,
        ' independent of the form.
        Assert.Equal("Teich neu", New clsOrt(App, Ort.ToString).Ortsbezeichnung)
    End Sub
End Class

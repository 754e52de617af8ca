' Drives the label-printing page of the main window, each test against a freshly created
' PostgreSQL database, with the same Start routine as the other page tests. One test seeds a
' species and an observation and adds the observation to the page. It then answers the save dialog
' from a timer so that SavePDF writes a file, whose page count is read back with iTextSharp. The
' other test runs the add-label ribbon command as the page's first action and inspects the grid.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the label module (ctlEtiketten) of the main window.</summary>
Public Class Part003LabelTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (see Part003Tests).</summary>
    Private Shared Function Start(ByRef Cs As String) As frmMain
        ' Same setup as the group-page tests except for the database name prefix. It copies the
        ' project template, points an ini file at the copy for the length of startup, and sets and
        ' then restores the registry flags.
        Dim Name = "mbcs_p003l_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: the Etiketten module opens from the main window's module selection, takes the label of an observation of the
    ' database (genus, species, author, place) and writes the labels as a PDF file (save dialog answered with its default name).
    <Fact>
    Public Sub EtikettenModule_ObservationLabel_IsWrittenAsPdf()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Daten = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Species 2001 of category 7 with an author, and one observation of it with a place
            ' name, give the label its genus, species, author and place.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, Autor, ID_Kategorie) VALUES (2001, @a, '7.0.0.2001', 'Amanita muscaria', 'Fliegenpilz', '(L.) Lam.', 7);" &
                                           "INSERT INTO tblDaten (ID_Daten, GUID_Daten, ID_Art, Ortsbezeichnung) VALUES (1, @d, 2001, 'Buchenwald')", c)
                cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("d", Daten)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The output goes to its own temporary folder, which Finally deletes.
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_p003l_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        Dim Seen As New List(Of String)
        ' The timer polls every 200 ms for the most recently opened visible modal form. The first
        ' form seen gets its AcceptButton clicked, and any later form, or a first form without an
        ' AcceptButton, is closed. Each form's type name is recorded for the failure message.
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Return
                                    Seen.Add(f.GetType.Name)
                                    If Seen.Count = 1 AndAlso f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick() Else f.Close()
                                End Sub
        Try
            Main.Show()
            ' The module entry is looked up by a Name equal to the enum member's name, among the
            ' direct dropdown entries of each top-level menu. PerformClick then goes through the
            ' real menu path.
            Dim Item = Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).
                             First(Function(m) m.Name = clsEnums.eMenuConstants.cMenu_Modulauswahl_Etikettendruck.ToString)
            Item.PerformClick()
            Dim Page = Assert.IsType(Of ctlEtiketten)(Main.Page)
            Assert.True(Page.Visible)

            Page.Add_GUID_Daten(Daten.ToString)
            Assert.Equal(1, Page.Count)
            Dim App = Main.Application
            ' A previous save path inside Folder is stored first. The test expects the new file in
            ' that same folder, but as MultiBaseCS-Etiketten.pdf rather than under the stored file
            ' name.
            App.NetObjects.Registry.Save34uFormSetting(App.Version.AppTitle, "Forms.ctlEtiketten", "LastSavePDFFile", IO.Path.Combine(Folder, "alt.pdf"))
            Answer.Start()
            Page.SavePDF()
            Answer.Stop()

            Dim Pdf = IO.Path.Combine(Folder, "MultiBaseCS-Etiketten.pdf")
            ' The failure message lists the dialogs the timer saw, to show what was answered when
            ' no file appears.
            Assert.True(IO.File.Exists(Pdf), String.Join(", ", Seen))
            Dim Reader As New iTextSharp.text.pdf.PdfReader(Pdf)
            Assert.Equal(1, Reader.NumberOfPages)
            ' Closing the reader releases the file before Finally deletes the folder.
            Reader.Close()
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: on a new database the Etiketten page opened from the module selection takes AddEtikett as its first command:
    ' an empty label row with Anzahl 1 in its grid and in the collection, no exception.
    <Fact>
    Public Sub EtikettenModule_AddEtikettFirst_AddsRowWithAnzahl1()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Etikettendruck)
            Dim Page = Assert.IsType(Of ctlEtiketten)(Main.Page)
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Etiketten_AddEtikett))
            Assert.Equal(1, Page.Count)
            ' Single requires exactly one grid of that name and type on the page.
            Dim Grid = Page.Controls.Find("GridGroupingControl", True).OfType(Of NORNERIO.Standard.Controls.GridGroupingEx).Single
            Assert.Equal(1, Grid.Table.Records.Count)
            Assert.Equal(1, CInt(Grid.Table.Records(0).GetValue("Anzahl")))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009: the observation list (Beobachtungen_List) the module Liste shows.</summary>
Public Class Part009ListTests

    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_p009l_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ''' <summary>A session whose database holds three observations, of species 1, 1 and 2.</summary>
    Friend Shared Function SessionWithObservations() As clsApplication
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each Art In {1, 1, 2}
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art) VALUES (@g, @a)", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("a", Art) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return App
    End Function

    Friend Shared Function Rows(L As Beobachtungen_List) As Integer
        Return CType(L.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx).Table.Records.Count
    End Function

    ''' <summary>
    ''' The hit count the list starts after loading runs on the session's connection; the next query waits
    ''' for it (PostgreSQL runs one command per connection at a time), as the user sees the count first.
    ''' </summary>
    Private Shared Function CountDone(L As Beobachtungen_List) As String
        Dim Until = Now.AddSeconds(30)
        Do While L.TrefferText = "" AndAlso Now < Until
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return L.TrefferText
    End Function

    ' Job (ctlListe filtering): the list shows the observations of the database; a user filter narrows it.
    <Fact>
    Public Sub BeobachtungenList_LoadsObservations_UserFilterReducesThem()
        Dim App = SessionWithObservations()
        Using F As New Form, L As New Beobachtungen_List With {.Dock = DockStyle.Fill}
            F.Controls.Add(L)
            L.Application = App
            F.Show()
            Assert.True(L.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
            Assert.Equal(3, Rows(L))
            Assert.Equal("3 Beobachtungen", CountDone(L))
            Assert.True(L.SetFilter(clsBeobachtungenList.eFilterModus.BenutzerSQL, "tblDaten.ID_Art=2", NoMessage:=True))
            Assert.Equal(1, Rows(L))
            CountDone(L)
            ' A filter without hits is refused quietly and leaves the list as it was.
            Assert.False(L.SetFilter(clsBeobachtungenList.eFilterModus.BenutzerSQL, "tblDaten.ID_Art=3", NoMessage:=True))
            Assert.Equal(1, Rows(L))
        End Using
    End Sub

    ' Job (list menu "Duplikate löschen"): a selection sent to the database in several batches keeps one record of each
    ' duplicate group (a group met by two batches had its kept record moved to the recycle bin too).
    <Fact>
    Public Sub DuplikateDelete_SelectionInSeveralBatches_KeepsOneRecordOfGroup()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Group = {Guid.NewGuid, Guid.NewGuid}
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each g In Group
                Using cmd As New NpgsqlCommand("INSERT INTO tblDatenDuplikate (GUID_Daten, ID_User, ID_Duplikat) VALUES (@g, @u, 7)", c)
                    cmd.Parameters.AddWithValue("g", g) : cmd.Parameters.AddWithValue("u", App.User.ID_User) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim Moved As New List(Of String)
        Using F As New Form, L As New Beobachtungen_List With {.Dock = DockStyle.Fill}
            F.Controls.Add(L)
            L.Application = App
            AddHandler L.MoveItemsToBasket, Sub(GUIDs As List(Of String)) Moved.AddRange(GUIDs)
            ' MaxQueryLength 1 sends each selected record in a batch of its own.
            Dim Selection As New NORNERIO.ZalveLia.BaseClasses.clsGUIDCollection(App, Group.Select(Function(g) g.ToString).ToList) With {.MaxQueryLength = 1}
            ' The question "... in den Papierkorb verschieben?" is answered with Yes.
            Using T As New Timer With {.Interval = 200}
                AddHandler T.Tick, Sub()
                                       For Each m In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox) AndAlso x.Visible).ToList()
                                           Dim Yes = m.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse {"YES", "JA"}.Contains(b.Text.Replace("&", "").ToUpper))
                                           If Yes IsNot Nothing Then Yes.PerformClick() Else m.Close()
                                       Next
                                   End Sub
                T.Start()
                GetType(Beobachtungen_List).GetMethod("Duplikate_Delete", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(L, {Selection})
            End Using
        End Using
        Assert.Equal(1, Moved.Count)
    End Sub

    ' Job: the module selection "file manager" in the main window shows the file manager page with the files of the database.
    <Fact>
    Public Sub MainWindow_ModuleFileManager_ListsFilesOfDatabase()
        Dim Main = StartMain()
        Try
            Main.Show()
            Assert.True(New clsFile(Main.Application) With {.FileName = "plan.pdf", .FileExtension = ".pdf"}.Store())
            Dim Item = Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).
                           First(Function(m) m.Name = clsEnums.eMenuConstants.cMenu_Modulauswahl_FileManager.ToString)
            Item.PerformClick()
            Dim Page = Assert.IsType(Of FileManager)(Main.Page)
            Assert.Equal(1, Page.NumRows)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job (file manager "edit file data"): the dialog shows the file's data; Apply stores the edited values.
    <Fact>
    Public Sub EditFile_Apply_StoresEditedValues()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim oNew As New clsFile(App) With {.FileName = "plan.pdf", .FileExtension = ".pdf", .Autor = "Meier"}
        Assert.True(oNew.Store())
        Using F As New frmEditFile With {.GUID_File = oNew.GUID_File}
            F.Application = App
            F.Show()
            Dim Field = Function(n As String) CType(F.Controls.Find(n, True)(0), NORNERIO.Standard.Controls.Eingabe)
            Assert.Equal("Meier", Field("txtAutor").Value)
            Field("txtAutor").Value = "Schulz"
            Field("txtTitel").Value = "Lageplan"
            CType(F.Controls.Find("cmdApply", True)(0), Button).PerformClick()
        End Using
        Dim oFile As New clsFile(App, oNew.GUID_File)
        Assert.Equal("Schulz", oFile.Autor)
        Assert.Equal("Lageplan", oFile.Titel)
    End Sub

    ''' <summary>Starts the main program on a new database as Part003Tests does (admin INI, no splash, no connection dialog).</summary>
    Private Shared Function StartMain() As NORNERIO.MultiBaseCS.Forms.frmMain
        Dim Name = "mbcs_p009l_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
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
                Return NORNERIO.MultiBaseCS.Forms.clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

End Class

' These tests start the program on a new PostgreSQL database cloned from the project template and
' open the places page over places inserted into tblGeometrie. They then drive its editing,
' filtering and query-builder code, and the creation of map templates for the map export, through
' reflection and controls found by name. StartMain builds the database, a temporary admin ini and
' the registry flags that skip startup dialogs. OpenPlaces adds the places and shows them as a
' list. Call_ reaches non-public handlers, and ListedPlaces reads back the grid's rows. Each test
' closes and disposes the main window in its Finally block.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: editing place data (clsEditDataOrt / frmEditDataOrt) and the query builder (DevEx.frmQueryBuilder) on the
''' places page, and map templates (frmCreateTemplate) for the map export.</summary>
Public Class Part003PlacesEditTests

    ''' <summary>
    ''' Returns the started main window and hands back the new database's connection string through
    ''' Cs.
    ''' </summary>
    Private Shared Function StartMain(ByRef Cs As String) As frmMain
        ' Guid "N" format gives lowercase hex digits, so the name stays a valid unquoted
        ' identifier where it is concatenated into CREATE DATABASE below.
        Dim Name = "mbcs_p003pe_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Same server and credentials as the test connection, only the database switched to the
        ' clone.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        ' The session reads its connection from this ini in the folder that becomes AppPath, as
        ' "Provider=NPGSQL;" followed by the Npgsql connection string.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' Keeps the previous values, Nothing where a flag was absent, so the Finally block can
            ' restore the machine's state.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                ' Finally runs only after StartSession returns, so the ini folder and the flags
                ' are gone once the test uses the window; whatever startup needs from them must be
                ' read during StartSession.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A flag that did not exist before is deleted rather than set, leaving the key
                    ' as it was found.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ''' <summary>Main window with the places page shown as list, on a database holding the given places.</summary>
    Private Shared Function OpenPlaces(ByRef Main As frmMain, ByRef Cs As String, ParamArray Places() As String) As ctlOrteUndGebiete
        Main = StartMain(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each p In Places
                ' Each place gets a fresh GUID and only its name; the flags are zeroed and
                ' Geometrietyp is fixed at 1.
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @n, 0, 0, 0, 1)", c)
                    cmd.Parameters.AddWithValue("o", Guid.NewGuid) : cmd.Parameters.AddWithValue("n", p) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' The window is shown before switching modules so that the page is created and hosted.
        Main.Show()
        Main.ShowModule(ShortcutBar.eModule.Orte)
        Dim Page = Assert.IsType(Of ctlOrteUndGebiete)(Main.Page)
        ' List display plus RefreshList makes the grid load the rows inserted above.
        Page.DisplayType = clsEnums.eOrteDisplayType.List
        Page.RefreshList()
        Return Page
    End Function

    ''' <summary>
    ''' Looks the method up by name alone, public or not. An overloaded name makes GetMethod throw,
    ''' and a missing one leaves Nothing, which fails at Invoke. Args must match the target's
    ''' parameter list.
    ''' </summary>
    Private Shared Function Call_(Target As Object, Name As String, ParamArray Args() As Object) As Object
        Return Target.GetType.GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(Target, Args)
    End Function

    Private Shared Function ListedPlaces(Page As ctlOrteUndGebiete) As String()
        ' Takes the first control named Gebiete_List anywhere in the page, then the first grid
        ' inside it; either Find returning nothing throws at (0).
        Dim Grid = CType(Page.Controls.Find("Gebiete_List", True)(0).Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
        ' Names come back in the grid's record order, so assertions on arrays also check that
        ' order.
        Return Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Ortsbezeichnung"))).ToArray
    End Function

    ' Job: a place's field edited from the places page (its EditItems handler, clsEditDataOrt with a value given) is saved.
    <Fact>
    Public Sub PlacesPage_EditItems_SavesFieldOfPlace()
        Dim Main As frmMain = Nothing, Cs As String = Nothing
        Try
            Dim Page = OpenPlaces(Main, Cs, "Teich am Wald")
            Dim G As Guid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Only one place exists, so ExecuteScalar yields its GUID.
                Using cmd As New NpgsqlCommand("SELECT GUID_Ort FROM tblGeometrie", c) : G = CType(cmd.ExecuteScalar, Guid) : End Using
                Main.Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4   ' a guest may edit no place
                ' The GUID is passed in braces, the form the page's list hands to its handler; the
                ' value "Am Bach" goes into the Bemerkung field in Daten mode.
                Call_(Page, "Gebiete_List_EditItems", New List(Of String) From {"{" & G.ToString & "}"}, clsEnums.eEditDataModeOrte.Daten,
                      "Am Bach", clsEnums.eEditDataFieldOrte.Bemerkung, False)
                Using cmd As New NpgsqlCommand("SELECT Bemerkung FROM tblGeometrie WHERE GUID_Ort=@o", c)
                    cmd.Parameters.AddWithValue("o", G)
                    Assert.Equal("Am Bach", CStr(cmd.ExecuteScalar))
                End Using
            End Using
        Finally
            Main?.Close() : Main?.Dispose()
        End Try
    End Sub

    ' The Regionen filter of the places page flags the region's places through clsEditDataOrt (FilterOn); filtering on the flag lists only them.
    <Fact>
    Public Sub EditDataOrt_FilterOn_FlagsPlacesForListFilter()
        Dim Main As frmMain = Nothing, Cs As String = Nothing
        Try
            Dim Page = OpenPlaces(Main, Cs, "Teich am Wald", "Wiese")
            Dim G As Guid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Wiese is the second of two places, so a list holding only Wiese shows the flag,
                ' not insertion order, decided it.
                Using cmd As New NpgsqlCommand("SELECT GUID_Ort FROM tblGeometrie WHERE Ortsbezeichnung='Wiese'", c) : G = CType(cmd.ExecuteScalar, Guid) : End Using
            End Using
            Main.Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4
            Dim E As New clsEditDataOrt With {.Application = Main.Application, .GUIDs_Ort = New List(Of String) From {"{" & G.ToString & "}"},
                                              .EditMode = clsEnums.eEditDataModeOrte.FilterOn}
            ' EditData returning True means the flags were written; the list filter that follows
            ' selects on tblFilterOrte.Flag_Filter=1.
            Assert.True(E.EditData)
            Assert.True(CType(Page.Controls.Find("Gebiete_List", True)(0), Gebiete_List).SetFilter("tblFilterOrte.Flag_Filter=1"))
            Assert.Equal({"Wiese"}, ListedPlaces(Page))
        Finally
            Main?.Close() : Main?.Dispose()
        End Try
    End Sub

    ' Job: a query built in the query builder (its criteria and its OK) filters the places list the way the page applies it.
    <Fact>
    Public Sub QueryBuilder_ResultQuery_FiltersPlacesList()
        Dim Main As frmMain = Nothing, Cs As String = Nothing
        Try
            Dim Page = OpenPlaces(Main, Cs, "Teich am Wald", "Teich am Hof", "Wiese")
            ' Baseline of three, so the single row later proves the query narrowed the list.
            Assert.Equal(3, ListedPlaces(Page).Length)
            Using Q As New NORNERIO.MultiBaseCS.Forms.DevEx.frmQueryBuilder
                Q.Application = Main.Application
                Q.FilterEntity = clsEnums.eFilterEntity.OrteUndGebiete
                ' The criterion carries its finished SQL. LIKE '%Wald' keeps names ending in Wald:
                ' "Teich am Wald" matches, "Teich am Hof" and "Wiese" do not.
                Call_(Q, "FilterItems_Add_Int", New clsQueryBuilderItem With {.GUID_Item = "{" & Guid.NewGuid.ToString & "}", .FieldName = "Ortsbezeichnung",
                      .Relation = "LIKE", .Query = "tblGeometrie.Ortsbezeichnung LIKE '%Wald'", .FilterType = clsFilterFields.eFilterType.Orte_Standard})
                Call_(Q, "FormFooter_OKButtonClick")
                Assert.Equal(DialogResult.OK, Q.DialogResult)
                ' The page puts the query into the list's filter bar (WHERE ...); applying the bar hands the condition to the list.
                Dim List = CType(Page.Controls.Find("Gebiete_List", True)(0), Gebiete_List)
                List.SetFilterText(Q.ResultQuery)
                ' Substring(5) drops the five characters of the leading "WHERE"; Trim removes the
                ' space after it, leaving "tblGeometrie.Ortsbezeichnung LIKE '%Wald'".
                Assert.True(List.SetFilter(List.FilterText.Substring(5).Trim))
            End Using
            Assert.Equal({"Teich am Wald"}, ListedPlaces(Page))
        Finally
            Main?.Close() : Main?.Dispose()
        End Try
    End Sub

    ' Job: the batch edit of places (frmEditDataOrt) opened on a text field (here the number) shows the places' current
    ' value in its text box, the box it saves from.
    <Fact>
    Public Sub EditDataOrt_TextField_ShowsCurrentValue()
        Dim Main As frmMain = Nothing, Cs As String = Nothing
        Try
            OpenPlaces(Main, Cs, "Teich am Wald")
            Dim G As Guid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Sets the number on every row, here the only one, so the form has a known value
                ' to show.
                Using cmd As New NpgsqlCommand("UPDATE tblGeometrie SET Nummer='N7'", c) : cmd.ExecuteNonQuery() : End Using
                Using cmd As New NpgsqlCommand("SELECT GUID_Ort FROM tblGeometrie", c) : G = CType(cmd.ExecuteScalar, Guid) : End Using
            End Using
            Using F As New frmEditDataOrt With {.Application = Main.Application, .Init_EditDataField = clsEnums.eEditDataFieldOrte.Nummer}
                F.Add_GUID_Ort("{" & G.ToString & "}")
                F.Show()
                ' FillFields is invoked directly after the form is shown, and the text box is read
                ' afterwards.
                Call_(F, "FillFields")
                Assert.Equal("N7", CType(F.Controls.Find("txtWertText", True)(0), NORNERIO.Standard.Controls.Eingabe).Value)
            End Using
        Finally
            Main?.Close() : Main?.Dispose()
        End Try
    End Sub

    ' Job: a template created with frmCreateTemplate from a georeferenced image is listed by the map export wizard.
    <Fact>
    Public Sub CreateTemplate_IsListedByMapExport()
        Dim Main As frmMain = Nothing, Cs As String = Nothing, Xml As String = Nothing
        ' Base path without extension, shared by the image and its world file so they pair up by
        ' name.
        Dim Img = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_test_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Try
            Main = StartMain(Cs)
            Using b As New Bitmap(200, 100)
                b.Save(Img & ".png", Drawing.Imaging.ImageFormat.Png)
            End Using
            ' World file lines: pixel width 0.01, two rotation terms 0, pixel height −0.01 (rows
            ' run south), then 10 and 51 for the top-left pixel. The 200×100 image thus spans x 10
            ' to 12 and y 51 down to 50.
            IO.File.WriteAllText(Img & ".pgw", "0.01" & vbLf & "0" & vbLf & "0" & vbLf & "-0.01" & vbLf & "10" & vbLf & "51" & vbLf)
            ' A random title lets Assert.Contains find this template among any others listed.
            Dim Title = "Vorlage " & Guid.NewGuid.ToString("N").Substring(0, 6)
            Using F As New frmCreateTemplate(Main.Application)
                F.Show()
                CType(F.Controls.Find("txtBezeichnung", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = Title
                CType(F.Controls.Find("txtImageFile", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = Img & ".png"
                Call_(F, "FormFooter_OKButtonClick")
                Assert.Equal(DialogResult.OK, F.DialogResult)
                ' The XML path is read while the form still exists; the cleanup in Finally needs
                ' it.
                Xml = F.XML_TemplateFile
            End Using
            Assert.True(IO.File.Exists(Xml))
            Using W As New NORNERIO.MultiBaseCS.Assistents.frmAssiExportMap(Main.Application)
                Dim Items As IEnumerable = CObj(W.Controls.Find("lstTemplates", True)(0)).Items
                Assert.Contains(Title, Items.Cast(Of ListViewItem).Select(Function(x) x.Text))
                ' The preview must keep the bitmap's 200×100 size.
                Assert.Equal(New Size(200, 100), CType(W.Controls.Find("picTemplate", True)(0), PictureBox).Image.Size)
            End Using
        Finally
            Main?.Close() : Main?.Dispose()
            ' The wildcard on the base name removes both the png and the pgw.
            For Each f In IO.Directory.GetFiles(IO.Path.GetTempPath, IO.Path.GetFileName(Img) & ".*") : IO.File.Delete(f) : Next
            ' Removes the whole folder the template XML was written to, along with everything in
            ' it.
            If Xml IsNot Nothing Then IO.Directory.Delete(IO.Path.GetDirectoryName(Xml), True)
        End Try
    End Sub

End Class

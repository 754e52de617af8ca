' Tests root user controls against a fresh database each: the module navigator, correction lists
' and panels, place and FFH place lists, add-in pages, the bulk-edit literature link, files and
' the column dialog. A test seeds rows with plain Npgsql commands, sets the control's properties,
' reloads it, and compares grid records or item lists. Name lists are sorted first so grid order
' is not asserted. The two navigator tests record events in instance fields. xUnit builds a new
' class instance for each test, so those fields start fresh each time.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009 (root controls): the module navigator the main window hosts.</summary>
Public Class Part009Tests

    ''' <summary>
    ''' Passes Nothing for the ByRef connection string. The string the overload sets is discarded.
    ''' </summary>
    Private Shared Function NewSession() As clsApplication
        Return NewSession(Nothing)
    End Function

    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        ' The random eight-hex-digit suffix keeps each test's database distinct. The name needs no
        ' quoting in the concatenated CREATE DATABASE.
        Dim Name = "mbcs_p009_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        ' ErrorMsg is the assertion message, so a failed schema update shows its reason.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ''' <summary>
    ''' Starts at KeinModul, so a later Liste value can only come from the SelectedChanged handler.
    ''' </summary>
    Private _Selected As ShortcutBar.eModule = ShortcutBar.eModule.KeinModul
    Private _MenuTag As Object

    ''' <summary>
    ''' Stores the module the bar reports and does not set bCancel.
    ''' </summary>
    Private Sub Bar_SelectedChanged(nPage As ShortcutBar.eModule, ByRef bCancel As Boolean)
        _Selected = nPage
    End Sub

    Private Sub Bar_MenuClickedEx(sender As Object, e As EventArgs)
        ' Tag is read by late binding from the clicked sender. The page-button test expects it to
        ' hold the menu constant.
        _MenuTag = sender.Tag
    End Sub

    ''' <summary>
    ''' Reads the bar's non-public Navigator property so the test can change the selection the way a
    ''' user would.
    ''' </summary>
    Private Shared Function Navigator(Bar As ShortcutBar) As NORNERIO.Standard.Controls.OutlookBar
        Return CType(GetType(ShortcutBar).GetProperty("Navigator", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Bar), NORNERIO.Standard.Controls.OutlookBar)
    End Function

    ' Job: the user picks another module in the navigator; the host hears which one.
    <Fact>
    Public Sub ShortcutBar_SwitchingModule_RaisesSelectedChanged()
        Using Bar As New ShortcutBar
            Bar.Application = NewSession()
            ' The handler is attached after Init, so any selection Init makes is not recorded.
            Bar.Init()
            AddHandler Bar.SelectedChanged, AddressOf Bar_SelectedChanged
            ' Items are keyed by the module's integer value as text. Setting the key must raise
            ' SelectedChanged and also update SelectedPage.
            Navigator(Bar).SelectedItemKey = CInt(ShortcutBar.eModule.Liste).ToString
            Assert.Equal(ShortcutBar.eModule.Liste, _Selected)
            Assert.Equal(ShortcutBar.eModule.Liste, Bar.SelectedPage)
        End Using
    End Sub

    ' Job: a module page button (here master data: observers) hands its menu constant to the host.
    <Fact>
    Public Sub ShortcutBar_PageButton_RaisesMenuClickedEx()
        ' The bar sits in a form that is shown before the click. Button.PerformClick does nothing
        ' on a control that cannot be selected.
        Using F As New Form, Bar As New ShortcutBar With {.Dock = DockStyle.Fill}
            F.Controls.Add(Bar)
            Bar.Application = NewSession()
            Bar.Init()
            F.Show()
            Bar.SelectedPage = ShortcutBar.eModule.Stammdaten
            AddHandler Bar.MenuClickedEx, AddressOf Bar_MenuClickedEx
            ' Page buttons are named "cmd_Page_Stammdaten_" plus the integer value of their menu
            ' constant. Controls.Find searches all nested controls.
            Dim Found = Bar.Controls.Find("cmd_Page_Stammdaten_" & CInt(clsEnums.eMenuConstants.cMenu_Stammdaten_Beobachter).ToString, True)
            Assert.NotEmpty(Found)
            CType(Found(0), Button).PerformClick()
            ' The tag is compared as an integer with the menu constant the button is named after.
            Assert.Equal(CInt(clsEnums.eMenuConstants.cMenu_Stammdaten_Beobachter), CInt(_MenuTag))
        End Using
    End Sub

    ' Job: the correction-notes list shows the notes of the project database.
    <Fact>
    Public Sub KorrekturInformationenList_LoadsRowsFromDatabase()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim GuidDaten = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' An observation row is inserted first so the note below refers to an existing
            ' GUID_Daten.
            Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten) VALUES (@g)", c)
                cmd.Parameters.AddWithValue("g", GuidDaten) : cmd.ExecuteNonQuery()
            End Using
            Using cmd As New NpgsqlCommand("INSERT INTO tblKorrekturInformationen (GUID_KorrekturInformationen, GUID_Daten, ID_KorrekturTyp, Bemerkung) VALUES (@k, @g, 1, 'Art unsicher')", c)
                cmd.Parameters.AddWithValue("k", Guid.NewGuid) : cmd.Parameters.AddWithValue("g", GuidDaten) : cmd.ExecuteNonQuery()
            End Using
        End Using
        Using F As New Form, L As New KorrekturInformationen_List With {.Dock = DockStyle.Fill}
            F.Controls.Add(L)
            L.Application = App
            ' InitControl runs after Application is set and before RefreshData. The seeded note
            ' must then give exactly one row.
            L.InitControl()
            F.Show()
            L.RefreshData(True)
            Assert.Equal(1, L.NumRows)
        End Using
    End Sub

    ' Job: the places list of a parent place shows its direct children only (ShowAllChilds off).
    <Fact>
    Public Sub ListOrte_ShowsDirectChildrenOfParent()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Parent = Guid.NewGuid, Other = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Five places: Parent has children Teich and Wiese, and Other has child Wald. Only
            ' Teich and Wiese may appear under Parent, with neither Wald nor Parent itself.
            For Each r In {({Parent, Nothing, "Gebiet"}), ({Guid.NewGuid, Parent, "Teich"}), ({Guid.NewGuid, Parent, "Wiese"}), ({Other, Nothing, "Anderes"}), ({Guid.NewGuid, Other, "Wald"})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, GUID_Parent, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @p, @n, 0, 0, 0, 1)", c)
                    ' The two-argument If passes r(1) when it is not Nothing and DBNull otherwise,
                    ' so the top-level places get a null GUID_Parent.
                    cmd.Parameters.AddWithValue("o", r(0)) : cmd.Parameters.AddWithValue("p", If(r(1), DBNull.Value)) : cmd.Parameters.AddWithValue("n", r(2))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using F As New Form, L As New List_Orte With {.Dock = DockStyle.Fill, .ShowAllChilds = False}
            F.Controls.Add(L)
            L.Application = App
            F.Show()
            L.GUIDParent = Parent.ToString
            ' GUIDParent is set before ReloadData, which must return True.
            Assert.True(L.ReloadData())
            Dim Grid = CType(L.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Assert.Equal({"Teich", "Wiese"}, Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Ortsbezeichnung"))).OrderBy(Function(x) x).ToArray)
        End Using
    End Sub

    ' Job: in bird-area mode (N2000_SPA) the FFH place list offers only the SPA sites (place type 44) of the chosen species.
    <Fact>
    Public Sub FFHListOrte_SpaMode_ListsOnlySpaSitesOfSpecies()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Spa = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Three places: species 5 with type 44, species 5 with type 12, and species 7 with
            ' type 44. Only the first matches both the species and the SPA type, so it alone must
            ' be listed.
            For Each r In {({Spa, 5, 44, "Vogelschutzgebiet"}), ({Guid.NewGuid, 5, 12, "FFH-Gebiet"}), ({Guid.NewGuid, 7, 44, "Anderer Vogel"})}
                ' One command inserts the place and its place-type row under the same GUID.
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, ID_Art_FFH_BfN) VALUES (@o, @n, 0, 0, @a); INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, @t)", c)
                    cmd.Parameters.AddWithValue("o", r(0)) : cmd.Parameters.AddWithValue("a", r(1)) : cmd.Parameters.AddWithValue("t", r(2)) : cmd.Parameters.AddWithValue("n", r(3))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using L As New FFH_List_Orte With {.Application = App, .Mode = clsEnums.eFFHMode.N2000_SPA, .FFH_IDArt = 5}
            L.ReloadData()
            ' Items are trimmed of braces and upper-cased, so the comparison holds however the
            ' list formats its GUIDs.
            Assert.Equal({Spa.ToString.ToUpper}, L.Items.Select(Function(x) x.Trim("{"c, "}"c).ToUpper).ToArray)
        End Using
    End Sub

    ' Job: with site groups switched off (FFH_IsShowUGs False) both habitat place lists (DevEx and plain) offer the
    ' places of the site types in SQLIN_IDOrtstyp.
    <Fact>
    Public Sub FFHLRTListOrte_WithoutSiteGroups_ListsPlacesOfSiteType()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Wanted = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Moorwiese has type 12, the one named in SQLIN_IDOrtstyp. The other place has type 44
            ' and must be left out.
            For Each r In {({Wanted, 12, "Moorwiese"}), ({Guid.NewGuid, 44, "Anderer Ort"})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung) VALUES (@o, @n, 0, 0); INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, @t)", c)
                    cmd.Parameters.AddWithValue("o", r(0)) : cmd.Parameters.AddWithValue("t", r(1)) : cmd.Parameters.AddWithValue("n", r(2))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' The DevEx and the plain list get identical settings and must return the same single
        ' place.
        Using L As New NORNERIO.MultiBaseCS.UserControls.DevEx.FFHLRT_List_Orte With {.Application = App, .FFH_IDLRT = 1, .FFH_IsShowUGs = False, .SQLIN_IDOrtstyp = "12"}
            L.ReloadData()
            Assert.Equal({Wanted.ToString.ToUpper}, L.Items.Select(Function(x) x.Trim("{"c, "}"c).ToUpper).ToArray)
        End Using
        Using L As New FFHLRT_List_Orte With {.Application = App, .FFH_IDLRT = 1, .FFH_IsShowUGs = False, .SQLIN_IDOrtstyp = "12"}
            L.ReloadData()
            Assert.Equal({Wanted.ToString.ToUpper}, L.Items.Select(Function(x) x.Trim("{"c, "}"c).ToUpper).ToArray)
        End Using
    End Sub

    ' Job: the FFH place list (DevEx) showing study areas and sub-areas together (FFH_IsShowUGs and FFH_IsShowTF)
    ' offers no deleted place.
    <Fact>
    Public Sub FFHListOrte_StudyAreasAndSubAreas_ListsNoDeletedPlace()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim UG = Guid.NewGuid, TF = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The study area (type 44) and the sub-area (type 13) are both seeded for species 5,
            ' which FFH_IDArt selects.
            For Each r In {({UG, 44, "Untersuchungsgebiet"}), ({TF, 13, "Teilfläche"})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, ID_Art_FFH_BfN) VALUES (@o, @n, 0, 0, 5); INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, @t)", c)
                    cmd.Parameters.AddWithValue("o", r(0)) : cmd.Parameters.AddWithValue("t", r(1)) : cmd.Parameters.AddWithValue("n", r(2))
                    cmd.ExecuteNonQuery()
                End Using
            Next
            ' The sub-area is inserted undeleted and then flagged deleted, so only the deletion
            ' flag separates it from the study area.
            Using cmd As New NpgsqlCommand("UPDATE tblGeometrie SET Flag_Deleted=1 WHERE GUID_Ort=@o", c)
                cmd.Parameters.AddWithValue("o", TF) : cmd.ExecuteNonQuery()
            End Using
        End Using
        Using L As New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_List_Orte With {.Application = App, .Mode = clsEnums.eFFHMode.FFHMonitoring, .FFH_IDArt = 5, .FFH_IsShowUGs = True, .FFH_IsShowTF = True}
            L.ReloadData()
            Assert.Equal({UG.ToString.ToUpper}, L.Items.Select(Function(x) x.Trim("{"c, "}"c).ToUpper).ToArray)
        End Using
    End Sub
    ''' <summary>
    ''' Inserts one top-level, undeleted place with the given name and returns its new GUID for the
    ''' test to link rows to.
    ''' </summary>
    Private Shared Function NewPlace(Cs As String, Name As String) As Guid
        Dim Ort = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @n, 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("o", Ort) : cmd.Parameters.AddWithValue("n", Name) : cmd.ExecuteNonQuery()
            End Using
        End Using
        Return Ort
    End Function

    ' Job: on the beaver add-in page a place detail is edited (frmEditOrtDetail); the page then shows the stored value.
    <Fact>
    Public Sub ZusatzmoduleDetailsBiber_EditedDetail_IsStoredAndShown()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Ort = NewPlace(Cs, "Biberburg")
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Any row 20 the template may hold is deleted first, so the insert does not collide.
            ' Criterion 20 then is 'Dammhöhe' in the 'Biber' category with data type 1.
            Using cmd As New NpgsqlCommand("DELETE FROM tblGeometrieZusatzinfo WHERE ID_Zusatzinfo = 20; INSERT INTO tblGeometrieZusatzinfo (ID_Zusatzinfo, Kategorie, Kriterium, ID_Datentyp, Flag_Visible) VALUES (20, 'Biber', 'Dammhöhe', 1, 1)", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Using E As New frmEditOrtDetail With {.Application = App, .ID_Zusatzinfo = 20}
            ' The place is added before RefreshForm, so the form loads the detail for that place.
            E.Add_GUID_Ort(Ort.ToString)
            E.RefreshForm()
            ' The value is text with a comma decimal, "1,2 m". The page must show the same string
            ' unchanged.
            E.Wert = "1,2 m"
            Assert.True(E.Store())
        End Using
        Using F As New Form, D As New Zusatzmodule_Details_Biber
            F.Controls.Add(D)
            D.Application = App
            D.GUID_Ort = Ort.ToString
            D.RefreshData()
            Dim Values As New Dictionary(Of String, Object)
            ' The property grid's items are read by late binding and keyed by Name. If a name
            ' appeared twice, the later value would overwrite the earlier.
            For Each P As Object In CObj(D.Controls.Find("PropertyGridEx", True)(0)).Items
                Values(CStr(P.Name)) = P.Value
            Next
            Assert.Equal("1,2 m", Values("Dammhöhe"))
        End Using
    End Sub

    ' Job: the add-in journal of a place lists its measures (Maßnahmen) only, not its conflicts.
    <Fact>
    Public Sub ZusatzmoduleJournal_ListsMeasuresOfPlace()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Ort = NewPlace(Cs, "Teich")
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Two rows have journal type 3 and one has type 2. Only the two type-3 descriptions
            ' are expected under eOrtJournalType.Massnahme.
            For Each r In {({3, "Schilf mähen"}), ({3, "Zaun bauen"}), ({2, "Angler"})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrieJournal (GUID_GeometrieJournal, GUID_Ort, ID_JournalTyp, Datum, Beschreibung) VALUES (@j, @o, @t, @d, @b)", c)
                    cmd.Parameters.AddWithValue("j", Guid.NewGuid) : cmd.Parameters.AddWithValue("o", Ort) : cmd.Parameters.AddWithValue("t", r(0))
                    cmd.Parameters.AddWithValue("d", Date.Today) : cmd.Parameters.AddWithValue("b", r(1))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using F As New Form, J As New Zusatzmodule_Journal With {.Dock = DockStyle.Fill}
            F.Controls.Add(J)
            J.Application = App
            ' The journal type and place are set before Show, and FillGrid(True) then loads the
            ' rows for them.
            J.ID_JournalTyp = clsEnums.eOrtJournalType.Massnahme
            J.GUID_Ort = Ort.ToString
            F.Show()
            J.FillGrid(True)
            Dim Grid = CType(J.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Assert.Equal({"Schilf mähen", "Zaun bauen"}, Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Beschreibung"))).OrderBy(Function(x) x).ToArray)
        End Using
    End Sub

    ' Job: a correction entry (Korrektureintrag) is added to a selected observation and stored in the project database.
    <Fact>
    Public Sub EditKorrekturElement_StoresEntryForObservation()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Daten = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten) VALUES (@g)", c)
                cmd.Parameters.AddWithValue("g", Daten) : cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The form is never shown. Application and the list of observation GUIDs are set, and then
        ' the text field is filled.
        Using F As New frmEditKorrekturElement
            F.Application = App
            F.GUIDs_Daten = New List(Of String) From {Daten.ToString}
            CObj(F.Controls.Find("txtKorrekturInfo", True)(0)).Value = "Art prüfen"
            ' Store is non-public and parameterless. It must return True and write one row for the
            ' listed observation.
            Assert.True(CBool(GetType(frmEditKorrekturElement).GetMethod("Store", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)))
        End Using
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("SELECT KorrekturInfo FROM tblKorrekturElemente WHERE GUID_Daten = @g", c)
                cmd.Parameters.AddWithValue("g", Daten)
                ' ExecuteScalar reads the first row's KorrekturInfo, which must be the typed text.
                Assert.Equal("Art prüfen", CStr(cmd.ExecuteScalar))
            End Using
        End Using
    End Sub

    ' Job: the correction list (Korrekturelemente module) lists the project's correction entries and filters them by status.
    <Fact>
    Public Sub KorrekturElementeList_FiltersByStatus()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Daten = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten) VALUES (@g)", c)
                cmd.Parameters.AddWithValue("g", Daten) : cmd.ExecuteNonQuery()
            End Using
            ' Two entries for one observation, with status 0 and status 2. FillGrid must show
            ' both, and the Offen filter must leave one.
            For Each r In {({0, "Art prüfen"}), ({2, "Datum korrigiert"})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblKorrekturElemente (GUID_KorrekturElement, GUID_Daten, ID_Status, KorrekturInfo, ID_Owner) VALUES (@k, @g, @s, @i, 0)", c)
                    cmd.Parameters.AddWithValue("k", Guid.NewGuid) : cmd.Parameters.AddWithValue("g", Daten)
                    cmd.Parameters.AddWithValue("s", r(0)) : cmd.Parameters.AddWithValue("i", r(1))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using F As New Form, L As New KorrekturElemente_List With {.Dock = DockStyle.Fill}
            F.Controls.Add(L)
            L.Application = App
            F.Show()
            L.FillGrid(True)
            Assert.Equal(2, L.NumRows)
            ' Filter_Status_Set changes NumRows without another FillGrid call.
            L.Filter_Status_Set(clsEnums.eKorrekturElementStatus.Offen)
            Assert.Equal(1, L.NumRows)
        End Using
    End Sub

    ' Job: the correction panel of a place shows its open entries; closed ones only when asked for.
    <Fact>
    Public Sub KorrekturElemente_PlacePanel_HidesClosedEntries()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Ort = NewPlace(Cs, "Moor")
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each r In {({0, "Grenze prüfen"}), ({2, "Name korrigiert"})}
                ' These entries are linked to the place through GUID_Ort, not to an observation.
                Using cmd As New NpgsqlCommand("INSERT INTO tblKorrekturElemente (GUID_KorrekturElement, GUID_Ort, ID_Status, KorrekturInfo, ID_Owner) VALUES (@k, @o, @s, @i, 0)", c)
                    cmd.Parameters.AddWithValue("k", Guid.NewGuid) : cmd.Parameters.AddWithValue("o", Ort)
                    cmd.Parameters.AddWithValue("s", r(0)) : cmd.Parameters.AddWithValue("i", r(1))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using F As New Form, K As New KorrekturElemente With {.Dock = DockStyle.Fill}
            F.Controls.Add(K)
            K.Application = App
            ' The panel gets a clsOrt loaded for the seeded place before it is shown.
            K.Ort = New clsOrt(App, Ort.ToString, False)
            F.Show()
            K.IsShowClosedItems = False
            ' The grid is read right after IsShowClosedItems changes, so setting that property
            ' alone must reload the records: one open entry, then both.
            Dim Grid = CType(K.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Assert.Equal(1, Grid.Table.Records.Count)
            K.IsShowClosedItems = True
            Assert.Equal(2, Grid.Table.Records.Count)
        End Using
    End Sub

    ' Job: the beaver territory page lists the territory's current items (status 582/584); the others only when all items are asked for.
    <Fact>
    Public Sub ZusatzmoduleBiberrevieritems_ListsCurrentItems()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Revier = NewPlace(Cs, "Biberrevier")
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Three items under one territory, with status 582, 584 and 0. With IsShowAllItems
            ' False, only the first two are expected.
            For Each r In {({"Burg", 582}), ({"Damm", 584}), ({"Alte Burg", 0})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, GUID_Parent, Ortsbezeichnung, Flag_Deleted, Flag_Visible, ID_Status, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @p, @n, 0, 1, @s, 0, 0, 1)", c)
                    cmd.Parameters.AddWithValue("o", Guid.NewGuid) : cmd.Parameters.AddWithValue("p", Revier)
                    cmd.Parameters.AddWithValue("n", r(0)) : cmd.Parameters.AddWithValue("s", r(1))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using F As New Form, B As New Zusatzmodule_Biberrevieritems With {.Dock = DockStyle.Fill}
            F.Controls.Add(B)
            B.Application = App
            ' IsShowAllItems is set before GUID_Ort and before the first FillGrid.
            B.IsShowAllItems = False
            B.GUID_Ort = Revier.ToString
            F.Show()
            B.FillGrid(True)
            Dim Grid = CType(B.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Assert.Equal({"Burg", "Damm"}, Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Ortsbezeichnung"))).OrderBy(Function(x) x).ToArray)
            B.IsShowAllItems = True
            ' Unlike the correction panel, this page needs FillGrid again after IsShowAllItems
            ' changes before the third item appears.
            B.FillGrid(True)
            Assert.Equal(3, Grid.Table.Records.Count)
        End Using
    End Sub

    ' Job (list's "add literature"): every selected observation gets the literature once; an already linked one is left out.
    <Fact>
    Public Sub BeobachtungenEdit_SaveData_LiteraturMappingLinksEachRecordOnce()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim A = Guid.NewGuid, B = Guid.NewGuid, Lit = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each g In {A, B}
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten) VALUES (@g)", c)
                    cmd.Parameters.AddWithValue("g", g) : cmd.ExecuteNonQuery()
                End Using
            Next
            ' Observation A is already linked to the literature with mapping ID 1, and B is not.
            Using cmd As New NpgsqlCommand("INSERT INTO tblLiteraturMapping (ID_Mapping, GUID_Literatur, GUID_Daten) VALUES (1, @l, @g)", c)
                cmd.Parameters.AddWithValue("l", Lit) : cmd.Parameters.AddWithValue("g", A) : cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim oBeo As New clsBeobachtungenEdit(App) With {.GUID_Daten = New List(Of String) From {A.ToString, B.ToString}}
        ' The errors collected by the bulk edit become the assertion message if SaveData fails.
        Assert.True(oBeo.SaveData(clsEnums.eEditDataField.LiteraturMapping, Lit.ToString), String.Join("; ", oBeo.Errors))
        ' One updated record means only B received a new link.
        Assert.Equal(1, oBeo.Count_Updated)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM tblLiteraturMapping WHERE GUID_Literatur=@l", c)
                cmd.Parameters.AddWithValue("l", Lit)
                ' Two links in total confirm A kept a single link and was not linked twice.
                Assert.Equal(2L, CLng(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    ' Job (list's "link file"): a stored file gets the selected observation as parent; deleting the file drops row and link.
    <Fact>
    Public Sub File_StoreLinkAndDelete()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Obs = Guid.NewGuid
        Dim oNew As New clsFile(App) With {.FileURL = "http://localhost/plan.pdf", .Titel = "Plan"}
        Assert.True(oNew.Store())
        ' The file is loaded again by its GUID, so URL and title are read from the database rather
        ' than the object that stored them.
        Dim oFile As New clsFile(App, oNew.GUID_File)
        Assert.Equal("http://localhost/plan.pdf", oFile.Server_FileURL)
        Assert.Equal("Plan", oFile.Titel)
        oFile.FileMapping.ParentsAdd(Obs.ToString)
        oFile.FileMapping.Store()
        ' A third instance is loaded after FileMapping.Store, so the parent must have been
        ' written. FormatGUID_Std brings the expected GUID into the form GUID_Parents returns.
        Assert.Equal({NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Obs.ToString)}, New clsFile(App, oNew.GUID_File).FileMapping.GUID_Parents.ToArray)
        Assert.True(oFile.Delete())
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The sum of both table counts is zero only if Delete removed the file row and its
            ' mapping row.
            Using cmd As New NpgsqlCommand("SELECT (SELECT COUNT(*) FROM tblFiles) + (SELECT COUNT(*) FROM tblFilesMapping)", c)
                Assert.Equal(0L, CLng(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    ' Job: in the column dialog a click on the column header (for example to sort it) is no row click: the dialog stays usable
    ' and the ticks stay as they were.
    <Fact>
    Public Sub ColumnSelection_HeaderClick_KeepsTicks()
        Using F As New frmColumnSelection
            ' One type "Spalten" with two columns: Art ticked (key ART) and Datum not ticked (key
            ' DATUM).
            F.AddType("Spalten", Nothing)
            F.AddTypeColumn("Spalten", "Art", "ART", True)
            F.AddTypeColumn("Spalten", "Datum", "DATUM", False)
            F.Show()
            ' DoEvents lets the shown form handle its pending messages before the grid is looked
            ' up.
            Application.DoEvents()
            Dim Grid = F.Controls.Find("DataGridView", True)(0)
            Dim Click = GetType(frmColumnSelection).GetMethod("DataGridView_CellMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' Row index -1 is the DataGridView header row, so this calls the row-click handler
            ' with a left click on column 0's header.
            Click.Invoke(F, {Grid, New DataGridViewCellMouseEventArgs(0, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
            ' Only ART must still be ticked after the header click, the same as before it.
            Assert.Equal({"ART"}, F.CheckedItems(False).ToArray)
        End Using
    End Sub

End Class

Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009 (root controls): the module navigator the main window hosts.</summary>
Public Class Part009Tests

    Private Shared Function NewSession() As clsApplication
        Return NewSession(Nothing)
    End Function

    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_p009_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private _Selected As ShortcutBar.eModule = ShortcutBar.eModule.KeinModul
    Private _MenuTag As Object

    Private Sub Bar_SelectedChanged(nPage As ShortcutBar.eModule, ByRef bCancel As Boolean)
        _Selected = nPage
    End Sub

    Private Sub Bar_MenuClickedEx(sender As Object, e As EventArgs)
        _MenuTag = sender.Tag
    End Sub

    Private Shared Function Navigator(Bar As ShortcutBar) As NORNERIO.Standard.Controls.OutlookBar
        Return CType(GetType(ShortcutBar).GetProperty("Navigator", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Bar), NORNERIO.Standard.Controls.OutlookBar)
    End Function

    ' Job: the user picks another module in the navigator; the host hears which one.
    <Fact>
    Public Sub ShortcutBar_SwitchingModule_RaisesSelectedChanged()
        Using Bar As New ShortcutBar
            Bar.Application = NewSession()
            Bar.Init()
            AddHandler Bar.SelectedChanged, AddressOf Bar_SelectedChanged
            Navigator(Bar).SelectedItemKey = CInt(ShortcutBar.eModule.Liste).ToString
            Assert.Equal(ShortcutBar.eModule.Liste, _Selected)
            Assert.Equal(ShortcutBar.eModule.Liste, Bar.SelectedPage)
        End Using
    End Sub

    ' Job: a module page button (here master data: observers) hands its menu constant to the host.
    <Fact>
    Public Sub ShortcutBar_PageButton_RaisesMenuClickedEx()
        Using F As New Form, Bar As New ShortcutBar With {.Dock = DockStyle.Fill}
            F.Controls.Add(Bar)
            Bar.Application = NewSession()
            Bar.Init()
            F.Show()
            Bar.SelectedPage = ShortcutBar.eModule.Stammdaten
            AddHandler Bar.MenuClickedEx, AddressOf Bar_MenuClickedEx
            Dim Found = Bar.Controls.Find("cmd_Page_Stammdaten_" & CInt(clsEnums.eMenuConstants.cMenu_Stammdaten_Beobachter).ToString, True)
            Assert.NotEmpty(Found)
            CType(Found(0), Button).PerformClick()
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
            For Each r In {({Parent, Nothing, "Gebiet"}), ({Guid.NewGuid, Parent, "Teich"}), ({Guid.NewGuid, Parent, "Wiese"}), ({Other, Nothing, "Anderes"}), ({Guid.NewGuid, Other, "Wald"})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, GUID_Parent, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @p, @n, 0, 0, 0, 1)", c)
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
            For Each r In {({Spa, 5, 44, "Vogelschutzgebiet"}), ({Guid.NewGuid, 5, 12, "FFH-Gebiet"}), ({Guid.NewGuid, 7, 44, "Anderer Vogel"})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, ID_Art_FFH_BfN) VALUES (@o, @n, 0, 0, @a); INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, @t)", c)
                    cmd.Parameters.AddWithValue("o", r(0)) : cmd.Parameters.AddWithValue("a", r(1)) : cmd.Parameters.AddWithValue("t", r(2)) : cmd.Parameters.AddWithValue("n", r(3))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using L As New FFH_List_Orte With {.Application = App, .Mode = clsEnums.eFFHMode.N2000_SPA, .FFH_IDArt = 5}
            L.ReloadData()
            Assert.Equal({Spa.ToString.ToUpper}, L.Items.Select(Function(x) x.Trim("{"c, "}"c).ToUpper).ToArray)
        End Using
    End Sub
End Class

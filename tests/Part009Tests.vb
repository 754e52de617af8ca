Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009 (root controls): the module navigator the main window hosts.</summary>
Public Class Part009Tests

    Private Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_p009_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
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
End Class

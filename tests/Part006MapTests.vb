Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Parts 006/009: the "show in map" windows (place search, map layer properties).</summary>
Public Class Part006MapTests

    Private Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_p006m_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblOrtssuche (ID_Ortssuche, Land, Bundesland, Name, Province, xWGS84, yWGS84, Flag_Visible, Flag_Deleted) VALUES (1, 1, 3, 'Celle', 'Celle', 10.08, 52.62, 1, 0), (2, 1, 3, 'Cuxhaven', 'Cuxhaven', 8.69, 53.86, 1, 0), (3, 1, 3, 'Val-d''Or', 'Val-d''Or', 7.5, 51.5, 1, 0)", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return App
    End Function

    Private Shared Function Find(Of T As Control)(f As Control, Name As String) As T
        Return CType(f.Controls.Find(Name, True).First(), T)
    End Function

    ' Types into the search box and waits for the table search the typing pause starts.
    Private Shared Function Search(f As Form, Text As String) As DataGridView
        Find(Of Control)(f, "txtSearch").Text = Text
        Dim Grid = Find(Of DataGridView)(f, "DataGridView")
        Dim Until = Now.AddSeconds(30)
        Do While Grid.Rows.Count = 0 AndAlso Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return Grid
    End Function

    ' Job: the user types part of a place name; the places table is searched and the chosen place's WGS84 point is handed on.
    <Fact>
    Public Sub SearchPlaces_TypedName_FindsThePlaceAndHandsOnItsCoordinates()
        Dim X As Double = 0, Y As Double = 0
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmSearchPlaces(NewSession())
            AddHandler f.OrtSelect, Sub(xWGS84, yWGS84)
                                        X = xWGS84 : Y = yWGS84
                                    End Sub
            f.Show()
            Dim Grid = Search(f, "cel")
            Assert.Equal(1, Grid.Rows.Count)
            Assert.Equal("Celle", Grid.Rows(0).Cells("Name").Value)
            GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Grid, {New DataGridViewCellEventArgs(0, 0)})
            Assert.Equal(10.08, X, 6)
            Assert.Equal(52.62, Y, 6)
        End Using
    End Sub

    ' Rule: a quote in the typed name belongs to the name searched, not to the SQL.
    <Fact>
    Public Sub SearchPlaces_NameWithQuote_IsFound()
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmSearchPlaces(NewSession())
            f.Show()
            Assert.Equal("Val-d'Or", Search(f, "d'o").Rows.Cast(Of DataGridViewRow).Single().Cells("Name").Value)
        End Using
    End Sub

    ' Job: the properties window of a map layer shows what its map type uses (a count map: labels, no icon colour) and edits the layer itself.
    <Fact>
    Public Sub LayerProperties_CountMap_ShowsItsPropertiesAndEditsTheLayer()
        Dim Layer As New clsOverviewMapLayerProperties(New clsApplication, "p006_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Using f As New NORNERIO.MultiBaseCS.UserControls.frmMapLayerProperties(Layer, clsEnums.eMapType.Anzahl_Arten)
            f.Show()
            Application.DoEvents()
            Dim Root As GridItem = Find(Of PropertyGrid)(f, "PropertyGrid").SelectedGridItem
            While Root.Parent IsNot Nothing : Root = Root.Parent : End While
            Dim Rows = Root.GridItems.Cast(Of GridItem).SelectMany(Function(c) c.GridItems.Cast(Of GridItem)).ToDictionary(Function(g) g.PropertyDescriptor.Name)
            Assert.Contains("Schriftart", Rows.Keys)
            Assert.DoesNotContain("Icon_Farbe", Rows.Keys)
            Rows("Bezeichnung").PropertyDescriptor.SetValue(Layer, "Artenzahl")
            Assert.Equal("Artenzahl", Layer.Bezeichnung)
        End Using
    End Sub

End Class

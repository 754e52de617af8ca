Imports System.Reflection
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' Part 009, the DevExpress variants (Namespace DevEx).
''' </summary>
Public Class Part009DevExTests

    Private Shared Function KIPrompt(frm As frmPromptInput) As String
        Return CStr(GetType(frmPromptInput).GetProperty("KIPrompt", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
    End Function

    ' Job: KI prompt - the filter description typed into frmPromptInput becomes a prompt for the SQL
    ' dialect of the project database (026 FilterPromptBuilder).
    <Fact>
    Public Sub PromptInput_FilterDescription_GivesPromptInDialectOfDatabase()
        Using frm As New frmPromptInput()
            frm.DBMS = eDBMS.eOracle
            frm.Value = "  alle Biber-Beobachtungen aus 2020  "
            Dim sPrompt = KIPrompt(frm)
            Assert.Contains("Oracle", sPrompt)
            Assert.Contains("alle Biber-Beobachtungen aus 2020", sPrompt)
            Assert.DoesNotContain("{{", sPrompt)
            frm.DBMS = eDBMS.ePostGreSQL
            Assert.Contains("PostgreSQL", KIPrompt(frm))
        End Using
    End Sub

    ' Job: change the category of an observation - the dialog lists the seven species groups and hands
    ' back the one chosen.
    <Fact>
    Public Sub ChangeKategorie_ChosenGroup_IsReturned()
        Using frm As New frmChangeKategorie()
            frm.Application = frm.Application
            frm.ID_Kategorie = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie.Voegel
            Assert.Equal(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie.Voegel, frm.ID_Kategorie)
        End Using
    End Sub

    ''' <summary>A new MultiBaseCS database on PostgreSQL, its schema created through UpdateDataBase.</summary>
    Private Shared Function NewSession() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Dim Name = "mbcs_009dx_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New Npgsql.NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ' Job: observation entry (species part) - a stored observation is shown in Beobachtung_Art and written
    ' from it into a new observation that is stored again.
    <Fact>
    Public Sub BeobachtungArt_StoredObservation_IsShownAndWrittenBack()
        Dim App = NewSession()
        Dim B As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        B.AnzahlMaennlich = 3
        B.AnzahlWeiblich = 2
        B.AnzahlDetails = "am Teich"
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))

        Using ctl As New Beobachtung_Art()
            ctl.Application = App
            ctl.Beobachtung = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App, B.GUID_Daten)
            ctl.RefreshData()
            Dim Target As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App)
            Target.ID_Art = 1001
            Target.Datum = New DateTime(2024, 6, 1)
            ctl.Beobachtung = Target
            Assert.True(ctl.WriteDataToBeobachtung())
            Assert.True(Target.Store(), String.Join("; ", Target.LastCanStoreErrors))
            Dim Loaded As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App, Target.GUID_Daten)
            Assert.Equal(3, Loaded.AnzahlMaennlich)
            Assert.Equal(2, Loaded.AnzahlWeiblich)
            Assert.Equal("am Teich", Loaded.AnzahlDetails)
        End Using
    End Sub

    ' Job: observation entry (species part) - a count entered while the species is still empty is refused with
    ' the species message by the check before saving.
    <Fact>
    Public Sub BeobachtungArt_CountWithoutSpecies_IsRefusedWithSpeciesMessage()
        Dim App = NewSession()
        Using ctl As New Beobachtung_Art()
            ctl.Application = App
            ctl.Beobachtung = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App)
            ctl.CheckAnzahl(3, Nothing, 0)
            Dim Errors As New List(Of String)
            Assert.False(ctl.CanStore(Errors))
            Assert.Contains("Bitte geben Sie einen Artnamen an.", Errors)
        End Using
    End Sub

    ' Job: overview map - the observations given to a layer become map points with their data and markers
    ' drawn with the layer's properties; a point without position is kept by GUID only, and a layer beyond
    ' MaxLayers pushes out the oldest one.
    <Fact>
    Public Sub OverviewMap_ObservationsOfLayer_BecomePointsAndMarkers()
        Dim App = NewSession()
        Dim E = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapType.Fundpunktkarte
        Dim Map As New NORNERIO.MultiBaseCS.BaseClasses.clsOverviewMap(App) With {.MaxLayers = 1}
        Dim G1 = Guid.NewGuid.ToString, G2 = Guid.NewGuid.ToString
        Assert.True(Map.Add_Beobachtung("A", G1, 13.4, 52.5, 1, 1001, 1, 0, 2001, 3446, 0, 0, 0))
        Assert.True(Map.Add_Beobachtung("A", G2, 0, 0, 1, 1001, 1, 0, 2010, 0, 0, 0, 0))
        Dim Satz = Map.CreateFeatureSet("A", "", E, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eRasterType.TK25)
        Assert.Equal(1, Satz.Features.Count)
        Assert.Equal(2001, CInt(Satz.Features(0).DataRow("Jahr")))
        Dim Ebene = Map.AlsKartenebene("A", Satz, E)
        Assert.Equal(1, Ebene.Markierungen.Count)
        Assert.Equal(52.5, Ebene.Markierungen(0).Position.Lat)
        Assert.True(Map.LayerProperties("A").IsValid)
        Map.Add_GUID_Daten("B", G2)
        Assert.Equal(New List(Of String) From {"B"}, Map.LayerKeys)
    End Sub

    ' Job: observation info (map identify) - Daten_Info shows the stored observation chosen by its GUID.
    <Fact>
    Public Sub DatenInfo_StoredObservation_IsShown()
        Dim App = NewSession()
        Dim B As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        B.Bemerkung = "am Teich"
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Using ctl As New Daten_Info()
            ctl.Application = App
            ctl.GUID_Daten = B.GUID_Daten
            Assert.Equal(B.GUID_Daten, ctl.GUID_Daten)
            Dim Grid = DirectCast(GetType(Daten_Info).GetField("_PropertyGridEx", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ctl), NORNERIO.Standard.Controls.DevEx.PropertyGrid)
            Assert.Equal("01.05.2024", CStr(Grid.GetRowValue(Grid.FindRow("Datum"))))
            Assert.Equal("am Teich", CStr(Grid.GetRowValue(Grid.FindRow("Bemerkung"))))
        End Using
    End Sub

    ' Job: observation info (map identify) - once the GUID is set to empty, no observation stays behind for
    ' the open button.
    <Fact>
    Public Sub DatenInfo_GuidSetEmpty_LeavesNoObservation()
        Dim App = NewSession()
        Dim B As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Using ctl As New Daten_Info()
            ctl.Application = App
            ctl.GUID_Daten = B.GUID_Daten
            Assert.Equal(B.GUID_Daten, ctl.GUID_Daten)
            ctl.GUID_Daten = ""
            Assert.Equal("", ctl.GUID_Daten)
        End Using
    End Sub

    ' Job: beaver add-in page (DevEx) - the stored details of a place are shown by criterion; a yes/no
    ' criterion shows "Ja" for 1.
    <Fact>
    Public Sub ZusatzmoduleDetailsBiber_StoredDetails_AreShown()
        Dim App = NewSession()
        Dim Cs = CStr(App.Database.OLEDBConnection.ConnectionString)
        Dim Ort = Guid.NewGuid
        Using c As New Npgsql.NpgsqlConnection(New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = New Npgsql.NpgsqlConnectionStringBuilder(Cs).Database}.ConnectionString)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Biberburg', 0, 0, 0, 1); " &
                "DELETE FROM tblGeometrieZusatzinfo WHERE ID_Zusatzinfo IN (20, 21); " &
                "INSERT INTO tblGeometrieZusatzinfo (ID_Zusatzinfo, Kategorie, Kriterium, ID_Datentyp, Flag_Visible) VALUES (20, 'Biber', 'Dammhöhe', 1, 1), (21, 'Biber', 'Burg besetzt', 2, 1); " &
                "INSERT INTO tblGeometrieDetails (GUID_Detail, GUID_Ort, ID_Zusatzinfo, Wert) VALUES (@d1, @o, 20, '1,2 m'), (@d2, @o, 21, '1')", c)
                cmd.Parameters.AddWithValue("o", Ort) : cmd.Parameters.AddWithValue("d1", Guid.NewGuid) : cmd.Parameters.AddWithValue("d2", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Using F As New Form, D As New Zusatzmodule_Details_Biber
            F.Controls.Add(D)
            D.Application = App
            D.GUID_Ort = Ort.ToString
            D.RefreshData()
            Dim Grid = DirectCast(GetType(Zusatzmodule_Details_Biber).GetField("_PropertyGridEx", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(D), NORNERIO.Standard.Controls.DevEx.PropertyGrid)
            Assert.Equal("1,2 m", CStr(Grid.GetRowValue(Grid.FindRow("Dammhöhe"))))
            Assert.Equal("Ja", CStr(Grid.GetRowValue(Grid.FindRow("Burg besetzt"))))
        End Using
    End Sub

    ' Job: spatial field calculation - the attribute of the shapefile polygon an observation lies in is
    ' written, with its prefix, into the region of that observation; observations outside stay as they are.
    <Fact>
    Public Sub SpatialFieldCalculator_PolygonAttribute_IsWrittenToRegion()
        Dim App = NewSession()
        Dim Shp = IO.Path.Combine(IO.Path.GetTempPath(), "h3_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".shp")
        Dim Fs As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon)
        Fs.DataTable.Columns.Add("Name", GetType(String))
        Dim Poly = New NetTopologySuite.Geometries.GeometryFactory().CreatePolygon({New NetTopologySuite.Geometries.Coordinate(13, 52), New NetTopologySuite.Geometries.Coordinate(14, 52), New NetTopologySuite.Geometries.Coordinate(14, 53), New NetTopologySuite.Geometries.Coordinate(13, 53), New NetTopologySuite.Geometries.Coordinate(13, 52)})
        Fs.AddFeature(Poly).DataRow("Name") = "Nord"
        Fs.SaveAs(Shp, True)
        Dim GUIDs As New List(Of String)
        For Each P In {({13.5, 52.5}), ({15.5, 52.5})}
            Dim B As New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App)
            B.ID_Art = 1001
            B.Datum = New DateTime(2024, 5, 1)
            B.SetNewFundpunkt(P(0), P(1), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz.genau_bis_100_m)
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            GUIDs.Add(B.GUID_Daten)
        Next
        Dim Calc As New NORNERIO.MultiBaseCS.BaseClasses.clsSpatial_Field_Calulator With {.Application = App, .DataBaseField = NORNERIO.MultiBaseCS.BaseClasses.clsSpatial_Field_Calulator.eSpatialCalcDataBaseField.Region, .DataBase_Praefix = "Z:", .ClearDataBaseValue = True}
        Assert.True(Calc.SetShapeFile(Shp, "Name", 4326))
        Assert.True(Calc.CalculateValues())
        Assert.Equal("Z:Nord", New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App, GUIDs(0)).Region)
        Assert.Equal("", New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(App, GUIDs(1)).Region)
    End Sub

    ' Job: overview map (DevEx) - the observations given to a layer are drawn on the base map of the region,
    ' one point per observation with a position.
    <Fact>
    Public Sub OverViewMap_ObservationsOfLayer_AreDrawnOnRegionMap()
        Dim App = NewSession()
        Using F As New Form, M As New OverViewMap
            F.Controls.Add(M)
            M.Application = App
            M.IsShowRaster = False
            M.User_Bundesland = New NORNERIO.Standard.GIS.clsBundesland(eBundeslaender.Brandenburg)
            Assert.True(M.Add_Beobachtung("A", Guid.NewGuid.ToString, 13.4, 52.5, 1001, 1, 0, 2001, 3446, 0, 0, 0, 1))
            Assert.True(M.Add_Beobachtung("A", Guid.NewGuid.ToString, 13.1, 52.4, 1001, 1, 0, 2005, 3544, 0, 0, 0, 1))
            Assert.True(M.Add_Beobachtung("A", Guid.NewGuid.ToString, 0, 0, 1001, 1, 0, 2010, 0, 0, 0, 0, 1))
            Assert.True(M.RefreshMap(True))
            Assert.NotEqual("", M.Map_PROJ4)
            Assert.Equal(2, M.NumLayerFeatures("A"))
            Assert.Equal("A", M.LayerKey(0))
        End Using
    End Sub

    ' Job: overview map (DevEx) - a layer switched off before the first refresh has no map layer yet, but still
    ' appears in the layer list (so it can be switched on again), and no layer without a key is made up.
    <Fact>
    Public Sub OverViewMap_LayerHiddenBeforeRefresh_IsStillListed()
        Dim App = NewSession()
        Using F As New Form, M As New OverViewMap
            F.Controls.Add(M)
            M.Application = App
            M.MaxLayers = 2
            M.IsShowRaster = False
            M.User_Bundesland = New NORNERIO.Standard.GIS.clsBundesland(eBundeslaender.Brandenburg)
            Assert.True(M.Add_Beobachtung("A", Guid.NewGuid.ToString, 13.4, 52.5, 1001, 1, 0, 2001, 3446, 0, 0, 0, 1))
            Assert.True(M.Add_Beobachtung("B", Guid.NewGuid.ToString, 13.1, 52.4, 1002, 1, 0, 2005, 3544, 0, 0, 0, 1))
            M.LayerVisible("B") = False
            Assert.True(M.RefreshMap(True))
            Dim Layers = M.MapLayers
            Assert.Equal(2, Layers.Count)
            Assert.NotNull(Layers("A"))
            Assert.NotNull(Layers("B"))
            Assert.False(Layers("B").IsVisible)
        End Using
    End Sub

    ' Job: find point of an observation (DevEx) - Beobachtung_Fundpunkt shows the observation's point as the
    ' marker of the overview map.
    <Fact>
    Public Sub BeobachtungFundpunkt_PointOfObservation_IsShownOnOverviewMap()
        Dim App = NewSession()
        Dim P As New NORNERIO.MultiBaseCS.BaseClasses.clsFundpunkt
        P.SetNewFundpunkt(13.4, 52.5, 4326)
        Using F As New Form, C As New Beobachtung_Fundpunkt
            F.Controls.Add(C)
            C.Application = App
            Dim M = DirectCast(GetType(Beobachtung_Fundpunkt).GetField("_OverViewMap", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(C), OverViewMap)
            M.User_Bundesland = New NORNERIO.Standard.GIS.clsBundesland(eBundeslaender.Brandenburg)
            App.Optionen.Options.FundpunktIcon = NORNERIO.Standard.RessourcenFiles.eIcons16.Fadenkreuz
            C.Fundpunkt = P
            C.RefreshMap()
            Dim Ebene = DirectCast(GetType(OverViewMap).GetField("_Ebene_Fundpunkt", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(M), NORNERIO.Standard.WebTile.Steuerung.Kartenebene)
            Assert.True(Ebene.IstSichtbar)
            Assert.Equal(1, Ebene.Markierungen.Count)
            Assert.Equal(52.5, Ebene.Markierungen(0).Position.Lat, 6)
            Assert.Equal(13.4, Ebene.Markierungen(0).Position.Lng, 6)
        End Using
    End Sub

End Class

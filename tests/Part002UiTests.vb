Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>Part 002: the option pages and dialogs, opened under Xvfb on a session (clsApplication).</summary>
Public Class Part002UiTests

    ' Job: the proxy page (ctlProxy) hands the edited proxy to the session, which keeps it for the next start.
    <Fact>
    Public Sub ProxyPage_StoresTheProxyForTheNextSession()
        Dim App As New clsApplication
        Using Page As New ctlProxy(App)
            Page.LoadData()
            Dim Setting = CType(Page.Controls.Find("ctlProxySetting", True).Single(), NORNERIO.Standard.Controls.ProxySettings)
            Setting.Adresse = "127.0.0.1"
            Setting.Port = 3128
            Page.Store()
        End Using

        Dim NextStart As New clsApplication
        NextStart.Proxy.LoadData()
        Assert.Equal("127.0.0.1", NextStart.Proxy.ProxyAdresse)
        Assert.Equal(3128, NextStart.Proxy.ProxyPort)
    End Sub

    ' Job: the multi-import reads a free-text count; "ca." gives an estimate, "mehr als" a minimum.
    <Fact>
    Public Sub MultiImport_FreeTextCount_GivesItsAccuracy()
        Dim B As New clsMultiImport_Beobachtung(New clsApplication)
        Assert.True(B.SetNewAnzahl("ca. 12"))
        Assert.Equal(12, B.AnzahlMin)
        Assert.Equal(CInt(clsEnums.eGenauigkeit_Anzahl.Schaetzung), B.ID_GenauigkeitAnzahl)
        Assert.True(B.SetNewAnzahl("mehr als 20"))
        Assert.Equal(20, B.AnzahlMin)
        Assert.Equal(CInt(clsEnums.eGenauigkeit_Anzahl.Minimum), B.ID_GenauigkeitAnzahl)
        Assert.False(B.SetNewAnzahl("ca. 1,5"))
    End Sub

    ' Job: the find-point page (ctlFundpunktanzeige) keeps the map legend switch for the next session.
    <Fact>
    Public Sub FindPointPage_StoresTheLegendSwitch()
        Dim Expected As Boolean
        Using Page As New ctlFundpunktanzeige(New clsApplication)
            Page.LoadData()
            Dim Legend = CType(Page.Controls.Find("chkLegende", True).Single(), CheckBox)
            Legend.Checked = Not Legend.Checked
            Expected = Legend.Checked
            Page.Store()
        End Using
        Assert.Equal(Expected, New clsMapViewSettings(New clsApplication).IsAutoMapLegend)
    End Sub

    ' Job: the BirdBase page (ctlBirdBase, with its FilterTextBox of ringers) writes an edited ring prefix to the database.
    <Fact>
    Public Sub BirdBasePage_StoresTheRingPrefix()
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        Dim Name = "mbcs_ui_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New Npgsql.NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        ' The letter and import folders the user has chosen (the default lies under the Windows public documents).
        App.System.BirdBase_BasisFolder_Briefe = IO.Path.GetTempPath()
        App.System.BirdBase_BasisFolder_Importe = IO.Path.GetTempPath()

        Using Page As New ctlBirdBase(App)
            Page.LoadData()
            CType(Page.Controls.Find("txtPraefixBeringungHome", True).Single(), NORNERIO.Standard.Controls.Eingabe).Value = "RX"
            Assert.True(Page.HasChanged)
            Page.Store()
        End Using
        Assert.Equal("RX", New clsBirdBaseSettings(App).PraefixBeringungHome)
    End Sub

    ' Job: the overlay choice (frmSelectOverlayLayers, filled as the map views fill it) lists each overlay with its
    ' scale hints; a scale hint cleared in its input box (stored empty) shows the service's own value (CDbl of the
    ' empty text threw, so the list never opened).
    <Fact>
    Public Sub OverlayChoice_ClearedScaleHint_ShowsTheServiceValue()
        Dim App As New clsApplication
        Dim Key = "p002overlay_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        App.NetObjects.Registry.Save34uFormSetting("WMS-ScaleHints", Key, "ScaleHintMin", "")
        Using f As New frmSelectOverlayLayers(App)
            f.OverlayMaps = New Dictionary(Of String, NORNERIO.Standard.GIS.clsWMSService) From {{Key, New NORNERIO.Standard.GIS.clsWMSService With {.Titel = "Overlay", .Layer = "L1", .ScaleHint_Min = 5000}}}
            f.OverlayMapsVisible = New Dictionary(Of String, Boolean) From {{Key, True}}
            f.RefreshData()
            f.RefreshList()
            Dim Grid = f.Controls.Find("GridGroupingControl", True).OfType(Of NORNERIO.Standard.Controls.GridGroupingEx).Single
            Assert.Equal(1, Grid.Table.Records.Count)
            Assert.Equal(5000.0, CDbl(Grid.Table.Records(0).GetValue("ScaleHintMin")))
        End Using
    End Sub

End Class

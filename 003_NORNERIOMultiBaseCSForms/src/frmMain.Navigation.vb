' Routes requests between the module pages. Navigate is the hub: it selects a module in the bar,
' shows its page through ShowModule without loading the Liste, and returns the cached page.
' WirePage runs once for each new page (ShowModule calls it) and subscribes the page's events to
' small handlers. Each handler navigates to the target page and then hands it a record, filter or
' layer. The layer commands in the region below go late bound to the page shown at present (_Page)
' when that page is one of the two map types.
Imports NORNERIO.MultiBaseCS.UserControls

''' <summary>
''' Navigation between the module pages: the ShortcutBar's commands and the events the pages raise go to the page
''' (or dialog) that does the job, as far as that page is in the build.
''' </summary>
Partial Public Class frmMain

    ''' <summary>Selects a module in the navigator and shows its page; returns the page (Nothing when not in the build).
    ''' Every caller that navigates to the Liste sets its filter, which loads it, so the new Liste is not loaded here as well.</summary>
    Private Function Navigate(Modul As ShortcutBar.eModule) As Control
        ' SelectedPage is set first so that the bar highlights the module.
        _ShortcutBar.SelectedPage = Modul
        ShowModule(Modul, False)
        ' This is the page that ShowModule cached just above, or Nothing when the module has no
        ' page.
        Return If(_Pages.ContainsKey(Modul), _Pages(Modul), Nothing)
    End Function

    ''' <summary>Joins the navigation events of a page just created to their targets.</summary>
    Private Sub WirePage(Page As Control)
        ' Every new page is joined to the ribbon first, whatever its type; the type-specific
        ' events follow.
        WireRibbon(Page)
        If TypeOf Page Is ctlEingabe Then
            Dim Eingabe = CType(Page, ctlEingabe)
            AddHandler Eingabe.RefreshStatusBar, AddressOf RefreshStatusBar
            ' Of the ShowInMap arguments, only the page's current GUID_Daten is used; the
            ' position, place and edit flag are dropped.
            AddHandler Eingabe.ShowInMap, Sub(x, y, GUID_Ort, CanEdit) ShowInKarte(Eingabe.GUID_Daten)
            AddHandler Eingabe.ShowGroup, AddressOf ShowGroup
            ' Only the record GUID is passed on; the add-in ID is not used.
            AddHandler Eingabe.ShowAddIn, Sub(ID_AddIn, GUID_Daten) ShowAddIn(GUID_Daten)
        ElseIf TypeOf Page Is ctlMasterData Then
            ' The lambdas capture the page. Because each page is wired only once, these handlers
            ' stay attached for as long as the page is cached.
            AddHandler CType(Page, ctlMasterData).ShowInGMapMap, Sub(IDs)
                                                                     Dim Map = CType(Navigate(ShortcutBar.eModule.Karte), GMapMap)
                                                                     Map.Add_GeographicItems(IDs)
                                                                     Map.RefreshMap(True, False, False)
                                                                 End Sub
            ' The page's WHERE clause becomes a user SQL filter in the Liste; SetFilter also loads
            ' the list.
            AddHandler CType(Page, ctlMasterData).SearchBeobachtungen, Sub(WhereClause) CType(Navigate(ShortcutBar.eModule.Liste), ctlListe).SetFilter(BaseClasses.clsBeobachtungenList.eFilterModus.BenutzerSQL, WhereClause)
            AddHandler CType(Page, ctlMasterData).ShowInArtenbaum, Sub(ID_Art)
                                                                       ' The tree view is switched on and the ribbon
                                                                       ' refreshed before GotoArt moves to the species.
                                                                       CType(Page, ctlMasterData).IsShowArtenAsTree = True
                                                                       RefreshRibbon()
                                                                       CType(Page, ctlMasterData).Arten_Tree.GotoArt("", ID_Art)
                                                                   End Sub
        ElseIf TypeOf Page Is ctlListe Then
            Dim Liste = CType(Page, ctlListe)
            AddHandler Liste.ShowEingabe, AddressOf ShowBeobachtung
            AddHandler Liste.ShowInMap, Sub(GUID_Daten, GUID_Ort) ShowInKarte(GUID_Daten)
            AddHandler Liste.ShowGroup, AddressOf ShowGroup
            AddHandler Liste.ShowAddIn, Sub(GUID_Daten, ID_AddIn) ShowAddIn(GUID_Daten)
        ElseIf TypeOf Page Is ctlGruppe Then
            AddHandler CType(Page, ctlGruppe).ShowDatensatz, AddressOf ShowBeobachtung
            AddHandler CType(Page, ctlGruppe).ShowAddIn, Sub(GUID_Daten, ID_AddIn) ShowAddIn(GUID_Daten)
        ElseIf TypeOf Page Is ctlFischkataster Then
            AddHandler CType(Page, ctlFischkataster).ShowDatensatz, AddressOf ShowBeobachtung
        ElseIf TypeOf Page Is ctlOrteUndGebiete Then
            AddHandler CType(Page, ctlOrteUndGebiete).ShowInGMapMap, Sub(ItemsKey, LayerKey)
                                                                         Dim Map = CType(Navigate(ShortcutBar.eModule.Karte), GMapMap)
                                                                         Map.Add_Orte(ItemsKey, LayerKey)
                                                                         Map.RefreshMap(True, False, False)
                                                                     End Sub
        ElseIf TypeOf Page Is UserControls.DevEx.Importe_List Then
            Dim Importe = CType(Page, UserControls.DevEx.Importe_List)
            AddHandler Importe.RefreshStatusBar, AddressOf RefreshStatusBar
            AddHandler Importe.SearchBeobachtungen, Sub(GUIDs) SearchImports(BaseClasses.clsBeobachtungenList.eFilterModus.GUID_Import, GUIDs)
            AddHandler Importe.SearchBeobachtungenRingnummern, Sub(GUIDs) SearchImports(BaseClasses.clsBeobachtungenList.eFilterModus.GUID_Import_Ringnummern, GUIDs)
            AddHandler Importe.SearchBeobachtungenWithKorrekturElemente, Sub(GUIDs) SearchImports(BaseClasses.clsBeobachtungenList.eFilterModus.GUID_Import_KorrekturElemente, GUIDs)
            AddHandler Importe.SearchBeobachtungenWithKorrekturInformationen, Sub(GUIDs) SearchImports(BaseClasses.clsBeobachtungenList.eFilterModus.GUID_Import_KorrekturInformationen, GUIDs)
        ElseIf TypeOf Page Is FileManager Then
            AddHandler CType(Page, FileManager).RefreshStatusBar, AddressOf RefreshStatusBar
        ElseIf TypeOf Page Is ctlAnalysis Then
            AddHandler CType(Page, ctlAnalysis).RefreshStatusBar, AddressOf RefreshStatusBar
        ElseIf TypeOf Page Is GMapMap Then
            Dim Map = CType(Page, GMapMap)
            AddHandler Map.ShowBeobachtung, AddressOf ShowBeobachtung
            AddHandler Map.EditOrt, AddressOf EditOrt
            ' After each refresh, the map's layers are pushed into the navigator's layer list for
            ' Karte. MapView does the same under WebTileKarte, so the two maps keep separate
            ' lists.
            AddHandler Map.MapRefreshed, Sub() _ShortcutBar.SetMapLayers(ShortcutBar.eModule.Karte, Map.MapLayers)
        ElseIf TypeOf Page Is MapView Then
            Dim Map = CType(Page, MapView)
            AddHandler Map.ShowBeobachtung, AddressOf ShowBeobachtung
            AddHandler Map.EditOrt, AddressOf EditOrt
            AddHandler Map.MapRefreshed, Sub() _ShortcutBar.SetMapLayers(ShortcutBar.eModule.WebTileKarte, Map.MapLayers)
        ElseIf TypeOf Page Is ctlZusatzmodule Then
            AddHandler CType(Page, ctlZusatzmodule).ShowDatensatz, AddressOf ShowBeobachtung
        ElseIf TypeOf Page Is ctlMonitoring Then
            AddHandler CType(Page, ctlMonitoring).ShowDatensatz, AddressOf ShowBeobachtung
        ElseIf TypeOf Page Is ctlFFHMonitoring Then
            AddHandler CType(Page, ctlFFHMonitoring).ShowEingabe, AddressOf ShowBeobachtung
            AddHandler CType(Page, ctlFFHMonitoring).ShowGroup, AddressOf ShowGroup
        End If
    End Sub

    ''' <summary>Lists the observations of the selected imports (Importe page) in the Liste page.</summary>
    Private Sub SearchImports(Modus As BaseClasses.clsBeobachtungenList.eFilterModus, GUIDs_Import As List(Of String))
        ' The GUIDs are joined with commas and handed to FormatGUID together with the database
        ' connection. For example, ["a","b"] becomes "a,b" before formatting, and an empty list
        ' gives "".
        Dim Values = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(String.Join(",", GUIDs_Import), _App.Database.OLEDBConnection)
        ' The filter mode decides which observations of these imports the Liste shows.
        CType(Navigate(ShortcutBar.eModule.Liste), ctlListe).SetFilter(Modus, Values)
    End Sub

    ''' <summary>Shows an observation in the Eingabe page.</summary>
    Private Sub ShowBeobachtung(GUID_Daten As String)
        ' Setting GUID_Daten on the Eingabe page is how the record is loaded there.
        CType(Navigate(ShortcutBar.eModule.Eingabe), ctlEingabe).GUID_Daten = GUID_Daten
    End Sub

    ''' <summary>Shows an add-on observation in the Erweiterungen page.</summary>
    Private Sub ShowAddIn(GUID_Daten As String)
        CType(Navigate(ShortcutBar.eModule.Erweiterungen), ctlZusatzmodule).LoadBeobachtung(GUID_Daten)
    End Sub

    ''' <summary>Shows an observation as a layer of the map (Karte); a record not yet saved only opens the map.</summary>
    Private Sub ShowInKarte(GUID_Daten As String)
        Dim Map = CType(Navigate(ShortcutBar.eModule.Karte), GMapMap)
        ' The map is opened before this check, so a blank or whitespace-only GUID still switches
        ' to the map but adds nothing to it.
        If GUID_Daten.Trim = "" Then Exit Sub
        ' The layer for the record is added under the key "Eingabe".
        Map.Add_GUID_Daten("Eingabe", GUID_Daten)
        Map.RefreshMap(True, False, False)
    End Sub

    Private Sub EditOrt(GUID_Ort As String)
        ' The dialog is modal and owned by this form. A form shown with ShowDialog is not disposed
        ' when it closes, so Using disposes it.
        Using frm As New frmEditOrt(_App, GUID_Ort)
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub _ShortcutBar_EingabeAddNew(ID_Kategorie As Integer, ID_Gruppe As Integer, ID_SpezielleGruppe As Integer) Handles _ShortcutBar.EingabeAddNew
        ' The category and group IDs from the navigator go unchanged to the new observation.
        CType(Navigate(ShortcutBar.eModule.Eingabe), ctlEingabe).Beobachtung_AddNew(ID_Kategorie, ID_Gruppe, ID_SpezielleGruppe)
    End Sub

    Private Sub _ShortcutBar_GruppeAddNew() Handles _ShortcutBar.GruppeAddNew
        ' MenuClickedEx also calls this handler directly, for its "Neue Gruppe" link.
        CType(Navigate(ShortcutBar.eModule.Gruppenansicht), ctlGruppe).Group_AddNew()
    End Sub

    ''' <summary>Shows a group observation in the Gruppenansicht page.</summary>
    Private Sub ShowGroup(GUID_Group As String)
        CType(Navigate(ShortcutBar.eModule.Gruppenansicht), ctlGruppe).GUID_Group = GUID_Group
    End Sub

#Region "Layer list of the map shown at present (Karte or WebTileKarte share the member names)"

    Private ReadOnly Property LayerMap As Object
        Get
            ' Only a map page counts. When any other page is shown, every layer command below does
            ' nothing.
            If TypeOf _Page Is GMapMap OrElse TypeOf _Page Is MapView Then Return _Page
            Return Nothing
        End Get
    End Property

    Private Sub _ShortcutBar_Layer_ChangePosition(LayerKey As String, NewPosition As Integer) Handles _ShortcutBar.Layer_ChangePosition
        ' Map is typed Object, so its members are resolved by name at run time; GMapMap and
        ' MapView both have to offer each name used.
        Dim Map As Object = LayerMap
        If Map IsNot Nothing Then Map.SetLayerPositionIndex(LayerKey, NewPosition)
    End Sub

    Private Sub _ShortcutBar_Layer_OpenProperties(LayerKey As String) Handles _ShortcutBar.Layer_OpenProperties
        Dim Map As Object = LayerMap
        If Map IsNot Nothing Then Map.ShowLayerProperties(LayerKey)
    End Sub

    Private Sub _ShortcutBar_Layer_Remove(LayerKeys As List(Of String)) Handles _ShortcutBar.Layer_Remove
        Dim Map As Object = LayerMap
        If Map Is Nothing Then Exit Sub
        ' Every listed layer is removed before a single refresh is done for all of them.
        For Each LayerKey In LayerKeys : Map.ClearOverlay(LayerKey) : Next
        Map.RefreshMap(False, True, False)
    End Sub

    Private Sub _ShortcutBar_Layer_SetVisible(LayerKeys As List(Of String), NewVisibleStatus As Boolean) Handles _ShortcutBar.Layer_SetVisible
        Dim Map As Object = LayerMap
        If Map Is Nothing Then Exit Sub
        ' LayerVisible is set late bound for each key, and the map is refreshed once after the
        ' loop.
        For Each LayerKey In LayerKeys : Map.LayerVisible(LayerKey) = NewVisibleStatus : Next
        Map.RefreshMap(False, True, False)
    End Sub

    Private Sub _ShortcutBar_Layer_Zoom(LayerKey As String) Handles _ShortcutBar.Layer_Zoom
        Dim Map As Object = LayerMap
        If Map IsNot Nothing Then Map.ZoomToLayer(LayerKey)
    End Sub

    Private Sub _ShortcutBar_Layer_ShowTable(LayerKey As String) Handles _ShortcutBar.Layer_ShowTable
        Dim Map As Object = LayerMap
        If Map IsNot Nothing Then Map.ShowTable(LayerKey)
    End Sub

#End Region

End Class

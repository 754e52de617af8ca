' Builds the Liste ribbon tab for a ctlListe page and wires its commands and events into the main
' window. Commands are sorted into ribbon groups, and their conditions and checked states are
' lambdas that read the page each time they are evaluated. The page events wired at the end call
' RefreshRibbon, so those lambdas are read again after selection, loading or view changes. Other
' page events send work to other modules: the map, Etiketten, Orte and master data. The three
' helpers at the end do the cross-module work for the map and analysis commands, and reload the
' list after a restriction changes.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList

''' <summary>The Liste tab: edit/delete/refresh of the observations listed, columns, filter row, SQL filter bar, filter panel,
''' the list's fixed filters and restrictions, side panel (details or filter panel) and column schemas of ctlListe.</summary>
Partial Public Class frmMain

    Private Sub Ribbon_Liste(Page As ctlListe)
        ' Shared by edit, delete and map display: it is true only while at least one row is
        ' selected, and it is read again each time the lambda runs.
        Dim HasSelection As Func(Of Boolean) = Function() Page.NumSelected > 0
        ' Shared by the Details mode entry, the Zusatzfelder toggle and the six Zusatzfelder view
        ' toggles, which pass it as their condition. Those toggles therefore depend on the side
        ' panel being in Details mode.
        Dim IsDetails As Func(Of Boolean) = Function() Page.DetailMode = ctlListe.eDetailMode.Details
        ' Filterbereich and the BirdBase filter both toggle: a click while that mode is the
        ' current DetailMode sets None, otherwise it switches to that mode, so from Details a
        ' click on Filterbereich goes straight to ListeFilter. Zusatzfelder flips between Details
        ' and None the same way. The BirdBase entries depend on the BirdBase edition. The special
        ' filters pass SetFilter a mode and a value: the user's GUID for the two user filters, "1"
        ' for the export and filter flags, "-1" for correction entries, and an empty string
        ' otherwise. The four Einschraenkungen toggles go through Liste_Restrict, so the list
        ' reloads under the new flag.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Liste_Aktionen, eMenuConstants.cMenu_Liste_EintragBearbeiten, Sub() Page.EditItems(), HasSelection),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Aktionen, eMenuConstants.cMenu_Liste_EintragLoeschen, Sub() Page.DeleteSelected(), HasSelection),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Aktionen, eMenuConstants.cMenu_Liste_Refresh, Sub() Page.RefreshList(True)),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Tools, eMenuConstants.cMenu_Liste_Kartenanzeige, Sub() Liste_ShowInKarte(Page.SelectedListItems), HasSelection),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Tools, eMenuConstants.cMenu_Liste_GruppierteArtenliste, Sub() Liste_Analysis(Page, eAnalysisType.GruppierteArtenliste), Function() Page.NumRows > 0),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Tools, eMenuConstants.cMenu_Liste_RangeListe, Sub() Liste_Analysis(Page, eAnalysisType.RangeListe), Function() Page.NumRows > 0),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Tools, eMenuConstants.cMenu_Liste_Spaltenkonfiguration, Sub() Page.ShowColumnSelector()),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Tools, eMenuConstants.cMenu_Liste_Spaltenbreiten_anpassen, Sub() Page.SetColumnWidthsResizeToFit(300, False), Caption:="Spaltenbreiten anpassen"),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filteransicht, eMenuConstants.cMenu_Liste_Filter_Form, Sub() Page.DetailMode = If(Page.DetailMode = ctlListe.eDetailMode.ListeFilter, ctlListe.eDetailMode.None, ctlListe.eDetailMode.ListeFilter),
                Checked:=Function() Page.DetailMode = ctlListe.eDetailMode.ListeFilter, Caption:="Filterbereich"),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filteransicht, eMenuConstants.cMenu_Liste_BirdBaseFilter, Sub() Page.DetailMode = If(Page.DetailMode = ctlListe.eDetailMode.BirdBaseFilter, ctlListe.eDetailMode.None, ctlListe.eDetailMode.BirdBaseFilter),
                Function() _App.Version.AppEdition = eAppEdition.BirdBase, Function() Page.DetailMode = ctlListe.eDetailMode.BirdBaseFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filteransicht, eMenuConstants.cMenu_Liste_Filter_SQL, Sub() Page.IsShowSQLFilter = Not Page.IsShowSQLFilter, Checked:=Function() Page.IsShowSQLFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filteransicht, eMenuConstants.cMenu_Liste_Filterzeile, Sub() Page.CanShowFilterBar = Not Page.CanShowFilterBar, Checked:=Function() Page.CanShowFilterBar),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filteransicht, eMenuConstants.cMenu_Liste_Filterzeile_Loeschen, Sub() Page.ClearFilterBarFilters(), Function() Page.HasFilterBarValues),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filteransicht, eMenuConstants.cMenu_Liste_Filter_entfernen, Sub() Page.ClearFilter(), Function() Page.FilterModus <> eFilterModus.KeinFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Lesezeichen, Sub() Page.SetFilter(eFilterModus.Bookmarks, "")),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_ZuletztErfasste, Sub() Page.SetFilter(eFilterModus.Last_Beobachtungen, "")),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_ZuletztImportierte, Sub() Page.SetFilter(eFilterModus.Last_Import, "")),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_ZuletztErfasste_Benutzer, Sub() Page.SetFilter(eFilterModus.Last_Beobachtungen_User, _App.User.GUID_User), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_EigeneBeobachtungen, Sub() Page.SetFilter(eFilterModus.GUID_User, _App.User.GUID_User), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Mediendaten, Sub() Page.SetFilter(eFilterModus.Mediendaten, ""), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Exportmarkierung, Sub() Page.SetFilter(eFilterModus.Flag_Export, "1"), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Filtermarkierung, Sub() Page.SetFilter(eFilterModus.Flag_Filter, "1"), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Korrektureintrag, Sub() Page.SetFilter(eFilterModus.KorrekturElemente, "-1"), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Wiedervorlage, Sub() Page.SetFilter(eFilterModus.Wiedervorlage, ""), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Druckpflicht, Sub() Page.SetFilter(eFilterModus.Druckpflicht, ""), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Duplikate, Sub() Page.SetFilter(eFilterModus.Duplikate, ""), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Filterfunktionen, eMenuConstants.cMenu_Liste_Filter_Papierkorb, Sub() Page.SetFilter(eFilterModus.Papierkorb, ""), Parent:=eMenuConstants.cMenu_Liste_SpezielleFilter),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Einschraenkungen, eMenuConstants.cMenu_Liste_Filter_DisableUserSQL, Sub() Liste_Restrict(Page, Sub() Page.DisableUserSQL = Not Page.DisableUserSQL), Checked:=Function() Page.DisableUserSQL),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Einschraenkungen, eMenuConstants.cMenu_Liste_Filter_NoIntern, Sub() Liste_Restrict(Page, Sub() Page.NoIntern = Not Page.NoIntern), Checked:=Function() Page.NoIntern),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Einschraenkungen, eMenuConstants.cMenu_Liste_Filter_NoFalse, Sub() Liste_Restrict(Page, Sub() Page.NoFalse = Not Page.NoFalse), Checked:=Function() Page.NoFalse),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Einschraenkungen, eMenuConstants.cMenu_Liste_Filter_OnlyProtected, Sub() Liste_Restrict(Page, Sub() Page.OnlyProtected = Not Page.OnlyProtected), Checked:=Function() Page.OnlyProtected),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Einstellungen, eMenuConstants.cMenu_Liste_DetailModus_Keine, Sub() Page.DetailMode = ctlListe.eDetailMode.None, Checked:=Function() Page.DetailMode = ctlListe.eDetailMode.None, Parent:=eMenuConstants.cMenu_Liste_DetailModus),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Einstellungen, eMenuConstants.cMenu_Liste_DetailModus_Details, Sub() Page.DetailMode = ctlListe.eDetailMode.Details, Checked:=IsDetails, Parent:=eMenuConstants.cMenu_Liste_DetailModus),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Einstellungen, eMenuConstants.cMenu_Liste_DetailModus_BirdbaseFilter, Sub() Page.DetailMode = ctlListe.eDetailMode.BirdBaseFilter, Function() _App.Version.AppEdition = eAppEdition.BirdBase,
                Function() Page.DetailMode = ctlListe.eDetailMode.BirdBaseFilter, Parent:=eMenuConstants.cMenu_Liste_DetailModus),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Zusatzfelder, eMenuConstants.cMenu_Liste_Zusatzfelder, Sub() Page.DetailMode = If(IsDetails(), ctlListe.eDetailMode.None, ctlListe.eDetailMode.Details), Checked:=IsDetails),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Zusatzfelder, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder_Details, Sub() Page.IsShowDetails = Not Page.IsShowDetails, IsDetails, Function() Page.IsShowDetails, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Zusatzfelder, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder_AdditionalFields, Sub() Page.IsShowAdditionalFields = Not Page.IsShowAdditionalFields, IsDetails, Function() Page.IsShowAdditionalFields, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Zusatzfelder, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder_Dokumente, Sub() Page.IsShowFiles = Not Page.IsShowFiles, IsDetails, Function() Page.IsShowFiles, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Zusatzfelder, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder_KorrekturElemente, Sub() Page.IsShowKorrekturElemente = Not Page.IsShowKorrekturElemente, IsDetails, Function() Page.IsShowKorrekturElemente, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Zusatzfelder, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder_Map, Sub() Page.IsShowMap = Not Page.IsShowMap, IsDetails, Function() Page.IsShowMap, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Zusatzfelder, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder_GeographischeElemente, Sub() Page.IsShowGeographischeElemente = Not Page.IsShowGeographischeElemente, IsDetails, Function() Page.IsShowGeographischeElemente, eMenuConstants.cMenu_Liste_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Benutzerschema, eMenuConstants.cMenu_Liste_Schema_Laden, Sub() Page.ColumnSchemaLoad(), Parent:=eMenuConstants.cMenu_Liste_Benutzerschemas),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Benutzerschema, eMenuConstants.cMenu_Liste_Schema_speichern, Sub() Page.ColumnSchemaSave(), Parent:=eMenuConstants.cMenu_Liste_Benutzerschemas),
            Cmd(eMenuConstants.cRibbon_Group_Liste_Benutzerschema, eMenuConstants.cMenu_Liste_Schema_loeschen, Sub() Page.ColumnSchemaDelete(), Parent:=eMenuConstants.cMenu_Liste_Benutzerschemas)}
        AddRibbonTab(Page, "Liste", Commands)

        ' The page's wait bar events are forwarded to the main window's own wait bar methods.
        AddHandler Page.ShowWaitBar, AddressOf ShowWaitBar
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        AddHandler Page.SetDescription, AddressOf SetWaitDescription
        ' These six events all end in RefreshRibbon. Selection, loading, a loaded DBF file and
        ' changes to the shown properties or fields therefore re-evaluate the command conditions.
        ' The title and back command that ListLoaded passes are ignored.
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        AddHandler Page.ListLoaded, Sub(Title, BackCommand) RefreshRibbon()
        AddHandler Page.DBFFileLoaded, AddressOf RefreshRibbon
        AddHandler Page.IsShowPropertiesChanged, AddressOf RefreshRibbon
        AddHandler Page.VisibleFieldsChanged, AddressOf RefreshRibbon
        ' Opens the Etiketten module and adds the GUIDs one at a time. With an empty list the
        ' module is still opened and nothing is added.
        AddHandler Page.AddToEtikettendruck, Sub(GUIDs_Daten)
                                                 Dim Etiketten = CType(Navigate(ShortcutBar.eModule.Etiketten), ctlEtiketten)
                                                 For Each GUID_Daten In GUIDs_Daten : Etiketten.Add_GUID_Daten(GUID_Daten) : Next
                                             End Sub
        ' Places under ItemsKey are added to the map with "Liste" as the second argument, the same
        ' string Liste_ShowInKarte uses for observations, and then the map is redrawn.
        AddHandler Page.ShowInGMapMap, Sub(ItemsKey)
                                           Dim Map = CType(Navigate(ShortcutBar.eModule.Karte), GMapMap)
                                           Map.Add_Orte(ItemsKey, "Liste")
                                           Map.RefreshMap(True, False, False)
                                       End Sub
        ' Reuses Liste_ShowInKarte, so this event's argument is the list of observations to show.
        AddHandler Page.ShowInOverViewMap, AddressOf Liste_ShowInKarte
        ' Opens the master data module on the user-defined SQL statements.
        AddHandler Page.ShowMasterDataSQL, Sub() CType(Navigate(ShortcutBar.eModule.Stammdaten), ctlMasterData).SetType(eMasterData.Benutzerdefiniertes_SQL_Statement)
        ' Opens the Orte module with the given place selected.
        AddHandler Page.ShowOrt, Sub(GUID_Ort) CType(Navigate(ShortcutBar.eModule.Orte), ctlOrteUndGebiete).SelectOrt(GUID_Ort)
        ' Unlike the Korrekturliste search, this one filters this same page by place. The
        ' pipe-separated GUID string is made comma-separated before FormatGUID formats it for the
        ' database connection, so "a|b" goes in as "a,b" and the filter reads tblDaten.GUID_Ort IN
        ' (...).
        AddHandler Page.SearchBeobachtungen, Sub(GUIDs_Ort) Page.SetFilter(eFilterModus.BenutzerSQL, "tblDaten.GUID_Ort IN (" &
                                                  NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUIDs_Ort.Replace("|", ","), _App.Database.OLEDBConnection) & ")")
    End Sub

    ''' <summary>Shows observations of the list as a layer of the map (Karte).</summary>
    Private Sub Liste_ShowInKarte(Beobachtungen As List(Of BaseClasses.clsBeobachtungData))
        ' Navigate returns the map module's control. It receives the observations under the name
        ' "Liste" before RefreshMap redraws it.
        Dim Map = CType(Navigate(ShortcutBar.eModule.Karte), GMapMap)
        Map.Add_Beobachtungen("Liste", Beobachtungen)
        Map.RefreshMap(True, False, False)
    End Sub

    ''' <summary>Runs an analysis of the Auswertung page over the observations listed.</summary>
    Private Sub Liste_Analysis(Page As ctlListe, AnalysisType As eAnalysisType)
        ' Takes FilterdListItems rather than SelectedListItems, so the selection plays no part.
        ' The commands that call this require NumRows > 0.
        Dim Items = Page.FilterdListItems
        Dim Analysis = CType(Navigate(ShortcutBar.eModule.Auswertung), ctlAnalysis)
        ' The analysis is set to the ActiveFilter source and its GUID list is cleared before
        ' filling, so GUIDs from an earlier run don't stay in the set.
        Analysis.DataSourceMode = eDataSourceMode.ActiveFilter
        Analysis.ClearGUIDs()
        For Each Item In Items : Analysis.AddGUID(Item.GUID_Daten) : Next
        ' Runs the chosen analysis type over exactly the GUIDs just added.
        Analysis.DoAnalysis(AnalysisType, 0)
    End Sub

    ''' <summary>Switches a restriction of the list and loads the list again under it.</summary>
    Private Sub Liste_Restrict(Page As ctlListe, Change As Action)
        ' The change runs before the reload, so RefreshList(True) loads under the new flag. The
        ' command's checked state reads the same flag and shows the new value on the next ribbon
        ' refresh.
        Change()
        Page.RefreshList(True)
    End Sub

End Class

' Builds the Orte ribbon tab for a ctlOrteUndGebiete page and forwards the page's events to the
' main window. Three shared predicates decide most conditions: one place selected, list view and
' tree view. Most list-only commands (columns, filters, filter bar) depend on IsList, while adding
' a place depends on the tree view. Conditions and checked states are lambdas read on every
' evaluation, and the events wired at the end call RefreshRibbon so selection, display type and
' dataset changes show up. The wait bar and the saved SQL statements go to the main window and the
' master data module.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The Orte tab: new, edit, delete, map, search and refresh of the places of ctlOrteUndGebiete, its list or tree view,
''' list columns, filters and side panels, and its events.</summary>
Partial Public Class frmMain

    Private Sub Ribbon_Orte(Page As ctlOrteUndGebiete)
        ' True when a place GUID is set and at most one list row is selected. With three rows
        ' selected it is False, while a set GUID with List_NumSelected at 0 passes. Edit, delete
        ' and map display all use it.
        Dim OneSelected As Func(Of Boolean) = Function() Page.GUID_SelectedOrt.Trim <> "" AndAlso Page.List_NumSelected <= 1
        ' Both view predicates compare DisplayType afresh on each call, so switching the view
        ' changes which commands apply at the next ribbon refresh.
        Dim IsList As Func(Of Boolean) = Function() Page.DisplayType = eOrteDisplayType.List
        Dim IsTree As Func(Of Boolean) = Function() Page.DisplayType = eOrteDisplayType.Tree
        ' The display type entries set and check DisplayType through IsList and IsTree, so at most
        ' one shows checked. The geometry filter entries set List_Filter_ID_Geometrietyp, with 0
        ' meaning no choice, and each is checked when the value equals its own. The clear-filter
        ' entries use AndAlso, so HasFilter and HasFilterBarFilters are read only in list view.
        ' Folders on top toggles only in tree view. Column widths use the application option
        ' MaxColumnWidthResizeToFit rather than a fixed number. The Zusatzfelder toggles carry no
        ' condition, only a checked state.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Orte_Edit, eMenuConstants.cMenu_Orte_NeuerOrt, Sub() Page.AddNewOrt(), IsTree),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Edit, eMenuConstants.cMenu_Orte_OrtBearbeiten, Sub() Page.EditOrt(), OneSelected),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Edit, eMenuConstants.cMenu_Orte_Delete, Sub() Page.DeleteOrt(), OneSelected),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Tools, eMenuConstants.cMenu_Orte_Kartenanzeige, Sub() Page.ShowInMap(), OneSelected),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Tools, eMenuConstants.cMenu_Orte_Suchen, Sub() Page.SearchOrt()),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Tools, eMenuConstants.cMenu_Orte_Refresh, Sub() Page.RefreshData()),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Ansicht, eMenuConstants.cMenu_Orte_DisplayType_List, Sub() Page.DisplayType = eOrteDisplayType.List, Checked:=IsList, Parent:=eMenuConstants.cMenu_Orte_DisplayType),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Ansicht, eMenuConstants.cMenu_Orte_DisplayType_Tree, Sub() Page.DisplayType = eOrteDisplayType.Tree, Checked:=IsTree, Parent:=eMenuConstants.cMenu_Orte_DisplayType),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Einstellungen, eMenuConstants.cMenu_Orte_Spaltenkonfiguration, Sub() Page.ShowColumnSelector(), IsList),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Einstellungen, eMenuConstants.cMenu_Orte_Spaltenbreiten_anpassen, Sub() Page.SetColumnWidthsResizeToFit(_App.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True), IsList),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Einstellungen, eMenuConstants.cMenu_Orte_OrdnerOben, Sub() Page.Tree_IsListShowFoldersTop = Not Page.Tree_IsListShowFoldersTop, IsTree, Function() Page.Tree_IsListShowFoldersTop),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filteransicht, eMenuConstants.cMenu_Orte_Filterzeile, Sub() Page.IsShowFilterBar = Not Page.IsShowFilterBar, IsList, Function() Page.IsShowFilterBar),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filteransicht, eMenuConstants.cMenu_Orte_Filterzeile_Loeschen, Sub() Page.ClearFilterBarFilters(), Function() IsList() AndAlso Page.HasFilterBarFilters),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filteransicht, eMenuConstants.cMenu_Orte_Filter_SQL, Sub() Page.IsShowSQLFilter = Not Page.IsShowSQLFilter, IsList, Function() Page.IsShowSQLFilter),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filter, eMenuConstants.cMenu_Orte_FilterAssistent, Sub() Page.ShowFilterAssistent(), IsList),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filter, eMenuConstants.cMenu_Orte_Filter_entfernen, Sub() Page.ClearFilter(), Function() IsList() AndAlso Page.HasFilter),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filter, eMenuConstants.cMenu_Orte_FilterGeometrietypKeineAuswahl, Sub() Page.List_Filter_ID_Geometrietyp = 0, IsList, Function() Page.List_Filter_ID_Geometrietyp = 0, eMenuConstants.cMenu_Orte_FilterGeometrietyp),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filter, eMenuConstants.cMenu_Orte_FilterGeometrietypPunkt, Sub() Page.List_Filter_ID_Geometrietyp = eMapServiceLayerGeometrieType.Punkt, IsList, Function() Page.List_Filter_ID_Geometrietyp = eMapServiceLayerGeometrieType.Punkt, eMenuConstants.cMenu_Orte_FilterGeometrietyp),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filter, eMenuConstants.cMenu_Orte_FilterGeometrietypLinie, Sub() Page.List_Filter_ID_Geometrietyp = eMapServiceLayerGeometrieType.Linie, IsList, Function() Page.List_Filter_ID_Geometrietyp = eMapServiceLayerGeometrieType.Linie, eMenuConstants.cMenu_Orte_FilterGeometrietyp),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Filter, eMenuConstants.cMenu_Orte_FilterGeometrietypFlaeche, Sub() Page.List_Filter_ID_Geometrietyp = eMapServiceLayerGeometrieType.Polygon, IsList, Function() Page.List_Filter_ID_Geometrietyp = eMapServiceLayerGeometrieType.Polygon, eMenuConstants.cMenu_Orte_FilterGeometrietyp),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Zusatzfelder, eMenuConstants.cMenu_Orte_Zusatzfelder, Sub() Page.IsShowZusatzfelder = Not Page.IsShowZusatzfelder, Checked:=Function() Page.IsShowZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Zusatzfelder, eMenuConstants.cMenu_Orte_AnsichtZusatzfelder_Ortsdaten, Sub() Page.IsShowOrtsdatenOrDetails = Not Page.IsShowOrtsdatenOrDetails, Checked:=Function() Page.IsShowOrtsdatenOrDetails, Parent:=eMenuConstants.cMenu_Orte_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Zusatzfelder, eMenuConstants.cMenu_Orte_AnsichtZusatzfelder_Dokumente, Sub() Page.IsShowFiles = Not Page.IsShowFiles, Checked:=Function() Page.IsShowFiles, Parent:=eMenuConstants.cMenu_Orte_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Zusatzfelder, eMenuConstants.cMenu_Orte_AnsichtZusatzfelder_KorrekturElemente, Sub() Page.IsShowKorrekturElemente = Not Page.IsShowKorrekturElemente, Checked:=Function() Page.IsShowKorrekturElemente, Parent:=eMenuConstants.cMenu_Orte_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Zusatzfelder, eMenuConstants.cMenu_Orte_AnsichtZusatzfelder_Map, Sub() Page.IsShowMap = Not Page.IsShowMap, Checked:=Function() Page.IsShowMap, Parent:=eMenuConstants.cMenu_Orte_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Orte_Zusatzfelder, eMenuConstants.cMenu_Orte_AnsichtZusatzfelder_GeographischeElemente, Sub() Page.IsShowGeographischeElemente = Not Page.IsShowGeographischeElemente, Checked:=Function() Page.IsShowGeographischeElemente, Parent:=eMenuConstants.cMenu_Orte_AnsichtZusatzfelder)}
        AddRibbonTab(Page, "Orte", Commands)

        ' The page's wait bar events go to the main window's wait bar methods.
        AddHandler Page.ShowWaitBar, AddressOf ShowWaitBar
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        ' Each of these five events ends in RefreshRibbon. The GUID that OrtSelected passes is
        ' discarded, because the predicates read GUID_SelectedOrt themselves.
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        AddHandler Page.OrtSelected, Sub(GUID_Ort) RefreshRibbon()
        AddHandler Page.RefreshButtons, AddressOf RefreshRibbon
        AddHandler Page.DisplayTypeChanged, AddressOf RefreshRibbon
        AddHandler Page.DatasetChanged, AddressOf RefreshRibbon
        ' The list's "show SQL statements" opens the saved statements (master data).
        AddHandler Page.ShowMasterDataSQL, Sub() CType(Navigate(ShortcutBar.eModule.Stammdaten), ctlMasterData).SetType(eMasterData.Benutzerdefiniertes_SQL_Statement)
    End Sub

End Class

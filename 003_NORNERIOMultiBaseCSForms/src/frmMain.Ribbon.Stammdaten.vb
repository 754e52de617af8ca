' Builds the Stammdaten ribbon tab for a ctlMasterData page. A fixed list covers actions, tools,
' exports, the XML hand-over, filters and the BirdBase/BatBase ring functions, and a loop then
' adds one species-search command per group. The conditions are lambdas over the page's selection
' count, edit right, dataset fields and type, and over the application's edition and user rights,
' so they reflect that state whenever they are evaluated. Selection, filter, visibility, dataset
' and item add/change/delete events all call RefreshRibbon, and events that carry arguments are
' wrapped in lambdas that discard them.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The Stammdaten tab: new, edit, delete, show and hide entries, columns, filters, exports, the XML hand-over,
''' BirdBase/BatBase rings, literature, map and the species search by group of ctlMasterData.</summary>
Partial Public Class frmMain

    Private Sub Ribbon_Stammdaten(Page As ctlMasterData)
        Dim Selected As Func(Of Boolean) = Function() Page.NumSelected > 0
        ' Editing needs both the page's edit right and at least one selected row. With zero rows
        ' selected this is false even when editing is allowed.
        Dim CanEdit As Func(Of Boolean) = Function() Page.CanEditData AndAlso Page.NumSelected > 0
        ' As the page's context menu: sources, regions, header sort numbers and favourites may be deleted without the edit right.
        Dim CanDelete As Func(Of Boolean) = Function() Page.NumSelected > 0 AndAlso (Page.CanEditData OrElse
                                                {eMasterData.Quelle, eMasterData.Region, eMasterData.HeaderSortNummer, eMasterData.Favoriten}.Contains(Page.Type))
        ' True only when exactly one row is selected and the dataset has an ID_Art field. It gates
        ' the literature citations for that species.
        Dim IsSpecies As Func(Of Boolean) = Function() Page.NumSelected = 1 AndAlso Page.IsFieldInDataset("ID_Art")
        ' Compares the running edition with BirdBase. The ring commands below use it.
        Dim IsBirdBase As Func(Of Boolean) = Function() _App.Version.AppEdition = eAppEdition.BirdBase
        ' Returns the selected row's GUID_Ringserie when exactly one row is selected and that
        ' field exists, otherwise "". For example, with two rows selected it returns "", so the
        ' conditions of Ringe anlegen and Ringbestand, which test the trimmed value, are false.
        ' The actions call it again at click time.
        Dim Ringserie As Func(Of String) = Function() If(Page.NumSelected = 1 AndAlso Page.IsFieldInDataset("GUID_Ringserie"), Page.SelectedValues("GUID_Ringserie"), "")
        ' New entries need the edit right, or, for the User type, a UserGroup of 3 or higher. Show
        ' and hide need a visible flag and a selection. The map command needs the
        ' GeographischeEinheiten type, and the shape export needs an ID_GeographicItem field. The
        ' XML hand-over export passes whether any rows are selected. The SQL filter toggle takes a
        ' type condition (Observations, TaxaDetail or Images) and then its check state, both by
        ' position. The BatBase ring issue needs the BatBase right, the Beobachter type and
        ' exactly one row, with no edition check.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Aktionen, eMenuConstants.cMenu_Stammdaten_EintragNeu, Sub() Page.AddNewItem(),
                Function() Page.CanEditData OrElse (Page.Type = eMasterData.User AndAlso _App.User.UserGroup >= 3)),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Aktionen, eMenuConstants.cMenu_Stammdaten_EintragBearbeiten, Sub() Page.EditSelectedItem(), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Aktionen, eMenuConstants.cMenu_Stammdaten_EintragLoeschen, Sub() Page.DeleteSelectedItems(), CanDelete),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Aktionen, eMenuConstants.cMenu_Stammdaten_EintragAnzeigen, Sub() Page.SetVisibleStatusSelected(True), Function() Page.HasVisibleFlag AndAlso Page.NumSelected > 0),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Aktionen, eMenuConstants.cMenu_Stammdaten_EintragAusblenden, Sub() Page.SetVisibleStatusSelected(False), Function() Page.HasVisibleFlag AndAlso Page.NumSelected > 0),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Tools, eMenuConstants.cMenu_Stammdaten_Spaltenkonfiguration, Sub() Page.ShowColumnSelector()),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Tools, eMenuConstants.cMenu_Stammdaten_Spaltenbreiten_anpassen, Sub() Page.SetColumnWidthsResizeToFit(400, True)),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Tools, eMenuConstants.cMenu_Stammdaten_Literaturzitate, Sub() Page.ShowLiteraturzitate_SelectedArt(), IsSpecies),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Tools, eMenuConstants.cMenu_Liste_Kartenanzeige, Sub() Page.ShowSelectedItemsInMap(),
                Function() Page.Type = eMasterData.GeographischeEinheiten AndAlso Page.NumSelected > 0, Caption:="In Karte anzeigen"),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Exportieren, eMenuConstants.cMenu_Stammdaten_ExcelExport, Sub() Page.ExportToXLS()),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Exportieren, eMenuConstants.cMenu_Stammdaten_XML_Export, Sub() Page.ExportToXML()),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Exportieren, eMenuConstants.cMenu_Export_Shape_ShapeFile, Sub() Page.ExportToSHP(),
                Function() Page.NumSelected > 0 AndAlso Page.IsFieldInDataset("ID_GeographicItem"), Caption:="Shape-Export"),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Weitergabe, eMenuConstants.cMenu_Stammdaten_XMLWeitergabeExport, Sub() Page.ExportToXMLStammdaten(Page.NumSelected > 0), Function() Page.CanExportXMLStammdaten),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Weitergabe, eMenuConstants.cMenu_Stammdaten_XMLWeitergabeImport, Sub() Page.ImportFromXMLStammdaten(), Function() Page.CanImportXMLStammdaten),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Filteransicht, eMenuConstants.cMenu_Stammdaten_Filterzeile, Sub() Page.IsShowFilterBar = Not Page.IsShowFilterBar, Checked:=Function() Page.IsShowFilterBar),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Filteransicht, eMenuConstants.cMenu_Stammdaten_Filterzeile_Loeschen, Sub() Page.ClearFilterBarFilters(), Function() Page.HasFilterBarFilters),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Filteransicht, eMenuConstants.cMenu_Stammdaten_Filter_entfernen, Sub() Page.ClearFilter(), Function() Page.HasFilter),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Filteransicht, eMenuConstants.cMenu_Stammdaten_Filter_SQL, Sub() Page.IsShowSQLFilter = Not Page.IsShowSQLFilter,
                Function() {eMasterData.Observations, eMasterData.TaxaDetail, eMasterData.Images}.Contains(Page.Type), Function() Page.IsShowSQLFilter),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_BirdBase_Ringbestand, eMenuConstants.cMenu_Stammdaten_BirdBase_Ringe_anlegen, Sub() Page.EditRingbestandBirdBaseAddRinge(Ringserie()),
                Function() IsBirdBase() AndAlso _App.UserRights.AllowEditBirdBaseOrte AndAlso Ringserie().Trim <> ""),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_BirdBase_Ringbestand, eMenuConstants.cMenu_Stammdaten_BirdBase_Ringbestand, Sub() Page.EditRingbestandBirdBase(Ringserie()), Function() IsBirdBase() AndAlso Ringserie().Trim <> ""),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_BirdBase_Ringbestand, eMenuConstants.cMenu_Stammdaten_BirdBase_Ringbestand_Zentrale, Sub() Page.ShowRingbestandBirdBase(), IsBirdBase),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_BirdBase_Ringausgabe, eMenuConstants.cMenu_Stammdaten_BirdBase_Ringausgabe, Sub() Page.EditRingausgabeBirdBase(), Function() IsBirdBase() AndAlso _App.UserRights.AllowEditBirdBaseOrte),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_BirdBase_Ringausgabe, eMenuConstants.cMenu_Stammdaten_BirdBase_Ringliste, Sub() Page.ShowRinglisteBirdBase(), Function() IsBirdBase() AndAlso Page.NumSelected = 1),
            Cmd(eMenuConstants.cRibbon_Group_Stammdaten_BirdBase_Ringausgabe, eMenuConstants.cMenu_Stammdaten_BatBase_Ringausgabe, Sub() Page.EditRingausgabeBatBase(),
                Function() _App.UserRights.AllowEditBatBaseOrte AndAlso Page.Type = eMasterData.Beobachter AndAlso Page.NumSelected = 1)}
        ' The species search of a group (cMenu_Stammdaten_Artensuche_*) goes to the species in the tree.
        For Each Group In {eKategorie.Amphibien_Reptilien, eKategorie.Fische, eKategorie.Saeugetiere, eKategorie.Voegel, eKategorie.Wirbellose, eKategorie.Pflanzen, eKategorie.Pilze}
            ' Keeps a per-iteration copy that the lambdas below capture, so each command searches
            ' its own group.
            Dim G = Group
            ' Looks up the menu constant by name: cMenu_Stammdaten_Artensuche_ followed by the
            ' group's enum name, except Amphibien_Reptilien, which maps to Amphibien. For example,
            ' eKategorie.Fische gives cMenu_Stammdaten_Artensuche_Fische. Enum.Parse throws
            ' ArgumentException when no member has that name, so renaming a member of either enum
            ' fails here, while the tab is built.
            Dim Command = CType([Enum].Parse(GetType(eMenuConstants), "cMenu_Stammdaten_Artensuche_" & If(G = eKategorie.Amphibien_Reptilien, "Amphibien", G.ToString)), eMenuConstants)
            ' Each group search sits under the cMenu_Stammdaten_Artensuche parent and is
            ' conditioned on the page's grid not being visible. IsGridVisible is converted with
            ' CBool.
            Commands.Add(Cmd(eMenuConstants.cRibbon_Group_Stammdaten_Artensuche, Command, Sub() Page.SearchArt(G), Function() Not CBool(Page.IsGridVisible), Parent:=eMenuConstants.cMenu_Stammdaten_Artensuche))
        Next
        AddRibbonTab(Page, "Stammdaten", Commands)

        ' Selection, filter and visibility changes alter the counts and flags that the conditions
        ' above read.
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        AddHandler Page.FilterChanged, AddressOf RefreshRibbon
        AddHandler Page.VisibleStatusChanged, AddressOf RefreshRibbon
        ' These events carry arguments (a back command, or an item's GUID and ID). The lambdas
        ' drop them and call RefreshRibbon with none.
        AddHandler Page.DataSetChanged, Sub(BackCommand) RefreshRibbon()
        AddHandler Page.ItemAdded, AddressOf RefreshRibbon
        AddHandler Page.ItemChanged, Sub(GUIDItem, IDItem) RefreshRibbon()
        AddHandler Page.ItemDeleted, Sub(GUIDItem, IDItem) RefreshRibbon()
    End Sub

End Class

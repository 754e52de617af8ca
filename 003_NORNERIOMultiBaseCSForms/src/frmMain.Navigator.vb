' Turns the navigator's MenuClickedEx commands into actions on pages. The command comes from the
' sender's Tag. A master data command is looked up in _MasterDataMenu and shows that table in the
' Stammdaten page. Any other command is matched in a Select Case that navigates to its page and
' calls the page's action. The handler for "Beobachtungen in Karte anzeigen" reads its data from
' the Liste page, and the layer-selection handler passes the chosen layer to the map shown at
' present.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList

''' <summary>
''' The commands the module navigator (ShortcutBar) hands on through MenuClickedEx (its links, buttons and drop-down
''' items; the sender's Tag is the eMenuConstants value): each goes to the page that does the job.
''' </summary>
Partial Public Class frmMain

    ''' <summary>Stammdaten commands: the master data table each one shows (Artenbaum: all species as tree).</summary>
    Private ReadOnly _MasterDataMenu As New Dictionary(Of eMenuConstants, eMasterData) From {
        {eMenuConstants.cMenu_Stammdaten_Arten_Amphibien, eMasterData.Amphibien_Reptilien},
        {eMenuConstants.cMenu_Stammdaten_Arten_Fische, eMasterData.Fische},
        {eMenuConstants.cMenu_Stammdaten_Arten_Saeugetiere, eMasterData.Saeugetiere},
        {eMenuConstants.cMenu_Stammdaten_Arten_Voegel, eMasterData.Voegel},
        {eMenuConstants.cMenu_Stammdaten_Arten_Wirbellose, eMasterData.Wirbellose},
        {eMenuConstants.cMenu_Stammdaten_Arten_Pflanzen, eMasterData.Pflanzen},
        {eMenuConstants.cMenu_Stammdaten_Arten_Pilze, eMasterData.Pilze},
        {eMenuConstants.cMenu_Stammdaten_Arten_Alle, eMasterData.AlleArten},
        {eMenuConstants.cMenu_Stammdaten_Artenbaum, eMasterData.AlleArten},
        {eMenuConstants.cMenu_Stammdaten_Artengruppen, eMasterData.Artengruppe},
        {eMenuConstants.cMenu_Stammdaten_SpezielleArtengruppen, eMasterData.SpezielleArtengruppe},
        {eMenuConstants.cMenu_Stammdaten_Alter, eMasterData.Alter},
        {eMenuConstants.cMenu_Stammdaten_BatBase_Biotoptypen, eMasterData.BatBase_Biotope},
        {eMenuConstants.cMenu_Stammdaten_BatBase_Zentralen, eMasterData.BatBase_Beringungszentralen},
        {eMenuConstants.cMenu_Stammdaten_BatBase_Ringfarben, eMasterData.BatBase_Ringfarben},
        {eMenuConstants.cMenu_Stammdaten_Biotoptypen, eMasterData.Biotoptyp},
        {eMenuConstants.cMenu_Stammdaten_Beobachter, eMasterData.Beobachter},
        {eMenuConstants.cMenu_Stammdaten_Einheiten, eMasterData.Einheit},
        {eMenuConstants.cMenu_Stammdaten_Habitate, eMasterData.Habitat},
        {eMenuConstants.cMenu_Stammdaten_Herkunft, eMasterData.Herkunft},
        {eMenuConstants.cMenu_Stammdaten_Nachweistypen, eMasterData.Nachweistyp},
        {eMenuConstants.cMenu_Stammdaten_Ortstypen, eMasterData.Ortstyp},
        {eMenuConstants.cMenu_Stammdaten_Ortsdetails, eMasterData.Ortsdetails},
        {eMenuConstants.cMenu_Stammdaten_Ortsdetail_Referenzen, eMasterData.Ortsdetail_Referenzen},
        {eMenuConstants.cMenu_Stammdaten_Qualitaet, eMasterData.Qualitaet},
        {eMenuConstants.cMenu_Stammdaten_Quartiertypen, eMasterData.Quartiertyp},
        {eMenuConstants.cMenu_Stammdaten_Quellen, eMasterData.Quelle},
        {eMenuConstants.cMenu_Stammdaten_Regionen, eMasterData.Region},
        {eMenuConstants.cMenu_Stammdaten_Reproduktion, eMasterData.Reproduktionsstadium},
        {eMenuConstants.cMenu_Stammdaten_Sammlungen, eMasterData.Sammlung},
        {eMenuConstants.cMenu_Stammdaten_Stadium, eMasterData.Stadium},
        {eMenuConstants.cMenu_Stammdaten_Substrat, eMasterData.Substrat},
        {eMenuConstants.cMenu_Stammdaten_Substratzustand, eMasterData.Substratzustand},
        {eMenuConstants.cMenu_Stammdaten_Toleranz, eMasterData.Toleranz},
        {eMenuConstants.cMenu_Stammdaten_Verhalten, eMasterData.Verhalten},
        {eMenuConstants.cMenu_Stammdaten_Verletzung_ArtVerletzung, eMasterData.Verletzung_Art},
        {eMenuConstants.cMenu_Stammdaten_Verletzung_Koerperseite, eMasterData.Verletzung_Koerperseite},
        {eMenuConstants.cMenu_Stammdaten_Verletzung_AktuellerZustand, eMasterData.Verletzung_Aktueller_Zustand},
        {eMenuConstants.cMenu_Stammdaten_Wuchsstelle, eMasterData.Wuchsstelle},
        {eMenuConstants.cMenu_Stammdaten_Literatur, eMasterData.Literatur},
        {eMenuConstants.cMenu_Stammdaten_Zusatzfelder, eMasterData.Vordefiniertes_Zusatzfeld},
        {eMenuConstants.cMenu_Stammdaten_Zusatzfeld_Referenzen, eMasterData.Vordefiniertes_Zusatzfeld_Wert},
        {eMenuConstants.cMenu_Stammdaten_SQLStatements, eMasterData.Benutzerdefiniertes_SQL_Statement},
        {eMenuConstants.cMenu_Stammdaten_Atlanten, eMasterData.Atlas},
        {eMenuConstants.cMenu_Stammdaten_Datenbankherkunft, eMasterData.Datenbankherkunft},
        {eMenuConstants.cMenu_Stammdaten_Benutzerverwaltung, eMasterData.User},
        {eMenuConstants.cMenu_Stammdaten_GeographicItems, eMasterData.GeographischeEinheiten},
        {eMenuConstants.cMenu_Stammdaten_Gewaesser, eMasterData.Gewaesser},
        {eMenuConstants.cMenu_Stammdaten_WMS, eMasterData.WMS},
        {eMenuConstants.cMenu_Stammdaten_WMTS, eMasterData.WMTS},
        {eMenuConstants.cMenu_Stammdaten_FFH_LRT, eMasterData.FFHLRT},
        {eMenuConstants.cMenu_Stammdaten_FFH_KBS, eMasterData.FFHKBS},
        {eMenuConstants.cMenu_Stammdaten_FFH_KBSLRT, eMasterData.FFHKBSLRT},
        {eMenuConstants.cMenu_Stammdaten_WorkerItems, eMasterData.WorkerItems},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_BeringerStatus, eMasterData.BirdBase_BeringerStatus},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Brieftypen, eMasterData.BirdBase_Brieftypen},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Ringserien, eMasterData.BirdBase_Ringserien},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Zentralen, eMasterData.BirdBase_Zentralen},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Ringfarbe, eMasterData.BirdBase_Ringfarbe},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Fundursachen, eMasterData.BirdBase_Fundursachen},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Fundzustand, eMasterData.BirdBase_Fundzustand},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Mitteilungen, eMasterData.BirdBase_Mitteilungen},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Ringmaterial, eMasterData.BirdBase_Ringmaterial},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Aliastypen, eMasterData.BirdBase_AliasTyp},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus1, eMasterData.BirdBase_BStatus_1},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus2, eMasterData.BirdBase_BStatus_2},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus3, eMasterData.BirdBase_BStatus_3},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus4, eMasterData.BirdBase_BStatus_4},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Sonderkennzeichen_Art, eMasterData.BirdBase_Sonderkennzeichen_Art},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Sonderkennzeichen_Inhalt, eMasterData.BirdBase_Sonderkennzeichen_Inhalt},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Fundstatus, eMasterData.BirdBase_Fundstatus},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_VerifikationRing, eMasterData.BirdBase_Verifikation_Ring},
        {eMenuConstants.cMenu_Stammdaten_BirdBase_Verweistyp, eMasterData.BirdBase_Verweistyp}}

    Private Sub _ShortcutBar_MenuClickedEx(sender As Object, e As EventArgs) Handles _ShortcutBar.MenuClickedEx
        ' The sender is an Object, so Tag is read late bound and must hold a value CInt can turn
        ' into an Integer.
        Dim Command = CType(CInt(sender.Tag), eMenuConstants)
        Dim Table As eMasterData
        ' Master data commands are checked first. Exit Sub keeps them out of the Select Case
        ' below.
        If _MasterDataMenu.TryGetValue(Command, Table) Then
            Dim MasterData = CType(Navigate(ShortcutBar.eModule.Stammdaten), ctlMasterData)
            ' Artenbaum and Arten_Alle both map to AlleArten, and only this flag tells them apart.
            ' Artenbaum gives tree True and AlleArten; Arten_Alle gives tree False and AlleArten.
            MasterData.IsShowArtenAsTree = (Command = eMenuConstants.cMenu_Stammdaten_Artenbaum)
            MasterData.SetType(Table)
            ' The ribbon is refreshed after the page has its table and view mode.
            RefreshRibbon()
            Exit Sub
        End If
        Select Case Command
            Case eMenuConstants.cMenu_Stammdaten_OrteGebiete
                Navigate(ShortcutBar.eModule.Orte)
            Case eMenuConstants.cMenu_Stammdaten_Referenzlisteneintraege
                Navigate(ShortcutBar.eModule.ReferenzPflege)
            Case eMenuConstants.cMenu_Liste_Filter_ZuletztErfasste
                ' These two filter modes need no value, so an empty string is passed.
                CType(Navigate(ShortcutBar.eModule.Liste), ctlListe).SetFilter(eFilterModus.Last_Beobachtungen, "")
            Case eMenuConstants.cMenu_Liste_Filter_ZuletztImportierte
                CType(Navigate(ShortcutBar.eModule.Liste), ctlListe).SetFilter(eFilterModus.Last_Import, "")
            Case eMenuConstants.cmd_Page_Gruppenansicht_Link_Neue_Gruppe
                _ShortcutBar_GruppeAddNew()
            Case eMenuConstants.cMenu_BirdBase_NeueBeringung_Home, eMenuConstants.cMenu_BirdBase_NeueBeringung_NotHome
                ' The Boolean is True only for the _Home variant of the command; the same holds
                ' for Wiederfund below.
                CType(Navigate(ShortcutBar.eModule.BirdBase), BirdBase.ctlBirdBase).Beringung_Create(Command = eMenuConstants.cMenu_BirdBase_NeueBeringung_Home)
            Case eMenuConstants.cMenu_BirdBase_NeuerWiederfund_Home, eMenuConstants.cMenu_BirdBase_NeuerWiederfund_NotHome
                CType(Navigate(ShortcutBar.eModule.BirdBase), BirdBase.ctlBirdBase).Wiederfund_Create(Command = eMenuConstants.cMenu_BirdBase_NeuerWiederfund_Home)
            Case eMenuConstants.cMenu_BatBase_NeueBeringung
                CType(Navigate(ShortcutBar.eModule.BatBase), BatBase.ctlBatBase).Beringung_Add()
            Case eMenuConstants.cMenu_BatBase_NeuerWiederfund
                CType(Navigate(ShortcutBar.eModule.BatBase), BatBase.ctlBatBase).Wiederfund_Add()
            Case eMenuConstants.BatBase_BelegShowhide
                CType(Navigate(ShortcutBar.eModule.BatBase), BatBase.ctlBatBase).ShowLiteraturzitate()
            Case eMenuConstants.cMenu_Fischkataster_Add_New
                CType(Navigate(ShortcutBar.eModule.Fischkataster), ctlFischkataster).AddNewAufnahme()
            ' Großvögel stand for two add-ins (Brutplatz, Rastplatz), so no one add-in is chosen for them.
            Case eMenuConstants.cMenu_Erweiterungen_Biber : ShowAddInType(eAddInType.Biber)
            Case eMenuConstants.cMenu_Erweiterungen_Fische : ShowAddInType(eAddInType.Fische)
            Case eMenuConstants.cMenu_Erweiterungen_Fledermaeuse : ShowAddInType(eAddInType.Fledermaus)
            Case eMenuConstants.cMenu_Erweiterungen_Gewoelle : ShowAddInType(eAddInType.Gewoelle)
            Case eMenuConstants.cMenu_Erweiterungen_Haselmaeuse : ShowAddInType(eAddInType.Haselmaus)
            Case eMenuConstants.cMenu_Erweiterungen_Fischotter : ShowAddInType(eAddInType.Fischotter)
            ' Commands matched by neither the table nor a Case are ignored.
            Case eMenuConstants.cMenu_Erweiterungen_AlleArten : ShowAddInType(eAddInType.Unbekannt)
        End Select
    End Sub

    ''' <summary>Shows the observations of one add-in (Unbekannt: all) in the Erweiterungen page.</summary>
    Private Sub ShowAddInType(AddIn As eAddInType)
        ' Setting AddInType on the Erweiterungen page is what selects the add-in whose
        ' observations it shows.
        CType(Navigate(ShortcutBar.eModule.Erweiterungen), ctlZusatzmodule).AddInType = AddIn
    End Sub

    ''' <summary>"Beobachtungen in Karte anzeigen": the observations of the Liste page's current filter, or its selected ones,
    ''' as a layer of the chosen map (Karte, WebTile-Karte) or into the Kartenexport.</summary>
    Private Sub _ShortcutBar_ShowInMap(ExportModus As eDataSourceMode, ZielModul As ShortcutBar.eModule, LayerName As String, Color As NORNERIO.Standard.RessourcenFiles.eFundpunkte, GisColor As Color, nSize As Integer) Handles _ShortcutBar.ShowInMap
        Dim Liste As Control = Nothing
        ' If the Liste page has never been built there is no data to show, so nothing happens.
        If Not _Pages.TryGetValue(ShortcutBar.eModule.Liste, Liste) Then Exit Sub
        ' SelectedEntrys takes the list's selected rows; any other mode takes every item of its
        ' current filter.
        Dim Data = If(ExportModus = eDataSourceMode.SelectedEntrys, CType(Liste, ctlListe).SelectedListItems, CType(Liste, ctlListe).FilterItems)
        Select Case ZielModul
            Case ShortcutBar.eModule.Karte
                Dim Map = CType(Navigate(ZielModul), GMapMap)
                Map.Add_Beobachtungen(LayerName, Data)
                ' The layer properties are looked up by the name just added, so this line has to
                ' follow Add_Beobachtungen.
                Map.LayerProperties(LayerName).IconFundpunkt = Color
                Map.RefreshMap(True, False, False)
            Case ShortcutBar.eModule.WebTileKarte
                Dim Map = CType(Navigate(ZielModul), MapView)
                Map.Add_Beobachtungen(LayerName, Data)
                Map.LayerProperties(LayerName).IconFundpunkt = Color
                Map.RefreshMap(True, False, False)
            Case ShortcutBar.eModule.ExportMap
                ' The map export only receives the data, without a layer name or colour. A target
                ' module not listed here is ignored.
                CType(Navigate(ZielModul), ctlExportMap).Add_Beobachtungen(Data)
        End Select
    End Sub

    Private Sub _ShortcutBar_Layer_SelectedLayerChanged() Handles _ShortcutBar.Layer_SelectedLayerChanged
        ' The layer chosen in the layer list of the map shown is the one its identify reports on.
        Dim Map As Object = LayerMap
        ' The navigator keeps a separate layer list for each map, so the key is read from the list
        ' that matches the type of the map shown.
        If Map IsNot Nothing Then Map.IdentifyLayerKey = _ShortcutBar.SelectedLayerKey(If(TypeOf Map Is GMapMap, ShortcutBar.eModule.Karte, ShortcutBar.eModule.WebTileKarte))
        ' The ribbon is refreshed even when no map is shown.
        RefreshRibbon()
    End Sub

End Class

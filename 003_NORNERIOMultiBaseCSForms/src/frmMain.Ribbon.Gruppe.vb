' Builds the ribbon tab of a group observation page. It covers group editing, new observations per
' species category, the group's place, record navigation, list columns, side panels and a
' generated set of field-visibility switches. The switches come from _GruppeFields, a fixed map
' from ribbon menu ids to the group form's own field ids. Ribbon_Gruppe turns each pair into one
' command whose caption is cut from the menu id's name. Saving goes through Gruppe_Store, which
' shows the page's reason when a store fails. The page's ShowInMap event puts the group's place on
' the map page as a layer.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The Gruppenansicht tab: new, store, cancel, copy and write protection of the group of ctlGruppe, new observations in it,
''' its place, navigation, list columns, field visibility and side panels, and its events.</summary>
Partial Public Class frmMain

    ''' <summary>The group form's own field switch (Gruppenbeobachtung.eMenuConstants) for each cMenu_Sichtbarkeit_Fields_Gruppe_* member.</summary>
    Private Shared ReadOnly _GruppeFields As New Dictionary(Of eMenuConstants, Gruppenbeobachtung.eMenuConstants) From {
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Quelle, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Quelle},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Herkunft, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Herkunft},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_WeitereBeobachter, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Weitere_Beobachter},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Herausgabe, Gruppenbeobachtung.eMenuConstants.mn_Beobachter_Herausgabebeschraenkung},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Verwendung, Gruppenbeobachtung.eMenuConstants.mn_Beobachter_Verwendung},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Synchronisation, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Flag},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_GenauigkeitDatum, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Datumsgengauigkeit},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Qualitaet, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Nachweisqualität},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Allochthonie, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Allochthonie},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Einheit, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Einheit},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_AnzahlMW, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Geschlecht},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_AnzahlBNB, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Bluehend},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Details, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Details},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Nachweistyp, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Nachweistyp},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Verhalten, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Verhalten},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Reproduktion, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Reproduktion},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Anzahl, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Anzahl},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Nachweissicherheit, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Nachweissicherheit},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Region, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Region},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Hoehe, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Hoehe},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Biotop, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Biotop},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Bestimmer, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Bestimmer},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_ShapeInfo, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Shape},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_Sammlung, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Sammlung},
        {eMenuConstants.cMenu_Sichtbarkeit_Fields_Gruppe_SynonymeNummer, Gruppenbeobachtung.eMenuConstants.mn_Beobachtung_Synonymnummer}}

    ''' <summary>
    ''' The CanEdit lambda reads CanEditBeobachtung each time it is called. Storing, all seven
    ''' new-observation buttons and the place search share it, so a change of that one property
    ''' enables or disables them together.
    ''' </summary>
    Private Sub Ribbon_Gruppe(Page As ctlGruppe)
        Dim CanEdit As Func(Of Boolean) = Function() Page.CanEditBeobachtung
        ' Copying needs a stored group: Group_IsNew must be False and GUID_Group must hold more
        ' than spaces. Editing the place passes GUID_Ort as read at the click, and needs both a
        ' nonblank GUID_Ort and CanEditOrtData. New, cancel, navigation, columns and the panel
        ' toggles carry no condition. Each navigation button passes its direction (first,
        ' previous, next, last) together with the page's ExcludeAddIn as it is at the click.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Edit, eMenuConstants.cMenu_Gruppe_NeueGruppe, Sub() Page.Group_AddNew()),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Edit, eMenuConstants.cMenu_Gruppe_SaveData, Sub() Gruppe_Store(Page), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Edit, eMenuConstants.cMenu_Gruppe_Cancel, Sub() Page.Group_Cancel()),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Edit, eMenuConstants.cMenu_Gruppe_Duplizieren, Sub() Page.Group_Copy(), Function() Not Page.Group_IsNew AndAlso Page.GUID_Group.Trim <> ""),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Edit, eMenuConstants.cMenu_Gruppe_Schreibschutz, Sub() Page.IsWriteProtected = Not Page.IsWriteProtected, Checked:=Function() Page.IsWriteProtected),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_NeueBeobachtung, eMenuConstants.cMenu_Eingabe_Amphibien, Sub() Page.Beobachtung_AddNew(eKategorie.Amphibien_Reptilien), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_NeueBeobachtung, eMenuConstants.cMenu_Eingabe_Fische, Sub() Page.Beobachtung_AddNew(eKategorie.Fische), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_NeueBeobachtung, eMenuConstants.cMenu_Eingabe_Saeugetiere, Sub() Page.Beobachtung_AddNew(eKategorie.Saeugetiere), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_NeueBeobachtung, eMenuConstants.cMenu_Eingabe_Voegel, Sub() Page.Beobachtung_AddNew(eKategorie.Voegel), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_NeueBeobachtung, eMenuConstants.cMenu_Eingabe_Wirbellose, Sub() Page.Beobachtung_AddNew(eKategorie.Wirbellose), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_NeueBeobachtung, eMenuConstants.cMenu_Eingabe_Pflanzen, Sub() Page.Beobachtung_AddNew(eKategorie.Pflanzen), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_NeueBeobachtung, eMenuConstants.cMenu_Eingabe_Pilze, Sub() Page.Beobachtung_AddNew(eKategorie.Pilze), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Ort, eMenuConstants.cMenu_Gruppe_SeachOrt, Sub() Page.SearchOrt(), CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Ort, eMenuConstants.cMenu_Gruppe_EditOrt, Sub() Page.EditOrt(Page.GUID_Ort), Function() Page.GUID_Ort.Trim <> "" AndAlso Page.CanEditOrtData),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_First, Sub() Page.Navigate(eNavigation.FirstItem, Page.ExcludeAddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Previous, Sub() Page.Navigate(eNavigation.PrevItem, Page.ExcludeAddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Next, Sub() Page.Navigate(eNavigation.NextItem, Page.ExcludeAddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Last, Sub() Page.Navigate(eNavigation.LastItem, Page.ExcludeAddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Tools, eMenuConstants.cMenu_Gruppe_Spaltenkonfiguration, Sub() Page.ShowColumnSelector()),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Zusatzfelder, eMenuConstants.cMenu_Gruppe_Zusatzfelder, Sub() Page.IsShowZusatzfelder = Not Page.IsShowZusatzfelder, Checked:=Function() Page.IsShowZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Zusatzfelder, eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder_Details, Sub() Page.IsShowDetails = Not Page.IsShowDetails, Parent:=eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Zusatzfelder, eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder_AdditionalFields, Sub() Page.IsShowAdditionalFields = Not Page.IsShowAdditionalFields, Parent:=eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Zusatzfelder, eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder_Dokumente, Sub() Page.IsShowFiles = Not Page.IsShowFiles, Parent:=eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Zusatzfelder, eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder_KorrekturElemente, Sub() Page.IsShowKorrekturElemente = Not Page.IsShowKorrekturElemente, Parent:=eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Zusatzfelder, eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder_Map, Sub() Page.IsShowMap = Not Page.IsShowMap, Parent:=eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Gruppe_Zusatzfelder, eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder_GeographischeElemente, Sub() Page.IsShowGeographischeElemente = Not Page.IsShowGeographischeElemente, Parent:=eMenuConstants.cMenu_Gruppe_AnsichtZusatzfelder)}
        ' The visibility of each head field (cMenu_Sichtbarkeit_Fields_Gruppe_*) is switched by ChangeFieldsVisible with the group form's own member.
        For Each Field In _GruppeFields
            ' F is declared inside the loop body, so the lambda built in each iteration closes
            ' over its own copy of the form's field id. It does not share one variable across
            ' iterations.
            Dim F = Field.Value
            ' The caption is the menu id's enum name without the prefix, e.g.
            ' cMenu_Sichtbarkeit_Fields_Gruppe_WeitereBeobachter gives "WeitereBeobachter". Every
            ' key added to _GruppeFields must therefore have a name that starts with this prefix.
            ' Each switch sits in the Tools group as a child of
            ' cMenu_Gruppe_SichtbarkeitEingabefelder and calls ChangeFieldsVisible with its own
            ' field id.
            Commands.Add(Cmd(eMenuConstants.cRibbon_Group_Gruppe_Tools, Field.Key, Sub() Page.ChangeFieldsVisible(F), Parent:=eMenuConstants.cMenu_Gruppe_SichtbarkeitEingabefelder,
                             Caption:=Field.Key.ToString.Substring("cMenu_Sichtbarkeit_Fields_Gruppe_".Length)))
        Next
        ' The generated switches are appended after the fixed commands, so they come last in the
        ' list handed to AddRibbonTab.
        AddRibbonTab(Page, "Gruppenansicht", Commands)

        ' The page's wait-bar events are shown and closed by the main window's wait bar.
        AddHandler Page.ShowWaitBar, AddressOf ShowWaitBar
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        ' Group changes, stores and selection changes are each routed to RefreshRibbon, so the
        ' conditions above are asked again after them.
        AddHandler Page.GroupChanged, AddressOf RefreshRibbon
        AddHandler Page.GroupStored, AddressOf RefreshRibbon
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        ' The group's "show in map" shows its place as a layer of the map (Karte), as the Orte page's places are shown.
        AddHandler Page.ShowInMap, Sub(x, y, GUID_Ort, CanEditOrt)
                                       ' The Karte page is opened and cast before the place is
                                       ' tested. A blank GUID_Ort therefore still switches to the
                                       ' map but adds nothing to it.
                                       Dim Map = CType(Navigate(ShortcutBar.eModule.Karte), GMapMap)
                                       If GUID_Ort.Trim = "" Then Exit Sub
                                       ' The place is stored in the shared item list under
                                       ' "Gruppenansicht", and Add_Orte is given that same key, so
                                       ' the two strings must stay equal. The list entry is made
                                       ' before Add_Orte, and the map is refreshed only after the
                                       ' layer is added.
                                       _App.NetObjects.ListOfItems.AddItem("Gruppenansicht", GUID_Ort)
                                       Map.Add_Orte("Gruppenansicht", "Gruppenansicht")
                                       Map.RefreshMap(True, False, False)
                                   End Sub
    End Sub

    ''' <summary>Stores the group on the Gruppenansicht page; says why when it can't.</summary>
    Private Sub Gruppe_Store(Page As ctlGruppe)
        ' ErrorMsg starts empty. A failed store that leaves no reason shows no message, and a
        ' successful store shows none whatever ErrorMsg holds.
        Dim ErrorMsg As String = ""
        If Not Page.Group_Store(True, ErrorMsg) AndAlso ErrorMsg.Trim <> "" Then
            MessageBox.Show(Me, ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class

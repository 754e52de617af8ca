' Builds the six context menus of the Gruppenbeobachtung control, each through its own helper
' object: a general menu, a location (Ort) menu, three menus for adding observations by species
' group, and a menu for the overview grid. Each menu is first created with MenueAnlegen and stored
' in a _ContextMenu_ field, then filled with entries, submenus, separators and check entries.
' Every entry and check entry names the same handler, Menu_Clicked, so the identifier passed with
' it is the value that sets one entry apart from another. Only the grid menu is attached to a
' control here, by handing it to the grid at the very end.
Namespace DevEx
Partial Public Class Gruppenbeobachtung
  Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Kontextmenüs"

  ''' <summary>
  ''' Creates all context menus in one pass, in a fixed order: general, location, the three
  ''' add-observation menus, then the grid list menu. The _ContextMenu_ fields get their values only
  ''' here, so any code that shows or reads those menus depends on this method having run first.
  ''' Each region uses its own helper (_MenuHelferAllgemein, _MenuHelferOrt and so on), and a helper
  ''' is never used for another region's menu.
  ''' </summary>
  Private Sub CreateContextMenu()
    Dim oControls As New NORNERIO.Standard.Components.clsControls

#Region "Zusammenfassung"

    ' The menu is created with the control itself as owner, and the result is kept in
    ' _ContextMenu_Allgemein so later EintragAnlegen calls can add to it.
    _ContextMenu_Allgemein = _MenuHelferAllgemein.MenueAnlegen(Me)

    ' EintragAnlegen takes the target menu, an identifier constant, a caption, an image (Nothing
    ' for none), a second text and the click handler. Here the caption and the second text are the
    ' same string, as they are in most entries of this file.
    _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateBeobachter, "Neuen Beobachter/Bestimmer anlegen", Nothing, "Neuen Beobachter/Bestimmer anlegen", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateHerkunft, "Neue Herkunft anlegen", Nothing, "Neue Herkunft anlegen", AddressOf Menu_Clicked)
    ' TrennerSetzen takes no menu argument, only a number, so which menu or entry it affects comes
    ' from the helper's own state after the preceding calls; moving it relative to the
    ' EintragAnlegen calls around it changes where it applies. Most calls pass 0.
    _MenuHelferAllgemein.TrennerSetzen(0)

    ' UntermenuAnlegen returns the submenu item, which is kept in nMenuCopy so the following
    ' entries can be placed inside it rather than on the top level of the general menu.
    Dim nMenuCopy As DevExpress.Utils.Menu.DXSubMenuItem = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Copy, "Schlüsselwerte kopieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIconBase_Copy_16_1))
    ' These entries go into nMenuCopy, not into _ContextMenu_Allgemein, so they appear one level
    ' down under the key-value copy submenu.
    _MenuHelferAllgemein.EintragAnlegen(nMenuCopy, cMenu_Allgemein_CopyGUIDGroup, "GUID-Gruppe kopieren", Nothing, "GUID-Gruppe kopieren", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.EintragAnlegen(nMenuCopy, cMenu_Allgemein_CopyGUIDBeobachter, "GUID-Beobachter kopieren", Nothing, "GUID-Beobachter kopieren", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.EintragAnlegen(nMenuCopy, cMenu_Allgemein_CopyGUIDHerkunft, "GUID-Herkunft kopieren", Nothing, "GUID-Herkunft kopieren", AddressOf Menu_Clicked)
    ' This separator sits between the GUID entries for group, observer and origin and the two that
    ' follow; it goes through the same helper, so its placement depends on the call order inside
    ' the copy submenu.
    _MenuHelferAllgemein.TrennerSetzen(0)
    _MenuHelferAllgemein.EintragAnlegen(nMenuCopy, cMenu_Allgemein_CopyGUIDOrt, "GUID-Ort kopieren", Nothing, "GUID-Ort kopieren", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.EintragAnlegen(nMenuCopy, cMenu_Allgemein_CopyIDToleranz, "ID-Toleranz kopieren", Nothing, "ID-Toleranz kopieren", AddressOf Menu_Clicked)
    ' Unlike the other separator calls, this one passes the named constant
    ' cMenu_Allgemein_CopySeperator instead of 0.
    _MenuHelferAllgemein.TrennerSetzen(cMenu_Allgemein_CopySeperator)

    Dim nMenu As DevExpress.Utils.Menu.DXSubMenuItem

    ' nMenu is declared once and reused: it holds this field-visibility submenu now and the
    ' location menu's field-visibility submenu later.
    nMenu = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Fields, "Sichtbarkeit von Eingabefeldern", Nothing)

    ' HakenAnlegen adds check entries with the same argument layout as EintragAnlegen, but the
    ' identifiers here are plain numbers rather than named constants. Each of the seven numbers is
    ' distinct, and the handler is again Menu_Clicked, so a new check entry needs a number not
    ' already used.
    _MenuHelferAllgemein.HakenAnlegen(nMenu, 30117, "Genauigkeit (Datum)", Nothing, "Genauigkeit (Datum)", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.HakenAnlegen(nMenu, 30113, "Weitere Beobachter", Nothing, "Weitere Beobachter", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.HakenAnlegen(nMenu, 30111, "Quelle", Nothing, "Quelle", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.HakenAnlegen(nMenu, 30112, "Herkunft", Nothing, "Herkunft", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.HakenAnlegen(nMenu, 30116, "Synchronisation", Nothing, "Synchronisation", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.HakenAnlegen(nMenu, 30114, "Herausgabegenauigkeit", Nothing, "Herausgabegenauigkeit", AddressOf Menu_Clicked)
    _MenuHelferAllgemein.HakenAnlegen(nMenu, 30115, "Verwendung", Nothing, "Verwendung", AddressOf Menu_Clicked)

    _MenuHelferAllgemein.TrennerSetzen(0)
    ' The duplicate entry is added to the top level of the general menu after the submenus, and
    ' reuses the same copy icon as the key-value copy submenu.
    _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Copy_Group, "Gruppenbeobachtung duplizieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIconBase_Copy_16_1), "Gruppenbeobachtung duplizieren", AddressOf Menu_Clicked)

#End Region

#Region "Ort"

    ' The location menu gets its own helper and its own field, _ContextMenu_Ort, so its separators
    ' and entries never mix with the general menu's.
    _ContextMenu_Ort = _MenuHelferOrt.MenueAnlegen(Me)

    ' Location entries load their icons from the shared resource files via eIcons16 members; only
    ' the clear-assignment entry passes Nothing and has no image.
    _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_RasterAssistent, "Raster- und Koordinaten Assistent", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_MapPoint_16_1), "Raster- und Koordinaten Assistent", AddressOf Menu_Clicked)
    _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_CoordsCode, "Koordinate aus Code übernehmen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_Barcode_16_1), "Koordinate aus Code übernehmen", AddressOf Menu_Clicked)
    _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_CalcHoehe, "Höhe ermitteln", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_MapMeasure_16_1), "Höhe ermitteln", AddressOf Menu_Clicked)
    _MenuHelferOrt.TrennerSetzen(0)

    ' Search, save, edit and clear of the location form one block between two separators; the edit
    ' entry is the one place in this menu where the second text differs from the caption.
    _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_SearchOrt, "Ort suchen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_Map_SearchCoord_16_1), "Ort suchen", AddressOf Menu_Clicked)
    _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_SaveOrt, "Ort speichern", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_Map_16_1), "Ort speichern", AddressOf Menu_Clicked)
    _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_EditOrt, "Ort bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_MapMarkerEdit_16_1), "Öffnet den Dialog zum Bearbeiten des Ortes.", AddressOf Menu_Clicked)
    _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_ClearOrt, "Ortszuordnung löschen", Nothing, "Ortszuordnung löschen", AddressOf Menu_Clicked)
    _MenuHelferOrt.TrennerSetzen(0)
    ' This entry stands alone between two separators, so it is kept apart both from the location
    ' handling above and from the visibility submenu below.
    _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_ShowInMap, "In Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_ShowInMap_16_1), "In Karte anzeigen", AddressOf Menu_Clicked)
    _MenuHelferOrt.TrennerSetzen(0)

    ' Reuses nMenu; from here on it refers to the location field-visibility submenu, and the
    ' general one stays reachable only through _ContextMenu_Allgemein.
    nMenu = _MenuHelferOrt.UntermenuAnlegen(_ContextMenu_Ort, cMenu_Ort_Fields, "Sichtbarkeit von Eingabefeldern", Nothing)
    ' Check entries for optional location input fields, again with numeric identifiers; all five
    ' numbers differ from each other and from those of the general visibility submenu.
    _MenuHelferOrt.HakenAnlegen(nMenu, 30136, "Synonyme/Nummer", Nothing, "Synonyme/Nummer", AddressOf Menu_Clicked)
    _MenuHelferOrt.HakenAnlegen(nMenu, 30130, "Region", Nothing, "Region", AddressOf Menu_Clicked)
    _MenuHelferOrt.HakenAnlegen(nMenu, 30134, "Shape-Informationen", Nothing, "Shape-Informationen", AddressOf Menu_Clicked)
    _MenuHelferOrt.HakenAnlegen(nMenu, 30131, "Höhe", Nothing, "Höhe", AddressOf Menu_Clicked)
    _MenuHelferOrt.HakenAnlegen(nMenu, 30132, "Biotop", Nothing, "Biotop", AddressOf Menu_Clicked)

#End Region

#Region "Beobachtung"

    ' Three separate menus follow, one per kind of new record: normal observation, negative record
    ' and non-mapped species. Each uses its own helper and field and lists the same seven species
    ' groups in the same order.
    _ContextMenu_BeobachtungAdd = _MenuHelferBeobachtungAdd.MenueAnlegen(Me)

    ' Each species group has its own constant and its own icon; the group order here (amphibians
    ' and reptiles, fish, mammals, birds, invertebrates, plants, fungi) is repeated in the next
    ' two menus.
    _MenuHelferBeobachtungAdd.EintragAnlegen(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Amphibien, "Neue Beobachtung: Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_amphibien_16_1), "Neue Beobachtung: Amphibien/Reptilien", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAdd.EintragAnlegen(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Fische, "Neue Beobachtung: Fische", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_fische_16_1), "Neue Beobachtung: Fische", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAdd.EintragAnlegen(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere, "Neue Beobachtung: Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_saeugetiere_16_1), "Neue Beobachtung: Säugetiere", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAdd.EintragAnlegen(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Voegel, "Neue Beobachtung: Vögel", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_voegel_16_1), "Neue Beobachtung: Vögel", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAdd.EintragAnlegen(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Wirbellose, "Neue Beobachtung: Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_wirbellose_16_1), "Neue Beobachtung: Wirbellose", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAdd.EintragAnlegen(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Pflanzen, "Neue Beobachtung: Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_pflanzen_16_1), "Neue Beobachtung: Pflanzen", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAdd.EintragAnlegen(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Pilze, "Neue Beobachtung: Pilze", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_pilze_16_1), "Neue Beobachtung: Pilze", AddressOf Menu_Clicked)

    ' The negative-record menu mirrors the observation menu entry for entry; only the constants,
    ' captions and icons differ.
    _ContextMenu_BeobachtungAddNegativ = _MenuHelferBeobachtungAddNegativ.MenueAnlegen(Me)

    ' Icons in this menu use the eIcons16 members ending in _17_1, while the normal observation
    ' menu uses _16_1 and the non-mapped menu uses _16_2, so the three menus show different images
    ' for the same group.
    _MenuHelferBeobachtungAddNegativ.EintragAnlegen(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Amphibien, "Neuen Negativnachweis: Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_amphibien_17_1), "Neuen Negativnachweis: Amphibien/Reptilien", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNegativ.EintragAnlegen(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Fische, "Neuen Negativnachweis: Fische", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_fische_17_1), "Neuen Negativnachweis: Fische", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNegativ.EintragAnlegen(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Saeugetiere, "Neuen Negativnachweis: Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_saeugetiere_17_1), "Neuen Negativnachweis: Säugetiere", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNegativ.EintragAnlegen(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Voegel, "Neuen Negativnachweis: Vögel", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_voegel_17_1), "Neuen Negativnachweis: Vögel", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNegativ.EintragAnlegen(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Wirbellose, "Neuen Negativnachweis: Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_wirbellose_17_1), "Neuen Negativnachweis: Wirbellose", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNegativ.EintragAnlegen(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pflanzen, "Neuen Negativnachweis: Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_pflanzen_17_1), "Neuen Negativnachweis: Pflanzen", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNegativ.EintragAnlegen(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pilze, "Neuen Negativnachweis: Pilze", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_pilze_17_1), "Neuen Negativnachweis: Pilze", AddressOf Menu_Clicked)

    ' Third add menu, built the same way as the two before, for species entered as not mapped.
    _ContextMenu_BeobachtungAddNichtKartiert = _MenuHelferBeobachtungAddNichtKartiert.MenueAnlegen(Me)

    ' Each constant here has the NichtKartiert form, so the shared handler receives a different
    ' identifier than for the same species group in the other two add menus.
    _MenuHelferBeobachtungAddNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Amphibien, "Neue nicht kartierte Art: Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_amphibien_16_2), "Neue nicht kartierte Art: Amphibien/Reptilien", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Fische, "Neue nicht kartierte Art: Fische", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_fische_16_2), "Neue nicht kartierte Art: Fische", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Saeugetiere, "Neue nicht kartierte Art: Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_saeugetiere_16_2), "Neue nicht kartierte Art: Säugetiere", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Voegel, "Neue nicht kartierte Art: Vögel", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_voegel_16_2), "Neue nicht kartierte Art: Vögel", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Wirbellose, "Neue nicht kartierte Art: Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_wirbellose_16_2), "Neue nicht kartierte Art: Wirbellose", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pflanzen, "Neue nicht kartierte Art: Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_pflanzen_16_2), "Neue nicht kartierte Art: Pflanzen", AddressOf Menu_Clicked)
    _MenuHelferBeobachtungAddNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pilze, "Neue nicht kartierte Art: Pilze", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_pilze_16_2), "Neue nicht kartierte Art: Pilze", AddressOf Menu_Clicked)

#End Region

#Region "Übersicht"

    ' Unlike the other menus, this one is created with GridGroupingControl as owner rather than
    ' the control itself, because it belongs to the observation overview grid.
    _ContextMenu_List = _MenuHelferList.MenueAnlegen(GridGroupingControl)

    ' The single copy entry opens the grid menu and is split off from the editing entries by the
    ' separator below.
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_CopyValue, "Kopieren", Nothing, "Kopieren", AddressOf Menu_Clicked)

    _MenuHelferList.TrennerSetzen(0)

    ' Editing a single observation has its own block, separate from the bulk-editing entries
    ' further down.
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_EditBeobachtung, "Beobachtung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_MapMarkerEdit_16_1), "Beobachtung bearbeiten", AddressOf Menu_Clicked)

    _MenuHelferList.TrennerSetzen(0)

    ' These three entries handle editing of observations, remarks and correction entries; they are
    ' added directly to the grid menu, not to a submenu.
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_EditValue, "Beobachtungen bearbeiten", Nothing, "Beobachtungen bearbeiten", AddressOf Menu_Clicked)
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_EditValueMemo, "Bemerkung bearbeiten", Nothing, "Beemrkung bearbeiten", AddressOf Menu_Clicked)
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_SetKorrekturElemente, "Korrektureintrag hinzufügen", Nothing, "Korrektureintrag hinzufügen", AddressOf Menu_Clicked)

    ' Literature submenu, kept in nMenuLiteratur so the next three entries land inside it; it
    ' offers one add action and two views, one per observation and one per species.
    Dim nMenuLiteratur As DevExpress.Utils.Menu.DXSubMenuItem = _MenuHelferList.UntermenuAnlegen(_ContextMenu_List, cMenu_List_Literatur, "Literatur", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_Literatur_16_1))
    _MenuHelferList.EintragAnlegen(nMenuLiteratur, cMenu_List_AddLiteraturMapping, "Literatureintrag hinzufügen (Beobachtung)", Nothing, "Literatureintrag hinzufügen (Beobachtung)", AddressOf Menu_Clicked)
    _MenuHelferList.EintragAnlegen(nMenuLiteratur, cMenu_List_EditLiteraturMappingBeobachtung, "Literatureinträge anzeigen (Beobachtung)", Nothing, "Literatureinträge anzeigen (Beobachtung)", AddressOf Menu_Clicked)
    _MenuHelferList.EintragAnlegen(nMenuLiteratur, cMenu_List_EditLiteraturMappingArt, "Literatureinträge anzeigen (Art)", Nothing, "Literatureinträge anzeigen (Art)", AddressOf Menu_Clicked)

    _MenuHelferList.TrennerSetzen(0)
    ' Deleting observations and detaching them from the group sit in their own block, fenced by
    ' separators on both sides so they stay apart from the editing and navigation entries.
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_DeleteBeobachtung, "Beobachtungen löschen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_Delete_16_1), "Beobachtungen löschen", AddressOf Menu_Clicked)
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_ResolveFromGroup, "Beobachtungen von Gruppe lösen", Nothing, "Beobachtungen von Gruppe lösen", AddressOf Menu_Clicked)
    _MenuHelferList.TrennerSetzen(0)

    ' Switching to the single-record view is isolated between separators.
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_GotoDatensatz, "Zum Einzeldatensatz wechseln", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_Goto_16_1), "Zum Einzeldatensatz wechseln", AddressOf Menu_Clicked)

    _MenuHelferList.TrennerSetzen(0)
    ' The column configuration entry is the last entry of the grid menu; its second text differs
    ' from its caption.
    _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_ShowColumnSelector, "Spaltenkonfiguration", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cIcon_ColumnConfig_16_1), "Spaltenauswahl anpassen", AddressOf Menu_Clicked)

    ' Hands the finished menu to the grid; because the assignment comes after all entries are
    ' added, the grid receives the complete menu.
    GridGroupingControl.ContextMenuDev = _ContextMenu_List

#End Region

  End Sub

#End Region

End Class
End Namespace

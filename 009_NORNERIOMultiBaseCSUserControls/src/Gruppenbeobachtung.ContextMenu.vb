' Builds the right-click menus that this control uses for its date field, its general actions, its
' location section, three kinds of new-entry commands and its observation grid. Each of the seven
' ContextMenuStrip fields is first emptied and given the same styling, then filled through a
' clsControls helper. Every entry is keyed by a menu constant's name and wired to the single
' handler Menu_Clicked. Submenus are built by holding the returned parent item in nMenu, clearing
' its drop-down and adding children to it. Only the date and list strips are attached to controls
' here; the other five are only filled.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraBars.Docking2010.Customization
Imports DotSpatial.Data
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.GIS
Imports GMap.NET.WindowsForms
Imports NetTopologySuite
Imports System.Security.AccessControl
Imports NORNERIO.Standard.Controls
Imports GMap.NET
Imports DotSpatial.NTSExtension
Imports DotSpatial.Symbology
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.Components.clsMapControl
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports System.Data.Common
Imports NORNERIO.MultiBaseCS.UserControls.UserControlList
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports System.Runtime.CompilerServices

Partial Public Class Gruppenbeobachtung
    Inherits System.Windows.Forms.UserControl


#Region "    UserControl-Member"
    ''' <summary>
    ''' Clears, styles and populates all seven context menus in one pass. Each strip's Items are
    ''' cleared before any entry is added, so calling this again rebuilds the top-level entries
    ''' instead of appending duplicates. Every item, parents included, passes AddressOf
    ''' Menu_Clicked, so all menu actions are routed into that one handler. Within one call, the
    ''' constant given as the item name and passed again as the next argument is the only thing that
    ''' tells one entry from another.
    ''' </summary>
    Private Sub CreateContextMenu()

        ' A fresh helper instance used only to call AddToolStripMenuItem and
        ' AddToolStripSeparator. Every strip below is filled through this instance, and the method
        ' uses no other state from it.
        Dim ncls As New NORNERIO.Standard.Components.clsControls
        ' Holds whichever parent item is currently receiving children. It is reassigned for each
        ' submenu, so a submenu's children must be added before the next parent replaces it.
        Dim nMenu As ToolStripMenuItem

        ' Every strip below gets this same setup block: clear the items, turn on the drop shadow,
        ' use table layout, show the image margin and enable item tooltips. Keeping the blocks
        ' identical gives all seven menus the same look.
        With _ContextMenu_Datum
            ' Menüeinträge löschen
            .Items.Clear()

            ' Zeigt einen Schatten unter und an der rechten Seite des Menüs an
            .DropShadowEnabled = True

            ' Items are laid out as a table rather than in the stack-with-overflow arrangement.
            .LayoutStyle = ToolStripLayoutStyle.Table

            ' Zeigt eine Layoutspalte links an
            .ShowImageMargin = True

            ' ToolTips anzeigen
            .ShowItemToolTips = True
        End With
        With ncls
            ' The date menu has three text-only entries for today's date, the calendar dialog and
            ' clearing the date. None of them has an icon, so the image margin enabled above stays
            ' empty for this strip.
            .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Heute.ToString(), "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Calender.ToString(), "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Delete.ToString(), "Datum löschen", cMenu_Datum_Delete, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        End With
        ' The date strip is handed to txtDatum through its ContextMenuInt property, not through
        ' the standard ContextMenuStrip property used for the grid at the end of this method.
        txtDatum.ContextMenuInt = _ContextMenu_Datum


        ' The general strip groups actions on the whole group observation. These are creating
        ' lookup entries, copying key values, toggling input-field visibility and duplicating the
        ' group.
        With _ContextMenu_Allgemein
            ' Menüeinträge löschen
            .Items.Clear()

            ' Zeigt einen Schatten unter und an der rechten Seite des Menüs an
            .DropShadowEnabled = True

            .LayoutStyle = ToolStripLayoutStyle.Table

            ' Zeigt eine Layoutspalte links an
            .ShowImageMargin = True

            ' ToolTips anzeigen
            .ShowItemToolTips = True
        End With
        With ncls
            ' The two create entries open the strip and are kept apart from the copy commands by
            ' the separator that follows.
            .AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateBeobachter.ToString(), "Neuen Beobachter/Bestimmer anlegen", cMenu_Allgemein_CreateBeobachter, Nothing, "Neuen Beobachter/Bestimmer anlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateHerkunft.ToString(), "Neue Herkunft anlegen", cMenu_Allgemein_CreateHerkunft, Nothing, "Neue Herkunft anlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_Allgemein)

            ' The parent item "Schlüsselwerte kopieren" gets the copy icon and the shared handler
            ' like a leaf entry. Its return value is kept so the key-copy commands can be nested
            ' under it.
            nMenu = .AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Copy.ToString(), "Schlüsselwerte kopieren", cMenu_Allgemein_Copy,
                                          _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_copy_16), "Schlüsselwerte kopieren",
                                          ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' The parent's drop-down is emptied before children are added, so the submenu contains
            ' exactly the entries added below, whatever the returned item already held.
            nMenu.DropDownItems.Clear()
            ' The group, observer and origin GUIDs form the first block of the key-copy submenu.
            .AddToolStripMenuItem(nMenu, cMenu_Allgemein_CopyGUIDGroup.ToString(), "GUID-Gruppe kopieren", cMenu_Allgemein_CopyGUIDGroup, Nothing, "GUID-Gruppe kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, cMenu_Allgemein_CopyGUIDBeobachter.ToString(), "GUID-Beobachter kopieren", cMenu_Allgemein_CopyGUIDBeobachter, Nothing, "GUID-Beobachter kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, cMenu_Allgemein_CopyGUIDHerkunft.ToString(), "GUID-Herkunft kopieren", cMenu_Allgemein_CopyGUIDHerkunft, Nothing, "GUID-Herkunft kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' The separator is added to nMenu, not to the strip, so it splits the submenu. It
            ' divides the group, observer and origin keys from the place GUID and tolerance ID.
            .AddToolStripSeparator(nMenu)
            .AddToolStripMenuItem(nMenu, cMenu_Allgemein_CopyGUIDOrt.ToString(), "GUID-Ort kopieren", cMenu_Allgemein_CopyGUIDOrt, Nothing, "GUID-Ort kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, cMenu_Allgemein_CopyIDToleranz.ToString(), "ID-Toleranz kopieren", cMenu_Allgemein_CopyIDToleranz, Nothing, "ID-Toleranz kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Unlike the other separator calls in this method, this one also passes a key, the
            ' name of cMenu_Allgemein_CopySeperator, in the same way items are keyed by their
            ' constant's name.
            .AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_CopySeperator.ToString())
            ' nMenu now switches to the field-visibility parent, so from here on children go under
            ' "Sichtbarkeit von Eingabefeldern" and no longer under the copy submenu.
            nMenu = .AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Fields.ToString(), "Sichtbarkeit von Eingabefeldern", cMenu_Allgemein_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            nMenu.DropDownItems.Clear()
            ' The visibility entries are keyed by eMenuConstants values for the group
            ' observation's optional fields, not by the cMenu_ constants used elsewhere. Seven
            ' fields are listed, from date accuracy down to usage.
            .AddToolStripMenuItem(nMenu, eMenuConstants.GruppenbeobachtungGenauigkeitDatum.ToString(), "Genauigkeit (Datum)", eMenuConstants.GruppenbeobachtungGenauigkeitDatum, Nothing, "Genauigkeit (Datum)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.GruppenbeobachtungWeiterBeobachter.ToString(), "Weitere Beobachter", eMenuConstants.GruppenbeobachtungWeiterBeobachter, Nothing, "Weitere Beobachter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.GruppenbeobachtungQuelle.ToString(), "Quelle", eMenuConstants.GruppenbeobachtungQuelle, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.GruppenbeobachtungHerkunft.ToString(), "Herkunft", eMenuConstants.GruppenbeobachtungHerkunft, Nothing, "Herkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.GruppenbeobachtungSynchronisation.ToString(), "Synchronisation", eMenuConstants.GruppenbeobachtungSynchronisation, Nothing, "Synchronisation", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.GruppenbeobachtungHerausgabe.ToString(), "Herausgabe", eMenuConstants.GruppenbeobachtungHerausgabe, Nothing, "Herausgabe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.GruppenbeobachtungVerwendung.ToString(), "Verwendung", eMenuConstants.GruppenbeobachtungVerwendung, Nothing, "Verwendung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' A strip-level separator closes the visibility submenu block. The duplicate command,
            ' which reuses the copy icon, stands alone at the bottom of the general menu.
            .AddToolStripSeparator(_ContextMenu_Allgemein)
            .AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Copy_Group.ToString(), "Gruppenbeobachtung duplizieren", cMenu_Allgemein_Copy_Group, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_copy_16), "Gruppenbeobachtung duplizieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With


        ' The location strip groups coordinate tools, place-record actions, map display, map
        ' settings and location-field visibility. Separators between the groups keep them apart.
        With _ContextMenu_Ort
            ' Menüeinträge löschen
            .Items.Clear()

            ' Zeigt einen Schatten unter und an der rechten Seite des Menüs an
            .DropShadowEnabled = True

            .LayoutStyle = ToolStripLayoutStyle.Table

            ' Zeigt eine Layoutspalte links an
            .ShowImageMargin = True

            ' ToolTips anzeigen
            .ShowItemToolTips = True
        End With
        With ncls
            ' The first block derives location data: the raster and coordinate assistant, taking a
            ' coordinate from a code, and determining the elevation. Each entry shows its own icon
            ' with text.
            .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_RasterAssistent.ToString(), "Raster- und Koordinaten Assistent", cMenu_Ort_RasterAssistent, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_track_changes_16), "Raster- und Koordinaten Assistent", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_CoordsCode.ToString(), "Koordinate aus Code übernehmen", cMenu_Ort_CoordsCode, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000094_16), "Koordinate aus Code übernehmen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_CalcHoehe.ToString(), "Höhe ermitteln", cMenu_Ort_CalcHoehe, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_height_16), "Höhe ermitteln", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_Ort)

            ' The second block works on the assigned place record: search, save, edit, and
            ' clearing the assignment. The clear entry is the only one in the block without an
            ' icon.
            .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_SearchOrt.ToString(), "Ort suchen", cMenu_Ort_SearchOrt, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_search_16), "Ort suchen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_SaveOrt.ToString(), "Ort speichern", cMenu_Ort_SaveOrt, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_save_16), "Ort speichern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' This is the only location entry whose tooltip describes the action ("opens the
            ' dialog") instead of repeating its label.
            .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_EditOrt.ToString(), "Ort bearbeiten", cMenu_Ort_EditOrt, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_edit_16), "Öffnet den Dialog zum Bearbeiten des Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_ClearOrt.ToString(), "Ortszuordnung löschen", cMenu_Ort_ClearOrt, Nothing, "Ortszuordnung löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_Ort)
            ' Showing the place on the map sits alone between two separators.
            .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_ShowInMap.ToString(), "In Karte anzeigen", cMenu_Ort_ShowInMap, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_add_location_alt_16), "In Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_Ort)

            ' nMenu switches to the map-settings parent, which carries its own icon and handler.
            ' Its drop-down is cleared before the map options are added beneath it.
            nMenu = .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_MapProperties.ToString(), "Karteneinstellungen", cMenu_Ort_MapProperties, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000122_16), "Karteneinstellungen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            nMenu.DropDownItems.Clear()
            ' The first block of the map-settings submenu chooses the map source: file-based maps,
            ' web tile server, or WMS service.
            .AddToolStripMenuItem(nMenu, cMenu_Ort_Map_Dateibasiert.ToString(), "Dateibasierte Karten", cMenu_Ort_Map_Dateibasiert, Nothing, "Dateibasierte Karten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, cMenu_Ort_Map_WebTileServer.ToString(), "WebTileServer-Kartenanzeige", cMenu_Ort_Map_WebTileServer, Nothing, "WebTileServer-Kartenanzeige", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, cMenu_Ort_Map_WMS.ToString(), "WMS-Kartendienst", cMenu_Ort_Map_WMS, Nothing, "WMS-Kartendienst", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripSeparator(nMenu)
            ' Resetting the map display is fenced by separators on both sides inside the submenu,
            ' keeping it apart from the source choices and from the projection change.
            .AddToolStripMenuItem(nMenu, cMenu_Ort_Map_ResetMapControl.ToString(), "Kartenanzeige zurücksetzen", cMenu_Ort_Map_ResetMapControl, Nothing, "Kartenanzeige zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripSeparator(nMenu)
            ' The projection change reuses the icon of its parent map-settings item and is the
            ' only child in that submenu with an image.
            .AddToolStripMenuItem(nMenu, cMenu_Ort_Map_ChangeDisplayEPSG.ToString(), "Projektionssystem ändern", cMenu_Ort_Map_ChangeDisplayEPSG, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000122_16), "Projektionssystem ändern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            .AddToolStripSeparator(_ContextMenu_Ort)
            ' The location field-visibility submenu mirrors the general one. Its five entries are
            ' keyed by eMenuConstants TableOrt values covering synonyms, region, shape data,
            ' elevation and biotope.
            nMenu = .AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_Fields.ToString(), "Sichtbarkeit von Eingabefeldern", cMenu_Ort_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            nMenu.DropDownItems.Clear()
            .AddToolStripMenuItem(nMenu, eMenuConstants.TableOrtSynonyme.ToString(), "Synonyme/Nummer", eMenuConstants.TableOrtSynonyme, Nothing, "Synonyme/Nummer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.TableOrtRegion.ToString(), "Region", eMenuConstants.TableOrtRegion, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.TableOrtShape.ToString(), "Shape-Informationen", eMenuConstants.TableOrtShape, Nothing, "Shape-Informationen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.TableOrtHoehe.ToString(), "Höhe", eMenuConstants.TableOrtHoehe, Nothing, "Höhe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, eMenuConstants.TableOrtBiotop.ToString(), "Biotop", eMenuConstants.TableOrtBiotop, Nothing, "Biotop", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        End With


        ' The plain new-observation strip offers one entry per species group, seven in all. The
        ' order is amphibians/reptiles, fish, mammals, birds, invertebrates, plants and fungi,
        ' each with its own species icon.
        With _ContextMenu_BeobachtungAdd
            ' Menüeinträge löschen
            .Items.Clear()

            ' Zeigt einen Schatten unter und an der rechten Seite des Menüs an
            .DropShadowEnabled = True

            .LayoutStyle = ToolStripLayoutStyle.Table

            ' Zeigt eine Layoutspalte links an
            .ShowImageMargin = True

            ' ToolTips anzeigen
            .ShowItemToolTips = True
        End With
        With ncls
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Amphibien.ToString(), "Neue Beobachtung: Amphibien/Reptilien", cMenu_BeobachtungGroupBasis_AddNew_Amphibien, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SPECIESINF_16), "Neue Beobachtung: Amphibien/Reptilien", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Fische.ToString(), "Neue Beobachtung: Fische", cMenu_BeobachtungGroupBasis_AddNew_Fische, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SPECIESINF_FISCHE_16), "Neue Beobachtung: Fische", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere.ToString(), "Neue Beobachtung: Säugetiere", cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SPECIESINF_SAEUGETIERE_16), "Neue Beobachtung: Säugetiere", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Voegel.ToString(), "Neue Beobachtung: Vögel", cMenu_BeobachtungGroupBasis_AddNew_Voegel, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SPECIESINF_VOEGEL_16), "Neue Beobachtung: Vögel", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Wirbellose.ToString(), "Neue Beobachtung: Wirbellose", cMenu_BeobachtungGroupBasis_AddNew_Wirbellose, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SPECIESINF_WIRBELLOSE_16), "Neue Beobachtung: Wirbellose", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Pflanzen.ToString(), "Neue Beobachtung: Pflanzen", cMenu_BeobachtungGroupBasis_AddNew_Pflanzen, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SPECIESINF_PFLANZEN_16), "Neue Beobachtung: Pflanzen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAdd, cMenu_BeobachtungGroupBasis_AddNew_Pilze.ToString(), "Neue Beobachtung: Pilze", cMenu_BeobachtungGroupBasis_AddNew_Pilze, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SPECIESINF_PILZE_16), "Neue Beobachtung: Pilze", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With


        ' The negative-record strip repeats the same seven species groups in the same order. Each
        ' gets its own constant and icon, so the three add-strips line up entry for entry.
        With _ContextMenu_BeobachtungAddNegativ
            ' Menüeinträge löschen
            .Items.Clear()

            ' Zeigt einen Schatten unter und an der rechten Seite des Menüs an
            .DropShadowEnabled = True

            .LayoutStyle = ToolStripLayoutStyle.Table

            ' Zeigt eine Layoutspalte links an
            .ShowImageMargin = True

            ' ToolTips anzeigen
            .ShowItemToolTips = True
        End With
        With ncls
            ' These icons are taken from numbered resource entries without the _16 suffix that the
            ' other icons here carry.
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Amphibien.ToString(), "Neuen Negativnachweis: Amphibien/Reptilien", cMenu_BeobachtungGroupBasis_AddNew_Negativ_Amphibien, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000620), "Neuen Negativnachweis: Amphibien/Reptilien", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Fische.ToString(), "Neuen Negativnachweis: Fische", cMenu_BeobachtungGroupBasis_AddNew_Negativ_Fische, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000628), "Neuen Negativnachweis: Fische", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Saeugetiere.ToString(), "Neuen Negativnachweis: Säugetiere", cMenu_BeobachtungGroupBasis_AddNew_Negativ_Saeugetiere, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000624), "Neuen Negativnachweis: Säugetiere", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Voegel.ToString(), "Neuen Negativnachweis: Vögel", cMenu_BeobachtungGroupBasis_AddNew_Negativ_Voegel, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000632), "Neuen Negativnachweis: Vögel", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Wirbellose.ToString(), "Neuen Negativnachweis: Wirbellose", cMenu_BeobachtungGroupBasis_AddNew_Negativ_Wirbellose, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000630), "Neuen Negativnachweis: Wirbellose", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pflanzen.ToString(), "Neuen Negativnachweis: Pflanzen", cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pflanzen, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000636), "Neuen Negativnachweis: Pflanzen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNegativ, cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pilze.ToString(), "Neuen Negativnachweis: Pilze", cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pilze, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000626), "Neuen Negativnachweis: Pilze", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With


        ' The strip for species that were not mapped again follows the same seven groups and
        ' order. It uses its own constants and its own set of numbered icons.
        With _ContextMenu_BeobachtungAddNichtKartiert
            ' Menüeinträge löschen
            .Items.Clear()

            ' Zeigt einen Schatten unter und an der rechten Seite des Menüs an
            .DropShadowEnabled = True

            .LayoutStyle = ToolStripLayoutStyle.Table

            ' Zeigt eine Layoutspalte links an
            .ShowImageMargin = True

            ' ToolTips anzeigen
            .ShowItemToolTips = True
        End With
        With ncls
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Amphibien.ToString(), "Neue nicht kartierte Art: Amphibien/Reptilien", cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Amphibien, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000619), "Neue nicht kartierte Art: Amphibien/Reptilien", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Fische.ToString(), "Neue nicht kartierte Art: Fische", cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Fische, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000629), "Neue nicht kartierte Art: Fische", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Saeugetiere.ToString(), "Neue nicht kartierte Art: Säugetiere", cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Saeugetiere, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000623), "Neue nicht kartierte Art: Säugetiere", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Voegel.ToString(), "Neue nicht kartierte Art: Vögel", cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Voegel, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000631), "Neue nicht kartierte Art: Vögel", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Wirbellose.ToString(), "Neue nicht kartierte Art: Wirbellose", cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Wirbellose, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000633), "Neue nicht kartierte Art: Wirbellose", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pflanzen.ToString(), "Neue nicht kartierte Art: Pflanzen", cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pflanzen, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000635), "Neue nicht kartierte Art: Pflanzen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_BeobachtungAddNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pilze.ToString(), "Neue nicht kartierte Art: Pilze", cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pilze, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000627), "Neue nicht kartierte Art: Pilze", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With


        ' The list strip serves the observation grid. Its blocks are copy, single edit, bulk edits
        ' and literature, removal, switching to the single record, and column configuration.
        With _ContextMenu_List
            ' Menüeinträge löschen
            .Items.Clear()

            ' Zeigt einen Schatten unter und an der rechten Seite des Menüs an
            .DropShadowEnabled = True

            .LayoutStyle = ToolStripLayoutStyle.Table

            ' Zeigt eine Layoutspalte links an
            .ShowImageMargin = True

            ' ToolTips anzeigen
            .ShowItemToolTips = True
        End With
        With ncls
            ' The copy entry is given the copy icon, but with Text display style only the label is
            ' drawn.
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_CopyValue.ToString(), "Kopieren", cMenu_List_CopyValue, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_copy_16), "Kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_List)

            ' Editing a single observation sits in its own block. The plural "Beobachtungen
            ' bearbeiten" entry below uses a different constant, cMenu_List_EditValue.
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_EditBeobachtung.ToString(), "Beobachtung bearbeiten", cMenu_List_EditBeobachtung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_edit_16), "Beobachtung bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_List)

            ' These bulk-edit entries pass the edit icon with Text display style, so only their
            ' labels appear.
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_EditValue.ToString(), "Beobachtungen bearbeiten", cMenu_List_EditValue, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_edit_16), "Beobachtungen bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_EditValueMemo.ToString(), "Bemerkung bearbeiten", cMenu_List_EditValueMemo, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_edit_16), "Beemrkung bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Adding a correction entry has no icon and sits with the edit commands.
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_SetKorrekturElemente.ToString(), "Korrektureintrag hinzufügen", cMenu_List_SetKorrekturElemente, Nothing, "Korrektureintrag hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' The literature parent keeps its icon and handler and holds three children. They add
            ' a literature link for the observation, or list the links for the observation or for
            ' the species.
            nMenu = .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_Literatur.ToString(), "Literatur", cMenu_List_Literatur, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_menu_book_16), "Literatur", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            nMenu.DropDownItems.Clear()
            .AddToolStripMenuItem(nMenu, cMenu_List_AddLiteraturMapping.ToString(), "Literatureintrag hinzufügen (Beobachtung)", cMenu_List_AddLiteraturMapping, Nothing, "Literatureintrag hinzufügen (Beobachtung)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, cMenu_List_EditLiteraturMappingBeobachtung.ToString(), "Literatureinträge anzeigen (Beobachtung)", cMenu_List_EditLiteraturMappingBeobachtung, Nothing, "Literatureinträge anzeigen (Beobachtung)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(nMenu, cMenu_List_EditLiteraturMappingArt.ToString(), "Literatureinträge anzeigen (Art)", cMenu_List_EditLiteraturMappingArt, Nothing, "Literatureinträge anzeigen (Art)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_List)

            ' Deleting observations and detaching them from the group share one block, set apart
            ' by separators from the edit and navigation commands.
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_DeleteBeobachtung.ToString(), "Beobachtungen löschen", cMenu_List_DeleteBeobachtung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_delete_16), "Beobachtungen löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_ResolveFromGroup.ToString(), "Beobachtungen von Gruppe lösen", cMenu_List_ResolveFromGroup, Nothing, "Beobachtungen von Gruppe lösen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_List)

            ' Switching to the single-record view stands alone between separators.
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_GotoDatensatz.ToString(), "Zum Einzeldatensatz wechseln", cMenu_List_GotoDatensatz, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.baseline_table_view_16), "Zum Einzeldatensatz wechseln", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_List)

            ' The column-configuration entry ends the list menu, and its tooltip reads
            ' "Spaltenauswahl anpassen" rather than repeating the label.
            .AddToolStripMenuItem(_ContextMenu_List, cMenu_List_ShowColumnSelector.ToString(), "Spaltenkonfiguration", cMenu_List_ShowColumnSelector, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_1000089_16), "Spaltenauswahl anpassen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With



        ' The grid gets the list strip through the standard ContextMenuStrip property, so
        ' right-clicking the grid opens it. The add, negative, not-mapped, general and location
        ' strips filled above are not attached anywhere in this method.
        GridGroupingControl.ContextMenuStrip = _ContextMenu_List
    End Sub

#End Region

End Class

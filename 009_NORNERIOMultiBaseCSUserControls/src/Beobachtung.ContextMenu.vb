' Builds the five context menus of the Beobachtung control: date field, general actions, location,
' species and the detail grid. Each strip is cleared, given the same shadow, table layout, image
' margin and tooltip settings, then filled through the application's AddToolStripMenuItem and
' AddToolStripSeparator helpers. Every item gets the one click handler Menu_Clicked and a menu
' constant, passed both as its name string and as a value, so the handler must tell items apart by
' what they carry. Submenus are built by keeping the returned parent item in a local and adding
' children to it. Only the date strip and the detail strip are bound to controls here.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Beobachtung
    Inherits Windows.Forms.UserControl

#Region "Funktionen UserControl"

#Region "Kontextmenüs anlegen"

    ''' <summary>
    ''' Fills every context menu strip of the control in a fixed sequence: date, general, location,
    ''' species, detail. The five strip fields, _App, txtDatum and GridViewArt must already hold
    ''' objects when this runs, since each With block and each helper call reads them directly.
    ''' Because every strip and every parent drop-down is cleared before its items are added, a
    ''' second call rebuilds the menus instead of appending a second copy of each entry.
    ''' </summary>
    Private Sub CreateContextMenu()

        ' The date strip is reset first so that repeated calls leave exactly the three date
        ' entries. ShowImageMargin keeps a column free for icons even though none of the date
        ' items has one, and ShowItemToolTips lets the tooltip texts passed to the helper appear
        ' on hover. The same five settings are repeated for each strip, so a change in style has
        ' to be made in every block.
        With _ContextMenu_Datum
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Clear, set default properties 
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Delete.ToString, "Datum löschen", cMenu_Datum_Delete, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        ' The date strip is handed to the date text box through its ContextMenuInt property rather
        ' than the standard ContextMenuStrip property, so that control decides when and how the
        ' menu appears.
        txtDatum.ContextMenuInt = _ContextMenu_Datum

        ' The general strip collects record-level actions: creating lookup entries, copying key
        ' values, toggling field visibility, edit protection and discarding changes. Separators
        ' divide these groups, and two of them carry constant names so they differ from the
        ' anonymous ones.
        With _ContextMenu_Allgemein
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Clear, set default properties 
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateBeobachter.ToString, "Neuen Beobachter/Bestimmer anlegen", cMenu_Allgemein_CreateBeobachter, Nothing, "Neuen Beobachter/Bestimmer anlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateHerkunft.ToString, "Neue Herkunft anlegen", cMenu_Allgemein_CreateHerkunft, Nothing, "Neue Herkunft anlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateSammlung.ToString, "Neue Sammlung anlegen", cMenu_Allgemein_CreateSammlung, Nothing, "Neue Sammlung anlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, "", Nothing)
        ' PMI keeps the returned parent item so that the copy entries below become its drop-down
        ' children instead of top-level items of the strip. The same local is later reassigned to
        ' each visibility parent, so children must be added before PMI is pointed at the next
        ' parent.
        Dim PMI As ToolStripMenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Copy.ToString, "Schlüsselwerte kopieren", cMenu_Allgemein_Copy, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Schlüsselwerte kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        With PMI
            ' Clearing the parent's drop-down before adding children keeps the submenu at one copy
            ' of each entry, even when the helper hands back an item that already had children.
            ' Children are added by passing PMI itself as the container, which is why the helper
            ' accepts both strips and menu items.
            .DropDownItems.Clear()
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDDaten.ToString, "GUID-Daten kopieren", cMenu_Allgemein_CopyGUIDDaten, Nothing, "GUID-Daten kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDDaten.ToString, "ID-Daten kopieren", cMenu_Allgemein_CopyIDDaten, Nothing, "ID-Daten kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyRingnummer.ToString, "Ringnummer kopieren", cMenu_Allgemein_CopyRingnummer, Nothing, "Ringnummer kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDBeobachter.ToString, "GUID-Beobachter kopieren", cMenu_Allgemein_CopyGUIDBeobachter, Nothing, "GUID-Beobachter kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDBestimmer.ToString, "GUID-Bestimmer kopieren", cMenu_Allgemein_CopyGUIDBestimmer, Nothing, "GUID-Bestimmer kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDSammlung.ToString, "GUID-Sammlung kopieren", cMenu_Allgemein_CopyGUIDSammlung, Nothing, "GUID-Sammlung kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDHerkunft.ToString, "GUID-Herkunft kopieren", cMenu_Allgemein_CopyGUIDHerkunft, Nothing, "GUID-Herkunft kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDHerausgabe.ToString, "ID-Herausgabe kopieren", cMenu_Allgemein_CopyIDHerausgabe, Nothing, "ID-Herausgabe kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDVerwendung.ToString, "ID-Verwendung kopieren", cMenu_Allgemein_CopyIDVerwendung, Nothing, "ID-Verwendung kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Separators inside the copy submenu split the entries into three groups: the record's
            ' own keys and linked lookups, the location and tolerance keys, and the species-detail
            ' keys such as Art, Nachweistyp, Verhalten, Qualität, Reproduktion, Quartier and
            ' Einheit.
            _App.NetObjects.Controls.AddToolStripSeparator(PMI, "", Nothing)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDOrt.ToString, "GUID-Ort/GUID-Basis kopieren", cMenu_Allgemein_CopyGUIDOrt, Nothing, "GUID-Ort/GUID-Basis kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDToleranz.ToString, "ID-Toleranz kopieren", cMenu_Allgemein_CopyIDToleranz, Nothing, "ID-Toleranz kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(PMI, "", Nothing)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDArt.ToString, "ID-Art kopieren", cMenu_Allgemein_CopyIDArt, Nothing, "ID-Art kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDNachweistyp.ToString, "ID-Nachweistyp kopieren", cMenu_Allgemein_CopyIDNachweistyp, Nothing, "ID-Nachweistyp kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDVerhalten.ToString, "ID-Verhalten kopieren", cMenu_Allgemein_CopyIDVerhalten, Nothing, "ID-Verhalten kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDQualitaet.ToString, "ID-Qualität kopieren", cMenu_Allgemein_CopyIDQualitaet, Nothing, "ID-Qualität kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDReproduktion.ToString, "ID-Reproduktion kopieren", cMenu_Allgemein_CopyIDReproduktion, Nothing, "ID-Reproduktion kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDQuartier.ToString, "ID-Quartier kopieren", cMenu_Allgemein_CopyIDQuartier, Nothing, "ID-Quartier kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDEinheit.ToString, "ID-Einheit kopieren", cMenu_Allgemein_CopyIDEinheit, Nothing, "ID-Einheit kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        End With
        ' This separator, like the lock splitter further down, is given a constant's name, while
        ' the other separators receive an empty string. The name is what sets it apart from the
        ' anonymous ones, so renaming the constant changes how this separator can be found.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_CopySeperator.ToString, Nothing)
        ' The visibility entries in this and the two later visibility submenus use constants from
        ' clsEnums.eMenuConstants, written fully qualified, while the top-level items use the
        ' unqualified cMenu_ constants. Both kinds still end in the same Menu_Clicked handler.
        PMI = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Fields.ToString, "Sichtbarkeit von Eingabefeldern", cMenu_Allgemein_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        With PMI
            .DropDownItems.Clear()
            ' The ten entries here cover the general input fields of an observation, from date
            ' precision through Bestimmer, further observers, source, collection, origin and
            ' synchronisation to Herausgabe, Verwendung and Literatur. Their order in this list is
            ' the order shown in the submenu.
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Datumsgenauigkeit.ToString, "Genauigkeit (Datum)", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Datumsgenauigkeit, Nothing, "Genauigkeit (Datum)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Bestimmer.ToString, "Bestimmer", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Bestimmer, Nothing, "Bestimmer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_WeitereBeobachter.ToString, "Weitere Beobachter", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_WeitereBeobachter, Nothing, "Weitere Beobachter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Quelle.ToString, "Quelle", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Quelle, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Sammlung.ToString, "Sammlung", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Sammlung, Nothing, "Sammlung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herkunft.ToString, "Herkunft", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herkunft, Nothing, "Herkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Synchronisation.ToString, "Synchronisation", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Synchronisation, Nothing, "Synchronisation", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herausgabe.ToString, "Herausgabe", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Herausgabe, Nothing, "Herausgabe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Verwendung.ToString, "Verwendung", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Verwendung, Nothing, "Verwendung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Literatur.ToString, "Literatur", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Literatur, Nothing, "Literatur", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        End With
        ' The named lock splitter opens the edit-protection group. Both the enable and the disable
        ' entry are added unconditionally, so after this method both exist together in the strip;
        ' each gets its own lock or unlock icon and shows image and text.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Splitter.ToString, Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Enable.ToString, "Änderungsschutz einschalten", cMenu_Allgemein_Lock_Enable, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.itm_lock), "Änderungsschutz einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Disable.ToString, "Änderungsschutz ausschalten", cMenu_Allgemein_Lock_Disable, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.itm_unlock), "Änderungsschutz ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, "", Nothing)
        ' Discarding all changes sits in its own group after an unnamed separator, set apart from
        ' the protection entries, and uses the refresh icon with image and text.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Reload_Data.ToString, "Alle Änderungen verwerfen", cMenu_Allgemein_Reload_Data, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.arrowrefresh), "Alle Änderungen verwerfen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        ' The location strip follows the same reset pattern. Its items run in three groups:
        ' pasting a coordinate and computing the height, then saving, editing and clearing the
        ' location assignment, then the visibility submenu for location fields.
        With _ContextMenu_Ort
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Clear, set default properties 
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_CoordsPaste.ToString, "Koordinate einfügen", cMenu_Ort_CoordsPaste, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Fügt eine Koordinate aus der Zwischenablage in die Beobachtung ein.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        ' The height item uses display style ImageAndText, so its Upload icon is drawn next to the
        ' caption. The paste item above passes the Copy image with display style Text, and with
        ' that style a ToolStripItem draws only its caption.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_CalcHoehe.ToString, "Höhe ermitteln", cMenu_Ort_CalcHoehe, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Upload), "Höhe ermitteln", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Ort, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_SaveOrt.ToString, "Ort speichern", cMenu_Ort_SaveOrt, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SaveClose), "Ort speichern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_EditOrt.ToString, "Ort bearbeiten", cMenu_Ort_EditOrt, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.tbl_create), "Öffnet den Dialog zum Bearbeiten des Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_ClearOrt.ToString, "Ortszuordnung löschen", cMenu_Ort_ClearOrt, Nothing, "Ortszuordnung löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Ort, "", Nothing)
        ' PMI is reassigned here to the location visibility parent, so the children below attach
        ' to it and not to the general strip's visibility item built earlier. Its five children
        ' cover synonyms and number, region, shape information, height and biotope.
        PMI = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_Fields.ToString, "Sichtbarkeit von Eingabefeldern", cMenu_Ort_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        With PMI
            .DropDownItems.Clear()
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_SynonymeNummer.ToString, "Synonyme/Nummer", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_SynonymeNummer, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Region.ToString, "Region", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Region, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_ShapeInfo.ToString, "Shape-Informationen", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_ShapeInfo, Nothing, "Shape-Informationen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Hoehe.ToString, "Höhe", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Hoehe, Nothing, "Höhe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Biotop.ToString, "Biotop", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Biotop, Nothing, "Biotop", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        End With

        ' The species strip holds filtering by the current species, editing the entry name, the
        ' species profile, and a visibility submenu for species-related input fields. Separators
        ' are added between these three groups.
        With _ContextMenu_Art
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Clear, set default properties 
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_FilterArt.ToString, "Aktuelle Art filtern", cMenu_Art_FilterArt, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Filter), "Aktuelle Art filtern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_EditErfassungsname.ToString, "Erfassungsname bearbeiten", cMenu_Art_EditErfassungsname, Nothing, "Erfassungsname bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Art, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_ShowArtensteckbrief.ToString, "Artensteckbrief", cMenu_Art_ShowArtensteckbrief, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Help), "Artensteckbrief", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Art, "", Nothing)
        ' The third reuse of PMI: from here on it points to the species visibility parent, and the
        ' twelve children below are attached to it in the order listed.
        PMI = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_Fields.ToString, "Sichtbarkeit von Eingabefeldern", cMenu_Art_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        With PMI
            .DropDownItems.Clear()
            ' Several captions in this submenu add "(Pflanzen, Pilze)" while their tooltips leave
            ' it out, so caption and tooltip differ for the substrate, substrate state, host tree,
            ' coverage and flowering-count entries.
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Alter.ToString, "Alter", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Alter, Nothing, "Alter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Qualitaet.ToString, "Qualität", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Qualitaet, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Allochthonie.ToString, "Allochthonie/Quartier", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Allochthonie, Nothing, "Allochthonie/Quartier", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Einheit.ToString, "Einheit", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Einheit, Nothing, "Einheit", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Nachweissicherheit.ToString, "Nachweissicherheit", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Nachweissicherheit, Nothing, "Nachweissicherheit", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substrat.ToString, "Substrat (Pflanzen, Pilze)", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substrat, Nothing, "Substrat", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substratzustand.ToString, "Substratzustand (Pflanzen, Pilze)", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Substratzustand, Nothing, "Substratzustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Traegerbaum.ToString, "Trägerbaum (Pflanzen, Pilze)", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Traegerbaum, Nothing, "Trägerbaum", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Deckungsgrad.ToString, "Deckungsgrad (Pflanzen, Pilze)", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Deckungsgrad, Nothing, "Deckungsgrad", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlMW.ToString, "Anzahl männlich/weiblich", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlMW, Nothing, "Anzahl männlich/weiblich", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlBNB.ToString, "Anzahl blühend/nicht blühend (Pflanzen, Pilze)", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlBNB, Nothing, "Anzahl blühend/nicht blühend", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Details.ToString, "Details zur Anzahl", clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Eingabe_Details, Nothing, "Details zur Anzahl", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        End With

        ' The detail strip is reset like the others and receives a single copy entry with the Copy
        ' icon and ImageAndText display style.
        With _ContextMenu_DetailInfos
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' This is the last item created; after it the strip is bound to the grid, so the grid's
        ' right-click menu shows only this copy action.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DetailInfos, cMenu_DetailInfos_Copy.ToString, "Kopieren", cMenu_DetailInfos_Copy, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        ' with GridViewArt a new context menu
        GridViewArt.ContextMenuStrip = _ContextMenu_DetailInfos

    End Sub

#End Region

#End Region

End Class

Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Beobachtung
    Inherits Windows.Forms.UserControl

#Region "Funktionen UserControl"

#Region "Kontextmenüs anlegen"

    ''' <summary>
    ''' Builds the date, general, location, species and detail-info context menus. Every item is
    ''' wired to Menu_Clicked, so that handler must tell the items apart by the constant passed with
    ''' each one. Any constant added here needs a matching case there.
    ''' </summary>
    Private Sub CreateContextMenu()

        ' Items are cleared before anything is added, so calling this method again rebuilds the
        ' menu instead of appending a second copy of every entry.
        With _ContextMenu_Datum
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Clear, set default properties 
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Delete.ToString, "Datum löschen", cMenu_Datum_Delete, Nothing, "Datum löschen", 1, AddressOf Menu_Clicked)
        ' The menu is handed to the date field only after its three items exist.
        txtDatum.ContextMenuInt = _ContextMenu_Datum

        ' The general menu mixes three parts: create actions, a copy submenu and field visibility.
        ' It ends with edit protection and discarding changes.
        With _ContextMenu_Allgemein
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Clear, set default properties 
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateBeobachter.ToString, "Neuen Beobachter/Bestimmer anlegen", cMenu_Allgemein_CreateBeobachter, Nothing, "Neuen Beobachter/Bestimmer anlegen", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateHerkunft.ToString, "Neue Herkunft anlegen", cMenu_Allgemein_CreateHerkunft, Nothing, "Neue Herkunft anlegen", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateSammlung.ToString, "Neue Sammlung anlegen", cMenu_Allgemein_CreateSammlung, Nothing, "Neue Sammlung anlegen", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, "", Nothing)
        ' The returned item is kept in PMI because the copy entries below are added to its
        ' drop-down, not to the top-level menu.
        Dim PMI As ToolStripMenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Copy.ToString, "Schlüsselwerte kopieren", cMenu_Allgemein_Copy, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Schlüsselwerte kopieren", 3, AddressOf Menu_Clicked)
        With PMI
            ' Clearing the drop-down keeps the submenu free of stale entries if the item already
            ' carried children.
            .DropDownItems.Clear()
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDDaten.ToString, "GUID-Daten kopieren", cMenu_Allgemein_CopyGUIDDaten, Nothing, "GUID-Daten kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDDaten.ToString, "ID-Daten kopieren", cMenu_Allgemein_CopyIDDaten, Nothing, "ID-Daten kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyRingnummer.ToString, "Ringnummer kopieren", cMenu_Allgemein_CopyRingnummer, Nothing, "Ringnummer kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDBeobachter.ToString, "GUID-Beobachter kopieren", cMenu_Allgemein_CopyGUIDBeobachter, Nothing, "GUID-Beobachter kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDBestimmer.ToString, "GUID-Bestimmer kopieren", cMenu_Allgemein_CopyGUIDBestimmer, Nothing, "GUID-Bestimmer kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDSammlung.ToString, "GUID-Sammlung kopieren", cMenu_Allgemein_CopyGUIDSammlung, Nothing, "GUID-Sammlung kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDHerkunft.ToString, "GUID-Herkunft kopieren", cMenu_Allgemein_CopyGUIDHerkunft, Nothing, "GUID-Herkunft kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDHerausgabe.ToString, "ID-Herausgabe kopieren", cMenu_Allgemein_CopyIDHerausgabe, Nothing, "ID-Herausgabe kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDVerwendung.ToString, "ID-Verwendung kopieren", cMenu_Allgemein_CopyIDVerwendung, Nothing, "ID-Verwendung kopieren", 1, AddressOf Menu_Clicked)
            ' The separators split the copy list into three groups: record keys, location keys,
            ' then species-detail keys.
            _App.NetObjects.Controls.AddToolStripSeparator(PMI, "", Nothing)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyGUIDOrt.ToString, "GUID-Ort/GUID-Basis kopieren", cMenu_Allgemein_CopyGUIDOrt, Nothing, "GUID-Ort/GUID-Basis kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDToleranz.ToString, "ID-Toleranz kopieren", cMenu_Allgemein_CopyIDToleranz, Nothing, "ID-Toleranz kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(PMI, "", Nothing)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDArt.ToString, "ID-Art kopieren", cMenu_Allgemein_CopyIDArt, Nothing, "ID-Art kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDNachweistyp.ToString, "ID-Nachweistyp kopieren", cMenu_Allgemein_CopyIDNachweistyp, Nothing, "ID-Nachweistyp kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDVerhalten.ToString, "ID-Verhalten kopieren", cMenu_Allgemein_CopyIDVerhalten, Nothing, "ID-Verhalten kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDQualitaet.ToString, "ID-Qualität kopieren", cMenu_Allgemein_CopyIDQualitaet, Nothing, "ID-Qualität kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDReproduktion.ToString, "ID-Reproduktion kopieren", cMenu_Allgemein_CopyIDReproduktion, Nothing, "ID-Reproduktion kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDQuartier.ToString, "ID-Quartier kopieren", cMenu_Allgemein_CopyIDQuartier, Nothing, "ID-Quartier kopieren", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, cMenu_Allgemein_CopyIDEinheit.ToString, "ID-Einheit kopieren", cMenu_Allgemein_CopyIDEinheit, Nothing, "ID-Einheit kopieren", 1, AddressOf Menu_Clicked)
        End With
        ' Unlike most separators here, this one gets a key of its own,
        ' cMenu_Allgemein_CopySeperator, instead of an empty string. Keep the key if the separator
        ' is ever looked up or hidden on its own.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_CopySeperator.ToString, Nothing)
        ' PMI is reused and now points at the visibility submenu. Every AddToolStripMenuItem(PMI,
        ' ...) call lands under whichever item PMI last held, so moving these blocks changes where
        ' the entries appear.
        PMI = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Fields.ToString, "Sichtbarkeit von Eingabefeldern", cMenu_Allgemein_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", 1, AddressOf Menu_Clicked)
        With PMI
            .DropDownItems.Clear()
            ' Visibility entries take their constants from clsEnums.eMenuConstants rather than the
            ' local cMenu_ constants. They still go through the same Menu_Clicked handler, so the
            ' two sets of values must not collide there.
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Datum.ToString, "Genauigkeit (Datum)", clsEnums.eMenuConstants.Taxon_Datum, Nothing, "Genauigkeit (Datum)", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Bestimmer.ToString, "Bestimmer", clsEnums.eMenuConstants.Taxon_Bestimmer, Nothing, "Bestimmer", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Beobachter.ToString, "Weitere Beobachter", clsEnums.eMenuConstants.Taxon_Beobachter, Nothing, "Weitere Beobachter", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Quelle.ToString, "Quelle", clsEnums.eMenuConstants.Taxon_Quelle, Nothing, "Quelle", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Sammlung.ToString, "Sammlung", clsEnums.eMenuConstants.Taxon_Sammlung, Nothing, "Sammlung", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Herkunft.ToString, "Herkunft", clsEnums.eMenuConstants.Taxon_Herkunft, Nothing, "Herkunft", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Synchronisation.ToString, "Synchronisation", clsEnums.eMenuConstants.Taxon_Synchronisation, Nothing, "Synchronisation", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Herausgabe.ToString, "Herausgabe", clsEnums.eMenuConstants.Taxon_Herausgabe, Nothing, "Herausgabe", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Verwendung.ToString, "Verwendung", clsEnums.eMenuConstants.Taxon_Verwendung, Nothing, "Verwendung", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Taxon_Literatur.ToString, "Literatur", clsEnums.eMenuConstants.Taxon_Literatur, Nothing, "Literatur", 1, AddressOf Menu_Clicked)
        End With
        ' This separator also carries a key, cMenu_Allgemein_Lock_Splitter, unlike the unnamed
        ' ones. It sits directly above the two lock entries.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Splitter.ToString, Nothing)
        ' Enable and disable protection are added as two separate entries with their own constants
        ' rather than as one toggle item.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Enable.ToString, "Änderungsschutz einschalten", cMenu_Allgemein_Lock_Enable, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.itm_lock), "Änderungsschutz einschalten", 3, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Disable.ToString, "Änderungsschutz ausschalten", cMenu_Allgemein_Lock_Disable, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.itm_unlock), "Änderungsschutz ausschalten", 3, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, "", Nothing)
        ' The reload entry is set apart by a separator from the lock entries.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Reload_Data.ToString, "Alle Änderungen verwerfen", cMenu_Allgemein_Reload_Data, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.arrowrefresh), "Alle Änderungen verwerfen", 3, AddressOf Menu_Clicked)

        ' The location menu groups coordinate and elevation actions first, then saving, editing or
        ' clearing the location, then field visibility.
        With _ContextMenu_Ort
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Clear, set default properties 
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_CoordsPaste.ToString, "Koordinate einfügen", cMenu_Ort_CoordsPaste, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Fügt eine Koordinate aus der Zwischenablage in die Beobachtung ein.", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_CalcHoehe.ToString, "Höhe ermitteln", cMenu_Ort_CalcHoehe, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Upload), "Höhe ermitteln", 3, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Ort, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_SaveOrt.ToString, "Ort speichern", cMenu_Ort_SaveOrt, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SaveClose), "Ort speichern", 3, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_EditOrt.ToString, "Ort bearbeiten", cMenu_Ort_EditOrt, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.tbl_create), "Öffnet den Dialog zum Bearbeiten des Ortes.", 3, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_ClearOrt.ToString, "Ortszuordnung löschen", cMenu_Ort_ClearOrt, Nothing, "Ortszuordnung löschen", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Ort, "", Nothing)
        ' PMI is reassigned again for the location field submenu. The visibility items below
        ' belong to this parent, not to the general menu's submenu.
        PMI = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_Fields.ToString, "Sichtbarkeit von Eingabefeldern", cMenu_Ort_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", 1, AddressOf Menu_Clicked)
        With PMI
            .DropDownItems.Clear()
            ' The location field entries use the Ort_ values of clsEnums.eMenuConstants, separate
            ' from the Taxon_ values used in the general menu.
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Ort_Nummer.ToString, "Synonyme/Nummer", clsEnums.eMenuConstants.Ort_Nummer, Nothing, "Region", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Ort_Region.ToString, "Region", clsEnums.eMenuConstants.Ort_Region, Nothing, "Region", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Ort_Shape.ToString, "Shape-Informationen", clsEnums.eMenuConstants.Ort_Shape, Nothing, "Shape-Informationen", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Ort_Hoehe.ToString, "Höhe", clsEnums.eMenuConstants.Ort_Hoehe, Nothing, "Höhe", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Ort_Biotop.ToString, "Biotop", clsEnums.eMenuConstants.Ort_Biotop, Nothing, "Biotop", 1, AddressOf Menu_Clicked)
        End With

        ' The species menu holds the filter, the recording-name edit, the species profile and a
        ' third visibility submenu.
        With _ContextMenu_Art
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Clear, set default properties 
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_FilterArt.ToString, "Aktuelle Art filtern", cMenu_Art_FilterArt, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Filter), "Aktuelle Art filtern", 3, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_EditErfassungsname.ToString, "Erfassungsname bearbeiten", cMenu_Art_EditErfassungsname, Nothing, "Erfassungsname bearbeiten", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Art, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_ShowArtensteckbrief.ToString, "Artensteckbrief", cMenu_Art_ShowArtensteckbrief, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Help), "Artensteckbrief", 1, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Art, "", Nothing)
        ' Third reuse of PMI. The species field entries below must stay after this assignment to
        ' end up in this submenu.
        PMI = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_Fields.ToString, "Sichtbarkeit von Eingabefeldern", cMenu_Art_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", 1, AddressOf Menu_Clicked)
        With PMI
            .DropDownItems.Clear()
            ' Species field entries use the Art_ values of clsEnums.eMenuConstants, again routed
            ' through Menu_Clicked.
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Alter.ToString, "Alter", clsEnums.eMenuConstants.Art_Alter, Nothing, "Alter", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Qualitaet.ToString, "Qualität", clsEnums.eMenuConstants.Art_Qualitaet, Nothing, "Qualität", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Allochthonie.ToString, "Allochthonie/Quartier", clsEnums.eMenuConstants.Art_Allochthonie, Nothing, "Allochthonie/Quartier", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Einheit.ToString, "Einheit", clsEnums.eMenuConstants.Art_Einheit, Nothing, "Einheit", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Nachweissicherheit.ToString, "Nachweissicherheit", clsEnums.eMenuConstants.Art_Nachweissicherheit, Nothing, "Nachweissicherheit", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Substrat.ToString, "Substrat (Pflanzen, Pilze)", clsEnums.eMenuConstants.Art_Substrat, Nothing, "Substrat", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Substratzustand.ToString, "Substratzustand (Pflanzen, Pilze)", clsEnums.eMenuConstants.Art_Substratzustand, Nothing, "Substratzustand", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Traeger.ToString, "Trägerbaum (Pflanzen, Pilze)", clsEnums.eMenuConstants.Art_Traeger, Nothing, "Trägerbaum", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Deckung.ToString, "Deckungsgrad (Pflanzen, Pilze)", clsEnums.eMenuConstants.Art_Deckung, Nothing, "Deckungsgrad", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Geschlecht.ToString, "Anzahl männlich/weiblich", clsEnums.eMenuConstants.Art_Geschlecht, Nothing, "Anzahl männlich/weiblich", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Bluehend.ToString, "Anzahl blühend/nicht blühend (Pflanzen, Pilze)", clsEnums.eMenuConstants.Art_Bluehend, Nothing, "Anzahl blühend/nicht blühend", 1, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(PMI, clsEnums.eMenuConstants.Art_Individuendetail.ToString, "Details zur Anzahl", clsEnums.eMenuConstants.Art_Individuendetail, Nothing, "Details zur Anzahl", 1, AddressOf Menu_Clicked)
        End With

        ' The detail-info menu only holds a copy entry. It is built last and then attached to
        ' GridViewArt as that grid's ContextMenuStrip, replacing any menu the grid had before.
        With _ContextMenu_DetailInfos
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' This menu is built without the "Clear, set default properties" comment the others carry,
        ' but it follows the same clear-then-configure steps above.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DetailInfos, cMenu_DetailInfos_Copy.ToString, "Kopieren", cMenu_DetailInfos_Copy, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Kopieren", 3, AddressOf Menu_Clicked)

        ' with GridViewArt a new context menu
        GridViewArt.ContextMenuStrip = _ContextMenu_DetailInfos

    End Sub

#End Region

#End Region

End Class

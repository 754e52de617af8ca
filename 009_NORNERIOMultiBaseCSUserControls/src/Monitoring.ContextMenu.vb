' Builds the six right-click menus of the Monitoring control, clearing and restyling each strip
' before filling it, so the method can run again without piling up duplicate entries. Every item
' in every menu is wired to the one Menu_Clicked handler. That handler therefore receives clicks
' from all six menus, and what tells one item from another is the key string and value passed into
' AddToolStripMenuItem. Two menus get nested submenus through the ToolStripMenuItem that
' AddToolStripMenuItem returns. Only the two list menus are attached to a control here, one to
' each data grid.
Partial Class Monitoring
    Inherits System.Windows.Forms.UserControl

    Private Sub CreateContextMenu()
        ' Holds the item returned for a submenu parent so that child entries can be added under
        ' it. It is reused: it first holds the copy parent and later the field-visibility parent,
        ' so any code added after the second assignment sees the field-visibility item.
        Dim subMenu As ToolStripMenuItem

        ' The same five-step setup is repeated for all six menus. Items.Clear comes first so that
        ' a second call of this method rebuilds the strip instead of appending a second copy of
        ' every entry.
        With _ContextMenu_Allgemein
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            ' The image margin has to stay on for the icons given to the save, edit and copy items
            ' below to show. Entries without an image still line up with the ones that have one.
            .ShowImageMargin = True
            ' Tooltips are switched on because every entry gets tooltip text, usually the same as
            ' its caption.
            .ShowItemToolTips = True
        End With

        ' Each call passes the parent strip, the constant's ToString as the item's key string, the
        ' caption, the constant itself, an image or Nothing, the tooltip, the display style, the
        ' shared click handler and no shortcut key. The key and the constant must stay in step,
        ' because Menu_Clicked serves every menu in this control. This first group adds the three
        ' entries for creating new records.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, Me.cMenu_Allgemein_CreateBeobachter.ToString, "Neuen Beobachter/Bestimmer anlegen", cMenu_Allgemein_CreateBeobachter, Nothing, "Neuen Beobachter/Bestimmer anlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, Me.cMenu_Allgemein_CreateHerkunft.ToString, "Neue Herkunft anlegen", cMenu_Allgemein_CreateHerkunft, Nothing, "Neue Herkunft anlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, Me.cMenu_Allgemein_CreateSammlung.ToString, "Neue Sammlung anlegen", cMenu_Allgemein_CreateSammlung, Nothing, "Neue Sammlung anlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The separator gets an empty key, so it cannot be found by name later, unlike the copy
        ' separator further down.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, "", Nothing)

        ' This is the first item with an icon, loaded through RessourcenFiles.GetImage.
        ' ImageAndText shows the icon beside the caption, and it relies on the image margin
        ' enabled above.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, Me.cMenu_Allgemein_SaveOrt.ToString, "Ort speichern", cMenu_Allgemein_SaveOrt, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Coordinates), "Ort speichern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' This is one of two items whose tooltip differs from its caption; here the tooltip says
        ' the item opens the place-editing dialog.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, Me.cMenu_Allgemein_EditOrt.ToString, "Ort bearbeiten", cMenu_Allgemein_EditOrt, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.EditorEditCoordinate), "Öffnet den Dialog zum Bearbeiten des Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' The entry that clears the place assignment has no image, so it uses Text display style,
        ' like the other image-less entries.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, Me.cMenu_Allgemein_ClearOrt.ToString, "Ortszuordnung löschen", cMenu_Allgemein_ClearOrt, Nothing, "Ortszuordnung löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' A separator divides the place entries from the key-value copy submenu.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, "", Nothing)
        ' The returned ToolStripMenuItem is kept so that the copy entries below can become its
        ' drop-down children rather than top-level items. The parent is also wired to Menu_Clicked
        ' and passes its own constant.
        subMenu = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, Me.cMenu_Allgemein_Copy.ToString, "Schlüsselwerte kopieren", cMenu_Allgemein_Copy, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.CopyQuickList), "Schlüsselwerte kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' Clearing the new item's drop-down list makes the calls that follow the only children of
        ' the copy submenu.
        subMenu.DropDownItems.Clear()
        ' These two entries copy whole data sets by GUID and by ID, and they come before the
        ' per-entity entries.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyGUIDDaten.ToString, "GUID-Daten kopieren", cMenu_Allgemein_CopyGUIDDaten, Nothing, "GUID-Daten kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyIDDaten.ToString, "ID-Daten kopieren", cMenu_Allgemein_CopyIDDaten, Nothing, "ID-Daten kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' A separator inside the submenu divides the two whole-data entries from the single-field
        ' GUID and ID entries that follow.
        _App.NetObjects.Controls.AddToolStripSeparator(subMenu, "", Nothing)
        ' Each following entry copies the GUID of one related entity: observer, identifier,
        ' origin, place and collection.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyGUIDBeobachter.ToString, "GUID-Beobachter kopieren", cMenu_Allgemein_CopyGUIDBeobachter, Nothing, "GUID-Beobachter kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyGUIDBestimmer.ToString, "GUID-Bestimmer kopieren", cMenu_Allgemein_CopyGUIDBestimmer, Nothing, "GUID-Bestimmer kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyGUIDHerkunft.ToString, "GUID-Herkunft kopieren", cMenu_Allgemein_CopyGUIDHerkunft, Nothing, "GUID-Herkunft kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The tooltip here names both the place GUID and the base GUID, while the caption names
        ' only the place.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyGUIDOrt.ToString, "GUID-Ort kopieren", cMenu_Allgemein_CopyGUIDOrt, Nothing, "GUID-Ort/GUID-Basis kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyGUIDSammlung.ToString, "GUID-Sammlung kopieren", cMenu_Allgemein_CopyGUIDSammlung, Nothing, "GUID-Sammlung kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The ID entries follow the GUID entries in the same submenu with no separator between
        ' them.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyIDHerausgabe.ToString, "ID-Herausgabe kopieren", cMenu_Allgemein_CopyIDHerausgabe, Nothing, "ID-Herausgabe kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyIDQualitaet.ToString, "ID-Qualität kopieren", cMenu_Allgemein_CopyIDQualitaet, Nothing, "ID-Qualität kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyIDToleranz.ToString, "ID-Toleranz kopieren", cMenu_Allgemein_CopyIDToleranz, Nothing, "ID-Toleranz kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, Me.cMenu_Allgemein_CopyIDVerwendung.ToString, "ID-Verwendung kopieren", cMenu_Allgemein_CopyIDVerwendung, Nothing, "ID-Verwendung kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' This separator goes onto the top-level menu, not into the copy submenu. It is the only
        ' separator given a key, so it is the one that can be found by name among the strip's
        ' items.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, Me.cMenu_Allgemein_CopySeperator.ToString, Nothing)

        ' Reassigning subMenu here drops the reference to the copy parent. From this point on,
        ' child calls land in the field-visibility submenu.
        subMenu = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, Me.cMenu_Allgemein_Fields.ToString, "Sichtbarkeit von Eingabefeldern", cMenu_Allgemein_Fields, Nothing, "Sichtbarkeit von Eingabefeldern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' As with the copy submenu, the drop-down list is cleared before any children are added.
        subMenu.DropDownItems.Clear()
        ' The visibility entries use eMenuConstants from the shared enum class rather than the
        ' control's own constants. The Wolf group runs from here to the Shape-Informationen entry.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Bestimmer.ToString, "Bestimmer", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Bestimmer, Nothing, "Bestimmer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_WeitereBeobachter.ToString, "Weitere Beobachter", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_WeitereBeobachter, Nothing, "Weitere Beobachter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Quelle.ToString, "Quelle", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Quelle, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Sammlung.ToString, "Sammlung", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Sammlung, Nothing, "Sammlung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Herkunft.ToString, "Herkunft", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Herkunft, Nothing, "Herkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Qualitaet.ToString, "Qualität", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Qualitaet, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Herausgabe.ToString, "Herausgabe", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Herausgabe, Nothing, "Herausgabe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Verwendung.ToString, "Verwendung", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Verwendung, Nothing, "Verwendung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Koordinaten.ToString, "Koordinaten", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Koordinaten, Nothing, "Koordinaten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Territorium and Aktenzeichen belong only to the Wolf group; the Fischotter group below
        ' has no entries for them.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Territorium.ToString, "Territorium", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Territorium, Nothing, "Territorium", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Aktenzeichen.ToString, "Aktenzeichen", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Aktenzeichen, Nothing, "Aktenzeichen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' Shape-Informationen is the last Wolf visibility entry.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Shape_Info.ToString, "Shape-Informationen", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Wolf_Shape_Info, Nothing, "Shape-Informationen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The Fischotter group goes into the same submenu with no separator and reuses the Wolf
        ' captions. Entries such as "Bestimmer" therefore appear twice, and only the constant
        ' passed with each item tells the two apart. This method does not show or hide either
        ' group.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Bestimmer.ToString, "Bestimmer", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Bestimmer, Nothing, "Bestimmer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_WeitereBeobachter.ToString, "Weitere Beobachter", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_WeitereBeobachter, Nothing, "Weitere Beobachter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Quelle.ToString, "Quelle", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Quelle, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Sammlung.ToString, "Sammlung", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Sammlung, Nothing, "Sammlung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Herkunft.ToString, "Herkunft", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Herkunft, Nothing, "Herkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Qualitaet.ToString, "Qualität", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Qualitaet, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Herausgabe.ToString, "Herausgabe", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Herausgabe, Nothing, "Herausgabe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Verwendung.ToString, "Verwendung", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Verwendung, Nothing, "Verwendung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Koordinaten.ToString, "Koordinaten", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Koordinaten, Nothing, "Koordinaten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' With Shape-Informationen, the Fischotter group holds nine entries, against eleven in the
        ' Wolf group.
        _App.NetObjects.Controls.AddToolStripMenuItem(subMenu, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Shape_Info.ToString, "Shape-Informationen", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Sichtbarkeit_Fields_Fischotter_Shape_Info, Nothing, "Shape-Informationen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' This menu lists the eleven add-in types. The same eleven types, in the same order,
        ' appear again in the add-observation menu at the end of this method.
        With _ContextMenu_AddInType
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The eAddInType member's ToString gives the item's key, the enum value itself is passed
        ' along with it, and GetEnumDescription supplies both the caption and the tooltip.
        ' Changing a member's description attribute therefore changes the text shown here.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wolf.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wolf), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wolf, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wolf), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Luchs.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Luchs), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Luchs, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Luchs), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Goldschakal.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Goldschakal), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Goldschakal, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Goldschakal), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Braunbaer.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Braunbaer), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Braunbaer, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Braunbaer), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Biber.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Biber), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Biber, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Biber), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Fischotter.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Fischotter), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Fischotter, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Fischotter), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wildkatze.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wildkatze), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wildkatze, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wildkatze), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Two separate bat entries follow, FledermausException and then FledermausVorkommen, each
        ' with its own enum member and description.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausException.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausException), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausException, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausException), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausVorkommen.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausVorkommen), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausVorkommen, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausVorkommen), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Feldhamster.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Feldhamster), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Feldhamster, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Feldhamster), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Elch is the last of the eleven add-in type entries.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddInType, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Elch.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Elch), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Elch, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Elch), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The detail-mode menu uses the control's unqualified eDetailModus enum, and each of its
        ' five entries has a fixed German caption instead of an enum description.
        With _ContextMenu_DetailModus
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The key is the enum name through ToString, the value is the member itself, and the
        ' caption and tooltip repeat the same literal.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DetailModus, eDetailModus.AnzahlWolf.ToString, "Anzahl", eDetailModus.AnzahlWolf, Nothing, "Anzahl", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DetailModus, eDetailModus.BilderUndDokumente.ToString, "Bilder und Dokumente", eDetailModus.BilderUndDokumente, Nothing, "Bilder und Dokumente", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DetailModus, eDetailModus.GenetikWolf.ToString, "Genetik", eDetailModus.GenetikWolf, Nothing, "Genetik", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DetailModus, eDetailModus.GeographicItems.ToString, "Geographische Elemente", eDetailModus.GeographicItems, Nothing, "Geographische Elemente", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The overview-map entry ends the detail-mode menu; none of its five entries has an icon.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DetailModus, eDetailModus.GMapViewer.ToString, "Übersichtskarte", eDetailModus.GMapViewer, Nothing, "Übersichtskarte", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The list menu has a single delete entry, which appears on right-click over the main
        ' monitoring grid.
        With _ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The plain grid and the extended grid each get their own delete constant, so that
        ' Menu_Clicked can tell which grid the click came from.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, Me.cMenu_List_DeleteItem.ToString, "Eintrag löschen", cMenu_List_DeleteItem, Nothing, "Eintrag löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Assigning the strip to the grid's ContextMenuStrip makes right-clicks on the grid open
        ' it. Of the six menus built here, only this one and the extended one are bound to a
        ' control.
        Me.DataGridMonitoring.ContextMenuStrip = _ContextMenu_List

        ' The extended list menu mirrors the list menu for the second grid. It keeps the strip's
        ' name exactly as declared.
        With _ContextMenu_List_Extened
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The entry has the same "Eintrag löschen" caption as the plain list's entry, but it
        ' passes cMenu_List_Extened_DeleteItem instead.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List_Extened, Me.cMenu_List_Extened_DeleteItem.ToString, "Eintrag löschen", cMenu_List_Extened_DeleteItem, Nothing, "Eintrag löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' This binds the extended menu to DataGridMonitoringExtended, so each grid opens only its
        ' own delete entry.
        Me.DataGridMonitoringExtended.ContextMenuStrip = _ContextMenu_List_Extened

        ' The add-observation menu shows the same eleven types as the add-in type menu. Here,
        ' though, the key and value are numeric literals written inline instead of eAddInType
        ' members.
        With _ContextMenu_AddBeobachtung
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The literal appears twice, once through ToString as the key and once as the value, and
        ' both copies must be edited together. The caption and tooltip are the type's description
        ' with every occurrence of the exact, case-sensitive text "Monitoring Wolf: " removed. For
        ' example, a description "Monitoring Wolf: X" would show as "X", while a description
        ' without that text passes through unchanged.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 1600.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wolf).Replace("Monitoring Wolf: ", ""), 1600, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wolf).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The same prefix text "Monitoring Wolf: " is stripped from every type's description, not
        ' just Wolf's. For types whose descriptions do not contain it, Replace leaves the text as
        ' it is.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 2000.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Luchs).Replace("Monitoring Wolf: ", ""), 2000, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Luchs).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The numbers are not in ascending order; they run 1600, 2000, 800 and so on down the
        ' list. Each one is paired only by its own line with the type whose description gives the
        ' caption, so when you reorder entries, move the number together with its description
        ' call.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 800.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Goldschakal).Replace("Monitoring Wolf: ", ""), 800, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Goldschakal).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 1700.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Braunbaer).Replace("Monitoring Wolf: ", ""), 1700, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Braunbaer).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 900.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Biber).Replace("Monitoring Wolf: ", ""), 900, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Biber).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 2100.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Fischotter).Replace("Monitoring Wolf: ", ""), 2100, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Fischotter).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 1000.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wildkatze).Replace("Monitoring Wolf: ", ""), 1000, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wildkatze).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 1100.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausException).Replace("Monitoring Wolf: ", ""), 1100, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausException).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 1200.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausVorkommen).Replace("Monitoring Wolf: ", ""), 1200, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.FledermausVorkommen).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 1900.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Feldhamster).Replace("Monitoring Wolf: ", ""), 1900, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Feldhamster).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Elch closes the add-observation menu with the literal 1800. Like the other three unbound
        ' menus built here, this strip is not assigned to any control in this method.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddBeobachtung, 1800.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Elch).Replace("Monitoring Wolf: ", ""), 1800, Nothing, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Elch).Replace("Monitoring Wolf: ", ""), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
    End Sub

End Class

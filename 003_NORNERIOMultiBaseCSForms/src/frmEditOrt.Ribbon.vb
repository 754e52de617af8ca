' Builds the form's ribbon: it adds five groups, captioned "Bearbeiten", "Geometrie", "Ansicht",
' "Zusatzfelder" and "Status", to Tab_Bearbeiten in that order. Each group is filled with
' KryptonRibbonGroupTriple containers whose buttons come from a clsRibbon helper. Push and check
' buttons send their clicks to Menu_Clicked. Drop-down buttons get no click handler of their own;
' instead they carry a ContextMenuStrip whose items go to the same Menu_Clicked, plus an Opening
' handler per menu. Most created buttons, and the Status group, are kept in form fields so other
' code in the partial class can reach them after construction.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Ribbon
Imports NORNERIO.Standard
Imports NORNERIO.Standard.KryptonEx
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Interfaces

Partial Public Class frmEditOrt
    Inherits KryptonForm

    '*****************************************************
    ' Ribbon
    '******************************************************

#Region "Ribbon"


    '***************************************
    'Buttons für Modul Orte
    '*************************************

    Private Sub Create_ModulRibbonButtons()
        ' grp and grpTrip are reused for every group and triple. Each one must be fully filled and
        ' added to its parent before the variable is reassigned, or the earlier object is lost
        ' without ever reaching the ribbon.
        Dim grp As KryptonRibbonGroup = Nothing
        Dim grpTrip As KryptonRibbonGroupTriple = Nothing
        ' One fresh helper instance serves every group and button in this call. Nothing here
        ' clears Tab_Bearbeiten.Groups first, so running the method a second time appends another
        ' set of five groups after the first.
        Dim cRibbon As clsRibbon = New clsRibbon
        ' A new ContextMenuStrip is assigned to cMenu for each drop-down button. The variable is
        ' then handed over through the button's ContextMenuStrip property, so reusing it later
        ' does not detach the earlier menu.
        Dim cMenu As ContextMenuStrip = Nothing
        ' This local holds three different drop-down buttons in turn, the two visibility buttons
        ' and the "Ansicht Zusatzfelder" button. Each one's menu, Opening handler and visibility
        ' must be set right after it is created, before the next assignment replaces the
        ' reference.
        Dim _ButtonSpecRoute As KryptonRibbonGroupButton = Nothing

        ' AllowFormChrome is a KryptonForm property. Turning it off stops the form from drawing
        ' its own Krypton chrome while the ribbon is set up.
        AllowFormChrome = False

        ' Keys.Menu is the Alt key. Together with the F10 setting below, it gives two ways to
        ' switch the ribbon into keyboard-access mode.
        KryptonRibbon.RibbonShortcuts.ToggleKeyboardAccess1 = Keys.Menu

        KryptonRibbon.RibbonShortcuts.ToggleKeyboardAccess2 = Keys.F10

        '********************************************
        'Allgemeine Kontrolle

        grp = cRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Bearbeiten, "Bearbeiten", "", False, Nothing, True, False)

        'Fundort anzeigen/Punkt verorten
        grpTrip = New KryptonRibbonGroupTriple
        ' Equal minimum and maximum sizes pin this triple at Large, so the ribbon never shrinks
        ' its single button when space runs short.
        grpTrip.MinimumSize = GroupItemSize.Large
        grpTrip.MaximumSize = GroupItemSize.Large
        ' This is the only button in the method with a real shortcut (Ctrl+K). Every other call
        ' passes 0, which is Keys.None. Its result is not stored in a field, unlike the buttons
        ' that follow, so this method is the only place that handles it.
        cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Fundort anzeigen/", "Punkt verorten",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Punkt_verorten),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Punkt_verorten),
                                                                              cCMenu_Ort_verorten, GroupButtonType.Push,
                                                                              "Fundort anzeigen/Punkt verorten",
                                                                              "Öffnet das Kartenfenster zum Anzeigen" & vbNewLine & "bzw. Verorten des Fundortes.", Keys.Control Or Keys.K,
                                                                              True, True, AddressOf Menu_Clicked)
        ' The triple joins the group only after its buttons are created. This order matches every
        ' other triple in the method.
        grp.Items.Add(grpTrip)

        'Koordinaten-Assistent
        grpTrip = New KryptonRibbonGroupTriple
        ' A Medium-only triple lays out its three buttons in a stacked column. Medium items use
        ' the small image, which is why two of these three buttons pass Nothing as their large
        ' image.
        grpTrip.MinimumSize = GroupItemSize.Medium
        grpTrip.MaximumSize = GroupItemSize.Medium
        ' The triple is passed to the helper as its first argument, and this method never adds the
        ' returned button to it. Placing the button inside the triple is therefore left to the
        ' helper, while the return value is only kept in the field.
        _btnKoordinatenAssistent = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Koordinaten-Assistent", "",
                                                                              Nothing,
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Koordinaten_Assistent),
                                                                              cCMenu_Koordinaten_Assistent, GroupButtonType.Push,
                                                                              "Raster- und Koordinaten-Assistent",
                                                                              "Öffnet den Raster- und Koordinaten-Assistenten" & vbNewLine & "zur Eingabe einer Koordinate oder Rasterwerten.", 0,
                                                                              True, True, AddressOf Menu_Clicked)

        'Koordinate einfügen
        _btnKoordinatenEinfuegen = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Koordinate einfügen", "",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Paste),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Paste),
                                                                              cCMenu_Koordinaten_einfuegen, GroupButtonType.Push,
                                                                              "Koordinate einfügen",
                                                                              "Fügt eine Koordinate aus der Zwischenablage ein.", 0,
                                                                              True, True, AddressOf Menu_Clicked)

        'Höhe ermittlen
        _btnHoeheErmitteln = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Höhe ermitteln", "",
                                                                              Nothing,
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Hoehe_ermitteln),
                                                                              cCMenu_Hoehe_ermitteln, GroupButtonType.Push,
                                                                              "Höhe ermitteln",
                                                                              "Ermittelt die Höhe anhand der erfassten Koordi-" & vbNewLine & "nate über die Internetseite www.GeoNames.org.", 0,
                                                                              True, True, AddressOf Menu_Clicked)
        ' With three buttons, this triple uses all three slots a KryptonRibbonGroupTriple offers.
        ' A fourth button for this column would need a new triple.
        grp.Items.Add(grpTrip)

        'Koordinate löschen
        grpTrip = New KryptonRibbonGroupTriple
        ' This second Large triple in the group holds two buttons, coordinate deletion and place
        ' duplication. Both stay at large size regardless of the ribbon's width.
        grpTrip.MinimumSize = GroupItemSize.Large
        grpTrip.MaximumSize = GroupItemSize.Large
        _btnKoordinatenLoeschen = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Koordinate", "löschen",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.loeschen),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Delete),
                                                                              cCMenu_Koordinaten_loeschen, GroupButtonType.Push,
                                                                              "Koordinate löschen",
                                                                              "Löscht die erfasste Koordinate.", 0,
                                                                              True, True, AddressOf Menu_Clicked)

        'Ort duplizieren
        _btnOrtDuplizieren = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Ort", "duplizieren",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Ort_duplizieren),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Paste),
                                                                              cCMenu_Ort_duplizieren, GroupButtonType.Push,
                                                                              "Ort duplizieren",
                                                                              "Dupliziert den bestehenden Ort mit seinen Eigenschaften.", 0,
                                                                              True, True, AddressOf Menu_Clicked)
        grp.Items.Add(grpTrip)

        ' The "Bearbeiten" group is attached to the tab only after all three of its triples are in
        ' place. That makes it the leftmost of the five groups, because groups appear in the order
        ' they are added.
        Tab_Bearbeiten.Groups.Add(grp)

        ' From here on, grp refers to the "Geometrie" group. The "Bearbeiten" group is already
        ' owned by the tab, so overwriting the variable is harmless.
        grp = cRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Geometrie, "Geometrie", "", False, Nothing, True, False)
        ' With AllowCollapsed on, Krypton may shrink the whole group to a single button when the
        ' ribbon gets narrow. The group's Image, set on the next line, is what that collapsed
        ' button shows.
        grp.AllowCollapsed = True
        grp.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Geometrie)

        'Import Shape-Daten
        grpTrip = New KryptonRibbonGroupTriple
        ' A Small-to-Medium range lets this triple drop to icon-only buttons under space pressure.
        ' It is the only triple in the method allowed to go below Medium.
        grpTrip.MinimumSize = GroupItemSize.Small
        grpTrip.MaximumSize = GroupItemSize.Medium
        ' Like the coordinate assistant, this button passes Nothing as its large image. At most
        ' Medium size, only the small image is ever needed.
        _btnImportShape = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Geometrie zuordnen (Geo-Datei)", "",
                                                                              Nothing,
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.ESRI_Shapefile),
                                                                              cCMenu_Import_Shape, GroupButtonType.Push,
                                                                              "Geometrie zuordnen (Shape-Datei)",
                                                                              "Importieren Sie eine Geometrie" & vbNewLine & "aus einer bestehenden Shape-Datei.", 0,
                                                                              True, True, AddressOf Menu_Clicked)

        'Import GPX-Daten
        _btnImportGPX = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Geometrie zuordnen (GPX-Datei)", "",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.GPX),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.GPX),
                                                                              cCMenu_Import_GPX, GroupButtonType.Push,
                                                                              "Geometrie zuordnen (GPX-Datei)",
                                                                              "Importieren Sie eine Geometrie" & vbNewLine & "aus einer bestehenden GPX-Datei.", 0,
                                                                              True, True, AddressOf Menu_Clicked)

        'Geometrie löschen
        _btnGeometrieLoeschen = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Geometrie löschen", "",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.loeschen),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Geometrie_Loeschen),
                                                                              cCMenu_Geometrie_loeschen, GroupButtonType.Push,
                                                                              "Geometrie löschen",
                                                                              "Löscht die erfassten Geometriedaten.", 0,
                                                                              True, True, AddressOf Menu_Clicked)
        ' This triple holds the three geometry-assignment and deletion buttons, namely Shape
        ' import, GPX import and geometry delete. It is added before the separate Large triple for
        ' editing geometry.
        grp.Items.Add(grpTrip)

        'Geometrie digitalisieren
        grpTrip = New KryptonRibbonGroupTriple
        ' The digitise button gets its own triple fixed at Large. It stays prominent even while
        ' the import buttons beside it shrink.
        grpTrip.MinimumSize = GroupItemSize.Large
        grpTrip.MaximumSize = GroupItemSize.Large
        _btnGeometrieDigitalisieren = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Geometrie", "bearbeiten",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.digitalisieren),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.digitalisieren),
                                                                              cCMenu_Geometrie_digitalisieren, GroupButtonType.Push,
                                                                              "Geometrie bearbeiten",
                                                                              "Öffnet ein Kartenfenster mit dem Sie" & vbNewLine & "selbst die Geometrie des Ortes bearbeiten können.", 0,
                                                                              True, True, AddressOf Menu_Clicked)
        ' The triple below contains only the digitise button, leaving two slots unused. Adding
        ' another Large button to it would place it next to "Geometrie bearbeiten".
        grp.Items.Add(grpTrip)

        Tab_Bearbeiten.Groups.Add(grp)

        ' The "Ansicht" group collects three drop-down buttons for panel, field and Zusatzfelder
        ' visibility, plus the two navigation buttons.
        grp = cRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Ansicht, "Ansicht", "", False, Nothing, True, False)

        'Sichtbarkeit von Bereichen
        grpTrip = New KryptonRibbonGroupTriple
        grpTrip.MinimumSize = GroupItemSize.Large
        grpTrip.MaximumSize = GroupItemSize.Large
        ' DropDown buttons pass Nothing for the click handler. Their actions come entirely from
        ' the ContextMenuStrip attached below, whose items are wired to Menu_Clicked.
        _ButtonSpecRoute = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Sichtbarkeit", "von Bereichen",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Weitere_Panel),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Panel),
                                                                              cCMenu_Sichtbarkeit_WeiterePanel, GroupButtonType.DropDown,
                                                                              "Sichtbarkeit von Bereichen",
                                                                              "Legt die Sichtbarkeit für weitere Bereiche für die Bearbeitung des Ortes fest.", 0,
                                                                              True, True, Nothing)

        ' This menu collects the six panel-visibility entries. It is built before being attached
        ' so that the button never refers to a half-filled menu.
        cMenu = New ContextMenuStrip

        ' Every item follows the same pattern. It is named with the string form of its constant
        ' and also passes that constant, uses text-only display, and routes to Menu_Clicked with
        ' no shortcut. Menu_Clicked can therefore tell these items apart from the ribbon buttons
        ' that share the handler.
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereObjekte_Dokumentation.ToString, "Dokumentation", cCMenu_Sichtbarkeit_WeitereObjekte_Dokumentation, Nothing, "Dokumentation", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereObjekte_FFHMonitoring.ToString, "FFH-Monitoring", cCMenu_Sichtbarkeit_WeitereObjekte_FFHMonitoring, Nothing, "FFH-Monitoring", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereObjekte_GKM.ToString, "Gefährdungen, Konflikte & Maßnahmen", cCMenu_Sichtbarkeit_WeitereObjekte_GKM, Nothing, "Gefährdungen, Konflikte & Maßnahmen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereObjekte_Habitat.ToString, "Habitatdaten", cCMenu_Sichtbarkeit_WeitereObjekte_Habitat, Nothing, "Habitatdaten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereObjekte_Regionen.ToString, "Räumliche Einheiten", cCMenu_Sichtbarkeit_WeitereObjekte_Regionen, Nothing, "Räumliche Einheiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereObjekte_ShapeData.ToString, "Shape-Daten", cCMenu_Sichtbarkeit_WeitereObjekte_ShapeData, Nothing, "Shape-Daten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The Opening event fires each time the menu is about to show. Whatever its handler
        ' changes reflects the form's state at that moment rather than at construction time.
        AddHandler cMenu.Opening, AddressOf Handler_ContextMenu_Sichtbarkeit_WeitereObjekte_Opening

        ' This assignment must follow the menu's construction and come before _ButtonSpecRoute is
        ' reassigned a few lines later. After that point, this button can no longer be reached
        ' from this method.
        _ButtonSpecRoute.ContextMenuStrip = cMenu

        ' The edition check is evaluated once, at ribbon construction. Changing the edition later
        ' does not re-run it.
        Select Case _App.Version.AppEdition

            ' In the Testversion edition this drop-down is hidden. In every other edition value it
            ' is shown, through the Case Else branch.
            Case BaseClasses.clsEnums.eAppEdition.Testversion

                _ButtonSpecRoute.Visible = False

            Case Else

                _ButtonSpecRoute.Visible = True

        End Select


        'Sichtbarkeit Weitere Datensätze
        _ButtonSpecRoute = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Sichtbarkeit von", "weiteren Daten",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Weitere_Daten),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Informationen),
                                                                              cCMenu_Sichtbarkeit_WeitereDaten, GroupButtonType.DropDown,
                                                                              "Sichtbarkeit von weiteren Daten",
                                                                              "Legt die Sichtbarkeit für Felder aus dem Bereich [Weitere Daten] fest.", 0,
                                                                              True, True, Nothing)

        ' This second visibility menu holds fifteen entries, one per field of the "Weitere Daten"
        ' area. It is a separate object from the six-entry menu above.
        cMenu = New ContextMenuStrip

        ' The fifteen items are added in alphabetical order of their captions, from "Betreuer" to
        ' "Synchronisation". New entries should keep that order so the menu stays easy to scan.
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Betreuer.ToString, "Betreuer", cCMenu_Sichtbarkeit_WeitereDaten_Betreuer, Nothing, "Betreuer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Biberrevierdetail.ToString, "Biberrevierdetail", cCMenu_Sichtbarkeit_WeitereDaten_Biberrevierdetail, Nothing, "Biberrevierdetail", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Eigentuemer.ToString, "Eigentümer", cCMenu_Sichtbarkeit_WeitereDaten_Eigentuemer, Nothing, "Eigentümer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Einzugsgebiet.ToString, "Einzugsgebiet", cCMenu_Sichtbarkeit_WeitereDaten_Einzugsgebiet, Nothing, "Einzugsgebiet", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Gewaesser.ToString, "Gewässer", cCMenu_Sichtbarkeit_WeitereDaten_Gewaesser, Nothing, "Gewässer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Gewaessertyp.ToString, "Gewässertyp", cCMenu_Sichtbarkeit_WeitereDaten_Gewaessertyp, Nothing, "Gewässertyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Gueltigkeit.ToString, "Gültigkeit", cCMenu_Sichtbarkeit_WeitereDaten_Gueltigkeit, Nothing, "Gültigkeit", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Kastennummer.ToString, "Kastennummer", cCMenu_Sichtbarkeit_WeitereDaten_Kastennummer, Nothing, "Kastennummer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Kastentyp.ToString, "Kastentyp", cCMenu_Sichtbarkeit_WeitereDaten_Kastentyp, Nothing, "Kastentyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Landschaftstyp.ToString, "Landschaftstyp", cCMenu_Sichtbarkeit_WeitereDaten_Landschaftstyp, Nothing, "Landschaftstyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Naturraum.ToString, "Naturraum", cCMenu_Sichtbarkeit_WeitereDaten_Naturraum, Nothing, "Naturraum", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Ortsstatus.ToString, "Ortsstatus", cCMenu_Sichtbarkeit_WeitereDaten_Ortsstatus, Nothing, "Ortsstatus", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Paechter.ToString, "Pächter", cCMenu_Sichtbarkeit_WeitereDaten_Paechter, Nothing, "Pächter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Schutzwuerdigkeit.ToString, "Schutzwürdigkeit", cCMenu_Sichtbarkeit_WeitereDaten_Schutzwuerdigkeit, Nothing, "Schutzwürdigkeit", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_Sichtbarkeit_WeitereDaten_Synchronisation.ToString, "Synchronisation", cCMenu_Sichtbarkeit_WeitereDaten_Synchronisation, Nothing, "Synchronisation", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' This menu has its own Opening handler, separate from the panel menu's. Each of the three
        ' drop-down menus in the method gets a distinct handler.
        AddHandler cMenu.Opening, AddressOf Handler_ContextMenu_Sichtbarkeit_WeitereDaten_Opening

        ' After this line, _ButtonSpecRoute is free to be reused, because the field-visibility
        ' button is now fully configured apart from the edition check below.
        _ButtonSpecRoute.ContextMenuStrip = cMenu

        ' This is the same edition rule as for the panel menu. In Testversion both visibility
        ' drop-downs are hidden, so the triple added below then shows no visible buttons.
        Select Case _App.Version.AppEdition

            Case BaseClasses.clsEnums.eAppEdition.Testversion

                _ButtonSpecRoute.Visible = False

            Case Else

                _ButtonSpecRoute.Visible = True

        End Select

        ' This triple is added to the group after both drop-downs and their edition checks are
        ' done. It holds exactly two buttons.
        grp.Items.Add(grpTrip)

        'Gehe zu Original
        grpTrip = New KryptonRibbonGroupTriple
        ' The navigation triple, with buttons for going to the original and to the copy, is fixed
        ' at Large like most single-purpose triples here.
        grpTrip.MinimumSize = GroupItemSize.Large
        grpTrip.MaximumSize = GroupItemSize.Large
        ' Only the two navigation buttons pass False as the second of the two Boolean arguments.
        ' Every other button in the method passes True, True.
        _btnGotoOriginal = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Gehe zum", "Original",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.GotoOriginal),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.GotoLink),
                                                                              cCMenu_Goto_Original, GroupButtonType.Push,
                                                                              "Gehe zum Original",
                                                                              "Wechselt zum Original-Datensatz dieses Ortes.", 0,
                                                                              True, False, AddressOf Menu_Clicked)

        'Gehe zu Kopie
        _btnGotoCopy = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Gehe zur", "Kopie",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.GotoKopie),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.GotoKopie),
                                                                              cCMenu_Goto_Copy, GroupButtonType.Push,
                                                                              "Gehe zur Kopie",
                                                                              "Wechselt zur Kopie dieses Ortes.", 0,
                                                                              True, False, AddressOf Menu_Clicked)
        ' Both navigation buttons are stored in fields (_btnGotoOriginal, _btnGotoCopy), so other
        ' code in the class can change their state per record.
        grp.Items.Add(grpTrip)

        ' "Ansicht" becomes the third group on the tab, after "Bearbeiten" and "Geometrie".
        Tab_Bearbeiten.Groups.Add(grp)

        ' Unlike the other groups, this call passes True and a 16-pixel image in the fourth and
        ' fifth arguments. It is the only group created with a non-Nothing image argument here.
        grp = cRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Zusatzfelder, "Zusatzfelder", "", True, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Zusatzfelder16), True, False)
        ' AllowCollapsed is enabled only for "Geometrie" and "Zusatzfelder". The other three
        ' groups keep the setting their creation call gives them.
        grp.AllowCollapsed = True

        'Sichtbarkeit Zusatzfelder
        grpTrip = New KryptonRibbonGroupTriple
        ' A Medium-to-Large range lets this triple shrink one step when space is short, but not
        ' down to Small.
        grpTrip.MinimumSize = GroupItemSize.Medium
        grpTrip.MaximumSize = GroupItemSize.Large
        ' GroupButtonType.Check makes this a toggle. Its checked state is held on the button
        ' stored in _btnZusatzfelder, and each click still goes to Menu_Clicked.
        _btnZusatzfelder = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Sichtbarkeit", "Zusatzfelder",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Zusatzfelder),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Aktiv),
                                                                              cCMenu_Zusatzfelder, GroupButtonType.Check,
                                                                              "Sichtbarkeit Zusatzfelder",
                                                                              "Zeigt die Zusatzfelder an oder blendet sie aus.", 0,
                                                                              True, True, AddressOf Menu_Clicked)

        'Ansicht Zusatzfelder
        _ButtonSpecRoute = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Ansicht", "Zusatzfelder",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Konfiguration),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Konfiguration),
                                                                              cCMenu_AnsichtZusatzfelder, GroupButtonType.DropDown,
                                                                              "Ansicht der Zusatzfelder",
                                                                              "Legt die Anzeigeoptionen der Zusatzfelder fest.", 0,
                                                                              True, True, Nothing)

        ' This third menu is the only one that is given a Name, "mnu_AnsichtZusatzfelder", which
        ' code elsewhere can use to identify it.
        cMenu = New ContextMenuStrip
        cMenu.Name = "mnu_AnsichtZusatzfelder"

        ' These five items use Application.NetObjects instead of _App.NetObjects. Otherwise they
        ' follow the same argument pattern as the earlier menus, with text-only display,
        ' Menu_Clicked and Keys.None.
        Application.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_AnsichtZusatzfelder_Ortsdaten.ToString, "Ortsdaten / Ortsdetails", cCMenu_AnsichtZusatzfelder_Ortsdaten, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        Application.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_AnsichtZusatzfelder_GeographischeElemente.ToString, "Geographische Elemente", cCMenu_AnsichtZusatzfelder_GeographischeElemente, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        Application.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_AnsichtZusatzfelder_KorrekturElemente.ToString, "Korrekturliste", cCMenu_AnsichtZusatzfelder_KorrekturElemente, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        Application.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_AnsichtZusatzfelder_Files.ToString, "Bilder und Dokumente", cCMenu_AnsichtZusatzfelder_Files, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        Application.NetObjects.Controls.AddToolStripMenuItem(cMenu, cCMenu_AnsichtZusatzfelder_Map.ToString, "Karte", cCMenu_AnsichtZusatzfelder_Map, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The Opening handler for this menu is wired the same way as the two visibility menus, so
        ' it runs before every display.
        AddHandler cMenu.Opening, AddressOf Handler_ContextMenu_AnsichtZusatzfelder_Opening

        ' No edition check follows for this drop-down, unlike the two visibility drop-downs. Its
        ' visibility is left as the helper call set it.
        _ButtonSpecRoute.ContextMenuStrip = cMenu

        ' The Zusatzfelder triple holds two buttons, the check toggle and the view drop-down, and
        ' is the group's only triple.
        grp.Items.Add(grpTrip)

        ' "Zusatzfelder" becomes the fourth group on the tab.
        Tab_Bearbeiten.Groups.Add(grp)


        ' The Status group is kept in the _grpAenderungsschutz field, unlike the other four
        ' groups, which are only reachable through Tab_Bearbeiten.Groups after this method ends.
        _grpAenderungsschutz = cRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Aenderungsschutz, "Status", "", False, Nothing, True, False)

        ' grp is pointed at the same object so the add calls below follow the pattern used for the
        ' other groups.
        grp = _grpAenderungsschutz
        'Änderungsschutz
        grpTrip = New KryptonRibbonGroupTriple
        ' The Status triple is fixed at Large and holds two Check buttons, one for the
        ' change-protection state and one for the official state.
        grpTrip.MinimumSize = GroupItemSize.Large
        grpTrip.MaximumSize = GroupItemSize.Large

        ' Its initial texts and images describe the inactive state. Since the button is stored in
        ' _btnLockedOrt as a Check button, other code in the class can switch these per record.
        _btnLockedOrt = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Änderungsschutz", "nicht aktiv",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Locked_off32),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Locked_off),
                                                                              cCMenu_Locked_Ort, GroupButtonType.Check,
                                                                              "Änderungsschutz",
                                                                              "Bei diesem Ort ist der Änderungsschutz nicht aktiv.", 0,
                                                                              True, True, AddressOf Menu_Clicked)

        'Ort ist Offiziell
        _btnOffiziellOrt = cRibbon.Control_Create_KryptonRibbonGroupButton(grpTrip, "Offizieller", "Ort",
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Auszeichnung),
                                                                              _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Offiziell1033),
                                                                              cCMenu_Offiziell_Ort, GroupButtonType.Check,
                                                                              "Änderungsschutz",
                                                                              "Bei diesem Ort ist der Änderungsschutz nicht aktiv.", 0,
                                                                              True, True, AddressOf Menu_Clicked)
        ' With both status buttons created, the triple joins the Status group.
        grp.Items.Add(grpTrip)

        ' "Status" becomes the fifth and rightmost group on the tab. In total the method places
        ' eighteen buttons across nine triples.
        Tab_Bearbeiten.Groups.Add(grp)

    End Sub

#End Region


End Class

' Builds the map form's ribbon in one pass. Create_ModulRibbonButtons creates six groups (user
' geometries, find spot or geometries, zoom, view, tools and map tools), fills them with triples
' of buttons and adds them to Tab_Fundpunktanzeige from left to right. Each button and menu item
' gets Menu_Clicked as its handler and a command constant as its tag, and that constant is the
' only thing that tells the clicks apart. RefreshButtons later looks the same buttons up by these
' constants to set their visibility, enabled state, checked state and some labels, so it relies on
' this method having run first. Option Strict Off in this file permits late binding and implicit
' narrowing conversions.
Option Strict Off
Option Explicit On

Imports ComponentFactory.Krypton.Navigator
Imports ComponentFactory.Krypton.Toolkit
Imports System.Drawing
Imports System.Windows
Imports WinControls.ListView
Imports ComponentFactory.Krypton.Ribbon
Imports NORNERIO.MultiBaseCS.GMap.NET.WindowsForms
Imports NORNERIO.MultiBaseCS.GMap.NET
Imports NORNERIO.Standard.KryptonEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components


Partial Public Class frmMapGMap
    Inherits KryptonForm

    ''' <summary>
    ''' Builds every ribbon group and adds each one to Tab_Fundpunktanzeige. The groups appear in
    ''' the order they are added, so moving a block moves its group in the ribbon.
    ''' </summary>
    Private Sub Create_ModulRibbonButtons()

        ' This one variable is reused for each group in turn. Each group must be added to the tab
        ' before the variable is reassigned, or that group is lost.
        Dim dummy As KryptonRibbonGroup

        '/////////////////////////////////////////////////////////////////////
        '//'/////////////////////////////////////////////////////////////////////
        'FEHLENDER CODE FÜR DAS DEFINIEREN DER NEUEN GEOMETRIEOBJEKTE 
        '//'/////////////////////////////////////////////////////////////////////
        '//'/////////////////////////////////////////////////////////////////////
        dummy = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Digitalisieren, "Benutzer-Geometrien", "")

        'Digitalisieren - Button
        Dim Group3 As New KryptonRibbonGroupTriple
        ' Setting minimum and maximum to the same size keeps this triple at large icons even when
        ' the ribbon narrows.
        Group3.MinimumSize = GroupItemSize.Large
        Group3.MaximumSize = GroupItemSize.Large

        ' The Split type gives this button two parts. The main part raises Menu_Clicked with
        ' cCMenu_MenuDigitalisieren, and the arrow part opens the context menu assigned below.
        Dim tmp_RibbonButton = _Ribbon.Control_Create_KryptonRibbonGroupButton(Group3,
                                                                            "Digitalisieren", "",
                                                                            _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Bild_Ecken_Rahmen_32x32),
                                                                            _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Bild_Ecken_Rahmen_32x32),
                                                                            cCMenu_MenuDigitalisieren,
                                                                            GroupButtonType.Split,
                                                                            "Digitalisieren", "Startet den Modus zum Digitalisieren einer Geometrie.",
                                                                            0, True, True, AddressOf Me.Menu_Clicked)

        ' A new menu is created each time this method runs, and the field keeps the latest one.
        _ContextMenuDigitalisieren = New ContextMenuStrip

        ' All four shape items go to Menu_Clicked, the same handler the ribbon buttons use. The
        ' handler can only tell them apart by the command constant each item carries.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuDigitalisieren, cCMenu_Shape_Point_Edit.ToString, "Neuen Punkt digitalisieren", cCMenu_Shape_Point_Edit,
                                                      _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Point_Draw_16x16),
                                                      "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        ' Items appear in the drop-down in the order they are added: point, line, rectangle,
        ' polygon. Each item is named with the string form of its command constant, and that
        ' constant is also passed as the command value the item carries.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuDigitalisieren, cCMenu_Shape_Line_Edit.ToString, "Neue Linie digitalisieren", cCMenu_Shape_Line_Edit,
                                                      _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Line_Draw_16x16),
                                                      "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        ' Each shape item carries its own 16-pixel draw icon, which is shown beside the text
        ' because the display style is ImageAndText.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuDigitalisieren, cCMenu_Shape_Rect_Edit.ToString, "Neues Rechteck digitalisieren", cCMenu_Shape_Rect_Edit,
                                                      _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Rect_Draw_16x16),
                                                      "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        ' Polygon is the last item. When the last draw tool was DrawPolygon, RefreshButtons gives
        ' the split button the gm_Digitalisierung_32 icon rather than a polygon-specific one.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuDigitalisieren, cCMenu_Shape_Polygon_Edit.ToString, "Neues Polygon digitalisieren", cCMenu_Shape_Polygon_Edit,
                                                      _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Polygon_Draw_16x16),
                                                      "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        ' This assignment is what makes the arrow part of the split button open the shape menu.
        tmp_RibbonButton.ContextMenuStrip = _ContextMenuDigitalisieren

        ' Group3 holds only the split button. Its large frame icon shows only until RefreshButtons
        ' runs in Digitalisierung mode with _User_Edit_LastMode set to one of the four draw
        ' functions, which replaces it with that tool's icon.
        dummy.Items.Add(Group3)

        'Bearbeitung austeigen
        Dim Bearbeiten As New KryptonRibbonGroupTriple
        ' Medium on both ends keeps the two edit buttons as medium items stacked one above the
        ' other.
        Bearbeiten.MinimumSize = GroupItemSize.Medium
        ' In Digitalisierung mode RefreshButtons checks the edit button only while _MapFunction is
        ' EditFeatures. The delete button is never checked, because it is a Push button.
        Bearbeiten.MaximumSize = GroupItemSize.Medium
        ' The Check type lets the button show whether the edit tool is currently on.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Bearbeiten,
                                                        "Objekte bearbeiten", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Edit_Features_16x16),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Edit_Features_16x16),
                                                        cCMenu_Shape_Edit_Features,
                                                        GroupButtonType.Check,
                                                        "Geometrieobjekte bearbeiten",
                                                        "Aktiviert das Werkzeug zum Bearbeiten bestehender Geometrieobjekte.",
                                                        0, True, True, AddressOf Menu_Clicked)

        ' A Push button holds no pressed state and acts once per click.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Bearbeiten, "Objekte löschen", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Trash),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Trash),
                                                        cCMenu_Shape_Trash,
                                                        GroupButtonType.Push,
                                                        "Geometrieobjekte löschen",
                                                        "Löscht alle bestehenden Geometrieobjekte.",
                                                        0, True, True, AddressOf Menu_Clicked)

        ' Bearbeiten is added after Group3, so the edit and delete buttons sit to the right of the
        ' split button.
        dummy.Items.Add(Bearbeiten)

        ' This group is added unconditionally, before the mode switch below, so it is the leftmost
        ' group in both modes. RefreshButtons shows it through cRibbon_Group_Digitalisieren only
        ' in Digitalisierung mode and hides it in Fundpunktanzeige mode.
        Tab_Fundpunktanzeige.Groups.Add(dummy)

        '/////////////////////////////////////////////////////////////////////
        '//'/////////////////////////////////////////////////////////////////////
        'ENDE FEHLENDER CODE FÜR DAS DEFINIEREN DER NEUEN GEOMETRIEOBJEKTE 
        '//'/////////////////////////////////////////////////////////////////////
        '//'/////////////////////////////////////////////////////////////////////

        Select Case MapControlModus
            ' Both modes create the group under the same key, cRibbon_Group_Fundpunkt. Only the
            ' caption differs.
            Case clsMap.eMapControlModus.Digitalisierung
                ' In Digitalisierung mode the group is captioned Geometrien. RefreshButtons then
                ' hides the set and delete buttons and relabels the save button, so that save
                ' button is the only visible item in the group.
                dummy = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Fundpunkt, "Geometrien", "")

            ' In Fundpunktanzeige mode RefreshButtons shows all three buttons. It enables set only
            ' while no find spot exists, and delete and save only while one exists, and each of
            ' the three also requires AllowEdit.
            Case clsMap.eMapControlModus.Fundpunktanzeige
                'Fundpunkt Setzten/löschen austeigen
                dummy = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Fundpunkt, "Fundpunkt", "")
        End Select

        ' The find-point buttons below are the same in both modes. Only the group caption above
        ' depends on MapControlModus.
        Dim Fundpunkt As New KryptonRibbonGroupTriple
        ' Large on both ends keeps the find-spot buttons at full size. Each passes a 32-pixel
        ' large image and a 16-pixel small image.
        Fundpunkt.MinimumSize = GroupItemSize.Large
        Fundpunkt.MaximumSize = GroupItemSize.Large
        ' The Check type keeps the button pressed while the set-point tool is active.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Fundpunkt, "Fundpunkt", "setzen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Positionsangabe_setzen_32x32), _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.x_2010_salmon_pin),
                                                  cCMenu_Fundpunkt_setzen, GroupButtonType.Check, "Fundpunkt setzen",
                                                  "Aktiviert das Werkzeug »Fundpunkt setzen«. Klicken Sie dann mit" & vbCrLf &
                                                  "der Maus in die Karte, um einen neuen Fundpunkt zu setzen.",
                                                  0, True, True, AddressOf Menu_Clicked)

        ' Delete is a Push button because it acts once on the current find spot instead of
        ' switching a tool on.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Fundpunkt, "Fundpunkt", "löschen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Aussensiegel_breche_32x32), _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Misc_Cross_16x16),
                                                  cCMenu_Fundpunkt_loeschen, GroupButtonType.Push, "Fundpunkt löschen",
                                                  "Löscht den bestehenden" & vbCrLf & "Fundpunkt aus der Karte.",
                                                  0, True, True, AddressOf Menu_Clicked)

        ' RefreshButtons overwrites the two caption lines and both tooltip texts set here on every
        ' call in either mode, for example with Geometrieobjekte übernehmen in Digitalisierung
        ' mode, so these values show only until the first refresh.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Fundpunkt, "Koordinaten", "übernehmen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Sachverhaltserfassungen_les_32x32), _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Misc_Save_16x16),
                             cCMenu_Fundpunkt_speichern, GroupButtonType.Push, "Korrdinaten übernehmen",
                             "Speichert die erfassten Koordinaten.",
                             0, True, True, AddressOf Menu_Clicked)

        ' All three find-spot buttons share this one triple, and the group contains nothing else.
        dummy.Items.Add(Fundpunkt)

        ' Second group from the left.
        Tab_Fundpunktanzeige.Groups.Add(dummy)

        'Zoom austeigen
        dummy = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Kartenmodus, "Zoom", "")

        ' A collapsed group is drawn as one button with the image set on the next line, so
        ' AllowCollapsed needs that image.
        dummy.AllowCollapsed = True
        dummy.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Navigate_Zoomin_Box_16x16)

        ' The three tool buttons share this triple. RefreshButtons checks each one by comparing
        ' _MapFunction with ZoomIn, ZoomOut or Pan. Since _MapFunction holds a single value, at
        ' most one of them shows as checked.
        Dim Modus As New KryptonRibbonGroupTriple
        Modus.MinimumSize = GroupItemSize.Medium
        Modus.MaximumSize = GroupItemSize.Medium
        ' Zoom in, zoom out and pan are Check buttons, so the ribbon shows which map mode is
        ' current.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Modus, "Zoom Plus", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Ausschnittsdarstellung_Zoom_in_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Navigate_Zoomin_16x16),
                                                        cCMenu_Zoom_Plus,
                                                        GroupButtonType.Check,
                                                        "Zoom Plus",
                                                        "In die Karte hineinzommen.",
                                                        0, True, True, AddressOf Menu_Clicked)

        ' Whatever checked state a click leaves on these Check buttons lasts only until
        ' RefreshButtons sets it again from _MapFunction.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Modus, "Zoom Minus", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Ausschnittsdarstellung_Zoom_out_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Navigate_Zoomout_16x16),
                                                        cCMenu_Zoom_Minus,
                                                        GroupButtonType.Check,
                                                        "Zoom Minus",
                                                        "Aus der Karte herauszoomen.",
                                                        0, True, True, AddressOf Menu_Clicked)

        ' Unlike the zoom buttons, pan uses the same 16-pixel icon for both image arguments.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Modus,
                                                     "Karte verschieben", "",
                                                     _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Navigate_Sliding_16x16),
                                                     _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Navigate_Sliding_16x16),
                                                     cCMenu_Karte_verschieben,
                                                     GroupButtonType.Check,
                                                     "Karte verschieben",
                                                     "Aktiviert den Kartenmodus »Karte verschieben«.",
                                                     0, True, True, AddressOf Menu_Clicked)

        ' Modus is added first, so the tool buttons form the left column of the Zoom group and
        ' zoom_auf forms the right one.
        dummy.Items.Add(Modus)

        ' zoom_auf gathers three Push buttons that each act once per click.
        Dim zoom_auf As New KryptonRibbonGroupTriple
        ' A range from Small to Medium lets these three buttons shrink to small icons when space
        ' runs short. The Modus triple above cannot shrink.
        zoom_auf.MinimumSize = GroupItemSize.Small
        zoom_auf.MaximumSize = GroupItemSize.Medium

        ' RefreshButtons never touches this button, so it stays visible and enabled as created in
        ' every mode and view.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(zoom_auf, "Auf Raster zoomen", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Zoom_geometry_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Zoom_layer_16x16),
                                                        cCMenu_Zoom_auf_Raster,
                                                        GroupButtonType.Push,
                                                        "Zoom auf Raster",
                                                        "Zoomt auf das MTB des" & vbCrLf & "aktuellen Ausschnitts.", 0,
                                                        True, True, AddressOf Menu_Clicked)

        ' RefreshButtons hides this button in Digitalisierung mode. In Fundpunktanzeige mode it is
        ' shown and enabled only while _Fundpunkt is not Nothing, and unlike the set and delete
        ' buttons it does not depend on AllowEdit.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(zoom_auf, "Auf Fundpunkt zoomen", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Zoom_Pin_16x16),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Zoom_Pin_16x16),
                                                        cCMenu_Zoom_auf_Fundpunkt,
                                                        GroupButtonType.Push,
                                                        "Zoom auf Fundpunkt",
                                                        "Zoomt auf den gesetzten Fundpunkt.", 0,
                                                        True, True, AddressOf Menu_Clicked)

        ' Visibility and enabling differ by mode. In Digitalisierung mode the button is always
        ' shown and is enabled when loaded plus user geometries are above zero. In
        ' Fundpunktanzeige mode it is shown only when GeometrieCount is above zero, and it is then
        ' always enabled.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(zoom_auf, "Auf Geometrieobjekte", "",
                                              _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Zoom_to_Mouse_16x16),
                                              _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Zoom_to_Mouse_16x16),
                                              cCMenu_Zoom_auf_Geometrie,
                                              GroupButtonType.Push,
                                              "Zoom auf alle Geometrieobjekte",
                                              "Zoomt auf alle enthaltenen Geometrieobjekte.",
                                              0, True, True, AddressOf Menu_Clicked)

        dummy.Items.Add(zoom_auf)
        ' Third group from the left.
        Tab_Fundpunktanzeige.Groups.Add(dummy)

        'Ansicht austeigen
        dummy = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Ansicht, "Ansicht", "")

        ' Ansicht collapses the same way as Zoom, shown as one button with the View icon.
        dummy.AllowCollapsed = True
        dummy.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.View_16x16)

        ' This first triple holds only the find-spot toggle. RefreshButtons hides it in
        ' Digitalisierung mode, and in Fundpunktanzeige mode shows it checked from
        ' IsShowFundpunkt.
        Dim Ansicht As New KryptonRibbonGroupTriple
        Ansicht.MinimumSize = GroupItemSize.Small
        Ansicht.MaximumSize = GroupItemSize.Medium
        ' The Check state reflects whether the find-point is currently shown.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Ansicht, "Fundpunkt anzeigen", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Seit_48h_nicht_mehr_angezeigt_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Linien_nachzeichnen_16x16),
                                                        cCMenu_Fundpunkt_anzeigen,
                                                        GroupButtonType.Check,
                                                        "Fundpunkt anzeigen",
                                                        "Zeigt den gesetzten Fundpunkt an oder blendet ihn aus.",
                                                        0, True, True, AddressOf Menu_Clicked)

        dummy.Items.Add(Ansicht)

        ' The first Ansicht triple is already in the group, so the variable can point to a new
        ' triple. That puts the next buttons in a separate column.
        Ansicht = New KryptonRibbonGroupTriple
        Ansicht.MinimumSize = GroupItemSize.Small
        Ansicht.MaximumSize = GroupItemSize.Medium

        ' In both modes this button is shown only while GeometrieCount is above zero, so
        ' user-drawn geometries alone do not make it appear. Its check follows IsShowGeometrien.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Ansicht, "Geometrien anzeigen", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.showTerrain),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.showTerrain),
                                                        cCMenu_Geometrien_anzeigen,
                                                        GroupButtonType.Check,
                                                        "Geometrien anzeigen",
                                                        "Zeigt die enthaltenen Geometrie-" & vbCrLf &
                                                        "objekte an oder blendet sie aus.",
                                                        0, True, True, AddressOf Menu_Clicked)

        ' RefreshButtons always shows this button in both modes and checks it from IsFillPolygons.
        ' The next button, for user geometries, is shown, enabled and checked from
        ' IsShowUserGeometrien only in Digitalisierung mode, and it is hidden in Fundpunktanzeige
        ' mode.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Ansicht, "Polygone ausfüllen", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Polygon_FillIn_16x16),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Polygon_FillIn_16x16),
                                                        cCMenu_Geometrien_Fill_Polygon,
                                                        GroupButtonType.Check,
                                                        "Polygone ausfüllen",
                                                        "Aktiviert oder deaktiviert die Flächenfüllung " & vbCrLf &
                                                        "aller enthaltenen Polygonobjekte.",
                                                        0, True, True, AddressOf Menu_Clicked)

        'UserGeometrien anzeigen
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Ansicht, "Benutzer-Geometrien", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Polygon_Draw_16x16),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Polygon_Draw_16x16),
                                                        cCMenu_UserGeometrien_anzeigen,
                                                        GroupButtonType.Check,
                                                        "Benutzer-Geometrien anzeigen",
                                                        "Zeigt die digitalisierten Geometrie-" & vbCrLf &
                                                        "objekte an oder blendet sie aus.",
                                                        0, True, True, AddressOf Menu_Clicked)

        ' The three display toggles above share this second triple.
        dummy.Items.Add(Ansicht)
        ' Fourth group from the left.
        Tab_Fundpunktanzeige.Groups.Add(dummy)

        'Tools austeigen
        dummy = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Tools, "Tools", "")

        ' Tools collapses to one button drawn with the Tools icon.
        dummy.AllowCollapsed = True
        dummy.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tools_16x16)

        ' The first Tools triple, fixed at Large, holds only the location search button.
        Dim Tools As New KryptonRibbonGroupTriple
        Tools.MinimumSize = GroupItemSize.Large
        Tools.MaximumSize = GroupItemSize.Large
        ' The Check type lets RefreshButtons mirror the search panel. After each refresh, the
        ' button's check comes from KryptonSplitContainer rather than from the click itself.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Tools,
                                                        "Ortssuche", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Nutzungskategorie_Freier_Platz_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MagnifierAddress16x16),
                                                        cCMenu_Ortssuche,
                                                        GroupButtonType.Check,
                                                        "Ortssuche",
                                                        "Öffnet die Ortssuche. Damit können Sie schnell" & vbCrLf &
                                                        "auf den gewünschten Kartenausschnitt navigieren.",
                                                        0, True, True, AddressOf Menu_Clicked)

        dummy.Items.Add(Tools)

        ' The same reuse applies here: the large Ortssuche triple is already added, and the next
        ' three buttons go into a smaller column.
        Tools = New KryptonRibbonGroupTriple
        Tools.MinimumSize = GroupItemSize.Small
        Tools.MaximumSize = GroupItemSize.Medium

        'REFRESH Karte
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Tools, "Karte neu laden", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Collection_Action_GISPortal_Refresh_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Misc_Refresh_16x16),
                                                        cCMenu_Karte_neu_laden,
                                                        GroupButtonType.Push,
                                                        "Karte neu laden",
                                                        "Lädt die Karte neu. Dies ist dann sinnvoll, wenn" & vbCrLf &
                                                        "nicht die gesamte Karte korrekt dargestellt wird.",
                                                        0, True, True, AddressOf Menu_Clicked)

        ' All three buttons of this triple follow _MapModus, so saving, reloading and the tile
        ' grid are all disabled in OverviewMap. For example, after switching to the overview and
        ' refreshing, all three are greyed out while Ortssuche in the first triple stays enabled,
        ' because RefreshButtons never changes its enabled state.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Tools, "Karte speichern", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Druckaufträge_Bitpaket_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Export_2_16x16),
                                                        cCMenu_Karte_speichern,
                                                        GroupButtonType.Push,
                                                        "Karte speichern",
                                                        "Speichert den aktuellen Karten-" & vbCrLf &
                                                        "ausschnitt als Bilddatei.",
                                                        0, True, True, AddressOf Menu_Clicked)

        'Anzeige der Tile-Information
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Tools, "Kachelgrenzen", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tile_Workflow_16x16),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tile_Workflow_16x16),
                                                        cCMenu_Kartenkacheln_anzeigen,
                                                        GroupButtonType.Check,
                                                        "Kachelgrenzen anzeigen",
                                                        "Zeigt die Kachelinformationen für die WebTile-Kacheln an.",
                                                        0, True, True, AddressOf Menu_Clicked)


        dummy.Items.Add(Tools)
        ' Fifth group from the left.
        Tab_Fundpunktanzeige.Groups.Add(dummy)

        'Kartentools austeigen
        dummy = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Kartentools, "Kartentools", "")

        ' Tools is reassigned a third time. The previous triple is already in the Tools group, so
        ' this new one belongs to the Kartentools group created just above.
        Tools = New KryptonRibbonGroupTriple
        Tools.MinimumSize = GroupItemSize.Large
        Tools.MaximumSize = GroupItemSize.Large
        ' No small image is passed. This triple is fixed at Large, so the small icon is never
        ' shown.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Tools, "Übersicht", "anzeigen",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Ausschnittsdarstellung_Uebersicht_32x32),
                                                        Nothing,
                                                        cCMenu_Toogle_Uebersicht_Karte,
                                                        GroupButtonType.Push,
                                                        "Karte anzeigen",
                                                        "Zeigt die Kartenübersicht an.",
                                                        0,
                                                        True, True, AddressOf Menu_Clicked)

        ' DropDown buttons open a choice list instead of acting directly. The list for each one is
        ' tied to its constant: cCMenu_MenuKartentypen, cCMenu_MenuOverlays or
        ' cCMenu_MenuBundeslaender.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Tools, "Kartentyp", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Seit_48h_nicht_mehr_angezeigt_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Linien_nachzeichnen_16x16),
                                                        cCMenu_MenuKartentypen,
                                                        GroupButtonType.DropDown,
                                                        "Kartentyp",
                                                        "Zeigt eine Auswahl mit verschiedenen Kartentypen an.", 0,
                                                        True, True, AddressOf Menu_Clicked)

        ' Kartentyp and Datenlayer are enabled only while the normal map is shown and their
        ' context menu, _ContextMenuKartentypen or _ContextMenuOverlays, has at least one item. An
        ' empty menu keeps its button disabled even in Map mode.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Tools, "Datenlayer", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Dynamic_Chart_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Misc_Layer_16x16),
                                                        cCMenu_MenuOverlays,
                                                        GroupButtonType.DropDown,
                                                        "Datenlayer",
                                                        "Zeigt eine Auswahl mit verschiedenen Datenlayers für die Karte an.", 0,
                                                        True, True, AddressOf Menu_Clicked)

        ' For both Map and OverviewMap, RefreshButtons gives the Übersicht button in this triple a
        ' new caption and tooltip body. The tooltip title set here, Karte anzeigen, is never
        ' rewritten, so it stays the same in both views.
        dummy.Items.Add(Tools)

        ' No size limits are set on this triple, so it keeps the triple's default size range.
        Tools = New KryptonRibbonGroupTriple
        ' Bundesländer is enabled only in the other view: while IsShowBundeslaender is True and
        ' _MapModus is OverviewMap. Both image arguments are the same 32-pixel icon.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(Tools, "Bundesländer", "",
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Positionen_32x32),
                                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Positionen_32x32), cCMenu_MenuBundeslaender, GroupButtonType.DropDown, "Bundeslandauswahl", "Zeigt eine Auswahl mit allen" & vbCrLf & "Bundesländern Deutschlands an.", 0, True, True, AddressOf Menu_Clicked)

        ' This triple forms the right column of the Kartentools group.
        dummy.Items.Add(Tools)
        ' This is the last group added, so Kartentools is the rightmost group on the tab.
        Tab_Fundpunktanzeige.Groups.Add(dummy)

        ' This call runs only after the Bundesländer drop-down button and every group have been
        ' created.
        InsertBundeslaender()
    End Sub

End Class

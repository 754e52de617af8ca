' Builds the map form's ribbon. Six button groups are created on Tab_Fundpunktanzeige in a fixed
' order, and each is filled through one or more KryptonRibbonGroupTriple containers. A triple is
' added to its group only after its buttons exist. Every button, and every item of the digitizing
' drop-down, sends its click to the same Menu_Clicked handler, so the cCMenu_ constant passed with
' each one is what tells the actions apart. MapControlModus only changes the caption of the second
' group. InsertBundeslaender runs once the last group is on the tab.
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports Syncfusion.WinForms.Core.Enums
Imports Syncfusion.Windows.Forms.Grid
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports Syncfusion.Grouping
Imports NORNERIO.MultiBaseCS.Tables.clsStandard
Imports NORNERIO.Standard
Imports WinControls.ListView
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Ribbon
Imports NORNERIO.Standard.KryptonEx
Imports System.Drawing.Printing
Imports ComponentFactory.Krypton.Docking

Partial Public Class frmMap
   Inherits KryptonForm

   ''' <summary>
   ''' Expects _Ribbon, _App, Tab_Fundpunktanzeige and MapControlModus to be set before it runs,
   ''' since all of them are used without checks. Each call adds fresh groups and replaces
   ''' _ContextMenuDigitalisieren without removing anything, so running it a second time would put a
   ''' second copy of every group on the tab. The groups appear on the tab in the order they are
   ''' added here: Benutzer-Geometrien, Fundpunkt or Geometrien, Zoom, Ansicht, Tools, Kartentools.
   ''' </summary>
   Private Sub Create_ModulRibbonButtons()

      '————————————————————————————————————————————————————————————————————————————  
      ' Benutzer-Geometrien
      '————————————————————————————————————————————————————————————————————————————  
      Dim ribbonGroup As KryptonRibbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Digitalisieren, "Benutzer-Geometrien", "", False, Nothing, True, False)

      ' Setting both the minimum and the maximum size to Large pins the triple at that size, so
      ' the Digitalisieren button never shrinks when the ribbon gets narrow.
      Dim groupTriple As New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Large
      groupTriple.MaximumSize = GroupItemSize.Large
      ' The button is a Split type, so its main part raises Menu_Clicked with
      ' cCMenu_MenuDigitalisieren while its arrow part opens the context menu attached below. The
      ' reference is kept only for that attachment.
      Dim digitalisierenButton As KryptonRibbonGroupButton = _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Digitalisieren", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.B_061),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.B_061), cCMenu_MenuDigitalisieren,
         GroupButtonType.Split,
         "Digitalisieren",
         "Startet den Modus zum Digitalisieren einer Geometrie.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' Held in a form field rather than a local, so the menu stays reachable after this method
      ' ends. It is rebuilt from scratch on every call.
      _ContextMenuDigitalisieren = New ContextMenuStrip
      ' Each shape item passes its constant twice, once as text for the item name and once as the
      ' value Menu_Clicked receives, so the name and the action key always match.
      _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuDigitalisieren, cCMenu_Shape_Point_Edit.ToString(),
         "Neuen Punkt digitalisieren", cCMenu_Shape_Point_Edit,
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_168), "",
         ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuDigitalisieren, cCMenu_Shape_Line_Edit.ToString(),
         "Neue Linie digitalisieren", cCMenu_Shape_Line_Edit,
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_167), "",
         ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuDigitalisieren, cCMenu_Shape_Rect_Edit.ToString(),
         "Neues Rechteck digitalisieren", cCMenu_Shape_Rect_Edit,
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_170), "",
         ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuDigitalisieren, cCMenu_Shape_Polygon_Edit.ToString(),
         "Neues Polygon digitalisieren", cCMenu_Shape_Polygon_Edit,
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_169), "",
         ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      ' Attaching the strip here connects the four shape items (point, line, rectangle, polygon)
      ' to the split button's drop-down part.
      digitalisierenButton.ContextMenuStrip = _ContextMenuDigitalisieren
      ' The triple is added only now, after its button and the drop-down are fully set up.
      ribbonGroup.Items.Add(groupTriple)

      ' A new triple is created for the medium-sized pair. The variable is reused, but the
      ' previous triple stays in the group because the group holds its own reference.
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Medium
      groupTriple.MaximumSize = GroupItemSize.Medium

      ' A Check button holds a pressed state between clicks, unlike the Push buttons, which fire
      ' once per click.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Objekte bearbeiten", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_166),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_166),
         cCMenu_Shape_Edit_Features, GroupButtonType.Check,
         "Geometrieobjekte bearbeiten",
         "Aktiviert das Werkzeug zum Bearbeiten bestehender Geometrieobjekte.", Keys.None, True, True, AddressOf Menu_Clicked)
      ' Although it deletes every existing geometry object, it is a plain Push button with no
      ' confirmation step in this method.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Objekte löschen", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_062),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_062),
         cCMenu_Shape_Trash, GroupButtonType.Push,
         "Geometrieobjekte löschen",
         "Löscht alle bestehenden Geometrieobjekte.", Keys.None, True, True, AddressOf Menu_Clicked)
      ribbonGroup.Items.Add(groupTriple)
      ' Finishes the first group. Only the groups added to Tab_Fundpunktanzeige become visible.
      Tab_Fundpunktanzeige.Groups.Add(ribbonGroup)

      ' Both modes create a group under the same key, cRibbon_Group_Fundpunkt, and differ only in
      ' the caption, Geometrien for digitizing and Fundpunkt for find-point display. The buttons
      ' that follow are identical in both modes.
      Select Case MapControlModus
         Case clsMap.eMapControlModus.Digitalisierung
            ribbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Fundpunkt, "Geometrien", "", False, Nothing, True, False)

         Case clsMap.eMapControlModus.Fundpunktanzeige
            ribbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Fundpunkt, "Fundpunkt", "", False, Nothing, True, False)
      End Select

      ' The three find-point actions get a fixed Large size so they keep their two-line captions
      ' (first and second text argument).
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Large
      groupTriple.MaximumSize = GroupItemSize.Large

      ' Set-point is a Check button because it switches the map into a placement tool that stays
      ' active until toggled off. Delete and save below are one-shot Push actions.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Fundpunkt", "setzen",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.D_076),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_091), cCMenu_Fundpunkt_setzen,
         GroupButtonType.Check,
         "Fundpunkt setzen",
         "Aktiviert das Werkzeug »Fundpunkt setzen«. Klicken Sie dann mit" & vbNewLine &
         "der Maus in die Karte, um einen neuen Fundpunkt zu setzen.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' Uses a different large and small image, so the small icon is not simply a scaled copy of
      ' the large one.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Fundpunkt", "löschen",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.D_029),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_061),
         cCMenu_Fundpunkt_loeschen, GroupButtonType.Push,
         "Fundpunkt löschen",
         "Löscht den bestehenden" & vbNewLine & "Fundpunkt aus der Karte.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' Saving the captured coordinates is routed through Menu_Clicked like every other button,
      ' keyed by cCMenu_Fundpunkt_speichern.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Koordinaten", "übernehmen",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.D_007),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_060),
         cCMenu_Fundpunkt_speichern, GroupButtonType.Push,
         "Korrdinaten übernehmen",
         "Speichert die erfassten Koordinaten.", Keys.None, True, True, AddressOf Menu_Clicked)
      ' The find-point group is added after the Benutzer-Geometrien group, so it appears to its
      ' right.
      ribbonGroup.Items.Add(groupTriple)
      Tab_Fundpunktanzeige.Groups.Add(ribbonGroup)

      ' The Zoom group is created under the cRibbon_Group_Kartenmodus key, not a zoom-specific
      ' one.
      ribbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Kartenmodus, "Zoom", "", False, Nothing, True, False)
      ' With collapsing allowed, the group can shrink to a single button showing the image set on
      ' the next line when space runs out. The same pattern is used for Ansicht and Tools.
      ribbonGroup.AllowCollapsed = True
      ribbonGroup.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_057)

      ' Medium on both ends keeps the zoom and pan buttons at medium size without letting them
      ' collapse to small.
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Medium
      groupTriple.MaximumSize = GroupItemSize.Medium

      ' Zoom Plus, Zoom Minus and Karte verschieben are all Check buttons, matching map modes that
      ' stay active after the click.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Zoom Plus", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.F_083),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_058),
         cCMenu_Zoom_Plus, GroupButtonType.Check,
         "Zoom Plus",
         "In die Karte hineinzommen.", Keys.None, True, True, AddressOf Menu_Clicked)

      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Zoom Minus", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.F_084),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_059),
         cCMenu_Zoom_Minus, GroupButtonType.Check,
         "Zoom Minus",
         "Aus der Karte herauszoomen.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' Only the second image is supplied here, and the first image argument is Nothing.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Karte verschieben", "",
         Nothing,
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_088),
         cCMenu_Karte_verschieben, GroupButtonType.Check,
         "Karte verschieben",
         "Aktiviert den Kartenmodus »Karte verschieben«.", Keys.None, True, True, AddressOf Menu_Clicked)
      ' The first triple of the Zoom group is closed here, and a second triple follows in the same
      ' group.
      ribbonGroup.Items.Add(groupTriple)

      ' The second triple holds the one-shot zoom targets (raster, find point, all geometries) as
      ' Push buttons.
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Medium
      groupTriple.MaximumSize = GroupItemSize.Medium

      ' The tooltip body is split with vbNewLine so it wraps onto two lines. Other tooltips in
      ' this method do the same.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Auf Raster zoomen", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.F_136),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_082),
         cCMenu_Zoom_auf_Raster, GroupButtonType.Push,
         "Zoom auf Raster",
         "Zoomt auf das MTB des" & vbNewLine & "aktuellen Ausschnitts.", Keys.None, True, True, AddressOf Menu_Clicked)

      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Auf Fundpunkt zoomen", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_085),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_085),
         cCMenu_Zoom_auf_Fundpunkt, GroupButtonType.Push,
         "Zoom auf Fundpunkt",
         "Zoomt auf den gesetzten Fundpunkt.", Keys.None, True, True, AddressOf Menu_Clicked)

      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Auf Geometrieobjekte", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_084),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_084),
         cCMenu_Zoom_auf_Geometrie, GroupButtonType.Push,
         "Zoom auf alle Geometrieobjekte",
         "Zoomt auf alle enthaltenen Geometrieobjekte.", Keys.None, True, True, AddressOf Menu_Clicked)
      ribbonGroup.Items.Add(groupTriple)
      ' Adds the Zoom group with both of its triples.
      Tab_Fundpunktanzeige.Groups.Add(ribbonGroup)


      '————————————————————————————————————————————————————————————————————————————  
      ' Ansicht
      '————————————————————————————————————————————————————————————————————————————  
      ribbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Ansicht, "Ansicht", "", False, Nothing, True, False)
      ' Collapsible like the Zoom group, with its own group image.
      ribbonGroup.AllowCollapsed = True
      ribbonGroup.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_171)

      ' Small to Medium lets these three visibility toggles shrink to icon-only size when the
      ' ribbon lacks room.
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Small
      groupTriple.MaximumSize = GroupItemSize.Medium

      '———————————————————————————————————————————————————————————————————————————  
      ' Fundpunkt
      '———————————————————————————————————————————————————————————————————————————  
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Fundpunkt", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_135),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_135),
         cCMenu_Fundpunkt_anzeigen, GroupButtonType.Check,
         "Fundpunkt anzeigen",
         "Zeigt den gesetzten Fundpunkt an oder blendet ihn aus.", Keys.None, True, True, AddressOf Menu_Clicked)

      '———————————————————————————————————————————————————————————————————————————  
      ' Geometrien
      '———————————————————————————————————————————————————————————————————————————  
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Geometrien", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_165),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_165),
         cCMenu_Geometrien_anzeigen, GroupButtonType.Check,
         "Geometrien anzeigen",
         "Zeigt die enthaltenen Geometrie-" & vbNewLine & "objekte an oder blendet sie aus.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' Three Check toggles share this triple, each switching one layer's visibility: find point,
      ' contained geometries and user-digitized geometries. The pressed state mirrors whether the
      ' layer is shown.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Benutzer-Geometrien", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_169),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_169),
         cCMenu_UserGeometrien_anzeigen, GroupButtonType.Check,
         "Benutzer-Geometrien anzeigen",
         "Zeigt die digitalisierten Geometrie-" & vbNewLine & "objekte an oder blendet sie aus.", Keys.None, True, True, AddressOf Menu_Clicked)
      ribbonGroup.Items.Add(groupTriple)
      ' The Ansicht group holds a single triple.
      Tab_Fundpunktanzeige.Groups.Add(ribbonGroup)

      '————————————————————————————————————————————————————————————————————————————  
      ' Tools
      '————————————————————————————————————————————————————————————————————————————  
      ribbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Tools, "Tools", "", False, Nothing, True, False)
      ' The Tools group is collapsible as well and is built from three triples with different size
      ' rules.
      ribbonGroup.AllowCollapsed = True
      ribbonGroup.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_172)

      ' The place search is the only Large item in Tools and is a Check button, so it stays
      ' pressed while the search is open.
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Large
      groupTriple.MaximumSize = GroupItemSize.Large

      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Ortssuche", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.B_012),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_145),
         cCMenu_Ortssuche, GroupButtonType.Check,
         "Ortssuche",
         "Öffnet die Ortssuche. Damit können Sie schnell" & vbNewLine & "zum gewünschten Kartenausschnitt navigieren.", Keys.None, True, True, AddressOf Menu_Clicked)
      ribbonGroup.Items.Add(groupTriple)

      ' Reload and save-image can shrink to Small, unlike the place search above them.
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Small
      groupTriple.MaximumSize = GroupItemSize.Medium

      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Karte neu laden", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.B_034),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_027),
         cCMenu_Karte_neu_laden, GroupButtonType.Push,
         "Karte neu laden",
         "Lädt die Karte neu. Dies ist dann sinnvoll, wenn" & vbNewLine & "nicht die gesamte Karte korrekt dargestellt wird.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' Uses a two-line caption (Karte / speichern) like the find-point buttons.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Karte", "speichern",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.F_095),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_163),
         cCMenu_Karte_speichern, GroupButtonType.Push,
         "Karte speichern",
         "Speichert den aktuellen Karten-" & vbNewLine & "ausschnitt als Bilddatei.", Keys.None, True, True, AddressOf Menu_Clicked)
      ribbonGroup.Items.Add(groupTriple)

      ' The third Tools triple holds the two diagnostic buttons for the WMS service.
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Small
      groupTriple.MaximumSize = GroupItemSize.Medium

      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "WMS-Dienst Informationen", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_138),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_138),
         cCMenu_ShowWMSInfo, GroupButtonType.Push,
         "WMS-Dienst Informationen",
         "Zeigt die hinterlegten Informationen zum aktuellen WMS-Dienst an.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' Gets both images by MIME type ("html") instead of from the numbered icon sets used
      ' everywhere else.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Letzte aufgerufene URL", "",
         _App.NetObjects.RessourcenFiles.GetMimeImage("html"),
         _App.NetObjects.RessourcenFiles.GetMimeImage("html"),
         cCMenu_ShowLastURL, GroupButtonType.Push,
         "Zeige letzte URL",
         "Zeigt die zuletzt abgesetzte URL an.", Keys.None, True, True, AddressOf Menu_Clicked)
      ribbonGroup.Items.Add(groupTriple)
      ' The Tools group is complete once its three triples are in place.
      Tab_Fundpunktanzeige.Groups.Add(ribbonGroup)

      '————————————————————————————————————————————————————————————————————————————  
      ' Kartentools
      '————————————————————————————————————————————————————————————————————————————  
      ribbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Kartentools, "Kartentools", "", False, Nothing, True, False)

      ' The Kartentools group is not made collapsible, unlike Zoom, Ansicht and Tools, and its
      ' triple is pinned at Large.
      groupTriple = New KryptonRibbonGroupTriple
      groupTriple.MinimumSize = GroupItemSize.Large
      groupTriple.MaximumSize = GroupItemSize.Large

      ' Here the small image is Nothing and only the large one is given, the reverse of Karte
      ' verschieben.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Übersicht", "anzeigen",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.F_073),
         Nothing,
         cCMenu_Toogle_Uebersicht_Karte, GroupButtonType.Push,
         "Karte anzeigen",
         "Zeigt die Kartenübersicht an.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' A DropDown button raises Menu_Clicked with cCMenu_MenuKartentypen. No menu is attached to
      ' it in this method.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Kartentyp", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.F_076),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B_135),
         cCMenu_MenuKartentypen, GroupButtonType.DropDown,
         "Kartentyp",
         "Zeigt eine Auswahl mit verschiedenen Kartentypen an.", Keys.None, True, True, AddressOf Menu_Clicked)

      ' Also a DropDown, keyed by cCMenu_MenuBundeslaender, and created here without any items.
      ' The Bundesländer step below is the only one in this method that runs after it.
      _Ribbon.Control_Create_KryptonRibbonGroupButton(groupTriple,
         "Bundesländer", "",
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.G_057),
         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.G_057),
         cCMenu_MenuBundeslaender, GroupButtonType.DropDown,
         "Bundeslandauswahl",
         "Zeigt eine Auswahl mit allen" & vbNewLine & "Bundesländern Deutschlands an.", Keys.None, True, True, AddressOf Menu_Clicked)
      ribbonGroup.Items.Add(groupTriple)
      Tab_Fundpunktanzeige.Groups.Add(ribbonGroup)


      ' Runs only after every group, including Kartentools with the Bundesländer button, has been
      ' added to the tab.
      InsertBundeslaender()
   End Sub

End Class

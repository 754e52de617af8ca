' Builds the two right-click menus of the Gebiete_Tree control: one for the tree view trvGebiete
' and one for the grid GridGroupingControl. For each menu, ContextMenu_Init empties and styles the
' strip, adds the entries in display order through the helper methods on _App.NetObjects.Controls,
' and then assigns the strip to its control. Submenus are built by keeping the returned parent
' item in the local aMI and adding its children right after it. Every clickable entry carries a
' cCMenu_ constant and routes to Menu_Clicked, so the constants are the only link between these
' menus and that handler.
Option Strict On
Option Explicit On

Imports Syncfusion.Grouping
Imports Syncfusion.GroupingGrid
Imports DevExpress.Utils.Base
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports NORNERIO.MultiBaseCS.PromptBuilder


Partial Public Class Gebiete_Tree
    Inherits UserControl

#Region "Initialisierung"

    ''' <summary>
    ''' Initialisiert die Kontextmenüs
    ''' </summary>
    Private Sub ContextMenu_Init()
        ' Reused as the parent for each submenu. Every AddToolStripMenuItem(aMI, ...) call
        ' lands under whichever submenu was assigned to aMI last. A new child entry must
        ' therefore sit after its own parent's assignment and before the next one, or it ends
        ' up in the wrong submenu.
        Dim aMI As ToolStripMenuItem

#Region "Kontextmenü für den Treeview"
        ' _ContextMenu_Tree is a field that this method only fills and styles, so it must already
        ' be constructed when the method runs. If it is Nothing, the first member access in this
        ' With block fails.
        With _ContextMenu_Tree
            ' Clearing first lets this method run again without duplicating entries. Every
            ' item below is added anew on each call.
            .Items.Clear()
            ' These four appearance settings match the list menu's settings one for one, so both
            ' menus look alike. A change in this block needs the same change in the list block to
            ' keep them matching.
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            ' Gives the icons from RessourcenFiles room beside the text. Entries passed
            ' Nothing as image leave that margin empty.
            .ShowImageMargin = True
            ' Without this, the tooltip strings passed to each entry would not be shown.
            .ShowItemToolTips = True
        End With
        ' Inside this With block every call that starts with a dot goes to the helper object
        ' _App.NetObjects.Controls, so entries are created through it rather than on Items
        ' directly. Its first argument picks the target: the strip itself for top-level entries,
        ' or aMI for entries inside a submenu. The name argument goes through CStr, which Option
        ' Strict requires whenever the constant is not already a String, while the same constant
        ' is passed unconverted as the value.
        With _App.NetObjects.Controls
            ' All entries in both menus share Menu_Clicked as their handler, so the only thing
            ' telling them apart is the constant passed here, once as a string and once as a
            ' value. Both arguments must come from the same constant, and a new entry needs
            ' its own constant that no other entry uses.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_NewGroup), "Neue Gruppe", cCMenu_Tree_NewGroup, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_folder_add), "Öffnet den Dialog zum Anlegen eines neuen Ordners.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Neuer Ort passes the folder icon but uses the Text display style, under which
            ' WinForms draws the label alone. Neue Gruppe above uses ImageAndText with the same
            ' icon, so only that entry shows it.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_NewOrt), "Neuer Ort", cCMenu_Tree_NewOrt, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_folder_add), "Öffnet den Dialog zum Anlegen eines neuen Ortes.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Per its tooltip, Archivieren opens the archiving dialog for a site. The list menu
            ' has its own Archivieren entry with the separate constant cCMenu_List_Archivieren, so
            ' both need handling.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_Archivieren), "Archivieren", cCMenu_Tree_Archivieren, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_document_meta_edit), "Öffnet den Dialog zum Archivieren eines Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' This plain separator goes straight onto the strip and splits the create and archive
            ' entries from the four group entries below.
            .AddToolStripSeparator(_ContextMenu_Tree)
            ' The four entries from here down are labelled for groups, whereas the list menu
            ' labels its edit, rename and delete entries for sites (Ort bearbeiten, Ort
            ' umbenennen, Orte löschen).
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_Edit), "Gruppe bearbeiten", cCMenu_Tree_Edit, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Gruppe bearbeiten...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Umbenennen and Gruppe auflösen are the two entries in this group of four that carry
            ' no icon; the other two pass an image with ImageAndText.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_Rename), "Gruppe umbenennen", cCMenu_Tree_Rename, Nothing, "Gruppe umbenennen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Gruppe löschen uses the same recycle-bin icon as the list menu's Orte löschen, so
            ' delete actions look alike in both menus.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_Delete), "Gruppe löschen", cCMenu_Tree_Delete, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_recycle_bin_empty), "Gruppe löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' In the tree, Gruppe auflösen is a top-level entry. Its list counterpart,
            ' cCMenu_List_Group_Resolve, sits inside the Gruppe submenu next to Zu Gruppe
            ' konvertieren.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_ResolveGroup), "Gruppe auflösen", cCMenu_Tree_ResolveGroup, Nothing, "Gruppe auflösen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Closes the group block. The entry after it opens the Geometrie submenu, so from here
            ' on the parent argument matters.
            .AddToolStripSeparator(_ContextMenu_Tree)

            ' The Geometrie parent gets Nothing instead of a handler, so clicking the parent
            ' only opens its submenu. Exportieren, Exportmarkierung, Importieren, Sichtbarkeit
            ' and Werkzeuge pass Menu_Clicked instead, so a click on those parents also
            ' reaches the shared handler with the submenu's own constant.
            aMI = .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SubMenu_Geometrie), "Geometrie", cCMenu_Tree_SubMenu_Geometrie, Nothing, "Geometrie", ToolStripItemDisplayStyle.Text, Nothing)
            ' Copy and paste of a geometry are two entries with two constants, so Menu_Clicked
            ' treats them as separate actions. The WKT and Base64 entries below each add another
            ' constant for a text form of the same data.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_CopyGeometry), "Geometrie kopieren", cCMenu_Tree_CopyGeometry, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' All five clipboard entries pass ico16_Copy, but they use the Text style, so none of
            ' them draws it. Four of the five entries below the separator use ImageAndText
            ' instead.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_PasteGeometry), "Geometrie einfügen", cCMenu_Tree_PasteGeometry, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie einfügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' WKT is the Well-Known Text format for geometries. Copy and paste in that form have
            ' their own pair of constants, separate from the plain pair above.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_CopyGeometryWKT), "Geometrie kopieren (WKT)", cCMenu_Tree_CopyGeometryWKT, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie kopieren (WKT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_PasteGeometryWKT), "Geometrie einfügen (WKT)", cCMenu_Tree_PasteGeometryWKT, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie einfügen (WKT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Base64 appears only as a copy entry. Unlike the plain and WKT forms, this submenu
            ' has no matching paste entry for it.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_CopyGeometryBase64String), "Geometrie kopieren (Base64 String)", cCMenu_Tree_CopyGeometryBase64String, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie kopieren (Base64 String)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Splits the clipboard entries (copy, paste, WKT, Base64) from the entries that
            ' edit or assign a geometry.
            _App.NetObjects.Controls.AddToolStripSeparator(aMI)
            ' Geometrie bearbeiten and the three zuordnen entries below carry icons drawn with
            ' ImageAndText, which sets them apart visually from the clipboard group above the
            ' separator.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_SetGeometrieByDigi), "Geometrie bearbeiten", cCMenu_Tree_SetGeometrieByDigi, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_EditGroup), "Geometrie bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Per its tooltip, this entry takes a geometry from either a Shape file or a
            ' Geo-Package file. The label says Geo-Datei to cover both, while the constant's name
            ' mentions only Shape.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_SetGeometrieByShape), "Geometrie zuordnen (Geo-Datei)", cCMenu_Tree_SetGeometrieByShape, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_globe_view), "Geometrie zuordnen (aus einer Shape- oder Geo-Package-Datei)...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' The GPX and KML entries follow the same pattern as the Shape entry: a file-based
            ' assignment with its own constant and an icon for the format.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_SetGeometrieByGPX), "Geometrie zuordnen (GPX-Datei)", cCMenu_Tree_SetGeometrieByGPX, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_gps), "Geometrie zuordnen (aus einer GPX-Datei)...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' KMZ files are covered by this one entry as well, per its label and tooltip, so both
            ' file kinds reach the handler through the single constant
            ' cCMenu_Tree_SetGeometrieByKML.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_SetGeometrieByKML), "Geometrie zuordnen (KML/KMZ-Datei)", cCMenu_Tree_SetGeometrieByKML, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_google_earth), "Geometrie zuordnen (aus einer KML/KMZ-Datei)...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' This is the last child of Geometrie. The next call adds to _ContextMenu_Tree, not to
            ' aMI, which returns to the top level even though aMI still refers to the Geometrie
            ' parent.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ClearGeometry), "Geometrien entfernen", cCMenu_Tree_ClearGeometry, Nothing, "Geometrien entfernen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Unlike the other separators, this one gets a name and a value, so it can be
            ' looked up later by its constant. The plain separators carry no key and cannot be
            ' addressed individually.
            .AddToolStripSeparator(_ContextMenu_Tree, CStr(cCMenu_Tree_SubMenu_Geometrie_Seperator), cCMenu_Tree_SubMenu_Geometrie_Seperator)
            ' Per its tooltip, In Karte anzeigen acts on the selected site. The two WebTile
            ' entries below speak of subordinate sites instead: one level down, or in the Rekursiv
            ' form all levels down.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_ShowInMap), "In Karte anzeigen", cCMenu_Tree_ShowInMap, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_map_magnifier), "Ausgewählten Ort in der Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_ShowInGMapMap), "In WebTile-Karte anzeigen", cCMenu_Tree_ShowInGMapMap, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_web_mapping), "Untergeordnete Orte in der WebTile-Karte anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Each pair of plain and Rekursiv entries uses two constants, so the choice of
            ' recursion reaches Menu_Clicked only through which constant arrives there. No flag is
            ' set on the item.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_ShowInGMapMapWithChilds), "In WebTile-Karte anzeigen (Rekursiv)", cCMenu_Tree_ShowInGMapMapWithChilds, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_web_mapping), "Untergeordnete Orte in der WebTile-Karte anzeigen (inkl. aller weiteren untergeordneten Orte)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Splits the map display entries from the two filter entries, which again come as a
            ' plain and a Rekursiv pair.
            .AddToolStripSeparator(_ContextMenu_Tree)
            ' Both filter entries pass the Edit icon with the Text style, so neither draws it. The
            ' list menu's filter entries pass Nothing for the image.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SearchBeobachtungen), "Nach ausgewähltem Ort filtern", cCMenu_Tree_SearchBeobachtungen, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Nach ausgewählten Orten filtern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SearchBeobachtungenWithChilds), "Nach ausgewähltem Ort filtern (Rekursiv)", cCMenu_Tree_SearchBeobachtungenWithChilds, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Nach ausgewählten Orten filtern (inkl. aller untergeordneten Orte)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu_Tree)
            ' The tree's Exportieren submenu has four children, two of them Rekursiv. GPX and KML
            ' have no recursive form here, and per their tooltips they export the geometry.
            aMI = .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SubMenu_Export), "Exportieren", cCMenu_Tree_SubMenu_Export, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_folder_database), "Exportieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' In the tree, Geo-Package and Shape export exist only in the recursive form. The list
            ' menu offers both formats as plain exports of the selected sites.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ExportGeoPackageWithChilds), "Geo-Package exportieren (Rekursiv)", cCMenu_Tree_ExportGeoPackageWithChilds, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_package_green), "Geo-Package exportieren (inkl. aller untergeordneten Orte)", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ExportGPXFile), "GPX-Datei exportieren", cCMenu_Tree_ExportGPXFile, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_gps), "Geometrie als GPX-Datei exportieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ExportKMLFile), "KML-Datei exportieren", cCMenu_Tree_ExportKMLFile, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_google_earth), "Geometrie als KML-Datei exportieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ExportShapeFileWithChilds), "Shape-Datei exportieren (Rekursiv)", cCMenu_Tree_ExportShapeFileWithChilds, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_globe_view), "Shape-Datei exportieren (inkl. aller untergeordneten Orte)", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' aMI now moves to Exportmarkierung, so the Export submenu is closed from this point.
            ' Another export entry would have to go above this line to land under Exportieren.
            aMI = .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SubMenu_ExportMarkierung), "Exportmarkierung", cCMenu_Tree_SubMenu_ExportMarkierung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_category), "Exportmarkierung", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' In the tree, marking for export exists only in the recursive form, which per its
            ' tooltip includes all subordinate sites. The list menu offers both a single and a
            ' recursive variant.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_AddForExport), "Orte für Export markieren (Rekursiv)", cCMenu_Tree_AddForExport, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_package_black), "Orte für den Export als MultiBaseCS-Datenbank markieren (inkl. aller untergeordneten Orte)", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Removing the mark is recursive only, like adding it above, so in the tree both
            ' directions cover the whole branch per their tooltips.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_RemoveForExport), "Orte aus Exportmarkierung entfernen (Rekursiv)", cCMenu_Tree_RemoveForExport, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_trash2), "Exportmarkierung entfernen (inkl. aller untergeordneten Orte)", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Zurücksetzen has no Rekursiv suffix, and its tooltip speaks of Orte und Gebiete
            ' without naming a selection. It passes the Edit icon but uses the Text style.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ClearForExport), "Exportmarkierung zurücksetzen", cCMenu_Tree_ClearForExport, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Exportmarkierung für Orte und Gebiete zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Gliederungsebene passes Nothing as handler. Unlike Exportmarkierung just above, a
            ' click on this parent reaches no handler and only shows its two children.
            aMI = .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SubMenu_Gliederungsebene), "Gliederungsebene", cCMenu_Tree_SubMenu_Gliederungsebene, Nothing, "Gliederungsebene", ToolStripItemDisplayStyle.Text, Nothing)
            ' On and Off are two entries with two constants rather than one toggle. Nothing in
            ' this method sets Checked on either one, so the menu does not show the site's current
            ' use.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_Verwendung_Gliederung_On), "Ort als Gliederungsebene", cCMenu_Tree_Verwendung_Gliederung_On, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_tree_structure), "Ort nur als Gliederungsebene verwenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_Verwendung_Gliederung_Off), "Ort als Beobachtungsort", cCMenu_Tree_Verwendung_Gliederung_Off, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_binocular), "Ort als Beobachtungsort verwenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Importieren holds five file imports that, per their labels, bring in new data. After
            ' a separator come two entries that only update geometries of existing subordinate
            ' sites.
            aMI = .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SubMenu_Import), "Importieren", cCMenu_Tree_SubMenu_Import, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_OpenDisplay), "Importieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ImportExcelFile), "Excel-Datei importieren", cCMenu_Tree_ImportExcelFile, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_excel_file), "Excel-Datei importieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ImportGeoPackage), "Geo-Package importieren", cCMenu_Tree_ImportGeoPackage, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_package_green), "Geo-Package importieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ImportGPXFile), "GPX-Datei importieren", cCMenu_Tree_ImportGPXFile, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_gps), "GPX-Datei importieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ImportKMLFile), "KML/KMZ-Datei importieren", cCMenu_Tree_ImportKMLFile, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_google_earth), "KML/KMZ-Datei importieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ImportShapeFile), "Shape-Datei importieren", cCMenu_Tree_ImportShapeFile, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_globe_view), "Shape-Datei importieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' This separator keeps the two update entries apart from the plain imports, so the two
            ' kinds of action are not confused in the submenu.
            .AddToolStripSeparator(aMI)
            ' Geo-Package and Shape are the only formats that have an update entry. Excel, GPX and
            ' KML can only be imported in this submenu.
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ImportGeoPackageUpdateGeometries), "Geometriedaten aus Geo-Package aktualisieren", cCMenu_Tree_ImportGeoPackageUpdateGeometries, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_package_green), "Die Geometriedaten für untergeordnete Orte aus einem Geo-Package aktualisieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_ImportShapeFileUpdateGeometries), "Geometriedaten aus Shape-Datei aktualisieren", cCMenu_Tree_ImportShapeFileUpdateGeometries, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_globe_view), "Die Geometriedaten für untergeordnete Orte aus einer Shape-Datei aktualisieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Ortstypen bearbeiten is a top-level entry in the tree. The list menu puts its
            ' Ortstypen entries inside a submenu, which also offers adding a type.
            .AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_EditOrtstypen), "Ortstypen bearbeiten", cCMenu_Tree_EditOrtstypen, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Ortstypen bearbeiten...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With
        ' These calls sit outside the With block but still add to _ContextMenu_Tree, so they
        ' appear after Ortstypen bearbeiten in the order written. aMI is reassigned here, so
        ' the children that follow belong to Sichtbarkeit, then to Werkzeuge.
        aMI = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SubMenu_Ausblenden), "Sichtbarkeit", cCMenu_Tree_SubMenu_Ausblenden, Nothing, "Sichtbarkeit", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        ' Here Einblenden comes before Ausblenden, while the list menu puts Ausblenden first. Each
        ' entry has its own constant, so the order affects only what the user sees.
        _App.NetObjects.Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_Einblenden), "Ort einblenden", cCMenu_Tree_Einblenden, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_package_black), "Orte einblenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        ' The package icon for showing and the trash icon for hiding form an on/off pairing. The
        ' same pairing appears in the Exportmarkierung, Änderungsschutz, Cloud and Offizielles
        ' Element submenus.
        _App.NetObjects.Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_Ausblenden), "Ort ausblenden", cCMenu_Tree_Ausblenden, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_trash2), "Orte ausblenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        ' Werkzeuge is the last submenu of the tree menu. Both of its children pass Nothing as
        ' image and use the Text style.
        aMI = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_SubMenu_Werkzeuge), "Werkzeuge", cCMenu_Tree_SubMenu_Werkzeuge, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_tool_refrigerator), "Werkzeuge", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        _App.NetObjects.Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_Werkzeug_CleanUpFFHOrte), "FFH-Orte aufräumen", cCMenu_Tree_Werkzeug_CleanUpFFHOrte, Nothing, "FFH-Orte aufräumen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        ' Per its tooltip, this entry moves sites into the selected node by their GUID_Ort key
        ' values. That is the same key the list menu can copy through its Schlüsselwerte kopieren,
        ' GUID_Ort entry.
        _App.NetObjects.Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_Tree_Werkzeug_PasteOrte), "Orte hierher verschieben", cCMenu_Tree_Werkzeug_PasteOrte, Nothing, "Verschiebt Orte anhand von Schlüsselwerten (GUID_Ort) in den ausgewählten Knoten.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        ' This separator goes on _ContextMenu_Tree, so Aktualisieren and the check below are
        ' top-level entries and not children of Werkzeuge, even though aMI still refers to
        ' Werkzeuge.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Tree)
        ' Both menus end their entries with Aktualisieren, and each uses its own refresh constant,
        ' cCMenu_Tree_Refresh here and cCMenu_List_Refresh in the list.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_Refresh), "Aktualisieren", cCMenu_Tree_Refresh, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ico16_Refresh), "Aktualisieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        ' Per its tooltip, this check covers the selected site and its subordinate elements,
        ' flagging any type that has several regions assigned or none. The list menu has no
        ' counterpart.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, CStr(cCMenu_Tree_CheckRaemlicheEinheiten), "Aktuelle räumliche Einheiten prüfen", cCMenu_Tree_CheckRaemlicheEinheiten, Nothing, "Prüft für den ausgewählten Ort und untergeordnete Elemente, ob für einen Typ mehrere Regionen zugeordnet sind oder die Zuordnung fehlt.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

        ' Attached only after all entries are added, so the tree receives the finished menu.
        trvGebiete.ContextMenuStrip = _ContextMenu_Tree
#End Region

#Region "Kontextmenü für Liste"
        ' The list menu is built the same way as the tree menu, but into its own strip. The two
        ' menus therefore share no item instances, and either one can be changed without touching
        ' the other.
        With _ContextMenu_List
            ' Cleared for the same reason as the tree menu, so repeated initialisation does
            ' not stack a second copy of every entry.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' This With block is on _App.NetObjects, not on Controls as in the tree section.
        ' Entries are added through .Controls here, and images come from .RessourcenFiles.
        With _App.NetObjects
            ' Kopieren, which copies a value per its label, is the first list entry and has no
            ' counterpart in the tree menu.
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_CopyValue), "Kopieren", cCMenu_List_CopyValue, .RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            ' Schlüsselwerte kopieren is both an entry and a submenu parent. Because it passes
            ' Menu_Clicked, a click on it reaches the handler, while its two children choose which
            ' key column is copied.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_CopyKeyValues), "Schlüsselwerte kopieren (Liste)", cCMenu_List_CopyKeyValues, .RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Schlüsselwerte als Liste kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' The two key children share the same tooltip text, so only the constant, not the
            ' tooltip, tells GUID_Ort and ID_Ort_FFH_BFN apart in Menu_Clicked.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_CopyKeyValues_GUID_Ort), "GUID_Ort", cCMenu_List_CopyKeyValues_GUID_Ort, Nothing, "GUID_Daten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_CopyKeyValues_ID_Ort_FFH_BFN), "ID_Ort_FFH_BFN", cCMenu_List_CopyKeyValues_ID_Ort_FFH_BFN, Nothing, "GUID_Daten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Separators here are added through the full path _App.NetObjects.Controls. That
            ' reaches the same helper that .Controls names inside this With block.
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List)
            ' Neuer Ort passes the Edit icon with the Text style, so its row shows only the label,
            ' just like the tree's Neuer Ort.
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_NewOrt), "Neuer Ort", cCMenu_List_NewOrt, .RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Öffnet den Dialog zum Anlegen eines neuen Ortes.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_Archivieren), "Archivieren", cCMenu_List_Archivieren, .RessourcenFiles.GetImage(eIcons16.ico16_document_meta_edit), "Öffnet den Dialog zum Archivieren eines Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List)
            ' Here aMI holds a top-level entry, not a submenu parent. It is kept only to set the
            ' font on the next line, and no child is added under it.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_Edit), "Ort bearbeiten", cCMenu_List_Edit, .RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Öffnet den Dialog zum Bearbeiten des Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Bold marks Ort bearbeiten as the main entry of the list menu. The new Font is
            ' built from the item's own font, so only the style changes, not the family or
            ' size.
            aMI.Font = New Font(aMI.Font, FontStyle.Bold)
            ' Ort umbenennen and Orte bearbeiten are separate entries with separate constants. The
            ' first is labelled for one site, the second for several.
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_Rename), "Ort umbenennen", cCMenu_List_Rename, Nothing, "Ort umbenennen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_EditData), "Orte bearbeiten", cCMenu_List_EditData, Nothing, "Orte bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_Delete), "Orte löschen", cCMenu_List_Delete, .RessourcenFiles.GetImage(eIcons16.ico16_recycle_bin_empty), "Orte löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List)

            ' The list Geometrie submenu repeats the tree's children one for one, with
            ' cCMenu_List_ constants, including the separator after the clipboard entries. A
            ' change to one submenu usually needs the mirror change in the other.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SubMenu_Geometrie), "Geometrie", cCMenu_List_SubMenu_Geometrie, Nothing, "Geometrie", ToolStripItemDisplayStyle.Text, Nothing)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_CopyGeometry), "Geometrie kopieren", cCMenu_List_CopyGeometry, .RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_PasteGeometry), "Geometrie einfügen", cCMenu_List_PasteGeometry, .RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie einfügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_CopyGeometryWKT), "Geometrie kopieren (WKT)", cCMenu_List_CopyGeometryWKT, .RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie kopieren (WKT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_PasteGeometryWKT), "Geometrie einfügen (WKT)", cCMenu_List_PasteGeometryWKT, .RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie einfügen (WKT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_CopyGeometryBase64String), "Geometrie kopieren (Base64 String)", cCMenu_List_CopyGeometryBase64String, .RessourcenFiles.GetImage(eIcons16.ico16_Copy), "Geometrie kopieren (Base64 String)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(aMI)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_SetGeometrieByDigi), "Geometrie bearbeiten", cCMenu_List_SetGeometrieByDigi, .RessourcenFiles.GetImage(eIcons16.ico16_EditGroup), "Geometrie bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_SetGeometrieByShape), "Geometrie zuordnen (Geo-Datei)", cCMenu_List_SetGeometrieByShape, .RessourcenFiles.GetImage(eIcons16.ico16_globe_view), "Geometrie zuordnen (aus einer Shape- oder Geo-Package-Datei)...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_SetGeometrieByGPX), "Geometrie zuordnen (GPX-Datei)", cCMenu_List_SetGeometrieByGPX, .RessourcenFiles.GetImage(eIcons16.ico16_gps), "Geometrie zuordnen (aus einer GPX-Datei)...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_SetGeometrieByKML), "Geometrie zuordnen (KML/KMZ-Datei)", cCMenu_List_SetGeometrieByKML, .RessourcenFiles.GetImage(eIcons16.ico16_google_earth), "Geometrie zuordnen (aus einer KML/KMZ-Datei)...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' This is the last child of Geometrie. The next assignment to aMI opens Räumliche
            ' Werkzeuge directly after it at top level, with no separator between the two.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_ClearGeometry), "Geometrien entfernen", cCMenu_List_ClearGeometry, Nothing, "Geometrien entfernen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Räumliche Werkzeuge groups spatial lookups on the selected sites. The parent
            ' passes Nothing, so only its children trigger Menu_Clicked.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SpatialTools), "Räumliche Werkzeuge", cCMenu_List_SpatialTools, Nothing, "Räumliche Werkzeuge", ToolStripItemDisplayStyle.Text, Nothing)
            ' Per the tooltip, only folders that have a polygon as geometry count as
            ' candidates. Nothing in this menu enforces that, so the check has to happen where
            ' the action runs.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_MoveSpatialParent), "Räumliche Lage im Baum finden", cCMenu_List_MoveSpatialParent, Nothing, "Ermittelt Orte (Ordner), in denen der ausgewählte Ort räumlich liegt. Die Ordner müssen dafür ein Polygon als Geometrie zugeordnet haben.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Orte räumlich zuordnen is the multi-selection counterpart of the entry above. Its
            ' own constant lets the handler tell a single site from several.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_MoveSpatialParentMultiple), "Orte räumlich zuordnen", cCMenu_List_MoveSpatialParentMultiple, Nothing, "Ermittelt Orte, in denen die ausgewählten Orte räumlich liegen. Die Orte müssen dafür ein Polygon als Geometrie zugeordnet haben.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Separates the two entries that find a containing parent from the four searches for
            ' identical, near, intersecting and contained sites.
            _App.NetObjects.Controls.AddToolStripSeparator(aMI)
            ' Per its tooltip, sites found this way can then be deleted or moved. The three
            ' searches below end with the same sentence.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_SearchIdenticalOrte), "Räumlich identische Orte finden", cCMenu_List_SearchIdenticalOrte, Nothing, "Ermittelt Orte, die die identischen räumlichen Eigenschaften besitzen. Diese Orte können bei Bedarf gelöscht oder verschoben werden.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' The 300 m in this tooltip is only text, and nothing here sets the search
            ' distance. If that distance ever changes, this text must change with it.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_SearchNearOrte), "Räumlich nahe Orte finden", cCMenu_List_SearchNearOrte, Nothing, "Ermittelt Orte, die den ausgewählten Orten nahe sind (bis 300 m Entfernung). Diese Orte können bei Bedarf gelöscht oder verschoben werden.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_SearchIntersectsOrte), "Räumlich geschnittene Orte finden", cCMenu_List_SearchIntersectsOrte, Nothing, "Ermittelt Orte, die von den ausgewählten Orten geschnitten werden. Diese Orte können bei Bedarf gelöscht oder verschoben werden.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Intersecting and contained sites are separate searches, each with its own constant,
            ' so Menu_Clicked decides which spatial relation is tested.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_SearchContainsOrte), "Räumlich enthaltene Orte finden", cCMenu_List_SearchContainsOrte, Nothing, "Ermittelt Orte, die in den ausgewählten Orten enthalten sind. Diese Orte können bei Bedarf gelöscht oder verschoben werden.", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' The list's Werkzeuge passes Nothing, while the tree's Werkzeuge passes Menu_Clicked,
            ' so only the tree version reacts to a click on the parent itself.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_Tools), "Werkzeuge", cCMenu_List_Tools, Nothing, "Werkzeuge", ToolStripItemDisplayStyle.Text, Nothing)
            ' The constant reads DeleteFFHOrteDuplicated while the label speaks of transferring
            ' FFH ratings. Per the tooltip, the entry transfers ratings to FFH monitoring sites
            ' with the same BfN key and then removes that key.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_DeleteFFHOrteDuplicated), "FFH-Bewertungen übertragen", cCMenu_List_DeleteFFHOrteDuplicated, Nothing, "Überträgt FFH-Bewertungen von den ausgewählten Orten an passende FFH-Monitoring Orte mit gleicher Ortskennung (BfN). Entfernt anschließend die Ortskennung (BfN).", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' Keyed separator for the list, the counterpart of the one in the tree menu, so it
            ' can be found by its constant later.
            .Controls.AddToolStripSeparator(_ContextMenu_List, CStr(cCMenu_List_SubMenu_Geometrie_Seperator), cCMenu_List_SubMenu_Geometrie_Seperator)

            ' After the keyed separator, the display, filter and export entries follow in the same
            ' order as in the tree menu after its own keyed separator.
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_ShowInMap), "In Karte anzeigen", cCMenu_List_ShowInMap, .RessourcenFiles.GetImage(eIcons16.ico16_map_magnifier), "Ausgewählten Ort in der Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Per their tooltips, the list's WebTile entries act on the selected sites, whereas
            ' the tree's versions speak of subordinate sites.
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_ShowInGMapMap), "In WebTile-Karte anzeigen", cCMenu_List_ShowInGMapMap, .RessourcenFiles.GetImage(eIcons16.ico16_web_mapping), "Ausgewählte Orte in der WebTile-Karte anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_ShowInGMapMapWithChilds), "In WebTile-Karte anzeigen (Rekursiv)", cCMenu_List_ShowInGMapMapWithChilds, .RessourcenFiles.GetImage(eIcons16.ico16_web_mapping), "Ausgewählte Orte in der WebTile-Karte anzeigen  (inkl. aller untergeordneten Orte)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List)
            ' Unlike the tree versions, the list filter entries pass Nothing as image. Both sets
            ' use the Text style.
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SearchBeobachtungen), "Nach ausgewählten Orten filtern", cCMenu_List_SearchBeobachtungen, Nothing, "Nach ausgewählten Orten filtern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SearchBeobachtungenWithChilds), "Nach ausgewählten Orten filtern (Rekursiv)", cCMenu_List_SearchBeobachtungenWithChilds, Nothing, "Nach ausgewählten Orten filtern (inkl. aller untergeordneten Orte)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List)

            ' Änderungsschutz, Exportieren, Exportmarkierung, MultiBaseCS Cloud, Offizielles
            ' Element and Sichtbarkeit pass Menu_Clicked for the parent itself. A click on any
            ' of these parents reaches the shared handler too, while Geometrie, Räumliche
            ' Werkzeuge, Werkzeuge, Gliederungsebene, Gruppe and Ortstypen pass Nothing and
            ' only open.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SubMenu_Aenderungsschutz), "Änderungsschutz", cCMenu_List_SubMenu_Aenderungsschutz, .RessourcenFiles.GetImage(eIcons16.ico16_save_and_lock), "Änderungsschutz", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_AenderungsschutzEin), "Änderungsschutz einschalten", cCMenu_List_AenderungsschutzEin, .RessourcenFiles.GetImage(eIcons16.ico16_package_black), "Änderungsschutz einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_AenderungsschutzAus), "Änderungsschutz ausschalten", cCMenu_List_AenderungsschutzAus, .RessourcenFiles.GetImage(eIcons16.ico16_trash2), "Änderungsschutz ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' The list export submenu offers six exports of the selected sites, none of them
            ' recursive. Among them are FFH work maps and images and documents, which the tree
            ' menu lacks.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SubMenu_Export), "Exportieren", cCMenu_List_SubMenu_Export, .RessourcenFiles.GetImage(eIcons16.ico16_folder_database), "Exportieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_ExportWorkMapsFFH), "Arbeitskarten für FFH-Monitoring exportieren", cCMenu_List_ExportWorkMapsFFH, .RessourcenFiles.GetImage(eIcons16.ico16_map_binocular), "Arbeitskarten für FFH-Monitoring für ausgewählte Orte exportieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_ExportFiles), "Bilder und Dokumente exportieren", cCMenu_List_ExportFiles, .RessourcenFiles.GetImage(eIcons16.ico16_Folder_Explore), "Bilder und Dokumente für ausgewählte Orte exportieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_ExportGeoPackage), "Geo-Package exportieren", cCMenu_List_ExportGeoPackage, .RessourcenFiles.GetImage(eIcons16.ico16_package_green), "ausgewählte Orte als Geo-Package exportieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_ExportGPXFile), "GPX-Datei exportieren", cCMenu_List_ExportGPXFile, .RessourcenFiles.GetImage(eIcons16.ico16_gps), "ausgewählte Orte als GPX-Datei exportieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_ExportKMLFile), "KML-Datei exportieren", cCMenu_List_ExportKMLFile, .RessourcenFiles.GetImage(eIcons16.ico16_google_earth), "ausgewählte Orte als KML-Datei exportieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_ExportShapeFile), "Shape-Datei exportieren", cCMenu_List_ExportShapeFile, .RessourcenFiles.GetImage(eIcons16.ico16_globe_view), "ausgewählte Orte als Shape-Datei exportieren...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SubMenu_ExportMarkierung), "Exportmarkierung", cCMenu_List_SubMenu_ExportMarkierung, .RessourcenFiles.GetImage(eIcons16.ico16_category), "Exportmarkierung", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' The four marking entries each have their own constant, so Menu_Clicked must cover
            ' plain and Rekursiv forms of both adding and removing.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_AddForExport), "Ausgewählte Orte für Export markieren", cCMenu_List_AddForExport, .RessourcenFiles.GetImage(eIcons16.ico16_package_black), "ausgewählte Orte für den Export als MultiBaseCS-Datenbank markieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_AddForExport_Rekursiv), "Ausgewählte Orte für Export markieren (Rekursiv)", cCMenu_List_AddForExport_Rekursiv, .RessourcenFiles.GetImage(eIcons16.ico16_package_black), "ausgewählte Orte inkl. aller untergeordneten Orte für den Export als MultiBaseCS-Datenbank markieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_RemoveForExport), "Ausgewählte Orte aus Exportmarkierung entfernen", cCMenu_List_RemoveForExport, .RessourcenFiles.GetImage(eIcons16.ico16_trash2), "Exportmarkierung für ausgewählte Orte entfernen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_RemoveForExport_Rekursiv), "Ausgewählte Orte aus Exportmarkierung entfernen (Rekursiv)", cCMenu_List_RemoveForExport_Rekursiv, .RessourcenFiles.GetImage(eIcons16.ico16_trash2), "Exportmarkierung für ausgewählte Orte inkl. aller untergeordneten Orte entfernen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Reset here passes Nothing as image, while the tree's reset passes the Edit icon.
            ' Both use the Text style, so neither draws an image.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_ClearForExport), "Exportmarkierung zurücksetzen", cCMenu_List_ClearForExport, Nothing, "Exportmarkierung für Orte und Gebiete zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Gliederungsebene mirrors the tree submenu: same labels and icons, and a Nothing
            ' handler on the parent.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SubMenu_Gliederungsebene), "Gliederungsebene", cCMenu_List_SubMenu_Gliederungsebene, Nothing, "Gliederungsebene", ToolStripItemDisplayStyle.Text, Nothing)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_Verwendung_Gliederung_On), "Ort als Gliederungsebene", cCMenu_List_Verwendung_Gliederung_On, .RessourcenFiles.GetImage(eIcons16.ico16_tree_structure), "Ort nur als Gliederungsebene verwenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_Verwendung_Gliederung_Off), "Ort als Beobachtungsort", cCMenu_List_Verwendung_Gliederung_Off, .RessourcenFiles.GetImage(eIcons16.ico16_binocular), "Ort als Beobachtungsort verwenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Gruppe is the one list submenu parent that has an icon with ImageAndText and still
            ' passes Nothing as handler, so clicking it only opens the submenu.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_Group), "Gruppe", cCMenu_List_Group, .RessourcenFiles.GetImage(eIcons16.ico16_tree_structure), "Gruppe", ToolStripItemDisplayStyle.ImageAndText, Nothing)
            ' Zu Gruppe konvertieren exists only here. The tree offers Neue Gruppe and Gruppe
            ' auflösen, but no conversion.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_Group_Create), "Zu Gruppe konvertieren", cCMenu_List_Group_Create, Nothing, "Zu Gruppe konvertieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_Group_Resolve), "Gruppe auflösen", cCMenu_List_Group_Resolve, Nothing, "Gruppe auflösen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' The cloud submenu first offers marking for synchronisation on and off, then two
            ' reset entries that, per their tooltips, upload or download records again.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_EditCloud), "MultiBaseCS Cloud", cCMenu_List_EditCloud, .RessourcenFiles.GetImage(eIcons16.ico16_cloud), "MultiBaseCS Cloud", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_EditCloud_SyncOn), "Für Synchronisation markieren", cCMenu_List_EditCloud_SyncOn, .RessourcenFiles.GetImage(eIcons16.ico16_package_black), "Synchronisation mit der MultiBaseCS Cloud einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            ' Per its tooltip, switching off applies only to sites not yet synchronised, so its
            ' scope differs from that of switching on.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_EditCloud_SyncOff), "Nicht für Synchronisation markieren", cCMenu_List_EditCloud_SyncOff, .RessourcenFiles.GetImage(eIcons16.ico16_trash2), "Synchronisation für noch nicht synchronisierte Orte ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_EditCloud_Reset_Upload), "Neu hochladen", cCMenu_List_EditCloud_Reset_Upload, Nothing, "Datensätze erneut in die MultiBaseCS Cloud heraufladen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_EditCloud_Reset_Download), "Neu herunterladen", cCMenu_List_EditCloud_Reset_Download, Nothing, "Datensätze erneut aus der MultiBaseCS Cloud herunterladen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' Offizielles Element follows the same on/off pattern as Änderungsschutz, with package
            ' and trash icons and a parent that also passes Menu_Clicked.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_Offiziell), "Offizielles Element", cCMenu_List_Offiziell, .RessourcenFiles.GetImage(eIcons16.ico16_Find), "Offizielles Element", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_OffiziellEin), "Offizielles Element einschalten", cCMenu_List_OffiziellEin, .RessourcenFiles.GetImage(eIcons16.ico16_package_black), "Offizielles Element einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_OffiziellAus), "Offizielles Element ausschalten", cCMenu_List_OffiziellAus, .RessourcenFiles.GetImage(eIcons16.ico16_trash2), "Offizielles Element ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            ' Ortstypen holds an edit entry and an add entry. The tree has only the edit entry,
            ' and there it sits at top level.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SubMenu_Ortstypen), "Ortstypen", cCMenu_List_SubMenu_Ortstypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, Nothing)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_EditOrtstyp), "Ortstypen bearbeiten", cCMenu_List_EditOrtstyp, .RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Ortstypen bearbeiten...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_AddOrtstyp), "Ortstypen hinzufügen", cCMenu_List_AddOrtstyp, .RessourcenFiles.GetImage(eIcons16.ico16_Edit), "Ortstypen hinzufügen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' The parent passes a lock icon but uses the Text style, so the icon is not drawn.
            aMI = .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_SubMenu_Ausblenden), "Sichtbarkeit", cCMenu_List_SubMenu_Ausblenden, .RessourcenFiles.GetImage(eIcons16.ico16_save_and_lock), "Sichtbarkeit", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Neither child has an icon here, while the tree's pair uses the package and trash
            ' icons.
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_Ausblenden), "Orte ausblenden", cCMenu_List_Ausblenden, Nothing, "Orte ausblenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .Controls.AddToolStripMenuItem(aMI, CStr(cCMenu_List_Einblenden), "Orte einblenden", cCMenu_List_Einblenden, Nothing, "Orte einblenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List)
            ' Aktualisieren closes the list menu, as in the tree. It is followed by no separator
            ' and no further entry.
            .Controls.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_List_Refresh), "Aktualisieren", cCMenu_List_Refresh, .RessourcenFiles.GetImage(eIcons16.ico16_Refresh), "Aktualisieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With

        ' Matching actions in the grid menu, such as Geometrie kopieren, use separate
        ' cCMenu_List_ constants rather than the cCMenu_Tree_ ones. This lets Menu_Clicked
        ' handle a list click differently from the same action picked in the tree.
        GridGroupingControl.ContextMenuStrip = _ContextMenu_List
#End Region
    End Sub
#End Region

End Class

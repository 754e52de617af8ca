' Builds one module's page of shortcut controls for the caller's panel. The module decides whether
' the page gets link labels, buttons, drop buttons, a header or map-layer controls, and the
' Browser and Stammdaten pages also vary by _App.Version.AppEdition and AppType. Buttons and links
' are named from a page prefix plus the number of their eMenuConstants value. Every menu item is
' wired to Menu_Clicked with a constant as name and tag, so clicks from all menus meet in one
' handler. Some Stammdaten buttons are also stored in the shared _KryptonButtons and
' _KryptonDropButtons collections, and the map pages configure the shared _MapLayersKarte and
' _MapLayersWebTileKarte objects.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Web.UI.Design
Imports NORNERIO.Standard.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses.clsbaseApp
Partial Public Class ShortcutBar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds the shortcut page for one module as a single-column TableLayoutPanel and fills it
    ''' according to Modul, the product edition and the application type. It then adds the page to
    ''' Panel and docks Panel to fill its parent. Each call creates a new page, new menus, a new
    ''' ToolTip and a new clsControls, and reuses nothing from an earlier call. A Modul value not
    ''' handled by the Select Case still gets an empty page added to Panel.
    ''' </summary>
    Private Sub Create_ModulPageButtons(ByRef Panel As NORNERIO.Standard.Controls.PanelEx, Modul As eModule)

        ' Holds the page this call builds. It is created right after the declarations and becomes
        ' a child of Panel only at the very end, after its layout has been resumed.
        Dim tlpPage As TableLayoutPanel = Nothing
        ' Must start as Nothing. The Stammdaten branch later tests it for Nothing to decide
        ' whether the "Weitere Stammdaten" menu is built, and only the non-NaturDistrikt path
        ' assigns it before that test.
        Dim oButtonDropdown As KryptonDropButton = Nothing
        ' Reused for each plain button, and every Control_Create_KryptonButton call overwrites it.
        ' After a call only the most recent button is reachable through this variable; earlier
        ' ones stay reachable only where they were added to _KryptonButtons.
        Dim oButton As KryptonButton

        ' Assigned only on the Liste page, and there only when the app type's value exceeds that
        ' of Home.
        Dim oHeader As KryptonHeader
        ' Replaced by a fresh strip for every menu. Reassigning the variable does not touch a
        ' strip already handed to a drop button, because the drop button keeps its own reference
        ' through its ContextMenuStrip property.
        Dim oMenuStrip As ContextMenuStrip
        ' One ToolTip serves every control on this page. SetToolTip on it keeps one text per
        ' control.
        Dim oToolTip As New ToolTip

        ' Used for every menu item and separator below. Each item is wired to Menu_Clicked and
        ' passes Keys.None, so no shortcut key is bound in this method even where a tooltip names
        ' one.
        Dim oclsControls As New clsControls

        ' Created before the Select Case so that the settings in the With block apply to every
        ' module's page, including one that no branch handles.
        tlpPage = New TableLayoutPanel

        ' All general page settings are made here before the module is looked at; the branches
        ' below only override RowCount, AutoScroll and CellBorderStyle.
        With tlpPage
            ' Concatenating an enum with & yields its numeric value, so a module whose value is 3
            ' gives "TableLayoutPanel_3". The buttons below use the same numeric form through
            ' CInt(...).ToString.
            .Name = "TableLayoutPanel_" & Modul
            ' Four pixels on the left, top and right and eight at the bottom, so the last control
            ' keeps a larger gap below it than the first has above it.
            .Padding = New Padding(4, 4, 4, 8)
            ' The width is capped two pixels below FixedWidth; for a FixedWidth of 200 the page is
            ' at most 198 wide. A height of 0 in MaximumSize leaves the height unlimited.
            .MaximumSize = New Size(FixedWidth - 2, 0)
            ' White background for every page; no branch below changes it.
            .BackColor = Color.White
            ' Fills Panel once the page is added there after the Select Case.
            .Dock = DockStyle.Fill
            ' With one column, controls added to the page stack one per row in the order they are
            ' added, so reordering the create calls within a branch reorders that page.
            .ColumnCount = 1
            ' This is the default for every module. The Liste, Karte and later pages switch it off
            ' again, while Browser, Stammdaten, Eingabe and Gruppenansicht keep it.
            .AutoScroll = True
            ' The panel sizes itself to its rows, while the MaximumSize set above still caps its
            ' width.
            .AutoSize = True
            ' GrowAndShrink lets the panel shrink back as well as grow when its content changes,
            ' instead of keeping its largest size so far.
            .AutoSizeMode = AutoSizeMode.GrowAndShrink
            ' No lines are drawn between the single-column cells, so the stacked controls read as
            ' one list.
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            ' Layout stays suspended while the controls are added, so the panel is laid out once
            ' at the end instead of after every control.
            .SuspendLayout()
        End With

        ' Only the Stammdaten, Eingabe and Gruppenansicht branches attach context menus. BatBase
        ' and MonitoringWolf create drop buttons without one, and Karte and WebTileKarte hand
        ' their content to Control_Create_MapLayers.
        Select Case Modul
            ' This page holds only link labels, one per browser target, and sets no tooltips.
            Case eModule.Browser

                ' Both editions get the same four links; NaturDistrikt additionally gets the
                ' Browser_Updates link.
                Select Case _App.Version.AppEdition

                    ' Only this edition gets the fifth link, Beringungszentrale Hiddensee. The
                    ' other four links are the same in both branches and appear in the same order.
                    Case eAppEdition.BirdBase
                        ' RowCount is only a starting value. With the TableLayoutPanel's default
                        ' GrowStyle of AddRows, adding more controls than rows adds rows, and
                        ' unused rows stay empty.
                        tlpPage.RowCount = 11

                        ' Name and passed constant come from the same member. A constant whose
                        ' value is 7 gives the name cmd_Page_Browser_7 and passes 7 on, so adding
                        ' a link means changing both places together. The Enums file's ePage also
                        ' lists Aktuelles and Cloud, and neither gets a link on this page.
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_HerzlichWillkommen).ToString, "Herzlich willkommen", eMenuConstants.cMenu_Page_Browser_HerzlichWillkommen)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_MultiBaseCS).ToString, "MultiBaseCS", eMenuConstants.cMenu_Page_Browser_MultiBaseCS)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_Artensteckbrief).ToString, "Artensteckbrief", eMenuConstants.cMenu_Page_Browser_Artensteckbrief)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_OnlineHilfe).ToString, "Online-Hilfe", eMenuConstants.cMenu_Page_Browser_OnlineHilfe)
                        ' The last control on this edition's Browser page: five links against a
                        ' preset of 11 rows.
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_BeringungszentraleHiddensee).ToString, "Beringungszentrale Hiddensee", eMenuConstants.cMenu_Page_Browser_BeringungszentraleHiddensee)

                    ' Every edition other than BirdBase gets four links against the same preset of
                    ' 11 rows.
                    Case Else
                        tlpPage.RowCount = 11

                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_HerzlichWillkommen).ToString, "Herzlich willkommen", eMenuConstants.cMenu_Page_Browser_HerzlichWillkommen)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_MultiBaseCS).ToString, "MultiBaseCS", eMenuConstants.cMenu_Page_Browser_MultiBaseCS)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_Artensteckbrief).ToString, "Artensteckbrief", eMenuConstants.cMenu_Page_Browser_Artensteckbrief)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.cMenu_Page_Browser_OnlineHilfe).ToString, "Online-Hilfe", eMenuConstants.cMenu_Page_Browser_OnlineHilfe)

                End Select

                ' Only the Browser branch resumes layout inside the Select Case. The ResumeLayout
                ' after the Select Case is reached for this page as well.
                tlpPage.ResumeLayout()
            ' The page's buttons depend on the edition, and the Weitere Stammdaten menu also
            ' depends on the app type. In the BirdBase edition the page shows Arten, Beobachter,
            ' Brieftypen, Ringserien, Zentralen and a BirdBase Weitere Stammdaten drop button.
            ' Other editions get Arten, Artengruppen, Beobachter, Herkunft, Weitere Stammdaten and
            ' Stammdaten BatBase.
            Case eModule.Stammdaten

                ' NaturDistrikt presets one row more than the other editions.
                Select Case _App.Version.AppEdition

                    Case eAppEdition.BirdBase
                        ' Both editions end up with six controls on this page, so the preset
                        ' counts of 9 and 8 rows both leave empty rows.
                        tlpPage.RowCount = 9
                    Case Else
                        tlpPage.RowCount = 8


                End Select

                ' NaturDistrikt gets a plain "Arten" button tied to Stammdaten_Voegel. Every other
                ' edition gets an "Arten" drop button tied to Stammdaten_Arten, whose menu lists
                ' all species categories. The two are registered under different keys, so a lookup
                ' by one key finds nothing in the other edition.
                If _App.Version.AppEdition = eAppEdition.BirdBase Then

                    ' This button passes cMenu_Stammdaten_Arten_Voegel, the same constant that the
                    ' Vögel entry carries in the other editions' Arten menu.
                    oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_Arten_Voegel).ToString, "Arten", Nothing, eMenuConstants.cMenu_Stammdaten_Arten_Voegel)
                    oButton.TabStop = False

                    ' Registered by enum member name, since ToString gives the name rather than
                    ' the number, so other members of the class can reach the button through its
                    ' menu constant.
                    _KryptonButtons.Add(eMenuConstants.cMenu_Stammdaten_Arten_Voegel.ToString, oButton)
                Else
                    ' The drop button's own constant, cMenu_Stammdaten_Arten, belongs to no entry
                    ' of the menu built for it below; each entry carries its own category constant
                    ' instead.
                    oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_Arten).ToString, "Arten", Nothing, eMenuConstants.cMenu_Stammdaten_Arten, False)
                    oButtonDropdown.TabStop = False

                    ' A new strip for the species categories, attached to the Arten drop button
                    ' once it is filled.
                    oMenuStrip = New ContextMenuStrip

                    oMenuStrip.Name = "Mnu_Artenkategorien"
                    '3201
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Arten_Amphibien.ToString, "Amphibien/Reptilien", eMenuConstants.cMenu_Stammdaten_Arten_Amphibien, Nothing, "Amphibien/Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    ' The seven categories follow the order of the Eingabe page's seven species
                    ' drop buttons: amphibians/reptiles, fish, mammals, birds, invertebrates,
                    ' plants, fungi. Each item is named by its constant's member name through
                    ' ToString and is tagged with the constant itself.
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Arten_Fische.ToString, "Fische", eMenuConstants.cMenu_Stammdaten_Arten_Fische, Nothing, "Fische", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Arten_Saeugetiere.ToString, "Säugetiere", eMenuConstants.cMenu_Stammdaten_Arten_Saeugetiere, Nothing, "Säugetiere", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Arten_Voegel.ToString, "Vögel", eMenuConstants.cMenu_Stammdaten_Arten_Voegel, Nothing, "Vögel", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Arten_Wirbellose.ToString, "Wirbellose", eMenuConstants.cMenu_Stammdaten_Arten_Wirbellose, Nothing, "Wirbellose", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Arten_Pflanzen.ToString, "Pflanzen", eMenuConstants.cMenu_Stammdaten_Arten_Pflanzen, Nothing, "Pflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Arten_Pilze.ToString, "Pilze", eMenuConstants.cMenu_Stammdaten_Arten_Pilze, Nothing, "Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                    ' The separators split the single categories from "Alle Arten", and that in
                    ' turn from the tree view entry.
                    oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                    ' Uses cMenu_Stammdaten_Arten_Alle, a separate member from the button's
                    ' cMenu_Stammdaten_Arten.
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Arten_Alle.ToString, "Alle Arten", eMenuConstants.cMenu_Stammdaten_Arten_Alle, Nothing, "Alle Arten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                    oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                    ' The only entry in the Arten menu with an icon, hence ImageAndText.
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Artenbaum.ToString, "Artenbaum", eMenuConstants.cMenu_Stammdaten_Artenbaum, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Treeview_16x16), "Zeigt den Artenbaum an.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

                    ' The drop button's menu is its ContextMenuStrip, so the items only become
                    ' reachable through this assignment.
                    oButtonDropdown.ContextMenuStrip = oMenuStrip

                    ' Registered only after the menu is attached, so a later lookup under this key
                    ' finds the drop button together with its menu. In the BirdBase edition this
                    ' key is never added.
                    _KryptonDropButtons.Add(eMenuConstants.cMenu_Stammdaten_Arten.ToString, oButtonDropdown)

                End If

                ' Artengruppen, Herkunft and "Weitere Stammdaten" exist only outside
                ' NaturDistrikt. NaturDistrikt reaches Herkunft through the BirdBase menu further
                ' down instead.
                If _App.Version.AppEdition <> eAppEdition.BirdBase Then
                    ' Artengruppen gets its own button only outside the BirdBase edition. Its
                    ' constant reappears as the first entry of each app-type group of the Weitere
                    ' Stammdaten menu.
                    oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_Artengruppen).ToString, "Artengruppen", Nothing, eMenuConstants.cMenu_Stammdaten_Artengruppen)
                    oButton.TabStop = False

                    _KryptonButtons.Add(eMenuConstants.cMenu_Stammdaten_Artengruppen.ToString, oButton)
                End If

                ' Beobachter is the only Stammdaten button created in every edition.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_Beobachter).ToString, "Beobachter", Nothing, eMenuConstants.cMenu_Stammdaten_Beobachter)
                oButton.TabStop = False

                ' Added in every edition, so Beobachter is the only _KryptonButtons key that this
                ' method adds regardless of edition.
                _KryptonButtons.Add(eMenuConstants.cMenu_Stammdaten_Beobachter.ToString, oButton)

                If _App.Version.AppEdition <> eAppEdition.BirdBase Then

                    ' In the BirdBase edition the same cMenu_Stammdaten_Herkunft constant appears
                    ' only as an entry of the BirdBase Weitere Stammdaten menu, never as a button.
                    oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_Herkunft).ToString, "Herkunft", Nothing, eMenuConstants.cMenu_Stammdaten_Herkunft)
                    oButton.TabStop = False

                    _KryptonButtons.Add(eMenuConstants.cMenu_Stammdaten_Herkunft.ToString, oButton)

                    ' Reassigns oButtonDropdown from the Arten drop button to this one, so the
                    ' menu filled further down attaches here and the Arten menu set earlier stays
                    ' as it is.
                    oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_WeitereStammdaten).ToString, "Weitere Stammdaten", Nothing, eMenuConstants.cMenu_Stammdaten_WeitereStammdaten, False)
                    oButtonDropdown.TabStop = False

                    ' Registered before its menu exists. The menu is attached only inside the
                    ' app-type cases below, and an app type matching none of them leaves it
                    ' without one, so a lookup under this key can return a drop button whose
                    ' ContextMenuStrip is Nothing.
                    _KryptonDropButtons.Add(eMenuConstants.cMenu_Stammdaten_WeitereStammdaten.ToString, oButtonDropdown)

                End If


                ' A new strip is created here for every edition, but it is only attached when
                ' oButtonDropdown exists and the app type matches one of the cases below. Other
                ' app types leave "Weitere Stammdaten" without a menu.
                oMenuStrip = New ContextMenuStrip

                ' Named once; whichever app-type case runs fills this same strip.
                oMenuStrip.Name = "Mnu_WeitereStammdaten"

                ' Nothing here means the NaturDistrikt edition, because neither the Arten nor the
                ' "Weitere Stammdaten" drop button was created for it. Any drop button created for
                ' NaturDistrikt before this point would be picked up here and receive this menu.
                If oButtonDropdown IsNot Nothing Then

                    ' The three app-type groups share most entries. Artenerfassung and
                    ' ArtenerfassungBinnenfischerei get the shortest list. The other two groups
                    ' add special species groups, age, database origin, habitats, map services,
                    ' locality details, quarter types and extra fields.
                    Select Case _App.Version.AppType
                        ' This group fills 19 entries in three blocks split by two separators:
                        ' Artengruppen; Atlanten, Literatur and Sammlungen; then reference lists
                        ' from Biotoptypen to Verhalten/Zustand in alphabetical order of caption.
                        ' Select Case runs only the first matching case, so an app type listed in
                        ' two cases gets only the first list.
                        Case eAppType.Home, eAppType.Home

                            ' Artengruppen is reachable both from this menu and from its own
                            ' button created above.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Artengruppen.ToString, "Artengruppen", eMenuConstants.cMenu_Stammdaten_Artengruppen, Nothing, "Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' Separates Artengruppen from the block of Atlanten, Literatur and
                            ' Sammlungen.
                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Atlanten.ToString, "Atlanten", eMenuConstants.cMenu_Stammdaten_Atlanten, Nothing, "Atlanten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            ' Literatur is the only entry in this list with an icon, hence
                            ' ImageAndText.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Literatur.ToString, "Literatur", eMenuConstants.cMenu_Stammdaten_Literatur, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Book_16x16), "Literatur", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Sammlungen.ToString, "Sammlungen", eMenuConstants.cMenu_Stammdaten_Sammlungen, Nothing, "Sammlungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            ' From here to the end of this group the entries run in alphabetical
                            ' order of their captions, with no further separator.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Biotoptypen.ToString, "Biotoptypen", eMenuConstants.cMenu_Stammdaten_Biotoptypen, Nothing, "Biotoptypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Einheiten.ToString, "Einheiten", eMenuConstants.cMenu_Stammdaten_Einheiten, Nothing, "Einheiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' The three FFH entries build their captions by joining
                            ' "FFH-Monitoring: " with the specific part, while their tooltips give
                            ' the full text as one literal.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_KBS.ToString, "FFH-Monitoring: " & " Bewertungsmerkmale (Arten)", eMenuConstants.cMenu_Stammdaten_FFH_KBS, Nothing, "FFH-Monitoring: Bewertungsmerkmale (Arten)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_KBSLRT.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (LRT)", eMenuConstants.cMenu_Stammdaten_FFH_KBSLRT, Nothing, "FFH-Monitoring: Bewertungsmerkmale (LRT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_LRT.ToString, "FFH-Monitoring: " & "LRT", eMenuConstants.cMenu_Stammdaten_FFH_LRT, Nothing, "FFH-Monitoring: LRT", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_GeographicItems.ToString, "Geographische Elemente", eMenuConstants.cMenu_Stammdaten_GeographicItems, Nothing, "Geographische Elemente", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Gewaesser.ToString, "Gewässer", eMenuConstants.cMenu_Stammdaten_Gewaesser, Nothing, "Gewässer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Nachweistypen.ToString, "Nachweistypen", eMenuConstants.cMenu_Stammdaten_Nachweistypen, Nothing, "Nachweistypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortstypen.ToString, "Ortstypen", eMenuConstants.cMenu_Stammdaten_Ortstypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' Qualität, Quelle, Region and Reproduktion appear in every app-type
                            ' group; the two larger groups insert Quartiertyp after Qualität.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Qualitaet.ToString, "Qualität", eMenuConstants.cMenu_Stammdaten_Qualitaet, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Quellen.ToString, "Quelle", eMenuConstants.cMenu_Stammdaten_Quellen, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Regionen.ToString, "Region", eMenuConstants.cMenu_Stammdaten_Regionen, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Reproduktion.ToString, "Reproduktion", eMenuConstants.cMenu_Stammdaten_Reproduktion, Nothing, "Reproduktion", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' Toleranz and Verhalten/Zustand close this group, which has no
                            ' extra-field entries and no SQL entry.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Toleranz.ToString, "Toleranz", eMenuConstants.cMenu_Stammdaten_Toleranz, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Verhalten.ToString, "Verhalten/Zustand", eMenuConstants.cMenu_Stammdaten_Verhalten, Nothing, "Verhalten/Zustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' Each case attaches the strip itself after its last entry, so the
                            ' app-type check decides both the contents and whether the drop button
                            ' gets a menu at all.
                            oButtonDropdown.ContextMenuStrip = oMenuStrip

                        ' Ends with the custom SQL entry, but without the user management and work
                        ' order entries of the next group.
                        Case eAppType.Professional, eAppType.Professional
                            ' Extends the Home list with Spezielle Artengruppen, Alter,
                            ' Datenbankherkunft, Habitate, the two map-service entries,
                            ' Ortsdetails with its references, Quartiertyp, the two extra-field
                            ' entries and the SQL entry. That makes 31 entries and three
                            ' separators.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Artengruppen.ToString, "Artengruppen", eMenuConstants.cMenu_Stammdaten_Artengruppen, Nothing, "Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            ' Spezielle Artengruppen appears only in this group and the next one.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_SpezielleArtengruppen.ToString, "Spezielle Artengruppen", eMenuConstants.cMenu_Stammdaten_SpezielleArtengruppen, Nothing, "Spezielle Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Atlanten.ToString, "Atlanten", eMenuConstants.cMenu_Stammdaten_Atlanten, Nothing, "Atlanten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Literatur.ToString, "Literatur", eMenuConstants.cMenu_Stammdaten_Literatur, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Book_16x16), "Literatur", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Sammlungen.ToString, "Sammlungen", eMenuConstants.cMenu_Stammdaten_Sammlungen, Nothing, "Sammlungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            ' Alter appears in this group, the next one and the BirdBase edition's
                            ' menu, but not in the Home group.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Alter.ToString, "Alter", eMenuConstants.cMenu_Stammdaten_Alter, Nothing, "Alter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Biotoptypen.ToString, "Biotoptypen", eMenuConstants.cMenu_Stammdaten_Biotoptypen, Nothing, "Biotoptypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            ' Datenbankherkunft appears only in the two larger app-type groups.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Datenbankherkunft.ToString, "Datenbankherkunft", eMenuConstants.cMenu_Stammdaten_Datenbankherkunft, Nothing, "Datenbankherkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Einheiten.ToString, "Einheiten", eMenuConstants.cMenu_Stammdaten_Einheiten, Nothing, "Einheiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)


                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_KBS.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (Arten)", eMenuConstants.cMenu_Stammdaten_FFH_KBS, Nothing, "FFH-Monitoring: Bewertungsmerkmale (Arten)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_KBSLRT.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (LRT)", eMenuConstants.cMenu_Stammdaten_FFH_KBSLRT, Nothing, "FFH-Monitoring: Bewertungsmerkmale (LRT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_LRT.ToString, "FFH-Monitoring: " & "LRT", eMenuConstants.cMenu_Stammdaten_FFH_LRT, Nothing, "FFH-Monitoring: LRT", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_GeographicItems.ToString, "Geographische Elemente", eMenuConstants.cMenu_Stammdaten_GeographicItems, Nothing, "Geographische Elemente", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Gewaesser.ToString, "Gewässer", eMenuConstants.cMenu_Stammdaten_Gewaesser, Nothing, "Gewässer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            ' Habitate likewise appears only in the two larger groups.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Habitate.ToString, "Habitate", eMenuConstants.cMenu_Stammdaten_Habitate, Nothing, "Habitate", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' WMS and WMTS get separate entries with separate constants.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_WMS.ToString, "Kartendienste (WMS)", eMenuConstants.cMenu_Stammdaten_WMS, Nothing, "Kartendienste (WMS)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_WMTS.ToString, "Kartendienste (WMTS)", eMenuConstants.cMenu_Stammdaten_WMTS, Nothing, "Kartendienste (WMTS)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Nachweistypen.ToString, "Nachweistypen", eMenuConstants.cMenu_Stammdaten_Nachweistypen, Nothing, "Nachweistypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortstypen.ToString, "Ortstypen", eMenuConstants.cMenu_Stammdaten_Ortstypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            ' Ortsdetails and Ortsdetail-Referenzen stay next to each other here,
                            ' in the next group and in the BirdBase edition's menu.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortsdetails.ToString, "Ortsdetails", eMenuConstants.cMenu_Stammdaten_Ortsdetails, Nothing, "Ortsdetails", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortsdetail_Referenzen.ToString, "Ortsdetail-Referenzen", eMenuConstants.cMenu_Stammdaten_Ortsdetail_Referenzen, Nothing, "Ortsdetail-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Qualitaet.ToString, "Qualität", eMenuConstants.cMenu_Stammdaten_Qualitaet, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Quartiertypen.ToString, "Quartiertyp", eMenuConstants.cMenu_Stammdaten_Quartiertypen, Nothing, "Quartiertyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Quellen.ToString, "Quelle", eMenuConstants.cMenu_Stammdaten_Quellen, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Regionen.ToString, "Region", eMenuConstants.cMenu_Stammdaten_Regionen, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Reproduktion.ToString, "Reproduktion", eMenuConstants.cMenu_Stammdaten_Reproduktion, Nothing, "Reproduktion", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Toleranz.ToString, "Toleranz", eMenuConstants.cMenu_Stammdaten_Toleranz, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Verhalten.ToString, "Verhalten/Zustand", eMenuConstants.cMenu_Stammdaten_Verhalten, Nothing, "Verhalten/Zustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' Zusatzfelder and Zusatzfeld-Referenzen close the alphabetical block
                            ' and are followed by a separator.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Zusatzfelder.ToString, "Zusatzfelder", eMenuConstants.cMenu_Stammdaten_Zusatzfelder, Nothing, "Zusatzfelder", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Zusatzfeld_Referenzen.ToString, "Zusatzfeld-Referenzen", eMenuConstants.cMenu_Stammdaten_Zusatzfeld_Referenzen, Nothing, "Zusatzfeld-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            ' The only entry after the last separator in this group.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_SQLStatements.ToString, "Benutzerdefinierte SQL-Statements", eMenuConstants.cMenu_Stammdaten_SQLStatements, Nothing, "Benutzerdefinierte SQL-Statements", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' Attached after the last entry; the strip is not changed afterwards.
                            oButtonDropdown.ContextMenuStrip = oMenuStrip
                        ' The longest list, and the only group with Benutzerverwaltung and
                        ' Arbeitsaufträge.
                        Case eAppType.Server, eAppType.Server, eAppType.Server
                            ' Repeats the Professional group's entries up to Zusatzfeld-Referenzen
                            ' and the following separator. It then inserts Benutzerverwaltung
                            ' before the SQL entry and ends with a separated Arbeitsaufträge
                            ' entry, for 33 entries and four separators.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Artengruppen.ToString, "Artengruppen", eMenuConstants.cMenu_Stammdaten_Artengruppen, Nothing, "Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_SpezielleArtengruppen.ToString, "Spezielle Artengruppen", eMenuConstants.cMenu_Stammdaten_SpezielleArtengruppen, Nothing, "Spezielle Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Atlanten.ToString, "Atlanten", eMenuConstants.cMenu_Stammdaten_Atlanten, Nothing, "Atlanten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Literatur.ToString, "Literatur", eMenuConstants.cMenu_Stammdaten_Literatur, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Book_16x16), "Literatur", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Sammlungen.ToString, "Sammlungen", eMenuConstants.cMenu_Stammdaten_Sammlungen, Nothing, "Sammlungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Alter.ToString, "Alter", eMenuConstants.cMenu_Stammdaten_Alter, Nothing, "Alter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Biotoptypen.ToString, "Biotoptypen", eMenuConstants.cMenu_Stammdaten_Biotoptypen, Nothing, "Biotoptypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Datenbankherkunft.ToString, "Datenbankherkunft", eMenuConstants.cMenu_Stammdaten_Datenbankherkunft, Nothing, "Datenbankherkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Einheiten.ToString, "Einheiten", eMenuConstants.cMenu_Stammdaten_Einheiten, Nothing, "Einheiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_KBS.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (Arten)", eMenuConstants.cMenu_Stammdaten_FFH_KBS, Nothing, "FFH-Monitoring: Bewertungsmerkmale (Arten)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_KBSLRT.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (LRT)", eMenuConstants.cMenu_Stammdaten_FFH_KBSLRT, Nothing, "FFH-Monitoring: Bewertungsmerkmale (LRT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_FFH_LRT.ToString, "FFH-Monitoring: " & "LRT", eMenuConstants.cMenu_Stammdaten_FFH_LRT, Nothing, "FFH-Monitoring: LRT", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_GeographicItems.ToString, "Geographische Elemente", eMenuConstants.cMenu_Stammdaten_GeographicItems, Nothing, "Geographische Elemente", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Gewaesser.ToString, "Gewässer", eMenuConstants.cMenu_Stammdaten_Gewaesser, Nothing, "Gewässer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Habitate.ToString, "Habitate", eMenuConstants.cMenu_Stammdaten_Habitate, Nothing, "Habitate", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_WMS.ToString, "Kartendienste (WMS)", eMenuConstants.cMenu_Stammdaten_WMS, Nothing, "Kartendienste (WMS)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_WMTS.ToString, "Kartendienste (WMTS)", eMenuConstants.cMenu_Stammdaten_WMTS, Nothing, "Kartendienste (WMTS)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Nachweistypen.ToString, "Nachweistypen", eMenuConstants.cMenu_Stammdaten_Nachweistypen, Nothing, "Nachweistypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortstypen.ToString, "Ortstypen", eMenuConstants.cMenu_Stammdaten_Ortstypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortsdetails.ToString, "Ortsdetails", eMenuConstants.cMenu_Stammdaten_Ortsdetails, Nothing, "Ortsdetails", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortsdetail_Referenzen.ToString, "Ortsdetail-Referenzen", eMenuConstants.cMenu_Stammdaten_Ortsdetail_Referenzen, Nothing, "Ortsdetail-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Qualitaet.ToString, "Qualität", eMenuConstants.cMenu_Stammdaten_Qualitaet, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Quartiertypen.ToString, "Quartiertyp", eMenuConstants.cMenu_Stammdaten_Quartiertypen, Nothing, "Quartiertyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Quellen.ToString, "Quelle", eMenuConstants.cMenu_Stammdaten_Quellen, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Regionen.ToString, "Region", eMenuConstants.cMenu_Stammdaten_Regionen, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Reproduktion.ToString, "Reproduktion", eMenuConstants.cMenu_Stammdaten_Reproduktion, Nothing, "Reproduktion", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Toleranz.ToString, "Toleranz", eMenuConstants.cMenu_Stammdaten_Toleranz, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Verhalten.ToString, "Verhalten/Zustand", eMenuConstants.cMenu_Stammdaten_Verhalten, Nothing, "Verhalten/Zustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Zusatzfelder.ToString, "Zusatzfelder", eMenuConstants.cMenu_Stammdaten_Zusatzfelder, Nothing, "Zusatzfelder", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Zusatzfeld_Referenzen.ToString, "Zusatzfeld-Referenzen", eMenuConstants.cMenu_Stammdaten_Zusatzfeld_Referenzen, Nothing, "Zusatzfeld-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            ' The tooltip text is empty for this entry, while the other entries
                            ' repeat their caption as tooltip.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Benutzerverwaltung.ToString, "Benutzerverwaltung", eMenuConstants.cMenu_Stammdaten_Benutzerverwaltung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.User), "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                            ' SQL follows Benutzerverwaltung without a separator, so both share
                            ' one block.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_SQLStatements.ToString, "Benutzerdefinierte SQL-Statements", eMenuConstants.cMenu_Stammdaten_SQLStatements, Nothing, "Benutzerdefinierte SQL-Statements", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            ' Arbeitsaufträge closes the longest list and appears in no other menu
                            ' of this method.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_WorkerItems.ToString, "Arbeitsaufträge (MultiBaseCS Service)", eMenuConstants.cMenu_Stammdaten_WorkerItems, Nothing, "Arbeitsaufträge (MultiBaseCS Service)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            ' Attached last, as in the other two app-type cases.
                            oButtonDropdown.ContextMenuStrip = oMenuStrip


                    End Select
                End If

                ' These three NaturDistrikt buttons are not added to _KryptonButtons, so they
                ' cannot be found there by menu constant. Each assignment overwrites oButton; only
                ' TabStop is set on each.
                Select Case _App.Version.AppEdition
                    ' These follow Beobachter directly, because Artengruppen, Herkunft and Weitere
                    ' Stammdaten are skipped for this edition.
                    Case eAppEdition.BirdBase
                        oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_BirdBase_Brieftypen).ToString, "Brieftypen", Nothing, eMenuConstants.cMenu_Stammdaten_BirdBase_Brieftypen)
                        oButton.TabStop = False

                        oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_BirdBase_Ringserien).ToString, "Ringserien", Nothing, eMenuConstants.cMenu_Stammdaten_BirdBase_Ringserien)
                        oButton.TabStop = False

                        ' The Zentralen constant also tags the Beringungszentralen entry of the
                        ' Stammdaten BatBase menu built for the other editions. Both editions
                        ' therefore reach this constant, here through a button and there through a
                        ' menu entry.
                        oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_BirdBase_Zentralen).ToString, "Zentralen", Nothing, eMenuConstants.cMenu_Stammdaten_BirdBase_Zentralen)
                        oButton.TabStop = False

                End Select

                ' Runs after the Nothing test above, so assigning oButtonDropdown here does not
                ' affect the "Weitere Stammdaten" menu. Moving this block above that test would
                ' change that. Outside NaturDistrikt the page ends up with both a "Weitere
                ' Stammdaten" and a "Stammdaten BatBase" drop button.
                Select Case _App.Version.AppEdition
                    ' The only drop button on this edition's Stammdaten page, created after its
                    ' three plain buttons.
                    Case eAppEdition.BirdBase
                        ' Unlike the BatBase drop button in the other branch, this one is not
                        ' added to _KryptonDropButtons.
                        oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_WeitereStammdatenBirdBase).ToString, "Weitere Stammdaten", Nothing, eMenuConstants.cMenu_Stammdaten_WeitereStammdatenBirdBase, False)
                        oButtonDropdown.TabStop = False

                        oMenuStrip = New ContextMenuStrip

                        ' A different strip name from Mnu_WeitereStammdaten, although the button's
                        ' caption is the same Weitere Stammdaten.
                        oMenuStrip.Name = "Mnu_WeitereStammdatenBirdBase"

                        ' This menu holds 26 entries in nine blocks split by eight separators, and
                        ' its contents do not depend on the app type.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Aliastypen.ToString, "Aliastypen für Ringe", eMenuConstants.cMenu_Stammdaten_BirdBase_Aliastypen, Nothing, "Aliastyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_BeringerStatus.ToString, "Beringerstatus", eMenuConstants.cMenu_Stammdaten_BirdBase_BeringerStatus, Nothing, "Beringerstatus", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' Caption and tooltip differ for these entries: the tooltip uses the short
                        ' "B-Status" form, and Beringungsstatus2 is captioned "Brutstatus".
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus1.ToString, "Beringungsstatus 1", eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus1, Nothing, "B-Status 1", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus2.ToString, "Brutstatus", eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus2, Nothing, "B-Status 2", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus3.ToString, "Beringungsstatus 3", eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus3, Nothing, "B-Status 3", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus4.ToString, "Beringungsstatus 4", eMenuConstants.cMenu_Stammdaten_BirdBase_BStatus4, Nothing, "B-Status 4", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' The three find entries form one block. Their tooltips use singular
                        ' forms, for example Fundzustand for the caption Fundzustände.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Fundstatus.ToString, "Fundstatus", eMenuConstants.cMenu_Stammdaten_BirdBase_Fundstatus, Nothing, "Fundstatus", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Fundursachen.ToString, "Fundursachen", eMenuConstants.cMenu_Stammdaten_BirdBase_Fundursachen, Nothing, "Fundursachen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Fundzustand.ToString, "Fundzustände", eMenuConstants.cMenu_Stammdaten_BirdBase_Fundzustand, Nothing, "Fundzustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' Mitteilungen opens the block that also holds the ring colour and ring
                        ' material entries.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Mitteilungen.ToString, "Mitteilungen", eMenuConstants.cMenu_Stammdaten_BirdBase_Mitteilungen, Nothing, "Mitteilungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        ' This Ringfarben entry carries cMenu_Stammdaten_BatBase_Ringfarben, while
                        ' the Ringfarben entry of the Stammdaten BatBase menu carries
                        ' cMenu_Stammdaten_BirdBase_Ringfarbe. Each item passes on exactly the
                        ' constant given in its own call.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BatBase_Ringfarben.ToString, "Ringfarben", eMenuConstants.cMenu_Stammdaten_BatBase_Ringfarben, Nothing, "Ringfarbe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Ringmaterial.ToString, "Ringmaterial", eMenuConstants.cMenu_Stammdaten_BirdBase_Ringmaterial, Nothing, "Ringmaterial", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' Both special-mark entries keep caption and tooltip identical, unlike the
                        ' status entries above.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Sonderkennzeichen_Art.ToString, "Sonderkennzeichen (Art)", eMenuConstants.cMenu_Stammdaten_BirdBase_Sonderkennzeichen_Art, Nothing, "Sonderkennzeichen (Art)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Sonderkennzeichen_Inhalt.ToString, "Sonderkennzeichen (Inhalt)", eMenuConstants.cMenu_Stammdaten_BirdBase_Sonderkennzeichen_Inhalt, Nothing, "Sonderkennzeichen (Inhalt)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' The captions here are longer than the tooltips: Verifikation des Ringes
                        ' shows the tooltip Verifikation (Ring), and Verweistypen für Ringe shows
                        ' Verweistypen.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_VerifikationRing.ToString, "Verifikation des Ringes", eMenuConstants.cMenu_Stammdaten_BirdBase_VerifikationRing, Nothing, "Verifikation (Ring)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Verweistyp.ToString, "Verweistypen für Ringe", eMenuConstants.cMenu_Stammdaten_BirdBase_Verweistyp, Nothing, "Verweistypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' Alter, Ortstypen, Ortsdetails, Ortsdetail-Referenzen and Toleranz also
                        ' appear in the app-type menus of the other editions, and Herkunft matches
                        ' their Herkunft button. These entries therefore carry the same constants
                        ' in both editions.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Alter.ToString, "Alter", eMenuConstants.cMenu_Stammdaten_Alter, Nothing, "Alter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Herkunft.ToString, "Herkunft", eMenuConstants.cMenu_Stammdaten_Herkunft, Nothing, "Herkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortstypen.ToString, "Ortstypen", eMenuConstants.cMenu_Stammdaten_Ortstypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortsdetails.ToString, "Ortsdetails", eMenuConstants.cMenu_Stammdaten_Ortsdetails, Nothing, "Ortsdetails", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Ortsdetail_Referenzen.ToString, "Ortsdetail-Referenzen", eMenuConstants.cMenu_Stammdaten_Ortsdetail_Referenzen, Nothing, "Ortsdetail-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Toleranz.ToString, "Toleranz", eMenuConstants.cMenu_Stammdaten_Toleranz, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' Within this group only the locations entry carries an icon, hence
                        ' ImageAndText.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_OrteGebiete.ToString, "Orte und Gebiete", eMenuConstants.cMenu_Stammdaten_OrteGebiete, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Globe_16x16), "Orte und Gebiete", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

                        ' Separates the locations entry from the closing block of general entries.
                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' Referenzlisteneinträge appears only in this menu.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Referenzlisteneintraege.ToString, "Referenzlisteneinträge", eMenuConstants.cMenu_Stammdaten_Referenzlisteneintraege, Nothing, "Referenzlisteneinträge", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        ' In this menu the SQL entry carries an icon and uses ImageAndText, unlike
                        ' the SQL entries of the app-type menus.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_SQLStatements.ToString, "Benutzerdefinierte SQL-Statements", eMenuConstants.cMenu_Stammdaten_SQLStatements, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Statement_16x16), "Benutzerdefinierte SQL-Statements", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                        ' Benutzerverwaltung is in this menu for every app type, whereas in the
                        ' other editions only the Server group lists it. As there, its tooltip
                        ' text is empty.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_Benutzerverwaltung.ToString, "Benutzerverwaltung", eMenuConstants.cMenu_Stammdaten_Benutzerverwaltung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.User), "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

                        ' Attached at once. Because the drop button is not registered, the only
                        ' reference this method holds to it is the local oButtonDropdown.
                        oButtonDropdown.ContextMenuStrip = oMenuStrip
                    ' Every edition other than BirdBase gets the three-entry BatBase menu instead.
                    Case Else
                        ' This drop button is registered under Stammdaten_Weitere_BatBase, unlike
                        ' its NaturDistrikt counterpart.
                        oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.cMenu_Stammdaten_WeitereStammdatenBatBase).ToString, "Stammdaten BatBase", Nothing, eMenuConstants.cMenu_Stammdaten_WeitereStammdatenBatBase, False)
                        oButtonDropdown.TabStop = False

                        oMenuStrip = New ContextMenuStrip

                        oMenuStrip.Name = "Mnu_WeitereStammdatenBatBase"

                        ' This entry uses cMenu_Stammdaten_BatBase_Biotoptypen rather than the
                        ' cMenu_Stammdaten_Biotoptypen of the Weitere Stammdaten menu, so the two
                        ' Biotoptypen captions send different constants.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BatBase_Biotoptypen.ToString, "Biotoptypen", eMenuConstants.cMenu_Stammdaten_BatBase_Biotoptypen, Nothing, "Biotoptypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        ' Reuses the cMenu_Stammdaten_BirdBase_Zentralen constant that the
                        ' BirdBase edition puts on a plain button.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Zentralen.ToString, "Beringungszentralen", eMenuConstants.cMenu_Stammdaten_BirdBase_Zentralen, Nothing, "Beringungszentralen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Stammdaten_BirdBase_Ringfarbe.ToString, "Ringfarben", eMenuConstants.cMenu_Stammdaten_BirdBase_Ringfarbe, Nothing, "Ringfarben", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        ' The BatBase menu has no separators.
                        oButtonDropdown.ContextMenuStrip = oMenuStrip

                        ' Registered after the menu is attached, so this key always leads to a
                        ' drop button that has its menu.
                        _KryptonDropButtons.Add(eMenuConstants.cMenu_Stammdaten_WeitereStammdatenBatBase.ToString, oButtonDropdown)
                End Select
            ' Each of the seven drop buttons gets its own menu named Mnu_Eingabe_New_ plus the
            ' group. None is added to _KryptonDropButtons, so they can be found only by control
            ' name, such as cmd_Page_Eingabe_ followed by the constant's number.
            Case eModule.Eingabe

                ' Seven drop buttons follow, one per species group. The tooltips name Strg+1 to
                ' Strg+7 in the same order used on the Gruppenansicht page.
                tlpPage.RowCount = 8

                ' The final True argument is passed for every species-group drop button on this
                ' page and on the group page. All other drop buttons in this method pass False.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Amphibien).ToString, "Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AmphibianReptile_16x16), eMenuConstants.cMenu_Eingabe_Amphibien, True)
                oButtonDropdown.TabStop = False
                ' The tooltip is built from the button text, so it follows the caption. The
                ' shortcut itself is not bound here.
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+1)")

                ' Each species group gets a fresh strip, and the previous one stays attached to
                ' its own drop button.
                oMenuStrip = New ContextMenuStrip

                ' The strip name carries the group, so each of the seven menus has its own name.
                oMenuStrip.Name = "Mnu_Eingabe_New_Amphibien"

                ' The first entry uses the button's own menu constant, and the specific groups
                ' follow after the separator.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Amphibien.ToString, "Alle Amphibien/Reptilien", eMenuConstants.cMenu_Eingabe_Amphibien, Nothing, "Alle Amphibien/Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Name and tag come straight from eSpecialArtenGroup without ToString. A VB string
                ' conversion of an enum yields its number, so these items are named by number
                ' while the eMenuConstants items are named by member name. Menu_Clicked therefore
                ' receives values from both enums.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Amphibien, "Amphibien", eSpecialArtenGroup.SpezArtGroup_Amphibien, Nothing, "Amphibien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                ' Passes the String constant "19002", so the item is both named and tagged with
                ' that text: 19000 plus 2, within the range the Enums file describes.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Reptilien, "Reptilien", eSpecialArtenGroup.SpezArtGroup_Reptilien, Nothing, "Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                ' A second separator appears only in menus that have special-group entries; the
                ' fish and bird menus have just one.
                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Each species group has its own "Weitere Artengruppen" constant, from 1 for
                ' amphibians/reptiles through 7 for fungi, so the seven entries stay
                ' distinguishable.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Amphibien_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Amphibien_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' Fische has no special groups, so its menu has only the Alle entry, one separator
                ' and Weitere Artengruppen.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Fische).ToString, "Fische", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fish), eMenuConstants.cMenu_Eingabe_Fische, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+2)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Fische"

                ' As in every species menu, the Alle entry reuses the drop button's own constant.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Fische.ToString, "Alle Fische", eMenuConstants.cMenu_Eingabe_Fische, Nothing, "Alle Fische", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Fische_Weitere_Gruppen is the fish group's own Weitere constant, distinct from
                ' those of the other six groups.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Fische_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Fische_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' The mammal menu offers one special group, Fledermäuse.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Saeugetiere).ToString, "Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Mammals_16x16), eMenuConstants.cMenu_Eingabe_Saeugetiere, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+3)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Saeugetiere"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Saeugetiere.ToString, "Alle Säugetiere", eMenuConstants.cMenu_Eingabe_Saeugetiere, Nothing, "Alle Säugetiere", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Named and tagged "19003", the String constant for bats.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Fledermaeuse, "Fledermäuse", eSpecialArtenGroup.SpezArtGroup_Fledermaeuse, Nothing, "Fledermäuse", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Saeugetiere_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Saeugetiere_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' Birds, like fish, go straight from Alle Vögel to Weitere Artengruppen after one
                ' separator.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Voegel).ToString, "Vögel", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Birds_16x16), eMenuConstants.cMenu_Eingabe_Voegel, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+4)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Voegel"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Voegel.ToString, "Alle Vögel", eMenuConstants.cMenu_Eingabe_Voegel, Nothing, "Alle Vögel", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Voegel_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Voegel_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' The invertebrate menu has the most special groups, five, running from "19004" to
                ' "19008".
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Wirbellose).ToString, "Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Invertebrate_16x16), eMenuConstants.cMenu_Eingabe_Wirbellose, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+5)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Wirbellose"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Wirbellose.ToString, "Alle wirbellosen Arten", eMenuConstants.cMenu_Eingabe_Wirbellose, Nothing, "Alle wirbellosen Arten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' The five entries follow the order of their constants, "19004" to "19008".
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Heuschrecken, "Heuschrecken", eSpecialArtenGroup.SpezArtGroup_Heuschrecken, Nothing, "Heuschrecken", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Kaefer, "Käfer", eSpecialArtenGroup.SpezArtGroup_Kaefer, Nothing, "Käfer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Libellen, "Libellen", eSpecialArtenGroup.SpezArtGroup_Libellen, Nothing, "Libellen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Mollusken, "Mollusken (Muscheln/Schnecken)", eSpecialArtenGroup.SpezArtGroup_Mollusken, Nothing, "Mollusken (Muscheln/Schnecken)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Schmetterlinge, "Schmetterlinge", eSpecialArtenGroup.SpezArtGroup_Schmetterlinge, Nothing, "Schmetterlinge", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Wirbellose_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Wirbellose_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' The plant menu lists the special groups "19009" to "19011": Algen, Farn- und
                ' Samenpflanzen and Moose.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Pflanzen).ToString, "Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plants_16x16), eMenuConstants.cMenu_Eingabe_Pflanzen, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+6)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Pflanzen"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Pflanzen.ToString, "Alle Pflanzen", eMenuConstants.cMenu_Eingabe_Pflanzen, Nothing, "Alle Pflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Algen, "Algen", eSpecialArtenGroup.SpezArtGroup_Algen, Nothing, "Algen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_FarnSamen, "Farn- und Samenpflanzen", eSpecialArtenGroup.SpezArtGroup_FarnSamen, Nothing, "Farn- und Samenpflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Moose, "Moose", eSpecialArtenGroup.SpezArtGroup_Moose, Nothing, "Moose", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Pflanzen_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Pflanzen_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' The seventh and last drop button; its tooltip closes the Strg+1 to Strg+7
                ' series.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Pilze).ToString, "Pilze", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fungi_16x16), eMenuConstants.cMenu_Eingabe_Pilze, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+7)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Pilze"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Pilze.ToString, "Alle Pilze", eMenuConstants.cMenu_Eingabe_Pilze, Nothing, "Alle Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Flechten, "Flechten", eSpecialArtenGroup.SpezArtGroup_Flechten, Nothing, "Flechten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                ' The special group Pilze, "19013", shares its caption with the drop button, but
                ' it carries a String tag instead of cMenu_Eingabe_Pilze.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Pilze, "Pilze", eSpecialArtenGroup.SpezArtGroup_Pilze, Nothing, "Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Pilze_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Pilze_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                ' The Eingabe page ends with seven drop buttons on eight preset rows.
                oButtonDropdown.ContextMenuStrip = oMenuStrip

            ' Same seven drop buttons and menus as the Eingabe page, preceded by a bold "Neue
            ' Gruppenbeobachtung" button. The menus use the Mnu_Gruppe_ prefix, but the controls
            ' keep the cmd_Page_Eingabe_ prefix, so the buttons on both pages carry identical
            ' names.
            Case eModule.Gruppenansicht
                ' Eight controls, the group button and the seven species drop buttons, on nine
                ' preset rows.
                tlpPage.RowCount = 9

                ' The group-sighting button also uses the amphibian/reptile icon.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cmd_Page_Eingabe_NewGroup).ToString, "Neue Gruppenbeobachtung", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AmphibianReptile_16x16), eMenuConstants.cmd_Page_Eingabe_NewGroup)
                ' The group button is not added to _KryptonButtons. Its name and tag both come
                ' from cmd_Page_Eingabe_NewGroup, a member of eMenuConstants.
                oButton.TabStop = False
                ' Creates a new bold Font from the button's current font; all other buttons keep
                ' their default font.
                oButton.Font = New Font(oButton.Font, FontStyle.Bold)

                ' Strg+8 continues the numbering after the seven species groups.
                oToolTip.SetToolTip(oButton, oButton.Text & " (Strg+8)")

                ' From here on the seven drop buttons repeat the Eingabe page's calls exactly:
                ' names, icons, the True argument, tooltips and menu entries. Only the strip names
                ' differ.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Amphibien).ToString, "Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AmphibianReptile_16x16), eMenuConstants.cMenu_Eingabe_Amphibien, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+1)")

                oMenuStrip = New ContextMenuStrip

                ' The strip names differ from the Eingabe page's Mnu_Eingabe_ names, so the two
                ' pages' menus can be told apart by name even though their buttons cannot.
                oMenuStrip.Name = "Mnu_Gruppe_New_Amphibien"

                ' The Alle entry again reuses the drop button's constant, the same value as on the
                ' Eingabe page.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Amphibien.ToString, "Alle Amphibien/Reptilien", eMenuConstants.cMenu_Eingabe_Amphibien, Nothing, "Alle Amphibien/Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' The special-group entries carry the same String names and tags as on the Eingabe
                ' page, for example "19001" for Amphibien, so neither name nor tag alone shows
                ' which page an item belongs to.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Amphibien, "Amphibien", eSpecialArtenGroup.SpezArtGroup_Amphibien, Nothing, "Amphibien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Reptilien, "Reptilien", eSpecialArtenGroup.SpezArtGroup_Reptilien, Nothing, "Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Amphibien_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Amphibien_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' Fish again get only the Alle entry, one separator and Weitere Artengruppen.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Fische).ToString, "Fische", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fish), eMenuConstants.cMenu_Eingabe_Fische, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+2)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Fische"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Fische.ToString, "Alle Fische", eMenuConstants.cMenu_Eingabe_Fische, Nothing, "Alle Fische", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Fische_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Fische_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                ' Attached right after the last entry, as on every species menu of both pages.
                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' Mammals again list only Fledermäuse as a special group.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Saeugetiere).ToString, "Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Mammals_16x16), eMenuConstants.cMenu_Eingabe_Saeugetiere, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+3)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Saeugetiere"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Saeugetiere.ToString, "Alle Säugetiere", eMenuConstants.cMenu_Eingabe_Saeugetiere, Nothing, "Alle Säugetiere", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' The same "19003" entry as on the Eingabe page.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Fledermaeuse, "Fledermäuse", eSpecialArtenGroup.SpezArtGroup_Fledermaeuse, Nothing, "Fledermäuse", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Saeugetiere_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Saeugetiere_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' Birds again have no special-group entries.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Voegel).ToString, "Vögel", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Birds_16x16), eMenuConstants.cMenu_Eingabe_Voegel, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+4)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Voegel"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Voegel.ToString, "Alle Vögel", eMenuConstants.cMenu_Eingabe_Voegel, Nothing, "Alle Vögel", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Voegel_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Voegel_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' Invertebrates again list the five special groups "19004" to "19008".
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Wirbellose).ToString, "Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Invertebrate_16x16), eMenuConstants.cMenu_Eingabe_Wirbellose, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+5)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Wirbellose"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Wirbellose.ToString, "Alle wirbellosen Arten", eMenuConstants.cMenu_Eingabe_Wirbellose, Nothing, "Alle wirbellosen Arten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Same five entries in the same order as on the Eingabe page.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Heuschrecken, "Heuschrecken", eSpecialArtenGroup.SpezArtGroup_Heuschrecken, Nothing, "Heuschrecken", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Kaefer, "Käfer", eSpecialArtenGroup.SpezArtGroup_Kaefer, Nothing, "Käfer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Libellen, "Libellen", eSpecialArtenGroup.SpezArtGroup_Libellen, Nothing, "Libellen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Mollusken, "Mollusken (Muscheln/Schnecken)", eSpecialArtenGroup.SpezArtGroup_Mollusken, Nothing, "Mollusken (Muscheln/Schnecken)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Schmetterlinge, "Schmetterlinge", eSpecialArtenGroup.SpezArtGroup_Schmetterlinge, Nothing, "Schmetterlinge", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Wirbellose_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Wirbellose_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' Plants again list "19009" to "19011".
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Pflanzen).ToString, "Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plants_16x16), eMenuConstants.cMenu_Eingabe_Pflanzen, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+6)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Pflanzen"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Pflanzen.ToString, "Alle Pflanzen", eMenuConstants.cMenu_Eingabe_Pflanzen, Nothing, "Alle Pflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Same three plant entries as on the Eingabe page.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Algen, "Algen", eSpecialArtenGroup.SpezArtGroup_Algen, Nothing, "Algen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_FarnSamen, "Farn- und Samenpflanzen", eSpecialArtenGroup.SpezArtGroup_FarnSamen, Nothing, "Farn- und Samenpflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Moose, "Moose", eSpecialArtenGroup.SpezArtGroup_Moose, Nothing, "Moose", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Pflanzen_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Pflanzen_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                ' The last drop button on this page, with the Strg+7 tooltip as on the Eingabe
                ' page.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.cMenu_Eingabe_Pilze).ToString, "Pilze", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fungi_16x16), eMenuConstants.cMenu_Eingabe_Pilze, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+7)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Pilze"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Pilze.ToString, "Alle Pilze", eMenuConstants.cMenu_Eingabe_Pilze, Nothing, "Alle Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Flechten and Pilze, "19012" and "19013", close the special groups here as on the
                ' Eingabe page.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Flechten, "Flechten", eSpecialArtenGroup.SpezArtGroup_Flechten, Nothing, "Flechten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Pilze, "Pilze", eSpecialArtenGroup.SpezArtGroup_Pilze, Nothing, "Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.cMenu_Eingabe_Pilze_Weitere_Gruppen.ToString, "Weitere Artengruppen", eMenuConstants.cMenu_Eingabe_Pilze_Weitere_Gruppen, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                ' The last of the seven menus. No branch after this one builds a context menu.
                oButtonDropdown.ContextMenuStrip = oMenuStrip

            ' Two list buttons on four preset rows, plus a header and whatever
            ' Control_Create_ShortcutBarButtons adds when the app type qualifies.
            Case eModule.Liste
                tlpPage.RowCount = 4
                ' From here on the pages switch off AutoScroll and repeat the CellBorderStyle
                ' already set at the top.
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' Both list buttons get a descriptive tooltip instead of their caption, and
                ' neither tooltip names a shortcut.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Liste_" & CInt(eMenuConstants.cMenu_Liste_Filter_ZuletztErfasste).ToString, "Zuletzt erfasste Beobachtungen", Nothing, eMenuConstants.cMenu_Liste_Filter_ZuletztErfasste)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Zeigt die zuletzt eingegebenen Beobachtungen an.")

                ' Its constant is cMenu_Liste_Filter_ZuletztImportierte, separate from the one for
                ' recently entered observations above.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Liste_" & CInt(eMenuConstants.cMenu_Liste_Filter_ZuletztImportierte).ToString, "Zuletzt importierte Beobachtungen", Nothing, eMenuConstants.cMenu_Liste_Filter_ZuletztImportierte)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Zeigt die zuletzt importierten Beobachtungen an.")

                ' This is a numeric comparison on the enum. Every app type declared with a larger
                ' value than Artenerfassung gets the header and the extra buttons, so reordering
                ' or renumbering eAppType changes which users see them.
                If _App.Version.AppType > eAppType.Home Then

                    ' The header is given Panel, not tlpPage, as its parent argument.
                    oHeader = Control_Create_KryptonHeader(Panel, "cmd_Page_Liste_Header2", "Beobachtungen anzeigen", "cmd_Page_Liste_Header2", 75)
                    oHeader.TabStop = False

                    ' This is the width of the whole bar, not the FixedWidth - 2 cap used for the
                    ' page.
                    oHeader.Width = Width
                    ' One pixel of margin on the left and right, and none above or below.
                    oHeader.Margin = New Padding(1, 0, 1, 0)

                    ' Only the app types that pass the check above get these buttons; the others
                    ' keep just the two list buttons.
                    Control_Create_ShortcutBarButtons(tlpPage)

                End If
            ' A single preset row for whatever Control_Create_MapLayers builds into the page from
            ' _MapLayersKarte.
            Case eModule.Karte
                tlpPage.RowCount = 1
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' IsForWebTileMap is set only after Control_Create_MapLayers returns. Anything
                ' inside that call which reads the flag still sees the value it had before this
                ' call.
                Control_Create_MapLayers(tlpPage, _MapLayersKarte)

                ' False marks _MapLayersKarte as the classic map's layer set. The WebTileKarte
                ' page sets its own object to True, so the two pages never share one flag.
                _MapLayersKarte.IsForWebTileMap = False

            ' Built like the Karte page, but from the separate _MapLayersWebTileKarte object.
            Case eModule.WebTileKarte
                tlpPage.RowCount = 1
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None


                ' Same order as the Karte page: the layers are created first and the flag is set
                ' to True afterwards.
                Control_Create_MapLayers(tlpPage, _MapLayersWebTileKarte)

                ' True for the web tile map only; this is the sole place in the method that sets
                ' it to True.
                _MapLayersWebTileKarte.IsForWebTileMap = True
            ' Five controls on six preset rows: two buttons, two drop buttons without menus, then
            ' the Literaturzitate button.
            Case eModule.BatBase

                tlpPage.RowCount = 6
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' Each BatBase control gets a descriptive tooltip; the captions stay short.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.cMenu_BatBase_NeueBeringung).ToString, "Neue Beringung", Nothing, eMenuConstants.cMenu_BatBase_NeueBeringung)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Erstellt eine neue Beringung.")

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.cMenu_BatBase_NeuerWiederfund).ToString, "Neuer Wiederfund", Nothing, eMenuConstants.cMenu_BatBase_NeuerWiederfund)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Erstellt zur aktuellen Beringung einen neuen Wiederfund.")

                ' No menu is attached to either action drop button in this method.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.cMenu_BatBase_AktionenBeringung).ToString, "Aktionen Beringung", Nothing, eMenuConstants.cMenu_BatBase_AktionenBeringung, False)
                ' The tooltip is set before TabStop here; the order makes no difference to either
                ' property.
                oToolTip.SetToolTip(oButtonDropdown, "Zeigt das Kontextmenü für Aktionen zur Beringung an.")
                oButtonDropdown.TabStop = False

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.cMenu_BatBase_AktionenWiederfund).ToString, "Aktionen Wiederfund", Nothing, eMenuConstants.cMenu_BatBase_AktionenWiederfund, False)
                oToolTip.SetToolTip(oButtonDropdown, "Zeigt das Kontextmenü für Aktionen zum ausgewählten Wiederfund an.")
                oButtonDropdown.TabStop = False

                ' This constant is named BatBase_BelegShowhide, without the cMenu_ prefix of its
                ' neighbours. The control name still uses its number like every other button.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.BatBase_BelegShowhide).ToString, "Literaturzitate anzeigen", Nothing, eMenuConstants.BatBase_BelegShowhide)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Zeigt die Literaturzitate zur aktuellen Beringung an.")

            ' Four buttons on seven preset rows; the two Ausland buttons depend on a user right.
            Case eModule.BirdBase

                tlpPage.RowCount = 7
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' The Home variant has its own constant, separate from the Ausland one, so the two
                ' buttons get different names.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BirdBase_" & CInt(eMenuConstants.cMenu_BirdBase_NeueBeringung_Home).ToString, "Neue Beringung", Nothing, eMenuConstants.cMenu_BirdBase_NeueBeringung_Home)
                oButton.TabStop = False
                ' F3, F7, F4 and F8 appear only in these tooltips; no key is bound in this method.
                oToolTip.SetToolTip(oButton, "Legt eine neue Beringung an (F3).")

                ' The Ausland variant comes right after the Home one, with its own constant and
                ' control name.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BirdBase_" & CInt(eMenuConstants.cMenu_BirdBase_NeueBeringung_NotHome).ToString, "Neue Beringung (Ausland)", Nothing, eMenuConstants.cMenu_BirdBase_NeueBeringung_NotHome)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Legt eine neue Beringung (Ausland) an (F7).")
                ' Hidden rather than omitted when the user lacks AllowEditBirdBaseOrte, so the
                ' button still exists and keeps its place among the page's controls.
                oButton.Visible = _App.UserRights.AllowEditBirdBaseOrte

                ' The two Wiederfund buttons repeat the Home/Ausland split of the Beringung pair.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BirdBase_" & CInt(eMenuConstants.cMenu_BirdBase_NeuerWiederfund_Home).ToString, "Neuer Wiederfund", Nothing, eMenuConstants.cMenu_BirdBase_NeuerWiederfund_Home)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Legt einen neuen Wiederfund an (F4).")

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BirdBase_" & CInt(eMenuConstants.cMenu_BirdBase_NeuerWiederfund_NotHome).ToString, "Neuer Wiederfund (Ausland)", Nothing, eMenuConstants.cMenu_BirdBase_NeuerWiederfund_NotHome)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Legt einen neuen Wiederfund (Ausland) an (F8).")
                ' Uses the same user right as the Ausland Beringung button, so both Ausland
                ' buttons are shown or hidden together.
                oButton.Visible = _App.UserRights.AllowEditBirdBaseOrte

                oButton.TabStop = False

            ' Eight extension buttons with no tooltips. The first seven run in alphabetical order
            ' of their captions, and Alle Beobachtungen comes last.
            Case eModule.Erweiterungen
                ' Eight buttons are placed on nine preset rows.
                tlpPage.RowCount = 9
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.cMenu_Erweiterungen_Biber).ToString, "Biber", Nothing, eMenuConstants.cMenu_Erweiterungen_Biber)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.cMenu_Erweiterungen_Fische).ToString, "Fischartenkataster", Nothing, eMenuConstants.cMenu_Erweiterungen_Fische)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.cMenu_Erweiterungen_Fischotter).ToString, "Fischotter", Nothing, eMenuConstants.cMenu_Erweiterungen_Fischotter)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.cMenu_Erweiterungen_Fledermaeuse).ToString, "Fledermäuse", Nothing, eMenuConstants.cMenu_Erweiterungen_Fledermaeuse)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.cMenu_Erweiterungen_Gewoelle).ToString, "Gewölle", Nothing, eMenuConstants.cMenu_Erweiterungen_Gewoelle)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.cMenu_Erweiterungen_Grossvoegel).ToString, "Großvögel", Nothing, eMenuConstants.cMenu_Erweiterungen_Grossvoegel)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.cMenu_Erweiterungen_Haselmaeuse).ToString, "Haselmäuse", Nothing, eMenuConstants.cMenu_Erweiterungen_Haselmaeuse)
                oButton.TabStop = False

                ' Placed after the seven single-topic buttons; its constant is
                ' cMenu_Erweiterungen_AlleArten.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.cMenu_Erweiterungen_AlleArten).ToString, "Alle Beobachtungen", Nothing, eMenuConstants.cMenu_Erweiterungen_AlleArten)
                oButton.TabStop = False

            ' One drop button on two preset rows, with no tooltip and no menu set here.
            Case eModule.MonitoringWolf
                tlpPage.RowCount = 2
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' No menu is attached to this drop button in this method.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_MonitoringWolf_" & CInt(eMenuConstants.cMenu_MonitoringWolf_AddBeobachtung).ToString, "Neue Beobachtung", Nothing, eMenuConstants.cMenu_MonitoringWolf_AddBeobachtung, False)
                oButtonDropdown.TabStop = False

            ' One button on two preset rows.
            Case eModule.Fischkataster

                tlpPage.RowCount = 2
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' The only control on this page, with a descriptive tooltip.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Fischkataster_" & CInt(eMenuConstants.cMenu_Fischkataster_Add_New).ToString, "Neues Fangprotokoll", Nothing, eMenuConstants.cMenu_Fischkataster_Add_New)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Legt ein neues Fangprotokoll an.")


            ' One button without a tooltip on two preset rows.
            Case eModule.Auswertung
                tlpPage.RowCount = 2
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Auswertung_" & CInt(eMenuConstants.cMenu_Auswertung_Speichern).ToString, "Auswertung speichern", Nothing, eMenuConstants.cMenu_Auswertung_Speichern)
                oButton.TabStop = False

        End Select

        ' Resumes the layout suspended at the start once all controls are in place. The page is
        ' added to Panel only after this.
        tlpPage.ResumeLayout()

        ' Adds the page to Panel's controls after its layout is resumed. Nothing here removes a
        ' page added by an earlier call, so another call for the same panel adds a further page.
        Panel.Controls.Add(tlpPage)
        ' Set for every module, after the page has been added.
        Panel.Dock = DockStyle.Fill
    End Sub

End Class

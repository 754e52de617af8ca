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

        Dim tlpPage As TableLayoutPanel = Nothing
        ' Must start as Nothing. The Stammdaten branch later tests it for Nothing to decide
        ' whether the "Weitere Stammdaten" menu is built, and only the non-NaturDistrikt path
        ' assigns it before that test.
        Dim oButtonDropdown As KryptonDropButton = Nothing
        Dim oButton As KryptonButton

        Dim oHeader As KryptonHeader
        Dim oMenuStrip As ContextMenuStrip
        ' One ToolTip serves every control on this page. SetToolTip on it keeps one text per
        ' control.
        Dim oToolTip As New ToolTip

        ' Used for every menu item and separator below. Each item is wired to Menu_Clicked and
        ' passes Keys.None, so no shortcut key is bound in this method even where a tooltip names
        ' one.
        Dim oclsControls As New clsControls

        tlpPage = New TableLayoutPanel

        With tlpPage
            ' Concatenating an enum with & yields its numeric value, so a module whose value is 3
            ' gives "TableLayoutPanel_3". The buttons below use the same numeric form through
            ' CInt(...).ToString.
            .Name = "TableLayoutPanel_" & Modul
            .Padding = New Padding(4, 4, 4, 8)
            ' The width is capped two pixels below FixedWidth; for a FixedWidth of 200 the page is
            ' at most 198 wide. A height of 0 in MaximumSize leaves the height unlimited.
            .MaximumSize = New Size(FixedWidth - 2, 0)
            .BackColor = Color.White
            .Dock = DockStyle.Fill
            .ColumnCount = 1
            ' This is the default for every module. The Liste, Karte and later pages switch it off
            ' again, while Browser, Stammdaten, Eingabe and Gruppenansicht keep it.
            .AutoScroll = True
            .AutoSize = True
            .AutoSizeMode = AutoSizeMode.GrowAndShrink
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            ' Layout stays suspended while the controls are added, so the panel is laid out once
            ' at the end instead of after every control.
            .SuspendLayout()
        End With

        Select Case Modul
            Case eModule.Browser

                ' Both editions get the same four links; NaturDistrikt additionally gets the
                ' Browser_Updates link.
                Select Case _App.Version.AppEdition

                    Case eAppEdition.NaturDistrikt
                        ' RowCount is only a starting value. With the TableLayoutPanel's default
                        ' GrowStyle of AddRows, adding more controls than rows adds rows, and
                        ' unused rows stay empty.
                        tlpPage.RowCount = 11

                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_Welcome).ToString, "Herzlich willkommen", eMenuConstants.Browser_Welcome)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_BuildInfo).ToString, "MultiBaseCS", eMenuConstants.Browser_BuildInfo)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_Artensteckbrief).ToString, "Artensteckbrief", eMenuConstants.Browser_Artensteckbrief)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_Help).ToString, "Online-Hilfe", eMenuConstants.Browser_Help)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_Updates).ToString, "Beringungszentrale Hiddensee", eMenuConstants.Browser_Updates)

                    Case Else
                        tlpPage.RowCount = 11

                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_Welcome).ToString, "Herzlich willkommen", eMenuConstants.Browser_Welcome)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_BuildInfo).ToString, "MultiBaseCS", eMenuConstants.Browser_BuildInfo)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_Artensteckbrief).ToString, "Artensteckbrief", eMenuConstants.Browser_Artensteckbrief)
                        Control_Create_KryptonLinkLabel(tlpPage, "cmd_Page_Browser_" & CInt(eMenuConstants.Browser_Help).ToString, "Online-Hilfe", eMenuConstants.Browser_Help)

                End Select

                tlpPage.ResumeLayout()
            Case eModule.Stammdaten

                ' NaturDistrikt presets one row more than the other editions.
                Select Case _App.Version.AppEdition

                    Case eAppEdition.NaturDistrikt
                        tlpPage.RowCount = 9
                    Case Else
                        tlpPage.RowCount = 8


                End Select

                ' NaturDistrikt gets a plain "Arten" button tied to Stammdaten_Voegel. Every other
                ' edition gets an "Arten" drop button tied to Stammdaten_Arten, whose menu lists
                ' all species categories. The two are registered under different keys, so a lookup
                ' by one key finds nothing in the other edition.
                If _App.Version.AppEdition = eAppEdition.NaturDistrikt Then

                    oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Voegel).ToString, "Arten", Nothing, eMenuConstants.Stammdaten_Voegel)
                    oButton.TabStop = False

                    ' Registered by enum member name, since ToString gives the name rather than
                    ' the number, so other members of the class can reach the button through its
                    ' menu constant.
                    _KryptonButtons.Add(eMenuConstants.Stammdaten_Voegel.ToString, oButton)
                Else
                    oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Arten).ToString, "Arten", Nothing, eMenuConstants.Stammdaten_Arten, False)
                    oButtonDropdown.TabStop = False

                    oMenuStrip = New ContextMenuStrip

                    oMenuStrip.Name = "Mnu_Artenkategorien"
                    '3201
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Amphibien.ToString, "Amphibien/Reptilien", eMenuConstants.Stammdaten_Amphibien, Nothing, "Amphibien/Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Fische.ToString, "Fische", eMenuConstants.Stammdaten_Fische, Nothing, "Fische", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Saeugetiere.ToString, "Säugetiere", eMenuConstants.Stammdaten_Saeugetiere, Nothing, "Säugetiere", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Voegel.ToString, "Vögel", eMenuConstants.Stammdaten_Voegel, Nothing, "Vögel", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Wirbellose.ToString, "Wirbellose", eMenuConstants.Stammdaten_Wirbellose, Nothing, "Wirbellose", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Pflanzen.ToString, "Pflanzen", eMenuConstants.Stammdaten_Pflanzen, Nothing, "Pflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Pilze.ToString, "Pilze", eMenuConstants.Stammdaten_Pilze, Nothing, "Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                    ' The separators split the single categories from "Alle Arten", and that in
                    ' turn from the tree view entry.
                    oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_AlleArten.ToString, "Alle Arten", eMenuConstants.Stammdaten_AlleArten, Nothing, "Alle Arten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                    oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                    ' The only entry in the Arten menu with an icon, hence ImageAndText.
                    oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_ArtenBaum.ToString, "Artenbaum", eMenuConstants.Stammdaten_ArtenBaum, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Treeview_16x16), "Zeigt den Artenbaum an.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

                    ' The drop button's menu is its ContextMenuStrip, so the items only become
                    ' reachable through this assignment.
                    oButtonDropdown.ContextMenuStrip = oMenuStrip

                    _KryptonDropButtons.Add(eMenuConstants.Stammdaten_Arten.ToString, oButtonDropdown)

                End If

                ' Artengruppen, Herkunft and "Weitere Stammdaten" exist only outside
                ' NaturDistrikt. NaturDistrikt reaches Herkunft through the BirdBase menu further
                ' down instead.
                If _App.Version.AppEdition <> eAppEdition.NaturDistrikt Then
                    oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Artengruppen).ToString, "Artengruppen", Nothing, eMenuConstants.Stammdaten_Artengruppen)
                    oButton.TabStop = False

                    _KryptonButtons.Add(eMenuConstants.Stammdaten_Artengruppen.ToString, oButton)
                End If

                ' Beobachter is the only Stammdaten button created in every edition.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Beobachter).ToString, "Beobachter", Nothing, eMenuConstants.Stammdaten_Beobachter)
                oButton.TabStop = False

                _KryptonButtons.Add(eMenuConstants.Stammdaten_Beobachter.ToString, oButton)

                If _App.Version.AppEdition <> eAppEdition.NaturDistrikt Then

                    oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_ArtenHerkunft).ToString, "Herkunft", Nothing, eMenuConstants.Stammdaten_ArtenHerkunft)
                    oButton.TabStop = False

                    _KryptonButtons.Add(eMenuConstants.Stammdaten_ArtenHerkunft.ToString, oButton)

                    ' Reassigns oButtonDropdown from the Arten drop button to this one, so the
                    ' menu filled further down attaches here and the Arten menu set earlier stays
                    ' as it is.
                    oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Weitere).ToString, "Weitere Stammdaten", Nothing, eMenuConstants.Stammdaten_Weitere, False)
                    oButtonDropdown.TabStop = False

                    _KryptonDropButtons.Add(eMenuConstants.Stammdaten_Weitere.ToString, oButtonDropdown)

                End If


                ' A new strip is created here for every edition, but it is only attached when
                ' oButtonDropdown exists and the app type matches one of the cases below. Other
                ' app types leave "Weitere Stammdaten" without a menu.
                oMenuStrip = New ContextMenuStrip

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
                        Case eAppType.Artenerfassung, eAppType.ArtenerfassungBinnenfischerei

                            ' Artengruppen is reachable both from this menu and from its own
                            ' button created above.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Artengruppen.ToString, "Artengruppen", eMenuConstants.Stammdaten_Artengruppen, Nothing, "Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Atlanten.ToString, "Atlanten", eMenuConstants.Stammdaten_Atlanten, Nothing, "Atlanten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            ' Literatur is the only entry in this list with an icon, hence
                            ' ImageAndText.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Literatur.ToString, "Literatur", eMenuConstants.Stammdaten_Literatur, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Book_16x16), "Literatur", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_MuseumBai.ToString, "Sammlungen", eMenuConstants.Stammdaten_MuseumBai, Nothing, "Sammlungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Biotoptypen.ToString, "Biotoptypen", eMenuConstants.Stammdaten_Biotoptypen, Nothing, "Biotoptypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Einheiten.ToString, "Einheiten", eMenuConstants.Stammdaten_Einheiten, Nothing, "Einheiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_Bewertung_Arten.ToString, "FFH-Monitoring: " & " Bewertungsmerkmale (Arten)", eMenuConstants.Stammdaten_FFH_Bewertung_Arten, Nothing, "FFH-Monitoring: Bewertungsmerkmale (Arten)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_Bewertung_LRT.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (LRT)", eMenuConstants.Stammdaten_FFH_Bewertung_LRT, Nothing, "FFH-Monitoring: Bewertungsmerkmale (LRT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_LRT.ToString, "FFH-Monitoring: " & "LRT", eMenuConstants.Stammdaten_FFH_LRT, Nothing, "FFH-Monitoring: LRT", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_GeoElemente.ToString, "Geographische Elemente", eMenuConstants.Stammdaten_GeoElemente, Nothing, "Geographische Elemente", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Gewaesser.ToString, "Gewässer", eMenuConstants.Stammdaten_Gewaesser, Nothing, "Gewässer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Nachweistypen.ToString, "Nachweistypen", eMenuConstants.Stammdaten_Nachweistypen, Nothing, "Nachweistypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Lokaltypen.ToString, "Ortstypen", eMenuConstants.Stammdaten_Lokaltypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Quality.ToString, "Qualität", eMenuConstants.Stammdaten_Quality, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Quelle.ToString, "Quelle", eMenuConstants.Stammdaten_Quelle, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Region.ToString, "Region", eMenuConstants.Stammdaten_Region, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Reproduktion.ToString, "Reproduktion", eMenuConstants.Stammdaten_Reproduktion, Nothing, "Reproduktion", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Toleranz.ToString, "Toleranz", eMenuConstants.Stammdaten_Toleranz, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Zustand.ToString, "Verhalten/Zustand", eMenuConstants.Stammdaten_Zustand, Nothing, "Verhalten/Zustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oButtonDropdown.ContextMenuStrip = oMenuStrip

                        ' Ends with the custom SQL entry, but without the user management and work
                        ' order entries of the next group.
                        Case eAppType.ArtenerfassungErweitert, eAppType.Gewaesserkataster
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Artengruppen.ToString, "Artengruppen", eMenuConstants.Stammdaten_Artengruppen, Nothing, "Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Artengruppen_Special.ToString, "Spezielle Artengruppen", eMenuConstants.Stammdaten_Artengruppen_Special, Nothing, "Spezielle Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Atlanten.ToString, "Atlanten", eMenuConstants.Stammdaten_Atlanten, Nothing, "Atlanten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Literatur.ToString, "Literatur", eMenuConstants.Stammdaten_Literatur, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Book_16x16), "Literatur", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_MuseumBai.ToString, "Sammlungen", eMenuConstants.Stammdaten_MuseumBai, Nothing, "Sammlungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Akt.ToString, "Alter", eMenuConstants.Stammdaten_Akt, Nothing, "Alter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Biotoptypen.ToString, "Biotoptypen", eMenuConstants.Stammdaten_Biotoptypen, Nothing, "Biotoptypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Datenbankherkunft.ToString, "Datenbankherkunft", eMenuConstants.Stammdaten_Datenbankherkunft, Nothing, "Datenbankherkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Einheiten.ToString, "Einheiten", eMenuConstants.Stammdaten_Einheiten, Nothing, "Einheiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)


                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_Bewertung_Arten.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (Arten)", eMenuConstants.Stammdaten_FFH_Bewertung_Arten, Nothing, "FFH-Monitoring: Bewertungsmerkmale (Arten)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_Bewertung_LRT.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (LRT)", eMenuConstants.Stammdaten_FFH_Bewertung_LRT, Nothing, "FFH-Monitoring: Bewertungsmerkmale (LRT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_LRT.ToString, "FFH-Monitoring: " & "LRT", eMenuConstants.Stammdaten_FFH_LRT, Nothing, "FFH-Monitoring: LRT", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_GeoElemente.ToString, "Geographische Elemente", eMenuConstants.Stammdaten_GeoElemente, Nothing, "Geographische Elemente", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Gewaesser.ToString, "Gewässer", eMenuConstants.Stammdaten_Gewaesser, Nothing, "Gewässer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Habitate.ToString, "Habitate", eMenuConstants.Stammdaten_Habitate, Nothing, "Habitate", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_WMS.ToString, "Kartendienste (WMS)", eMenuConstants.Stammdaten_WMS, Nothing, "Kartendienste (WMS)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_WMTS.ToString, "Kartendienste (WMTS)", eMenuConstants.Stammdaten_WMTS, Nothing, "Kartendienste (WMTS)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Nachweistypen.ToString, "Nachweistypen", eMenuConstants.Stammdaten_Nachweistypen, Nothing, "Nachweistypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Lokaltypen.ToString, "Ortstypen", eMenuConstants.Stammdaten_Lokaltypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Locality.ToString, "Ortsdetails", eMenuConstants.Stammdaten_Locality, Nothing, "Ortsdetails", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_OLRef.ToString, "Ortsdetail-Referenzen", eMenuConstants.Stammdaten_OLRef, Nothing, "Ortsdetail-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Quality.ToString, "Qualität", eMenuConstants.Stammdaten_Quality, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_QuarterType.ToString, "Quartiertyp", eMenuConstants.Stammdaten_QuarterType, Nothing, "Quartiertyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Quelle.ToString, "Quelle", eMenuConstants.Stammdaten_Quelle, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Region.ToString, "Region", eMenuConstants.Stammdaten_Region, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Reproduktion.ToString, "Reproduktion", eMenuConstants.Stammdaten_Reproduktion, Nothing, "Reproduktion", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Toleranz.ToString, "Toleranz", eMenuConstants.Stammdaten_Toleranz, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Zustand.ToString, "Verhalten/Zustand", eMenuConstants.Stammdaten_Zustand, Nothing, "Verhalten/Zustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_ExtraData.ToString, "Zusatzfelder", eMenuConstants.Stammdaten_ExtraData, Nothing, "Zusatzfelder", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_ExD_Werte.ToString, "Zusatzfeld-Referenzen", eMenuConstants.Stammdaten_ExD_Werte, Nothing, "Zusatzfeld-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_CustomSQLStatements.ToString, "Benutzerdefinierte SQL-Statements", eMenuConstants.Stammdaten_CustomSQLStatements, Nothing, "Benutzerdefinierte SQL-Statements", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oButtonDropdown.ContextMenuStrip = oMenuStrip
                        ' The longest list, and the only group with Benutzerverwaltung and
                        ' Arbeitsaufträge.
                        Case eAppType.MultiBase, eAppType.MultiBasePath, eAppType.Artenschutz
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Artengruppen.ToString, "Artengruppen", eMenuConstants.Stammdaten_Artengruppen, Nothing, "Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Artengruppen_Special.ToString, "Spezielle Artengruppen", eMenuConstants.Stammdaten_Artengruppen_Special, Nothing, "Spezielle Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Atlanten.ToString, "Atlanten", eMenuConstants.Stammdaten_Atlanten, Nothing, "Atlanten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Literatur.ToString, "Literatur", eMenuConstants.Stammdaten_Literatur, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Book_16x16), "Literatur", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_MuseumBai.ToString, "Sammlungen", eMenuConstants.Stammdaten_MuseumBai, Nothing, "Sammlungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Akt.ToString, "Alter", eMenuConstants.Stammdaten_Akt, Nothing, "Alter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Biotoptypen.ToString, "Biotoptypen", eMenuConstants.Stammdaten_Biotoptypen, Nothing, "Biotoptypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Datenbankherkunft.ToString, "Datenbankherkunft", eMenuConstants.Stammdaten_Datenbankherkunft, Nothing, "Datenbankherkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Einheiten.ToString, "Einheiten", eMenuConstants.Stammdaten_Einheiten, Nothing, "Einheiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_Bewertung_Arten.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (Arten)", eMenuConstants.Stammdaten_FFH_Bewertung_Arten, Nothing, "FFH-Monitoring: Bewertungsmerkmale (Arten)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_Bewertung_LRT.ToString, "FFH-Monitoring: " & "Bewertungsmerkmale (LRT)", eMenuConstants.Stammdaten_FFH_Bewertung_LRT, Nothing, "FFH-Monitoring: Bewertungsmerkmale (LRT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_FFH_LRT.ToString, "FFH-Monitoring: " & "LRT", eMenuConstants.Stammdaten_FFH_LRT, Nothing, "FFH-Monitoring: LRT", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_GeoElemente.ToString, "Geographische Elemente", eMenuConstants.Stammdaten_GeoElemente, Nothing, "Geographische Elemente", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Gewaesser.ToString, "Gewässer", eMenuConstants.Stammdaten_Gewaesser, Nothing, "Gewässer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Habitate.ToString, "Habitate", eMenuConstants.Stammdaten_Habitate, Nothing, "Habitate", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_WMS.ToString, "Kartendienste (WMS)", eMenuConstants.Stammdaten_WMS, Nothing, "Kartendienste (WMS)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_WMTS.ToString, "Kartendienste (WMTS)", eMenuConstants.Stammdaten_WMTS, Nothing, "Kartendienste (WMTS)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Nachweistypen.ToString, "Nachweistypen", eMenuConstants.Stammdaten_Nachweistypen, Nothing, "Nachweistypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Lokaltypen.ToString, "Ortstypen", eMenuConstants.Stammdaten_Lokaltypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Locality.ToString, "Ortsdetails", eMenuConstants.Stammdaten_Locality, Nothing, "Ortsdetails", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_OLRef.ToString, "Ortsdetail-Referenzen", eMenuConstants.Stammdaten_OLRef, Nothing, "Ortsdetail-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Quality.ToString, "Qualität", eMenuConstants.Stammdaten_Quality, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_QuarterType.ToString, "Quartiertyp", eMenuConstants.Stammdaten_QuarterType, Nothing, "Quartiertyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Quelle.ToString, "Quelle", eMenuConstants.Stammdaten_Quelle, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Region.ToString, "Region", eMenuConstants.Stammdaten_Region, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Reproduktion.ToString, "Reproduktion", eMenuConstants.Stammdaten_Reproduktion, Nothing, "Reproduktion", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Toleranz.ToString, "Toleranz", eMenuConstants.Stammdaten_Toleranz, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Zustand.ToString, "Verhalten/Zustand", eMenuConstants.Stammdaten_Zustand, Nothing, "Verhalten/Zustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_ExtraData.ToString, "Zusatzfelder", eMenuConstants.Stammdaten_ExtraData, Nothing, "Zusatzfelder", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_ExD_Werte.ToString, "Zusatzfeld-Referenzen", eMenuConstants.Stammdaten_ExD_Werte, Nothing, "Zusatzfeld-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            ' The tooltip text is empty for this entry, while the other entries
                            ' repeat their caption as tooltip.
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Benutzerverwaltung.ToString, "Benutzerverwaltung", eMenuConstants.Stammdaten_Benutzerverwaltung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.User), "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_CustomSQLStatements.ToString, "Benutzerdefinierte SQL-Statements", eMenuConstants.Stammdaten_CustomSQLStatements, Nothing, "Benutzerdefinierte SQL-Statements", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                            oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Arbeitsauftraege.ToString, "Arbeitsaufträge (MultiBaseCS Service)", eMenuConstants.Stammdaten_Arbeitsauftraege, Nothing, "Arbeitsaufträge (MultiBaseCS Service)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                            oButtonDropdown.ContextMenuStrip = oMenuStrip


                    End Select
                End If

                ' These three NaturDistrikt buttons are not added to _KryptonButtons, so they
                ' cannot be found there by menu constant. Each assignment overwrites oButton; only
                ' TabStop is set on each.
                Select Case _App.Version.AppEdition
                    Case eAppEdition.NaturDistrikt
                        oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Brieftypen).ToString, "Brieftypen", Nothing, eMenuConstants.Stammdaten_Brieftypen)
                        oButton.TabStop = False

                        oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Ringserien).ToString, "Ringserien", Nothing, eMenuConstants.Stammdaten_Ringserien)
                        oButton.TabStop = False

                        oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Zentralen).ToString, "Zentralen", Nothing, eMenuConstants.Stammdaten_Zentralen)
                        oButton.TabStop = False

                End Select

                ' Runs after the Nothing test above, so assigning oButtonDropdown here does not
                ' affect the "Weitere Stammdaten" menu. Moving this block above that test would
                ' change that. Outside NaturDistrikt the page ends up with both a "Weitere
                ' Stammdaten" and a "Stammdaten BatBase" drop button.
                Select Case _App.Version.AppEdition
                    Case eAppEdition.NaturDistrikt
                        ' Unlike the BatBase drop button in the other branch, this one is not
                        ' added to _KryptonDropButtons.
                        oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Weitere_BirdBase).ToString, "Weitere Stammdaten", Nothing, eMenuConstants.Stammdaten_Weitere_BirdBase, False)
                        oButtonDropdown.TabStop = False

                        oMenuStrip = New ContextMenuStrip

                        oMenuStrip.Name = "Mnu_WeitereStammdatenBirdBase"

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Meldestatus_Aliastyp.ToString, "Aliastypen für Ringe", eMenuConstants.Stammdaten_Meldestatus_Aliastyp, Nothing, "Aliastyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Beringerstatus.ToString, "Beringerstatus", eMenuConstants.Stammdaten_Beringerstatus, Nothing, "Beringerstatus", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' Caption and tooltip differ for these entries: the tooltip uses the short
                        ' "B-Status" form, and Beringungsstatus2 is captioned "Brutstatus".
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Beringungsstatus1.ToString, "Beringungsstatus 1", eMenuConstants.Stammdaten_Beringungsstatus1, Nothing, "B-Status 1", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Beringungsstatus2.ToString, "Brutstatus", eMenuConstants.Stammdaten_Beringungsstatus2, Nothing, "B-Status 2", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Beringungsstatus3.ToString, "Beringungsstatus 3", eMenuConstants.Stammdaten_Beringungsstatus3, Nothing, "B-Status 3", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Beringungsstatus4.ToString, "Beringungsstatus 4", eMenuConstants.Stammdaten_Beringungsstatus4, Nothing, "B-Status 4", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Fundstatus.ToString, "Fundstatus", eMenuConstants.Stammdaten_Fundstatus, Nothing, "Fundstatus", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Fundursachen.ToString, "Fundursachen", eMenuConstants.Stammdaten_Fundursachen, Nothing, "Fundursachen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Fundzustaende.ToString, "Fundzustände", eMenuConstants.Stammdaten_Fundzustaende, Nothing, "Fundzustand", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Mitteilung.ToString, "Mitteilungen", eMenuConstants.Stammdaten_Mitteilung, Nothing, "Mitteilungen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Meldestatus_Farbe.ToString, "Ringfarben", eMenuConstants.Stammdaten_Meldestatus_Farbe, Nothing, "Ringfarbe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Meldestatus_Material.ToString, "Ringmaterial", eMenuConstants.Stammdaten_Meldestatus_Material, Nothing, "Ringmaterial", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Sonderkennzeichen_Art.ToString, "Sonderkennzeichen (Art)", eMenuConstants.Stammdaten_Sonderkennzeichen_Art, Nothing, "Sonderkennzeichen (Art)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Sonderkennzeichen_Inhalt.ToString, "Sonderkennzeichen (Inhalt)", eMenuConstants.Stammdaten_Sonderkennzeichen_Inhalt, Nothing, "Sonderkennzeichen (Inhalt)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Ringverifikation.ToString, "Verifikation des Ringes", eMenuConstants.Stammdaten_Ringverifikation, Nothing, "Verifikation (Ring)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Verweistypen.ToString, "Verweistypen für Ringe", eMenuConstants.Stammdaten_Verweistypen, Nothing, "Verweistypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Akt.ToString, "Alter", eMenuConstants.Stammdaten_Akt, Nothing, "Alter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_ArtenHerkunft.ToString, "Herkunft", eMenuConstants.Stammdaten_ArtenHerkunft, Nothing, "Herkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Lokaltypen.ToString, "Ortstypen", eMenuConstants.Stammdaten_Lokaltypen, Nothing, "Ortstypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Locality.ToString, "Ortsdetails", eMenuConstants.Stammdaten_Locality, Nothing, "Ortsdetails", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_OLRef.ToString, "Ortsdetail-Referenzen", eMenuConstants.Stammdaten_OLRef, Nothing, "Ortsdetail-Referenzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Toleranz.ToString, "Toleranz", eMenuConstants.Stammdaten_Toleranz, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        ' Within this group only the locations entry carries an icon, hence
                        ' ImageAndText.
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Location.ToString, "Orte und Gebiete", eMenuConstants.Stammdaten_Location, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Globe_16x16), "Orte und Gebiete", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

                        oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_ReferenzlistenEinträge.ToString, "Referenzlisteneinträge", eMenuConstants.Stammdaten_ReferenzlistenEinträge, Nothing, "Referenzlisteneinträge", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_CustomSQLStatements.ToString, "Benutzerdefinierte SQL-Statements", eMenuConstants.Stammdaten_CustomSQLStatements, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Statement_16x16), "Benutzerdefinierte SQL-Statements", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_Benutzerverwaltung.ToString, "Benutzerverwaltung", eMenuConstants.Stammdaten_Benutzerverwaltung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.User), "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

                        oButtonDropdown.ContextMenuStrip = oMenuStrip
                    Case Else
                        ' This drop button is registered under Stammdaten_Weitere_BatBase, unlike
                        ' its NaturDistrikt counterpart.
                        oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Stammdaten_" & CInt(eMenuConstants.Stammdaten_Weitere_BatBase).ToString, "Stammdaten BatBase", Nothing, eMenuConstants.Stammdaten_Weitere_BatBase, False)
                        oButtonDropdown.TabStop = False

                        oMenuStrip = New ContextMenuStrip

                        oMenuStrip.Name = "Mnu_WeitereStammdatenBatBase"

                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_BatBase_Biotoptypen.ToString, "Biotoptypen", eMenuConstants.Stammdaten_BatBase_Biotoptypen, Nothing, "Biotoptypen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_BirdBases.ToString, "Beringungszentralen", eMenuConstants.Stammdaten_BirdBases, Nothing, "Beringungszentralen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                        oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Stammdaten_BirdBase_RingFarbe.ToString, "Ringfarben", eMenuConstants.Stammdaten_BirdBase_RingFarbe, Nothing, "Ringfarben", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                        oButtonDropdown.ContextMenuStrip = oMenuStrip

                        _KryptonDropButtons.Add(eMenuConstants.Stammdaten_Weitere_BatBase.ToString, oButtonDropdown)
                End Select
            Case eModule.Eingabe

                ' Seven drop buttons follow, one per species group. The tooltips name Strg+1 to
                ' Strg+7 in the same order used on the Gruppenansicht page.
                tlpPage.RowCount = 8

                ' The final True argument is passed for every species-group drop button on this
                ' page and on the group page. All other drop buttons in this method pass False.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Amphibien).ToString, "Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AmphibianReptile_16x16), eMenuConstants.Eingabe_Amphibien, True)
                oButtonDropdown.TabStop = False
                ' The tooltip is built from the button text, so it follows the caption. The
                ' shortcut itself is not bound here.
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+1)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Amphibien"

                ' The first entry uses the button's own menu constant, and the specific groups
                ' follow after the separator.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Amphibien.ToString, "Alle Amphibien/Reptilien", eMenuConstants.Eingabe_Amphibien, Nothing, "Alle Amphibien/Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Name and tag come straight from eSpecialArtenGroup without ToString. A VB string
                ' conversion of an enum yields its number, so these items are named by number
                ' while the eMenuConstants items are named by member name. Menu_Clicked therefore
                ' receives values from both enums.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Amphibien, "Amphibien", eSpecialArtenGroup.SpezArtGroup_Amphibien, Nothing, "Amphibien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Reptilien, "Reptilien", eSpecialArtenGroup.SpezArtGroup_Reptilien, Nothing, "Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                ' Each species group has its own "Weitere Artengruppen" constant, from 1 for
                ' amphibians/reptiles through 7 for fungi, so the seven entries stay
                ' distinguishable.
                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere1.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere1, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Fische).ToString, "Fische", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fish), eMenuConstants.Eingabe_Fische, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+2)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Fische"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Fische.ToString, "Alle Fische", eMenuConstants.Eingabe_Fische, Nothing, "Alle Fische", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere2.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere2, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Saeugetiere).ToString, "Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Mammals_16x16), eMenuConstants.Eingabe_Saeugetiere, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+3)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Saeugetiere"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Saeugetiere.ToString, "Alle Säugetiere", eMenuConstants.Eingabe_Saeugetiere, Nothing, "Alle Säugetiere", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Fledermaeuse, "Fledermäuse", eSpecialArtenGroup.SpezArtGroup_Fledermaeuse, Nothing, "Fledermäuse", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere3.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere3, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Voegel).ToString, "Vögel", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Birds_16x16), eMenuConstants.Eingabe_Voegel, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+4)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Voegel"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Voegel.ToString, "Alle Vögel", eMenuConstants.Eingabe_Voegel, Nothing, "Alle Vögel", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere4.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere4, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Wirbellose).ToString, "Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Invertebrate_16x16), eMenuConstants.Eingabe_Wirbellose, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+5)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Wirbellose"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Wirbellose.ToString, "Alle wirbellosen Arten", eMenuConstants.Eingabe_Wirbellose, Nothing, "Alle wirbellosen Arten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Heuschrecken, "Heuschrecken", eSpecialArtenGroup.SpezArtGroup_Heuschrecken, Nothing, "Heuschrecken", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Kaefer, "Käfer", eSpecialArtenGroup.SpezArtGroup_Kaefer, Nothing, "Käfer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Libellen, "Libellen", eSpecialArtenGroup.SpezArtGroup_Libellen, Nothing, "Libellen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Mollusken, "Mollusken (Muscheln/Schnecken)", eSpecialArtenGroup.SpezArtGroup_Mollusken, Nothing, "Mollusken (Muscheln/Schnecken)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Schmetterlinge, "Schmetterlinge", eSpecialArtenGroup.SpezArtGroup_Schmetterlinge, Nothing, "Schmetterlinge", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere5.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere5, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Pflanzen).ToString, "Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plants_16x16), eMenuConstants.Eingabe_Pflanzen, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+6)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Pflanzen"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Pflanzen.ToString, "Alle Pflanzen", eMenuConstants.Eingabe_Pflanzen, Nothing, "Alle Pflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Algen, "Algen", eSpecialArtenGroup.SpezArtGroup_Algen, Nothing, "Algen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_FarnSamen, "Farn- und Samenpflanzen", eSpecialArtenGroup.SpezArtGroup_FarnSamen, Nothing, "Farn- und Samenpflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Moose, "Moose", eSpecialArtenGroup.SpezArtGroup_Moose, Nothing, "Moose", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere6.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere6, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Pilze).ToString, "Pilze", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fungi_16x16), eMenuConstants.Eingabe_Pilze, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+7)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Eingabe_New_Pilze"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Pilze.ToString, "Alle Pilze", eMenuConstants.Eingabe_Pilze, Nothing, "Alle Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Flechten, "Flechten", eSpecialArtenGroup.SpezArtGroup_Flechten, Nothing, "Flechten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Pilze, "Pilze", eSpecialArtenGroup.SpezArtGroup_Pilze, Nothing, "Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere7.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere7, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

            ' Same seven drop buttons and menus as the Eingabe page, preceded by a bold "Neue
            ' Gruppenbeobachtung" button. The menus use the Mnu_Gruppe_ prefix, but the controls
            ' keep the cmd_Page_Eingabe_ prefix, so the buttons on both pages carry identical
            ' names.
            Case eModule.Gruppenansicht
                tlpPage.RowCount = 9

                ' The group-sighting button also uses the amphibian/reptile icon.
                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_GroupSighting).ToString, "Neue Gruppenbeobachtung", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AmphibianReptile_16x16), eMenuConstants.Eingabe_GroupSighting)
                oButton.TabStop = False
                ' Creates a new bold Font from the button's current font; all other buttons keep
                ' their default font.
                oButton.Font = New Font(oButton.Font, FontStyle.Bold)

                ' Strg+8 continues the numbering after the seven species groups.
                oToolTip.SetToolTip(oButton, oButton.Text & " (Strg+8)")

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Amphibien).ToString, "Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AmphibianReptile_16x16), eMenuConstants.Eingabe_Amphibien, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+1)")

                oMenuStrip = New ContextMenuStrip

                ' The strip names differ from the Eingabe page's Mnu_Eingabe_ names, so the two
                ' pages' menus can be told apart by name even though their buttons cannot.
                oMenuStrip.Name = "Mnu_Gruppe_New_Amphibien"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Amphibien.ToString, "Alle Amphibien/Reptilien", eMenuConstants.Eingabe_Amphibien, Nothing, "Alle Amphibien/Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Amphibien, "Amphibien", eSpecialArtenGroup.SpezArtGroup_Amphibien, Nothing, "Amphibien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Reptilien, "Reptilien", eSpecialArtenGroup.SpezArtGroup_Reptilien, Nothing, "Reptilien", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere1.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere1, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Fische).ToString, "Fische", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fish), eMenuConstants.Eingabe_Fische, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+2)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Fische"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Fische.ToString, "Alle Fische", eMenuConstants.Eingabe_Fische, Nothing, "Alle Fische", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere2.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere2, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Saeugetiere).ToString, "Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Mammals_16x16), eMenuConstants.Eingabe_Saeugetiere, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+3)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Saeugetiere"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Saeugetiere.ToString, "Alle Säugetiere", eMenuConstants.Eingabe_Saeugetiere, Nothing, "Alle Säugetiere", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Fledermaeuse, "Fledermäuse", eSpecialArtenGroup.SpezArtGroup_Fledermaeuse, Nothing, "Fledermäuse", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere3.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere3, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Voegel).ToString, "Vögel", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Birds_16x16), eMenuConstants.Eingabe_Voegel, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+4)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Voegel"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Voegel.ToString, "Alle Vögel", eMenuConstants.Eingabe_Voegel, Nothing, "Alle Vögel", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere4.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere4, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Wirbellose).ToString, "Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Invertebrate_16x16), eMenuConstants.Eingabe_Wirbellose, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+5)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Wirbellose"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Wirbellose.ToString, "Alle wirbellosen Arten", eMenuConstants.Eingabe_Wirbellose, Nothing, "Alle wirbellosen Arten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Heuschrecken, "Heuschrecken", eSpecialArtenGroup.SpezArtGroup_Heuschrecken, Nothing, "Heuschrecken", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Kaefer, "Käfer", eSpecialArtenGroup.SpezArtGroup_Kaefer, Nothing, "Käfer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Libellen, "Libellen", eSpecialArtenGroup.SpezArtGroup_Libellen, Nothing, "Libellen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Mollusken, "Mollusken (Muscheln/Schnecken)", eSpecialArtenGroup.SpezArtGroup_Mollusken, Nothing, "Mollusken (Muscheln/Schnecken)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Schmetterlinge, "Schmetterlinge", eSpecialArtenGroup.SpezArtGroup_Schmetterlinge, Nothing, "Schmetterlinge", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere5.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere5, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Pflanzen).ToString, "Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plants_16x16), eMenuConstants.Eingabe_Pflanzen, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+6)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Pflanzen"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Pflanzen.ToString, "Alle Pflanzen", eMenuConstants.Eingabe_Pflanzen, Nothing, "Alle Pflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Algen, "Algen", eSpecialArtenGroup.SpezArtGroup_Algen, Nothing, "Algen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_FarnSamen, "Farn- und Samenpflanzen", eSpecialArtenGroup.SpezArtGroup_FarnSamen, Nothing, "Farn- und Samenpflanzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Moose, "Moose", eSpecialArtenGroup.SpezArtGroup_Moose, Nothing, "Moose", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere6.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere6, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_Eingabe_" & CInt(eMenuConstants.Eingabe_Pilze).ToString, "Pilze", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fungi_16x16), eMenuConstants.Eingabe_Pilze, True)
                oButtonDropdown.TabStop = False
                oToolTip.SetToolTip(oButtonDropdown, oButtonDropdown.Text & " (Strg+7)")

                oMenuStrip = New ContextMenuStrip

                oMenuStrip.Name = "Mnu_Gruppe_New_Pilze"

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_Pilze.ToString, "Alle Pilze", eMenuConstants.Eingabe_Pilze, Nothing, "Alle Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Flechten, "Flechten", eSpecialArtenGroup.SpezArtGroup_Flechten, Nothing, "Flechten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                oclsControls.AddToolStripMenuItem(oMenuStrip, eSpecialArtenGroup.SpezArtGroup_Pilze, "Pilze", eSpecialArtenGroup.SpezArtGroup_Pilze, Nothing, "Pilze", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oclsControls.AddToolStripSeparator(oMenuStrip, "", Nothing)

                oclsControls.AddToolStripMenuItem(oMenuStrip, eMenuConstants.Eingabe_ArtengruppenWeitere7.ToString, "Weitere Artengruppen", eMenuConstants.Eingabe_ArtengruppenWeitere7, Nothing, "Weitere Artengruppen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                oButtonDropdown.ContextMenuStrip = oMenuStrip

            Case eModule.Liste
                tlpPage.RowCount = 4
                ' From here on the pages switch off AutoScroll and repeat the CellBorderStyle
                ' already set at the top.
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Liste_" & CInt(eMenuConstants.Liste_LastEingab).ToString, "Zuletzt erfasste Beobachtungen", Nothing, eMenuConstants.Liste_LastEingab)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Zeigt die zuletzt eingegebenen Beobachtungen an.")

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Liste_" & CInt(eMenuConstants.Liste_LastImport).ToString, "Zuletzt importierte Beobachtungen", Nothing, eMenuConstants.Liste_LastImport)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Zeigt die zuletzt importierten Beobachtungen an.")

                ' This is a numeric comparison on the enum. Every app type declared with a larger
                ' value than Artenerfassung gets the header and the extra buttons, so reordering
                ' or renumbering eAppType changes which users see them.
                If _App.Version.AppType > eAppType.Artenerfassung Then

                    ' The header is given Panel, not tlpPage, as its parent argument.
                    oHeader = Control_Create_KryptonHeader(Panel, "cmd_Page_Liste_Header2", "Beobachtungen anzeigen", "cmd_Page_Liste_Header2", 75)
                    oHeader.TabStop = False

                    ' This is the width of the whole bar, not the FixedWidth - 2 cap used for the
                    ' page.
                    oHeader.Width = Width
                    oHeader.Margin = New Padding(1, 0, 1, 0)

                    ' Only the app types that pass the check above get these buttons; the others
                    ' keep just the two list buttons.
                    Control_Create_ShortcutBarButtons(tlpPage)

                End If
            Case eModule.Karte
                tlpPage.RowCount = 1
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' IsForWebTileMap is set only after Control_Create_MapLayers returns. Anything
                ' inside that call which reads the flag still sees the value it had before this
                ' call.
                Control_Create_MapLayers(tlpPage, _MapLayersKarte)

                _MapLayersKarte.IsForWebTileMap = False

            Case eModule.WebTileKarte
                tlpPage.RowCount = 1
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None


                ' Same order as the Karte page: the layers are created first and the flag is set
                ' to True afterwards.
                Control_Create_MapLayers(tlpPage, _MapLayersWebTileKarte)

                _MapLayersWebTileKarte.IsForWebTileMap = True
            Case eModule.BatBase

                tlpPage.RowCount = 6
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.BatBase_New_Ring).ToString, "Neue Beringung", Nothing, eMenuConstants.BatBase_New_Ring)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Erstellt eine neue Beringung.")

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.BatBase_New_Refound).ToString, "Neuer Wiederfund", Nothing, eMenuConstants.BatBase_New_Refound)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Erstellt zur aktuellen Beringung einen neuen Wiederfund.")

                ' No menu is attached to either action drop button in this method.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.BatBase_Ring_MnuAktion).ToString, "Aktionen Beringung", Nothing, eMenuConstants.BatBase_Ring_MnuAktion, False)
                oToolTip.SetToolTip(oButtonDropdown, "Zeigt das Kontextmenü für Aktionen zur Beringung an.")
                oButtonDropdown.TabStop = False

                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.BatBase_Refound_MnuAktion).ToString, "Aktionen Wiederfund", Nothing, eMenuConstants.BatBase_Refound_MnuAktion, False)
                oToolTip.SetToolTip(oButtonDropdown, "Zeigt das Kontextmenü für Aktionen zum ausgewählten Wiederfund an.")
                oButtonDropdown.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BatBase_" & CInt(eMenuConstants.BatBase_BelegShowhide).ToString, "Literaturzitate anzeigen", Nothing, eMenuConstants.BatBase_BelegShowhide)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Zeigt die Literaturzitate zur aktuellen Beringung an.")

            Case eModule.BirdBase

                tlpPage.RowCount = 7
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BirdBase_" & CInt(eMenuConstants.BirdBase_New_Ring).ToString, "Neue Beringung", Nothing, eMenuConstants.BirdBase_New_Ring)
                oButton.TabStop = False
                ' F3, F7, F4 and F8 appear only in these tooltips; no key is bound in this method.
                oToolTip.SetToolTip(oButton, "Legt eine neue Beringung an (F3).")

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BirdBase_" & CInt(eMenuConstants.BirdBase_New_Ring_ShowOthers).ToString, "Neue Beringung (Ausland)", Nothing, eMenuConstants.BirdBase_New_Ring_ShowOthers)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Legt eine neue Beringung (Ausland) an (F7).")
                ' Hidden rather than omitted when the user lacks AllowEditBirdBaseOrte, so the
                ' button still exists and keeps its place among the page's controls.
                oButton.Visible = _App.UserRights.AllowEditBirdBaseOrte

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BirdBase_" & CInt(eMenuConstants.BirdBase_New_Refound).ToString, "Neuer Wiederfund", Nothing, eMenuConstants.BirdBase_New_Refound)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Legt einen neuen Wiederfund an (F4).")

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_BirdBase_" & CInt(eMenuConstants.BirdBase_New_Refound_ShowOthers).ToString, "Neuer Wiederfund (Ausland)", Nothing, eMenuConstants.BirdBase_New_Refound_ShowOthers)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Legt einen neuen Wiederfund (Ausland) an (F8).")
                oButton.Visible = _App.UserRights.AllowEditBirdBaseOrte

                oButton.TabStop = False

            Case eModule.Erweiterungen
                ' Eight buttons are placed on nine preset rows.
                tlpPage.RowCount = 9
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.Erweiterungen_Biber).ToString, "Biber", Nothing, eMenuConstants.Erweiterungen_Biber)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.Erweiterungen_Fischartenkartierung).ToString, "Fischartenkataster", Nothing, eMenuConstants.Erweiterungen_Fischartenkartierung)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.Erweiterungen_Fischotter).ToString, "Fischotter", Nothing, eMenuConstants.Erweiterungen_Fischotter)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.Erweiterungen_Fledermaus).ToString, "Fledermäuse", Nothing, eMenuConstants.Erweiterungen_Fledermaus)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.Erweiterungen_Gewoelle).ToString, "Gewölle", Nothing, eMenuConstants.Erweiterungen_Gewoelle)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.Erweiterungen_Grossvoegel).ToString, "Großvögel", Nothing, eMenuConstants.Erweiterungen_Grossvoegel)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.Erweiterungen_Haselmaus).ToString, "Haselmäuse", Nothing, eMenuConstants.Erweiterungen_Haselmaus)
                oButton.TabStop = False

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Erweiterungen_" & CInt(eMenuConstants.Erweiterungen_AlleBeobachtungen).ToString, "Alle Beobachtungen", Nothing, eMenuConstants.Erweiterungen_AlleBeobachtungen)
                oButton.TabStop = False

            Case eModule.MonitoringWolf
                tlpPage.RowCount = 2
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' No menu is attached to this drop button in this method.
                oButtonDropdown = Control_Create_KryptonDropButton(tlpPage, "cmd_Page_MonitoringWolf_" & CInt(eMenuConstants.MonitoringWolf_Neu).ToString, "Neue Beobachtung", Nothing, eMenuConstants.MonitoringWolf_Neu, False)
                oButtonDropdown.TabStop = False

            Case eModule.Fischkataster

                tlpPage.RowCount = 2
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Fischkataster_" & CInt(eMenuConstants.Fischkataster_Neu).ToString, "Neues Fangprotokoll", Nothing, eMenuConstants.Fischkataster_Neu)
                oButton.TabStop = False
                oToolTip.SetToolTip(oButton, "Legt ein neues Fangprotokoll an.")


            Case eModule.Auswertung
                tlpPage.RowCount = 2
                tlpPage.AutoScroll = False
                tlpPage.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                oButton = Control_Create_KryptonButton(tlpPage, "cmd_Page_Auswertung_" & CInt(eMenuConstants.Auswertung_Save_Print).ToString, "Auswertung speichern", Nothing, eMenuConstants.Auswertung_Save_Print)
                oButton.TabStop = False

        End Select

        ' Resumes the layout suspended at the start once all controls are in place. The page is
        ' added to Panel only after this.
        tlpPage.ResumeLayout()

        Panel.Controls.Add(tlpPage)
        ' Set for every module, after the page has been added.
        Panel.Dock = DockStyle.Fill
    End Sub

End Class

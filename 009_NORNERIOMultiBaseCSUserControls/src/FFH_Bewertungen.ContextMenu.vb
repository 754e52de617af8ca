' Builds the five right-click menus of this control: map, edit, observation, assessment list and
' overall-assessment list. Each menu is a new ContextMenuStrip that gets the same visual settings
' and is then filled through _App.NetObjects.Controls.AddToolStripMenuItem. Every item routes its
' click to the single handler Menu_Clicked. Each item is keyed by a cCMenu_ constant, passed both
' as its name string through ToString and as a separate argument. Only the two list menus are
' attached to controls here, to DataGrid_Bewertungen and DataGrid_Gesamtbewertung, so
' ContextMenu_Init must run after both grids exist; the other three menus are only built and
' stored in their fields.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class FFH_Bewertungen
    Inherits UserControl

#Region "Kontextmenüs"

    ' set aside: declared WithEvents in FFH_Bewertungen.Controls.Designer.vb (its Opening handlers need that): Private Property _ContextMenu_Map As ContextMenuStrip

    ' set aside: declared WithEvents in FFH_Bewertungen.Controls.Designer.vb (its Opening handlers need that): Private Property _ContextMenu_Edit As ContextMenuStrip

    ' set aside: declared WithEvents in FFH_Bewertungen.Controls.Designer.vb (its Opening handlers need that): Private Property _ContextMenu_Beobachtung As ContextMenuStrip

    ' set aside: declared WithEvents in FFH_Bewertungen.Controls.Designer.vb (its Opening handlers need that): Private Property _ContextMenu_List As ContextMenuStrip

    ' set aside: declared WithEvents in FFH_Bewertungen.Controls.Designer.vb (its Opening handlers need that): Private Property _ContextMenu_List_Gesamtbewertung As ContextMenuStrip

    Private Sub ContextMenu_Init()

        'Construct ContextMenu for Karte
        '--------------------------------------------------------------------------------------------------------------------------
        _ContextMenu_Map = New ContextMenuStrip
        ' Holds the value returned by AddToolStripMenuItem when an item needs children of its own;
        ' it is used for the two Beibeobachtung parents in the observation menu.
        Dim oMenuItem As ToolStripMenuItem
        ' Every strip is created and assigned to its field before any item is added, because the
        ' helper calls below add items to the strip instance held in that field.
        With _ContextMenu_Map
            .Items.Clear()
            .DropShadowEnabled = True
            ' All five menus share these settings: table layout, a drop shadow, a margin reserved
            ' for icons, and tooltips shown from each item's tooltip argument.
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The map menu has two items, one for the Untersuchungsgebiet (UG) and one for the
        ' Teilgebiet (TG). Both use the same polygon icon, so only their text and their constant
        ' tell them apart.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Map, cCMenu_Map_UG.ToString, "Untersuchungsgebiet anzeigen",
                              cCMenu_Map_UG, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Polygon_erfassen_16x16),
                              "Untersuchungsgebiet anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' This is the Teilgebiet counterpart of the item above. It is built identically apart from
        ' its constant and texts.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Map, cCMenu_Map_TG.ToString, "Teilgebiet anzeigen",
                              cCMenu_Map_TG, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Polygon_erfassen_16x16),
                              "Teilgebiet anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The edit menu mirrors the map menu in shape: one UG item and one TG item that share the
        ' properties icon.
        _ContextMenu_Edit = New ContextMenuStrip
        With _ContextMenu_Edit
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The arguments follow the same order as in every other call: target, name string, text,
        ' constant, image, tooltip, display style, click handler and shortcut (Keys.None means no
        ' shortcut).
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Edit, cCMenu_Edit_UG.ToString, "Untersuchungsgebiet bearbeiten",
                              cCMenu_Edit_UG, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigenschaften_16x16),
                              "Untersuchungsgebiet bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Edit, cCMenu_Edit_TG.ToString, "Teilgebiet bearbeiten",
                              cCMenu_Edit_TG, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigenschaften_16x16),
                              "Teilgebiet bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The observation menu holds two parallel blocks, UG items first and TG items after the
        ' separator. Each block has a plain observation, a negative record (Negativnachweis), an
        ' unmapped species (nicht kartierte Art) and a Beibeobachtung parent with seven category
        ' children.
        _ContextMenu_Beobachtung = New ContextMenuStrip
        With _ContextMenu_Beobachtung
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' This is the first item of the UG block. The next two UG items differ only in their
        ' constant and texts.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_UG_FFH.ToString, "Beobachtung zum Untersuchungsgebiet erfassen",
                              cCMenu_AddBeobachtung_UG_FFH, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigenschaften_16x16),
                              "Beobachtung zum Untersuchungsgebiet erfassen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_UG_FFH_Negativnachweis.ToString, "Negativnachweis zum Untersuchungsgebiet erfassen",
                              cCMenu_AddBeobachtung_UG_FFH_Negativnachweis, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigenschaften_16x16),
                              "Negativnachweis zum Untersuchungsgebiet erfassen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_UG_FFH_NichtKartiert.ToString, "Nicht kartierte Art zum Untersuchungsgebiet erfassen",
                              cCMenu_AddBeobachtung_UG_FFH_NichtKartiert, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigenschaften_16x16),
                              "Nicht kartierte Art zum Untersuchungsgebiet erfassen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The returned item is kept because the category entries below are added to it rather than
        ' to the strip, which makes it a submenu. The parent still has its own constant and is
        ' wired to Menu_Clicked as well.
        oMenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_UG_Beibeobachtung.ToString, "Beibeobachtung zum Untersuchungsgebiet erfassen",
                                   cCMenu_AddBeobachtung_UG_Beibeobachtung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Biotope_16x16),
                                   "Beibeobachtung zum Untersuchungsgebiet erfassen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Categories 1 to 7 follow the display order Amphibien/Reptilien, Fische, Säugetiere,
        ' Vögel, Wirbellose, Pflanzen, Pilze. Unlike the top-level items, these use ImageAndText,
        ' so each category shows its own icon.
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_1.ToString, "Amphibien/Reptilien",
                              cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_1,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_3_16x16),
                              "Amphibien/Reptilien als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' This is category 2. The number in the constant's name matches its position in the
        ' submenu.
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_2.ToString, "Fische",
                              cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_2,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_4_16x16),
                              "Fische als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_3.ToString, "Säugetiere",
                              cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_3,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_6_16x16),
                              "Säugetiere als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_4.ToString, "Vögel",
                              cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_4,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_8_16x16),
                              "Vögel als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' This is category 5, the fifth of seven children added to the UG Beibeobachtung parent.
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_5.ToString, "Wirbellose",
                              cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_5,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_11_16x16),
                              "Wirbellose als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_6.ToString, "Pflanzen",
                              cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_6,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_12_16x16),
                              "Pflanzen als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' Category 7 is the last child of the UG submenu. The TG submenu repeats all seven with TG
        ' constants and the same icons.
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_7.ToString, "Pilze",
                              cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_7,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_13_16x16),
                              "Pilze als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' The separator splits the UG block from the TG block in the same strip.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Beobachtung, "", Nothing)
        ' The TG block repeats the UG block item for item and keeps the same order, icons and
        ' display styles. Keeping both blocks aligned means a change to one half needs the
        ' matching change in the other.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_TG_FFH.ToString, "Beobachtung zum Teilgebiet hinzufügen",
                              cCMenu_AddBeobachtung_TG_FFH, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigenschaften_16x16),
                              "Beobachtung zum Teilgebiet hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_TG_FFH_Negativnachweis.ToString, "Negativnachweis zum Teilgebiet erfassen",
                              cCMenu_AddBeobachtung_TG_FFH_Negativnachweis, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigenschaften_16x16),
                              "Negativnachweis zum Teilgebiet erfassen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_TG_FFH_NichtKartiert.ToString, "Nicht kartierte Art zum Teilgebiet erfassen",
                              cCMenu_AddBeobachtung_TG_FFH_NichtKartiert, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigenschaften_16x16),
                              "Nicht kartierte Art zum Teilgebiet erfassen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Reassigning oMenuItem does not affect the UG parent, which is already part of the strip;
        ' from here on the variable refers to the TG parent.
        oMenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beobachtung, cCMenu_AddBeobachtung_TG_Beibeobachtung.ToString, "Beibeobachtung zum Teilgebiet erfassen",
                                   cCMenu_AddBeobachtung_TG_Beibeobachtung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Biotope_16x16),
                                   "Beibeobachtung zum Teilgebiet erfassen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The TG categories use _TG_ constants, so the click handler receives a key that differs
        ' from the matching UG category even though the text and icon are the same.
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_1.ToString, "Amphibien/Reptilien",
                              cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_1,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_3_16x16),
                              "Amphibien/Reptilien als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_2.ToString, "Fische",
                              cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_2,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_4_16x16),
                              "Fische als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_3.ToString, "Säugetiere",
                              cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_3,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_6_16x16),
                              "Säugetiere als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_4.ToString, "Vögel",
                              cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_4,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_8_16x16),
                              "Vögel als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_5.ToString, "Wirbellose",
                              cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_5,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_11_16x16),
                              "Wirbellose als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_6.ToString, "Pflanzen",
                              cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_6,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_12_16x16),
                              "Pflanzen als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' This is the last TG category and the last item of the observation menu.
        _App.NetObjects.Controls.AddToolStripMenuItem(oMenuItem, cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_7.ToString, "Pilze",
                              cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_7,
                              _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verbreitung_13_16x16),
                              "Pilze als Beibeobachtung erfassen",
                              ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        'Construct ContextMenu for Liste
        '--------------------------------------------------------------------------------------------------------------------------
        _ContextMenu_List = New ContextMenuStrip
        ' The list menu holds the per-criterion (Merkmal) actions on the assessment grid: edit the
        ' justification, edit the remark, two info views, the change log and delete.
        With _ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The visible text is shorter than the tooltip, which specifies that the justification
        ' belongs to the expert (gutachterliche) assessment.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Edit_Gutachterlich_Begruendung.ToString, "Begründung bearbeiten",
                              cCMenu_List_Edit_Gutachterlich_Begruendung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.OpenDocument_16x16),
                              "Begründung für gutachterliche Bewertung bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Edit_Bemerkung.ToString, "Bemerkung bearbeiten",
                              cCMenu_List_Edit_Bemerkung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Bemerkung_16x16),
                              "Bemerkung bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Nothing is passed as the image, so this item and the next show no icon and use the Text
        ' display style.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Show_ParameterInfos.ToString, "Merkmalsinformationen anzeigen",
                              cCMenu_List_Show_ParameterInfos, Nothing, "Merkmalsinformationen anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Show_ParameterBewertungsInfo.ToString, "Bewertungsinformationen anzeigen",
                              cCMenu_List_Show_ParameterBewertungsInfo, Nothing, "Bewertungsinformationen anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' This item opens the change log for the selected criterion and is shown with an icon.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Show_Logs.ToString, "Änderungsprotokoll für das Merkmal anzeigen",
                              cCMenu_List_Show_Logs, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Firmeninformation_16x16),
                              "Änderungsprotokoll für das Merkmal anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' The delete item is added last, so it appears at the bottom of the list menu after all
        ' the non-destructive actions.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Delete_Bewertung.ToString, "Daten zum Merkmal löschen",
                              cCMenu_List_Delete_Bewertung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete),
                              "Daten zum Merkmal löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Setting the grid's ContextMenuStrip property makes WinForms open this menu on a
        ' right-click over DataGrid_Bewertungen without any explicit show call.
        DataGrid_Bewertungen.ContextMenuStrip = _ContextMenu_List

        ' The overall-assessment grid gets a separate, smaller menu built with the same settings
        ' as the others.
        _ContextMenu_List_Gesamtbewertung = New ContextMenuStrip
        With _ContextMenu_List_Gesamtbewertung
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The text and icon match the first list-menu item, but the constant is the
        ' _Gesamtbewertung_ one, so Menu_Clicked can tell which grid the request came from.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List_Gesamtbewertung, cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung.ToString, "Begründung bearbeiten",
                              cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.OpenDocument_16x16),
                              "Begründung für gutachterliche Bewertung bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Attaching this strip makes it the right-click menu of DataGrid_Gesamtbewertung, in the
        ' same way as the list menu on the other grid.
        DataGrid_Gesamtbewertung.ContextMenuStrip = _ContextMenu_List_Gesamtbewertung

    End Sub
#End Region

End Class

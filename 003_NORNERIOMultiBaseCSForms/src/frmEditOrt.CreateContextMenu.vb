' Builds the form's six right-click menus: five date menus with the entries Heute, Kalender and
' Datum löschen, and one species menu with select and delete entries. Each menu gets the same four
' display settings and is then filled through AddToolStripMenuItem. That call receives the menu,
' the name, the caption, the numeric ID, Nothing, a tooltip text, text-only display, Menu_Clicked
' as the handler and no shortcut key. Finally each menu is assigned to its input field's
' ContextMenuInt, so the field opens that menu.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls

Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ' MENÜ FELDER

    ''' <summary>
    ''' Builds the six context menus and attaches them to their input fields. The _ContextMenu_* fields
    ''' are created with the form; _App must be set before this runs.
    ''' </summary>
    Private Sub CreateContextMenu()
        ' Kontextmenü erstellen

        With _ContextMenu_Datum_Ab
            ' Clearing first makes repeated calls rebuild each menu instead of appending a second
            ' set of the same entries.
            .Items.Clear()
            ' These four settings are repeated in all six blocks. A change meant for every menu
            ' has to be made in each block, or the menus will no longer look alike.
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            ' Without this setting the tooltip texts passed to the entries would not be shown when
            ' hovering.
            .ShowItemToolTips = True
        End With
        ' The numeric ID serves both as the item name (cMenu_Datum_Heute_Ab.ToString() gives
        ' "3001") and as the value passed to Menu_Clicked. All items in all six menus share that
        ' one handler, so the IDs are what tell the entries apart.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Ab, cMenu_Datum_Heute_Ab.ToString(), "Heute", cMenu_Datum_Heute_Ab, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Only this entry's tooltip ends in "...". Its caption stays plain.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Ab, cMenu_Datum_Calender_Ab.ToString(), "Kalender", cMenu_Datum_Calender_Ab, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Ab, cMenu_Datum_Delete_Ab.ToString(), "Datum löschen", cMenu_Datum_Delete_Ab, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The field is linked only after all three entries exist. Each field gets its own menu
        ' object, so building a menu fills only that field's menu.
        txtGueltigAb.ContextMenuInt = _ContextMenu_Datum_Ab

        ' Mirrors the Ab menu but uses the Bis IDs. Reusing the Ab constants here would make
        ' Menu_Clicked unable to tell which of the two fields was clicked.
        With _ContextMenu_Datum_Bis
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Entries appear top to bottom in the order of these calls, so moving a call reorders the
        ' menu.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Bis, cMenu_Datum_Heute_Bis.ToString(), "Heute", cMenu_Datum_Heute_Bis, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Bis, cMenu_Datum_Calender_Bis.ToString(), "Kalender", cMenu_Datum_Calender_Bis, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Bis, cMenu_Datum_Delete_Bis.ToString(), "Datum löschen", cMenu_Datum_Delete_Bis, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Once assigned, a right-click in txtGueltigBis opens this menu rather than the Ab menu
        ' built above.
        txtGueltigBis.ContextMenuInt = _ContextMenu_Datum_Bis

        ' This menu is named Habitat but is attached to txtDatum below. The Habitat-suffixed IDs
        ' are what Menu_Clicked sees.
        With _ContextMenu_Datum_Habitat
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Captions and tooltips match the other date menus word for word. Only the IDs differ.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Habitat, cMenu_Datum_Heute_Habitat.ToString(), "Heute", cMenu_Datum_Heute_Habitat, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Habitat, cMenu_Datum_Calender_Habitat.ToString(), "Kalender", cMenu_Datum_Calender_Habitat, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Habitat, cMenu_Datum_Delete_Habitat.ToString(), "Datum löschen", cMenu_Datum_Delete_Habitat, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Attaching the menu here links txtDatum to the three Habitat IDs.
        txtDatum.ContextMenuInt = _ContextMenu_Datum_Habitat

        ' Uses the same styling as the date menus even though it holds only two entries.
        With _ContextMenu_Art_Habitat
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' This is the only menu whose first entry is a selection dialog rather than Heute.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art_Habitat, cMenu_Art_Habitat_Select.ToString(), "Art auswählen", cMenu_Art_Habitat_Select, Nothing, "Art auswählen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The delete entry uses its own ID, separate from the date-delete IDs, so the handler can
        ' clear the species field without touching any date.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art_Habitat, cMenu_Art_Habitat_Delete.ToString(), "Art löschen", cMenu_Art_Habitat_Delete, Nothing, "Art löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' The species field gets only select and clear entries. A Heute entry makes no sense for a
        ' species.
        txtArt.ContextMenuInt = _ContextMenu_Art_Habitat

        ' The Verlustzeitpunkt menu is built before the Ersatzzeitpunkt menu. The two are
        ' independent, so their order here does not matter.
        With _ContextMenu_Datum_Verlustzeitpunkt
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Same three-entry pattern as the other date menus, with Verlustzeitpunkt IDs.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Verlustzeitpunkt, cMenu_Datum_Heute_Verlustzeitpunkt.ToString(), "Heute", cMenu_Datum_Heute_Verlustzeitpunkt, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Verlustzeitpunkt, cMenu_Datum_Calender_Verlustzeitpunkt.ToString(), "Kalender", cMenu_Datum_Calender_Verlustzeitpunkt, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Verlustzeitpunkt, cMenu_Datum_Delete_Verlustzeitpunkt.ToString(), "Datum löschen", cMenu_Datum_Delete_Verlustzeitpunkt, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Links txtVerlustzeitpunkt to the Verlustzeitpunkt IDs, so its menu entries act on this
        ' field only.
        txtVerlustzeitpunkt.ContextMenuInt = _ContextMenu_Datum_Verlustzeitpunkt

        With _ContextMenu_Datum_Ersatzzeitpunkt
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The Ersatzzeitpunkt IDs keep these entries apart from the Verlustzeitpunkt entries,
        ' although captions and tooltips are identical.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Ersatzzeitpunkt, cMenu_Datum_Heute_Ersatzzeitpunkt.ToString(), "Heute", cMenu_Datum_Heute_Ersatzzeitpunkt, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Ersatzzeitpunkt, cMenu_Datum_Calender_Ersatzzeitpunkt.ToString(), "Kalender", cMenu_Datum_Calender_Ersatzzeitpunkt, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum_Ersatzzeitpunkt, cMenu_Datum_Delete_Ersatzzeitpunkt.ToString(), "Datum löschen", cMenu_Datum_Delete_Ersatzzeitpunkt, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' This is the last of the six assignments. A field whose ContextMenuInt is not set here
        ' gets no menu from this method.
        txtErsatzzeitpunkt.ContextMenuInt = _ContextMenu_Datum_Ersatzzeitpunkt

    End Sub

End Class

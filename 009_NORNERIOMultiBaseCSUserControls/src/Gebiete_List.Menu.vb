' Builds two context menus for the list, one for the filter-bar header and one for the grid rows,
' and sends every item's click to Menu_Clicked. Each item is created with its numeric ID and that
' ID's string form. The Opening handlers look items up by the string form to refresh their
' visible, enabled and checked states just before each menu appears. The other handlers turn grid
' events into this control's own events or calls, save the chosen columns, and draw a lock on
' protected records. ContextMenu_Init has to run before either menu opens, because the Opening
' handlers index items that only it creates.
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.RessourcenFiles

''' <summary>The context menus of the list (built by InitControl) and the grid, column selector and menu handlers.</summary>
Partial Public Class Gebiete_List

    ''' <summary>
    ''' IDs for the reload and export-status commands. Menu_Clicked picks its branch by value, so
    ''' each must differ from every other menu ID that handler dispatches on.
    ''' </summary>
    Private Const cCMenu_List_Reload_Items As Integer = 200074
    Private Const cCMenu_List_Change_Export_status_on As Integer = 200075
    Private Const cCMenu_List_Change_Export_status_off As Integer = 200076
    Private Const cCMenu_List_Reload_Neue_Beobachtungen As Integer = 200077

    Private Sub ContextMenu_Init()
        Dim Sub_ As ToolStripMenuItem
        ' The filter-bar menu is built and attached before the _IsContextMenuEnabled check below,
        ' so it exists even when the list menu is switched off.
        _ContextMenuFilterBar = New ContextMenuStrip With {.ShowImageMargin = True, .ShowItemToolTips = True}
        With _App.NetObjects.Controls
            .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_CountItems.ToString, "Ermittle Anzahl", cCMenu_FilterBar_CountItems, Nothing, "Ermittle Anzahl", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_ShowLastSQLStatement.ToString, "SQL-Statement anzeigen", cCMenu_FilterBar_ShowLastSQLStatement, Nothing, "SQL-Statement anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_SyntaxCheck.ToString, "Automatische Syntaxkorrektur", cCMenu_FilterBar_SyntaxCheck, Nothing, "Automatische Syntaxkorrektur", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _ContextMenuFilterBar.Items.Add(New ToolStripSeparator)
            .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_ClearFilter.ToString, "Filter löschen", cCMenu_FilterBar_ClearFilter, Nothing, "Filter löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_ResetFilter.ToString, "Filter entfernen", cCMenu_FilterBar_ResetFilter, Nothing, "Filter entfernen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _ContextMenuFilterBar.Items.Add(New ToolStripSeparator)
            .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_LoadSQLStatement.ToString, "SQL-Statement suchen", cCMenu_FilterBar_LoadSQLStatement, Nothing, "SQL-Statement suchen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_SaveSQLStatement.ToString, "SQL-Statement speichern", cCMenu_FilterBar_SaveSQLStatement, Nothing, "SQL-Statement speichern", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_ShowSQLStatements.ToString, "SQL-Statements bearbeiten", cCMenu_FilterBar_ShowSQLStatements, Nothing, "SQL-Statements bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' The font-size parent gets no click handler, so only its three children act.
            ' _ContextMenuFilterBar_Opening ticks the child that matches FilterBar.FontSize.
            Sub_ = .AddToolStripMenuItem(_ContextMenuFilterBar, cCMenu_FilterBar_FontSize.ToString, "Schriftgröße anpassen", cCMenu_FilterBar_FontSize, Nothing, "Schriftgröße anpassen", ToolStripItemDisplayStyle.Text)
            .AddToolStripMenuItem(Sub_, cCMenu_FilterBar_FontSize_Small.ToString, "Klein", cCMenu_FilterBar_FontSize_Small, Nothing, "Klein", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(Sub_, cCMenu_FilterBar_FontSize_Medium.ToString, "Mittel", cCMenu_FilterBar_FontSize_Medium, Nothing, "Mittel", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(Sub_, cCMenu_FilterBar_FontSize_Large.ToString, "Groß", cCMenu_FilterBar_FontSize_Large, Nothing, "Groß", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        End With
        FilterBar.ContextMenuHeader = _ContextMenuFilterBar

        ' With the list menu disabled, this method gives the grid no ContextMenuStrip and
        ' _ContextMenu is never created.
        If _IsContextMenuEnabled = False Then Exit Sub

        _ContextMenu = New ContextMenuStrip With {.ShowImageMargin = True, .ShowItemToolTips = True}
        ' Add chooses the ContextMenuStrip or submenu overload at runtime from the parent's type.
        ' It returns the new item, so that item can serve as the parent of nested entries. Any
        ' other parent type fails the CType.
        Dim Add = Function(Parent As Object, ID As Integer, Text As String) As ToolStripMenuItem
                      If TypeOf Parent Is ToolStripMenuItem Then Return _App.NetObjects.Controls.AddToolStripMenuItem(CType(Parent, ToolStripMenuItem), ID.ToString, Text, ID, Nothing, Text, ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
                      Return _App.NetObjects.Controls.AddToolStripMenuItem(CType(Parent, ContextMenuStrip), ID.ToString, Text, ID, Nothing, Text, ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
                  End Function
        ' Separators made through Sep get the ID as their name so _ContextMenu_Opening can find
        ' and hide them. Separators added directly are unnamed and never touched there.
        Dim Sep = Sub(Parent As ToolStripItemCollection, ID As Integer) Parent.Add(New ToolStripSeparator With {.Name = ID.ToString})
        Dim Menu As ToolStripMenuItem

        ' The filter entry and its named separator come first, so hiding both when the filter bar
        ' is off leaves no separator at the top of the menu.
        Add(_ContextMenu, cCMenu_List_SetFilter, "Nach diesem Wert filtern")
        Sep(_ContextMenu.Items, cCMenu_List_SetFilter_Seperator)
        Add(_ContextMenu, cCMenu_List_CopyValue, "Wert kopieren")
        Menu = Add(_ContextMenu, cCMenu_List_CopyKeyValues, "Schlüssel kopieren")
        Add(Menu, cCMenu_List_CopyKeyValues_GUID_Ort, "GUID_Ort")
        Add(Menu, cCMenu_List_CopyKeyValues_ID_Ort_FFH_BFN, "ID_Ort_FFH_BFN")
        _ContextMenu.Items.Add(New ToolStripSeparator)
        Add(_ContextMenu, cCMenu_List_EditOrt, "Ort bearbeiten...")
        Add(_ContextMenu, cCMenu_List_EditData, "Daten bearbeiten...")
        Add(_ContextMenu, cCMenu_List_Reload_Items, "Daten neu ermitteln")
        Add(_ContextMenu, cCMenu_List_Reload_Neue_Beobachtungen, "Neue Beobachtungen ermitteln")
        Add(_ContextMenu, cCMenu_List_DeleteOrt, "Ort löschen...")
        Add(_ContextMenu, cCMenu_List_ShowInTree, "Im Baum zeigen")
        Add(_ContextMenu, cCMenu_List_ShowInMap, "In Karte zeigen")
        Add(_ContextMenu, cCMenu_List_ShowInGMapMap, "In Übersichtskarte zeigen")
        Add(_ContextMenu, cCMenu_List_ShowInGMapMapWithChilds, "Mit Unterorten in Übersichtskarte zeigen")
        ' Submenu parents are created through Add and so also carry Menu_Clicked, but no Case
        ' there names these parent IDs, so clicking a parent by itself does nothing.
        Menu = Add(_ContextMenu, cCMenu_List_SubMenu_Ortstypen, "Ortstypen")
        Add(Menu, cCMenu_List_AddOrtstyp, "Ortstypen hinzufügen...")
        Add(Menu, cCMenu_List_EditOrtstyp, "Ortstypen bearbeiten...")
        Menu = Add(_ContextMenu, cCMenu_List_SubMenu_Geometrie, "Geometrie")
        Add(Menu, cCMenu_List_SetGeometrieByDigi, "Digitalisieren")
        Add(Menu, cCMenu_List_SetGeometrieByShape, "Aus Shapedatei...")
        Add(Menu, cCMenu_List_SetGeometrieByGPX, "Aus GPX-Datei...")
        Add(Menu, cCMenu_List_SetGeometrieByKML, "Aus KML-Datei...")
        Sep(Menu.DropDownItems, cCMenu_List_SubMenu_Geometrie_Seperator)
        Add(Menu, cCMenu_List_CopyGeometrie, "Geometrie kopieren")
        Add(Menu, cCMenu_List_CopyGeometrieWKT, "Geometrie als WKT kopieren")
        Add(Menu, cCMenu_List_CopyGeometryBase64String, "Geometrie als Base64 kopieren")
        Add(Menu, cCMenu_List_PasteGeometry, "Geometrie einfügen")
        Add(Menu, cCMenu_List_PasteGeometryWKT, "WKT-Geometrie einfügen...")
        Add(Menu, cCMenu_List_ClearGeometry, "Geometrie löschen")
        Menu = Add(_ContextMenu, cCMenu_List_EditFiles, "Dateien")
        Add(Menu, cCMenu_List_EditFilesAdd, "Dateien hinzufügen...")
        Add(Menu, cCMenu_List_EditFilesSelect, "Dateien auswählen...")
        Add(_ContextMenu, cCMenu_List_SpatialQuery, "Räumliche Abfrage...")
        Sep(_ContextMenu.Items, cCMenu_List_SpatialQuery_Seperator)
        Add(_ContextMenu, cCMenu_List_SearchBeobachtungen, "Beobachtungen suchen")
        Add(_ContextMenu, cCMenu_List_SearchBeobachtungenWithChilds, "Beobachtungen mit Unterorten suchen")
        Menu = Add(_ContextMenu, cCMenu_List_SubMenu_Export, "Export")
        Add(Menu, cCMenu_List_ExportExcel, "Liste speichern...")
        Add(Menu, cCMenu_List_ExportShapeFile, "Shapedatei...")
        Add(Menu, cCMenu_List_ExportGeopackage, "GeoPackage...")
        Add(Menu, cCMenu_List_ExportKMLFile, "KML-Datei...")
        Add(Menu, cCMenu_List_ExportGPXFile, "GPX-Datei...")
        Add(Menu, cCMenu_List_ExportFiles, "Dateien...")
        Menu = Add(_ContextMenu, cCMenu_List_SubMenu_ExportMarkierung, "Exportmarkierung")
        Add(Menu, cCMenu_List_AddForExport, "Markieren")
        Add(Menu, cCMenu_List_AddForExportWithChilds, "Mit Unterorten markieren")
        Add(Menu, cCMenu_List_RemoveForExport, "Markierung entfernen")
        Add(Menu, cCMenu_List_RemoveForExportWithChilds, "Markierung mit Unterorten entfernen")
        Add(Menu, cCMenu_List_ClearForExport, "Alle Markierungen entfernen")
        Add(Menu, cCMenu_List_Change_Export_status_on, "Export aktivieren")
        Add(Menu, cCMenu_List_Change_Export_status_off, "Export deaktivieren")
        Menu = Add(_ContextMenu, cCMenu_List_EditCloud, "Cloud")
        Add(Menu, cCMenu_List_EditCloud_Reset_Upload, "Upload zurücksetzen")
        Add(Menu, cCMenu_List_EditCloud_Reset_Download, "Download zurücksetzen")
        Menu = Add(_ContextMenu, cCMenu_List_Aenderungsschutz, "Änderungsschutz")
        Add(Menu, cCMenu_List_AenderungsschutzEin, "Einschalten")
        Add(Menu, cCMenu_List_AenderungsschutzAus, "Ausschalten")
        Menu = Add(_ContextMenu, cCMenu_List_Offiziell, "Offiziell")
        Add(Menu, cCMenu_List_OffiziellEin, "Einschalten")
        Add(Menu, cCMenu_List_OffiziellAus, "Ausschalten")
        GridGroupingControl.ContextMenuStrip = _ContextMenu
    End Sub

    Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        ' Read once and used for every top-level item below.
        Dim Selected As Boolean = NumSelected > 0
        _ContextMenu.Items(cCMenu_List_SetFilter.ToString).Visible = IsShowFilterBar
        _ContextMenu.Items(cCMenu_List_SetFilter_Seperator.ToString).Visible = IsShowFilterBar
        ' Clipboard.SetText rejects an empty string, so a blank cell disables the copy entry here
        ' instead of failing on click.
        _ContextMenu.Items(cCMenu_List_CopyValue.ToString).Enabled = GridGroupingControl.LastContextMenuValue <> ""
        ' Only top-level entries are visited and separators are skipped. SetFilter and CopyValue
        ' are excluded so the states set just above survive. Submenu children keep their state but
        ' cannot be reached while their parent is disabled.
        For Each Item As ToolStripItem In _ContextMenu.Items
            If TypeOf Item Is ToolStripMenuItem AndAlso Item.Name <> cCMenu_List_SetFilter.ToString AndAlso Item.Name <> cCMenu_List_CopyValue.ToString Then Item.Enabled = Selected
        Next
        ' Runs after the loop so it overrides it. With two rows selected the loop enables "Ort
        ' bearbeiten" and this line disables it again; with zero rows both leave it off.
        _ContextMenu.Items(cCMenu_List_EditOrt.ToString).Enabled = NumSelected = 1
    End Sub

    Private Sub _ContextMenuFilterBar_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuFilterBar.Opening
        ' The tick is read from the stored setting each time the menu opens, because Menu_Clicked
        ' toggles the setting and not the item.
        CType(_ContextMenuFilterBar.Items(cCMenu_FilterBar_SyntaxCheck.ToString), ToolStripMenuItem).Checked = _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur
        With CType(_ContextMenuFilterBar.Items(cCMenu_FilterBar_FontSize.ToString), ToolStripMenuItem)
            ' For any of the three enum values exactly one child ends up checked.
            CType(.DropDownItems(cCMenu_FilterBar_FontSize_Small.ToString), ToolStripMenuItem).Checked = FilterBar.FontSize = Standard.Controls.FilterBar.eFontSize.Small
            CType(.DropDownItems(cCMenu_FilterBar_FontSize_Medium.ToString), ToolStripMenuItem).Checked = FilterBar.FontSize = Standard.Controls.FilterBar.eFontSize.Medium
            CType(.DropDownItems(cCMenu_FilterBar_FontSize_Large.ToString), ToolStripMenuItem).Checked = FilterBar.FontSize = Standard.Controls.FilterBar.eFontSize.Large
        End With
    End Sub

    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        ' The checked column names are trimmed and joined with "|". For example "Name " and "Typ"
        ' become "Name|Typ", and the same separator is passed to SetFieldsVisible below.
        Dim Columns As String = String.Join("|", _ColSelection.CheckedItems(False).Select(Function(c) c.Trim))
        ' Saved under the "Columns" key before the columns are applied to Orte.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", Columns)
        ' Hiding every field first makes unchecked columns disappear. Only the listed ones are
        ' then shown again, and RefreshList redraws the grid with the new field set.
        Orte.SetFieldsVisibleAll(False)
        Orte.SetFieldsVisible(Columns, True, "|")
        RefreshList()
    End Sub

    Private Sub GridGroupingControl_RecordFiltersChanged() Handles GridGroupingControl.RecordFiltersChanged
        ' A change of record filters is reported to listeners as ListLoaded.
        RaiseEvent ListLoaded()
    End Sub

    Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
        RemoveColumn(ColumnName)
    End Sub

    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent SelectionChanged()
        ' SelectionChanged is always raised first. OrtSelected follows only when exactly one row
        ' is selected.
        If NumSelected = 1 Then RaiseEvent OrtSelected(GUID_Ort_Selected)
    End Sub

    ''' <summary>Draws a lock at the right edge of the first cells of a record under change protection.</summary>
    Private Sub GridGroupingControl_TableControlCellDrawn(sender As Object, e As GridTableControlDrawCellEventArgs) Handles GridGroupingControl.TableControlCellDrawn
        Dim info As GridTableCellStyleInfo = CType(e.Inner.Style, GridTableCellStyleInfo)
        ' Only record data cells qualify, so headers, captions and other row types are left as
        ' drawn.
        If info.TableCellIdentity.TableCellType <> GridTableCellType.RecordFieldCell AndAlso info.TableCellIdentity.TableCellType <> GridTableCellType.AlternateRecordFieldCell Then Exit Sub
        ' Without an "Änderungsschutz" column there is no lock state to show.
        If Not GridGroupingControl.TableDescriptor.Columns.Contains("Änderungsschutz") Then Exit Sub
        ' Limiting the icon to the first visible column gives at most one lock per row.
        If info.TableCellIdentity.Column Is Nothing OrElse info.TableCellIdentity.Column.Name <> FirstVisibleField Then Exit Sub
        Dim Record As Syncfusion.Grouping.Record = CType(e.TableControl.Table.DisplayElements(e.Inner.RowIndex).ParentRecord, Syncfusion.Grouping.Record)
        ' A null value becomes "" through NZ, so null and blank both mean unprotected; any
        ' non-blank text draws the lock.
        If Record Is Nothing OrElse NZ(Record.GetValue("Änderungsschutz"), "").ToString.Trim = "" Then Exit Sub
        ' A 15-pixel strip at the cell's right edge, full height. For a right bound of 200 it
        ' spans 185 to 200, and the offset below moves it to 179 to 194, leaving a 6-pixel gap
        ' before the border.
        Dim r As Rectangle = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top, e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)
        r.Offset(-6, 0)
        ' The lock bitmap comes from the shared resource images and is painted with a transparent
        ' background over the cell content already drawn.
        IconPainter.PaintIcon(e.Inner.Graphics, r, Point.Empty, CType(_App.NetObjects.RessourcenFiles.GetImage(eIcons16.Verschluesselt), Bitmap), Color.Transparent)
    End Sub

End Class

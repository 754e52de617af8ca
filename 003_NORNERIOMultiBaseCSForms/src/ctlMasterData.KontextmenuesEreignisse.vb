' Declares the control's events, two small value types, and the handlers for its context menus,
' filter bars and grid. The context menus are built on the first FillGrid, and each entry carries
' its number as Tag into Menu_Clicked. Filter text goes through SetFilter or ResetFilter into the
' registry and Data.SQLFilter, and the host is then told through FilterChanged. Grid and tree
' events are either passed on as this control's own events or turned into RefreshGrid calls.
' Splitter positions, stored filters and column choices are saved in the registry under
' cRegistryName, mostly with the type number in the key.
Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

#Region "Delegates"

    ''' <summary>
    ''' These signatures fix the parameter lists that handlers of the control's events must match.
    ''' </summary>
    Public Delegate Sub ContextMenuOpeningEventHandler(X As Integer, Y As Integer, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object)
    ''' <summary>
    ''' FillGrid passes "MasterData:SpezielleArtengruppen" for that type and an empty string for all
    ''' others.
    ''' </summary>
    Public Delegate Sub DataSetChangedEventHandler(BackCommand As String)
    Public Delegate Sub ExecuteSQLStatementEventHandler(SQLStatement As String, ID_TableType As Integer)
    Public Delegate Sub FilterChangedEventHandler()
    Public Delegate Sub ItemAddedEventHandler()
    Public Delegate Sub ItemChangedEventHandler(GUIDItem As String, IDItem As Integer)
    Public Delegate Sub ItemDeletedEventHandler(GUIDItem As String, IDItem As Integer)
    Public Delegate Sub SearchBeobachtungenEventHandler(WhereClause As String)
    Public Delegate Sub SearchFilesEventHandler(GUIDs_Herkunft As List(Of String))
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub ShowArtensteckbriefEventHandler(ID_Art As Integer)
    Public Delegate Sub ShowInArtenbaumEventHandler(ID_Art As Integer)
    Public Delegate Sub ShowInGMapMapEventHandler(IDs_GeographicItems As List(Of String))
    Public Delegate Sub VisibleStatusChangedEventHandler()

#End Region   ' Delegates

#Region "Private Types"

    ''' <summary>
    ''' Bounding rectangle; bHasData marks whether the bounds have been set, because the fields of a
    ''' Structure start at zero, not Nothing.
    ''' </summary>
    Private Structure udtRect
        Public xMin As Double
        Public yMin As Double
        Public xMax As Double
        Public yMax As Double
        Public bHasData As Boolean
    End Structure

    ''' <summary>
    ''' Pairs a SystemCode with an ID_Art; as a Structure it is copied on assignment.
    ''' </summary>
    Private Structure udtSearchResult
        ''' <summary>
        ''' SearchArtEx leaves this empty when the search gives no usable result, and callers test
        ''' it for that case.
        ''' </summary>
        Public SystemCode As String
        ''' <summary>
        ''' Stays 0 when there is no result or the selected ID is not numeric.
        ''' </summary>
        Public ID_Art As Integer
    End Structure

#End Region   ' Private Types

#Region "Kontextmenüs, Filter und Ereignisse"

    ''' <summary>Builds the grid's and the filter bar's context menus once; every entry runs Menu_Clicked with its number as Tag.</summary>
    Private Sub ContextMenu_Init()
        ' FillGrid calls this on every fill, so the guard keeps the menus and their handlers from
        ' being added twice.
        If _ContextMenu IsNot Nothing Then Exit Sub
        _ContextMenu = New ContextMenuStrip
        ' The arguments alternate between Tag and text, and their order is the order of the
        ' entries in the menu. Separators keep their own Tag constants.
        AddMenuItems(_ContextMenu.Items, frmMasterData_CMNU_AddData, "Neuer Eintrag", frmMasterData_CMNU_EditData, "Eintrag bearbeiten",
                     frmMasterData_CMNU_EditDataBulk, "Ausgewählte Einträge bearbeiten", frmMasterData_CMNU_DeleteData, "Einträge löschen", frmMasterData_CMNU_EditDataSeperator, "-",
                     frmMasterData_CMNU_VisibleOn, "Einblenden", frmMasterData_CMNU_VisibleOff, "Ausblenden", frmMasterData_CMNU_Visible, "-",
                     frmMasterData_CMNU_CopyValue, "Wert kopieren", frmMasterData_CMNU_CopyKeyValues, "Schlüsselwerte kopieren",
                     frmMasterData_CMNU_SetFilter, "Nach diesem Wert filtern", frmMasterData_CMNU_SetFilterSeperator, "-",
                     frmMasterData_CMNU_SearchBeobachtungen, "Beobachtungen suchen", frmMasterData_CMNU_ShowArtensteckbrief, "Artensteckbrief anzeigen",
                     frmMasterData_CMNU_ShowLiteraturzitate, "Literaturzitate", frmMasterData_CMNU_ShowInArtenbaum, "Im Artenbaum anzeigen",
                     frmMasterData_CMNU_EditArtUser, "Benutzerdefinierte Artbezeichnung", frmMasterData_CMNU_ShowArtensteckbriefSeperator, "-",
                     frmMasterData_CMNU_EditArtengruppe, "Arten der Gruppe anzeigen", frmMasterData_CMNU_ArtArtengruppeAdd, "Arten hinzufügen",
                     frmMasterData_CMNU_ArtArtengruppeRemove, "Arten entfernen", frmMasterData_CMNU_ArtArtengruppeSeperator, "-",
                     frmMasterData_CMNU_ShowInMap, "In Karte anzeigen", frmMasterData_CMNU_ExecuteSQLStatement, "SQL-Statement ausführen", frmMasterData_CMNU_ExecuteSQLStatementSeperator, "-",
                     frmMasterData_CMNU_ExportXLS, "Excel-Export", frmMasterData_CMNU_ExportPDF, "PDF-Export", frmMasterData_CMNU_ExportXML, "XML-Export",
                     frmMasterData_CMNU_ExportSHP, "Shape-Export", frmMasterData_CMNU_ShowPDFSeperator, "-",
                     frmMasterData_CMNU_ColumnSelector, "Spaltenauswahl", frmMasterData_CMNU_ReloadData, "Daten neu laden")
        GridGroupingEx.ContextMenuStrip = _ContextMenu

        _ContextMenuFilterBar = New ContextMenuStrip
        ' The only separator in this menu gets the Tag 0.
        AddMenuItems(_ContextMenuFilterBar.Items, cCMenu_FilterBar_CountItems, "Anzahl der Einträge", cCMenu_FilterBar_SyntaxCheck, "Automatische Syntaxkorrektur",
                     cCMenu_FilterBar_ClearFilter, "Filter löschen", cCMenu_FilterBar_ResetFilter, "Filter zurücksetzen",
                     cCMenu_FilterBar_ShowLastSQLStatement, "Zuletzt ausgeführtes SQL-Statement", 0, "-",
                     cCMenu_FilterBar_LoadSQLStatement, "SQL-Statement laden", cCMenu_FilterBar_SaveSQLStatement, "SQL-Statement speichern",
                     cCMenu_FilterBar_ShowSQLStatements, "SQL-Statements anzeigen", cCMenu_FilterBar_FontSize, "Schriftgröße")
        ' Schriftgröße is the last entry added, so Items.Count - 1 finds it. Adding a separator
        ' after it would make this cast throw.
        Dim FontSize = CType(_ContextMenuFilterBar.Items(_ContextMenuFilterBar.Items.Count - 1), ToolStripMenuItem)
        ' These sub-entries also run Menu_Clicked, each with its own size Tag.
        AddMenuItems(FontSize.DropDownItems, cCMenu_FilterBar_FontSize_Small, "Klein", cCMenu_FilterBar_FontSize_Medium, "Mittel", cCMenu_FilterBar_FontSize_Large, "Groß")
        FilterBar.ContextMenuHeader = _ContextMenuFilterBar
    End Sub

    ''' <summary>Adds (Tag, Text) pairs; the text "-" adds a separator.</summary>
    Private Sub AddMenuItems(Items As ToolStripItemCollection, ParamArray TagsAndTexts() As Object)
        ' The loop steps over pairs. With 6 arguments i takes the values 0, 2 and 4, and with 7
        ' arguments the unpaired last one is skipped.
        For i As Integer = 0 To TagsAndTexts.Length - 2 Step 2
            If CStr(TagsAndTexts(i + 1)) = "-" Then
                Items.Add(New ToolStripSeparator With {.Tag = TagsAndTexts(i)})
            Else
                ' This ToolStripMenuItem constructor attaches Menu_Clicked as the click handler,
                ' which gets the item, and with it the Tag, as sender.
                Items.Add(New ToolStripMenuItem(CStr(TagsAndTexts(i + 1)), Nothing, AddressOf Menu_Clicked) With {.Tag = TagsAndTexts(i)})
            End If
        Next
    End Sub

    Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        ' Cancelling here stops the menu from appearing at all.
        If Not IsContextMenuEnabled Then e.Cancel = True : Exit Sub
        ' Opened by ShowContextMenu, the host has already been asked.
        If Not _DisableContextMenuIntern Then RaiseEvent ContextMenuOpening(MousePosition.X, MousePosition.Y, GridGroupingEx.LastContextMenuRowIndex, GridGroupingEx.LastContextMenuColIndex, GridGroupingEx.LastContextMenuValue)
    End Sub

    Private Sub _ContextMenuFilterBar_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuFilterBar.Opening
        ' The filter bar menu raises no host event; only the enable flag decides whether it opens.
        e.Cancel = Not IsContextMenuEnabled
    End Sub

    ''' <summary>Filters the list by a WHERE clause (without "WHERE") and keeps it as this type's stored filter.</summary>
    Private Sub SetFilter(sWhereClause As String)
        ' The bar shows the "WHERE " prefix, but the registry gets the bare clause, because
        ' SetType adds the prefix again when it reads it back.
        FilterBar.FilterText = "WHERE " & sWhereClause
        ' One key per type number, so each type keeps its own last filter.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterText_" & CInt(Data.Type).ToString, sWhereClause)
        Data.SQLFilter = sWhereClause
        RaiseEvent FilterChanged()
    End Sub

    ''' <summary>Drops this type's stored filter and shows the whole list again.</summary>
    Private Sub ResetFilter()
        ' With the key gone, the next SetType for this type reads an empty string and shows only
        ' "WHERE ".
        _App.NetObjects.Registry.Delete34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterText_" & CInt(Data.Type).ToString)
        ' ClearFilter(True) resets the bar text, clears Data.SQLFilter and reloads the data.
        ClearFilter(True)
        RaiseEvent FilterChanged()
    End Sub

    Friend Sub SetVisibleStatusSelected(NewVisibleStatus As Boolean)
        ' Does nothing when no rows are selected or the type has no visible flag.
        If GridGroupingEx.Table.SelectedRecords.Count = 0 OrElse Not Data.HasVisibleFlag Then Exit Sub
        ' The selected keys are passed as a comma-separated SQL list with text signs. The reload,
        ' which keeps the filter, and the event happen only when SetVisibleStatus returns True.
        If Data.SetVisibleStatus(SelectedValuesKeyValueInSQL(True), NewVisibleStatus) Then
            RefreshGrid(True, True)
            RaiseEvent VisibleStatusChanged()
        End If
    End Sub

    ''' <summary>The user's stored SQL filters (tblUserSQL) of this table type.</summary>
    Private Function SQLStatement_List() As DataTable
        ' Every row of tblUserSQL is read; the user and table type are filtered afterwards in
        ' memory.
        Dim DS As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_SQL, SQLName, SQLStatement, Description, ID_User, ID_TableType FROM tblUserSQL ORDER BY SQLName", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' The row filter reads, for example, "ID_User=5 AND ID_TableType=n". The table type is
        ' always tblMasterData_Arten, whatever the current Type is.
        Return New DataView(DS.Tables(0), "ID_User=" & _App.User.ID_User & " AND ID_TableType=" & CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserSQLTableType.tblMasterData_Arten), "SQLName", DataViewRowState.CurrentRows).ToTable
    End Function

    Private Function SQLStatement_Pick(Title As String) As DataRow
        Dim List As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        _App.NetObjects.Functions.SetStyle_ListSearch(List, _App)
        With List
            .Datatable = SQLStatement_List()
            .IndexColumn = "ID_SQL"
            .VisibleColumns = New List(Of String) From {"SQLName", "Description"}
            .HeaderTitle = Title
            .Text = _App.Version.AppTitle
            .MultiSelect = False
            ' Returns Nothing when the dialog is cancelled or no row is selected.
            If .ShowDialog(Me) <> DialogResult.OK OrElse .SelectedValue Is Nothing Then Return Nothing
            ' The selected ID is looked up again in the same table. FirstOrDefault gives Nothing
            ' if no row matches.
            Return .Datatable.Select("ID_SQL=" & CInt(.SelectedValue)).FirstOrDefault
        End With
    End Function

    Private Sub SQLStatement_Load()
        Dim Row = SQLStatement_Pick("SQL-Statement laden")
        ' The loaded statement only replaces the bar text; it is not applied here.
        If Row IsNot Nothing Then FilterBar.FilterText = CStr(Row("SQLStatement"))
    End Sub

    Private Sub SQLStatement_Show()
        Dim Row = SQLStatement_Pick("Gespeicherte SQL-Statements")
        If Row IsNot Nothing Then MessageBox.Show(CStr(Row("SQLStatement")), CStr(Row("SQLName")), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub SQLStatement_Save(SQLStatement As String)
        Dim Input As New Standard.Components.Forms.frmInput
        With Input
            .Type = 1
            .IsHeaderVisible = True
            .HeaderText = "Name des SQL-Statements"
            .Title = _App.Version.AppTitle
            ' A cancelled dialog or a blank name saves nothing, and the name is stored trimmed.
            If .ShowDialog() <> DialogResult.OK OrElse CStr(.Value).Trim = "" Then Exit Sub
            ' Saved with an empty description, the current user and the Arten table type, so
            ' SQLStatement_List lists it again.
            Call New NORNERIO.MultiBaseCS.BaseClasses.clsUserSQL(_App, CStr(.Value).Trim, SQLStatement, "", _App.User.ID_User, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserSQLTableType.tblMasterData_Arten).Store()
        End With
    End Sub

    Private Sub Arten_Tree_SearchBeobachtungen(WhereClause As String) Handles Arten_Tree.SearchBeobachtungen
        ' The tree's request is passed on unchanged, so the host handles tree and grid searches in
        ' the same way.
        RaiseEvent SearchBeobachtungen(WhereClause)
    End Sub

    Private Sub Arten_Tree_ShowArtensteckbrief(ID_Art As Integer) Handles Arten_Tree.ShowArtensteckbrief
        RaiseEvent ShowArtensteckbrief(ID_Art)
    End Sub

    Private Sub FilterBar_SplitterMoved(SplitterWidth As Integer) Handles FilterBar.SplitterMoved
        ' _App can still be Nothing while the control is being set up.
        If _App Is Nothing Then Exit Sub
        ' The width is stored as a string.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterBarSplitter", CStr(SplitterWidth))
    End Sub

    ''' <summary>A syntax entry is added to the filter text; a filter-assistant entry (numeric Tag) opens nothing here.</summary>
    Private Sub FilterBar_SyntaxClicked(ShortText As String, Tag As Object) Handles FilterBar.SyntaxClicked
        ' Nothing and numeric Tags are left alone; only a text Tag is inserted as syntax.
        If Tag Is Nothing OrElse IsNumeric(Tag) Then Exit Sub
        ' The end is trimmed first so exactly one space separates the parts: "WHERE a=1 " plus the
        ' Tag "AND" gives "WHERE a=1 AND".
        FilterBar.FilterText = FilterBar.FilterText.TrimEnd & " " & CStr(Tag)
    End Sub

    Private Sub SplitContainer_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer.SplitterMoved
        ' Moves made during initialisation or while the SQL filter is hidden are not saved.
        If _App Is Nothing OrElse _InitFormInProgress OrElse Not IsShowSQLFilter Then Exit Sub
        ' The distance is stored from the bottom: a height of 600 with SplitterDistance 450 saves
        ' 150, so the lower panel keeps its size when the control's height changes.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterBottom", CStr(Me.Height - SplitContainer.SplitterDistance))
    End Sub

    Private Sub ctlMasterData_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' At a height of 230 or less the split container is not recalculated.
        If _App IsNot Nothing AndAlso Me.Height > 230 Then RefreshSplitContainer()
    End Sub

    Private Sub SimpleFilterBar_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        ' The grid is rebound to the filtered binding source only in local-filter mode; otherwise
        ' FilterChanged reloads through Data.SQLFilter.
        If SimpleFilterBar.Visible AndAlso SimpleFilterBar.ReturnBindingSource Then GridGroupingEx.SetDataSource(BindingSource, True, True)
    End Sub

    Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
        ' Lists that load at most MaxRows (species, Geographische Einheiten) are not filtered on the loaded
        ' rows: the search goes to the data as a WHERE clause and the grid is reloaded.
        If Not SimpleFilterBar.ReturnBindingSource Then
            Data.SQLFilter = SimpleFilterBar.WhereClause
            RefreshGrid(False, True)
        End If
        ' Here the hit count is NumFilteredRows, while FillGrid shows NumRows.
        FilterBar.HeaderDescription = Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(NumFilteredRows) & " Treffer"
        RaiseEvent FilterChanged()
    End Sub

    Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        ' Editing opens only on a left double click on a row with a non-negative index, and only
        ' when the data can be edited.
        If Button = MouseButtons.Left AndAlso RowIndex >= 0 AndAlso Data IsNot Nothing AndAlso Data.CanEditData Then EditSelectedItem()
    End Sub

    ''' <summary>Species lists show their category's icon in the first visible column.</summary>
    Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        ' FillGrid sets _KategorieIconsField; while it is empty, or for any other column, the cell
        ' style is left unchanged.
        If _KategorieIconsField = "" OrElse e.TableCellIdentity.Column Is Nothing OrElse e.TableCellIdentity.Column.Name <> _KategorieIconsField Then Exit Sub
        Dim Rec = TryCast(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)
        If Rec Is Nothing OrElse Not Data.IsFieldInDataset("ID_Kategorie") Then Exit Sub
        ' Category 1 uses image 0. A null category becomes 0 through NZ and so gives -1.
        e.Style.ImageIndex = CInt(NZ(Rec("ID_Kategorie"), 0)) - 1
    End Sub

    ''' <summary>Dates are shown without a time of midnight.</summary>
    Private Sub GridGroupingEx_QueryCellFormattedText(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs) Handles GridGroupingEx.QueryCellFormattedText
        ' A value with a time other than midnight keeps the grid's default text.
        If TypeOf e.Value Is Date AndAlso CDate(e.Value).TimeOfDay = TimeSpan.Zero Then e.Text = CDate(e.Value).ToShortDateString : e.Handled = True
    End Sub

    Private Sub GridGroupingEx_RemoveColumn(ColumnName As String) Handles GridGroupingEx.RemoveColumn
        ' The grid's request is passed to this control's own RemoveColumn.
        RemoveColumn(ColumnName)
    End Sub

    Private Sub GridGroupingEx_SelectionChanged() Handles GridGroupingEx.SelectionChanged
        ' While _SelectionInProgress is set, selection changes do not reach the host.
        If Not _SelectionInProgress Then RaiseEvent SelectionChanged()
    End Sub

    Private Sub GridGroupingEx_ShowColumnSelector() Handles GridGroupingEx.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    ''' <summary>Stores the chosen columns the way SetVisibleColumns reads them and redraws the list.</summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        ' The checked column names are joined with "|", upper-cased and stored under "Columns_"
        ' plus the type number.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(Data.Type).ToString, String.Join("|", _ColSelection.CheckedItems(True)).ToUpper)
        ' The data is not reloaded; only the grid is rebuilt with the new columns and the current
        ' filter.
        RefreshGrid(False, True)
    End Sub

    Private Sub _EditDataUser_DataSaved() Handles _EditDataUser.DataSaved
        ' After an edit the data is reloaded with the filter kept, and the host gets an empty
        ' command.
        RefreshGrid(True, True)
        RaiseEvent DataSetChanged("")
    End Sub

#End Region

End Class  ' ctlMasterdata

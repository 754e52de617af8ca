' Extends the Syncfusion grouping grid with a right-click menu for filtering, copying, sorting,
' renaming, hiding and sizing columns, and for column schemas, and stores user column captions.
' The constructor attaches table-descriptor and table-model event handlers, seeds minimum column
' widths by data type and builds the menu once. Each menu item carries a Tag constant, and
' Menu_Clicked switches on that Tag to reach the matching action. Column actions find their target
' column through the stored context-menu column index. The copy and filter-by-selection actions
' use the cell text held in _LastContextMenuValue. Renamed captions are written to the registry
' under AppTitle and RegistryName, then reloaded into _ColumnCaptionsUser.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.RessourcenFiles.Ressources
Imports NORNERIO.Standard.Suite34u
Imports Syncfusion.Drawing
Imports Syncfusion.Grouping
Imports Syncfusion.Tools.Windows
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools

Partial Public Class GridGroupingEx
    Inherits GridGroupingControl


#Region "Variablen privat"

    Private _IsInit As Boolean = False
    Private _LoadingInProgress As Boolean = False
    Private _SelectionInProgress As Boolean = False 'Wird True wenn per Code Selection durchgeführt wird

    Private _DataBaseColumns As New List(Of String) 'Liste aller verfügbaren Datenbankspalten
    Private _StandardColumns As New List(Of String)
    Private _AllColumns As New List(Of String)
    Private _StandardColumnsIntern As New List(Of String)
    Private _AllColumnsIntern As New List(Of String)
    Private _FixedColumnWidths As New Dictionary(Of String, Integer) 'Fixe Spaltennamen mit fester Breite => überschreibt _MinimumColumnWidths
    Private _FixedColumnWidthsType As New Dictionary(Of System.Type, Integer) 'Fixe Spaltentypen mit fester Breite => überschreibt _MinimumColumnWidths
    Private _MinimumColumnWidths As New Dictionary(Of String, Integer)
    Private _MinimumColumnWidthsType As New Dictionary(Of System.Type, Integer)
    ''' <summary>
    ''' SetColumnCaptionsUser rebuilds this dictionary with trimmed, upper-cased column names as
    ''' keys, so any lookup must normalize the name the same way.
    ''' </summary>
    Private _ColumnCaptionsUser As New Dictionary(Of String, String) 'Eindeutiger Name => festlegbarer Name, liest die Registry
    Private _IsShowFilterBar As Boolean = False
    Private _SortedColumns As New List(Of String)
    Private _ListItemFont As eListItemSize = eListItemSize.Small
    Private _LastErrorMessage As String = ""
    Private _AllowDropDBFFiles As Boolean = False
    Private _Mouse_X As Integer = 0
    Private _Mouse_Y As Integer = 0
    ''' <summary>
    ''' SortedDictionary enumerates these styles in ascending order of their integer key.
    ''' </summary>
    Private _CellStyles As New SortedDictionary(Of Integer, clsCellStyle)
    ''' <summary>
    ''' Menu_Clicked copies this text to the clipboard or uses it as a filter-bar value for the
    ''' clicked column.
    ''' </summary>
    Private _LastContextMenuValue As String = ""
    'ContextMenu
    Private _ToolTip As New ToolTip
    Private _DynamicFilter As New Syncfusion.GridHelperClasses.GridDynamicFilter
#End Region


#Region "Properties,public"
    Public Property FilterBarModus As eFilterBarModus = eFilterBarModus.Extended
    Public Property ExportFileName As String = ""

    Public Property IsUseInternColumnRemove As Boolean = False

    Public Property IsUseInternColumnSelection As Boolean = False

    Public Property AllowUserResizeRows As Boolean = True

    Public Property AllowUserResizeColumns As Boolean = True

    Public Property AllowUserEditColumnPositions As Boolean = True

    'Werden auf der Konfigurationsform beim OK übertragen....
    Public Property MaxRowsFilterBar As Integer = 50000
    Public Property ColumnMinWidth As Integer = 80
    Public Property IsSetVisibleColumns As Boolean = True
    Public Property IsSetColumnsPosition As Boolean = True
    Public Property IsSetColumnsWidth As Boolean = True
    Public Property IsSetColumnsCaptions As Boolean = True

    Public Property IsCanEditCell As Boolean = False

    Public Property ListItemSize As eListItemSize = eListItemSize.Small
    Public Property ColumnCaptions As New Dictionary(Of String, String)

    Public Property IsUseGridLines As Boolean = False
    Public Property IsUseAlternatingRowColor As Boolean = True
    Public Property IsUseAutoColumnWidths As Boolean = False
    Public Property IsToolTipVisible As Boolean = True

    Public Property AllwaysVisibleColumns As New List(Of String)
    Public Property ExcludeColumns As New List(Of String)

    Public Property AlternatingRowColor As Color = Color.FromArgb(255, 255, 225) '255, 255, 225
    Public Property SelectionBackColor As Color = Color.FromArgb(192, 221, 252)
    Public Property SelectionTextColor As Color = Color.Black

    Public Property TextColor As Color = Color.Black
    Public Property HeaderTextColor As Color = Color.Black

    Public Property MultiSelect As Boolean = True
    Public Property IsReadOnly As Boolean = False
    ''' <summary>
    ''' RenameColumn and SetColumnCaptionsUser do nothing unless both AppTitle and RegistryName are
    ''' non-blank, because these two values locate the stored captions.
    ''' </summary>
    Public Property AppTitle As String = ""
    Public Property RegistryName As String = ""
    Public Property RegistryType As String = ""

    Public Property InternContextmenuOnHeaders_ShowColumnSchema As Boolean = False
    Public Property InternContextmenuOnHeaders_ShowEnableFilterBar As Boolean = False
    Public Property InternContextmenuOnHeaders_ShowRemoveColumn As Boolean = False
    Public Property InternContextmenuOnHeaders_ShowRenameColumn As Boolean = False
    Public Property InternContextmenuOnHeaders_ShowColumnSelector As Boolean = False
    ''' <summary>
    ''' Intern (Tabelle).ToContextmenu ShowColumnSchema, ShowEnableFilterBar, FilterBar Add/Sub, Remove Column, Rename Column, Valueinfo,%Info
    ''' </summary>
    ''' <remarks></remarks>
    Public Property InternContextmenuOnHeaders_Enabled As Boolean = False

#End Region

    ''' <summary>
    ''' Handlers are attached to the TableDescriptor and TableModel collections here, so they fire
    ''' for every later column, sort, filter and size change on this instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.AllowOptimizeLoadTime = True
        ' Localization for the grid's cut-copy-paste context menu
        Dim LocalizerObject As Localizer = New Localizer()
        ' LocalizationProvider.Provider is set through the class rather than an instance, so each
        ' new grid replaces the application-wide provider with its own Localizer.
        LocalizationProvider.Provider = LocalizerObject

        'Der Default ist true, führte aber zu Problemen, da der Filerausdruck zwar wieder gelöscht werden kann und im Filterbuilder nicht mehr zu sehen ist, aber im Grid noch vorhanden ist. Dann clear. z.B.
        'Sub englisch, deutsch in Tabelle Eingabe
        'Filter mit 3 Spaltenwerten sub = ... 
        'Alle freien Auswahlkreise im Filterbuilder auswählen, klick auf OK. Die Spalten sub ist weg, im Grid aber nicht, da alle Filter ersichtlich sind.
        Syncfusion.Grouping.FieldDescriptorCollection.AllowAddRangeChangedWarning = False
        AddHandler TableDescriptor.VisibleColumns.Changed, AddressOf VisibleColumns_Changed

        AddHandler TableDescriptor.SortedColumns.Changed, AddressOf SortedColumns_Changed
        AddHandler TableDescriptor.RecordFilters.Changed, AddressOf RecordFilters_Changed

        ' RowHeightsChanging and ColWidthsChanging are raised before a size change takes effect,
        ' while ColWidthsChanged and RowHeightsChanged are raised after it.
        AddHandler TableModel.RowHeightsChanging, AddressOf TableModel_RowHeightsChanging
        AddHandler TableModel.ColWidthsChanging, AddressOf TableModel_ColumnWidthsChanging
        AddHandler TableControl.MouseMove, AddressOf TableControl_MouseMove

        AddHandler TableModel.ColWidthsChanged, AddressOf TableModel_ColumnWidthsChanged
        AddHandler TableModel.RowHeightsChanged, AddressOf TableModel_RowHeightsChanged
        ' Clearing first leaves exactly three type defaults: DateTime at 100, Boolean at 80 and
        ' Guid at 240. Type.GetType resolves these names because they are core library types.
        MinimumColumnWidthsType_Clear()
        MinimumColumnWidthsType_Set(Type.GetType("System.DateTime"), 100)
        MinimumColumnWidthsType_Set(Type.GetType("System.Boolean"), 80)
        MinimumColumnWidthsType_Set(Type.GetType("System.Guid"), 240)

        ' Builds the menu after the handlers are attached; building it only creates items and does
        ' not depend on any bound data.
        CreateContextMenu()
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub

    ''' <summary>Gedacht für den Aufruf aus Optionsdialogen usw. Keine gridspezifischen Werte.</summary>
    Private Function AddToolStripMenuItem(ByRef Menu As ContextMenuStrip,
                                          Name As String, Optional Text As String = "",
                                          Optional Tag As Object = Nothing, Optional ByRef Image As Image = Nothing,
                                          Optional ToolTipText As String = "", Optional DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripMenuItem

        Dim MenuItem As ToolStripMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle)
        ' CreateToolStripMenuItem can return Nothing. In that case the item is neither added nor
        ' wired, and the caller gets Nothing back.
        If MenuItem IsNot Nothing Then
            Menu.Items.Add(MenuItem)
            ' The handler is optional; the schema parent item is created with Nothing, so it only
            ' opens its submenu.
            If ClickHandler IsNot Nothing Then
                AddHandler MenuItem.Click, ClickHandler
            End If
            Return MenuItem
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Works like the strip overload, but the new item goes into the given item's DropDownItems,
    ''' which builds a submenu.
    ''' </summary>
    Private Function AddToolStripMenuItem(ByRef Item As ToolStripMenuItem,
                                          Name As String, Optional Text As String = "",
                                          Optional Tag As Object = Nothing, Optional ByRef Image As Image = Nothing,
                                          Optional ToolTipText As String = "", Optional DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripMenuItem

        Dim MenuItem As ToolStripMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle)
        If MenuItem IsNot Nothing Then
            Item.DropDownItems.Add(MenuItem)
            If ClickHandler IsNot Nothing Then
                AddHandler MenuItem.Click, ClickHandler
            End If
            Return MenuItem
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Adds a separator with the given Name and Tag. It has no failure path and always returns
    ''' True.
    ''' </summary>
    Private Function AddToolStripSeparator(ByRef Menu As ContextMenuStrip, Optional Name As String = "", Optional Tag As Object = Nothing) As Boolean


        Dim MenuSeperator As New ToolStripSeparator
        MenuSeperator.Name = Name
        MenuSeperator.Tag = Tag
        Menu.Items.Add(MenuSeperator)
        Return True

    End Function

    ''' <summary>
    ''' Builds _ContextMenuInt once per grid. Every item gets its constant's text as Name and the
    ''' constant itself as Tag. Menu_Clicked dispatches on that Tag, so a new entry needs both a
    ''' constant and a matching Case there.
    ''' </summary>
    Private Sub CreateContextMenu()
        'Einstellungsmenü

        _ContextMenuInt = New ContextMenuStrip
        With _ContextMenuInt
            .Items.Clear()
            .DropShadowEnabled = True
            ' Table layout with an image margin lines up icons and text in columns.
            ' ShowItemToolTips is needed for the ToolTipText passed to each item to appear.
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True


            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_FilterBarEnabled.ToString, "Filterzeile anzeigen", cCMenu_List_FilterBarEnabled, Ressources.GetImage(eIcons16.Filter), "Filterzeile anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            AddToolStripSeparator(_ContextMenuInt, cCMenu_List_FilterBarEnabled_Seperator.ToString, cCMenu_List_FilterBarEnabled_Seperator)

            'Filter
            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_Items_AddToQuery.ToString, "Auswahlbasierter Filter", cCMenu_List_Items_AddToQuery, Ressources.GetImage(eIcons16.FilterBySelection), "Auswahlbasierter Filter", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_Items_ClearQuery.ToString, "Spaltenfilter entfernen", cCMenu_List_Items_ClearQuery, Ressources.GetImage(eIcons16.FilterDelete), "Spaltenfilter entfernen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_Items_ClearAllQuery.ToString, "Alle Filter entfernen", cCMenu_List_Items_ClearAllQuery, Ressources.GetImage(eIcons16.FilterDelete), "Alle Filter entfernen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            AddToolStripSeparator(_ContextMenuInt, cCMenu_List_Items_Query_Seperator.ToString, cCMenu_List_Items_Query_Seperator)


            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_Items_Copy.ToString, "Kopieren", cCMenu_List_Items_Copy, Ressources.GetImage(eIcons16.Copy), "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_Sort_ASC.ToString, "Aufsteigend sortieren", cCMenu_List_Sort_ASC, Ressources.GetImage(eIcons16.SortDESC), "Aufsteigend sortieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_Sort_DESC.ToString, "Absteigend sortieren", cCMenu_List_Sort_DESC, Ressources.GetImage(eIcons16.SortASC), "Absteigend sortieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            AddToolStripSeparator(_ContextMenuInt, cCMenu_List_Sort_Seperator.ToString, cCMenu_List_Sort_Seperator)

            ' Rename and hide are text-only items, so Nothing is passed as the image.
            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_RenameColumn.ToString, "Spalte umbenennen", cCMenu_List_RenameColumn, Nothing, "Spalte umbenennen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_RemoveColumn.ToString, "Spalte ausblenden", cCMenu_List_RemoveColumn, Nothing, "Spalte ausblenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            AddToolStripSeparator(_ContextMenuInt, cCMenu_List_RemoveColumn_Seperator.ToString, cCMenu_List_RemoveColumn_Seperator)

            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_ShowColumnSelector.ToString, "Spaltenkonfiguration", cCMenu_List_ShowColumnSelector, Ressources.GetImage(eIcons16.Table_Column_Edit), "Spaltenauswahl anpassen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_SetColumnWidths.ToString, "Spaltenbreiten anpassen", cCMenu_List_SetColumnWidths, Ressources.GetImage(eIcons16.Table_Width), "Spaltenbreiten anpassen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            ' The returned item is kept so the three schema entries below can be attached to it as
            ' its submenu.
            Dim SubSplitButton As ToolStripMenuItem = AddToolStripMenuItem(_ContextMenuInt, cCMenu_List_ColumnSchema.ToString, "Benutzerschemas", cCMenu_List_ColumnSchema, Nothing, "Benutzerschemas", ToolStripItemDisplayStyle.Text, Nothing)

            AddToolStripMenuItem(SubSplitButton, cCMenu_List_ColumnSchemaLoad.ToString, "Spaltenkonfiguration laden", cCMenu_List_ColumnSchemaLoad, Ressources.GetImage(eIcons16.FileOpen), "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            AddToolStripMenuItem(SubSplitButton, cCMenu_List_ColumnSchemaSave.ToString, "Spaltenkonfiguration speichern", cCMenu_List_ColumnSchemaSave, Ressources.GetImage(eIcons16.Save), "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            AddToolStripMenuItem(SubSplitButton, cCMenu_List_ColumnSchemaDelete.ToString, "Spaltenkonfiguration löschen", cCMenu_List_ColumnSchemaDelete, Ressources.GetImage(eIcons16.Delete), "", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        End With

    End Sub

    ''' <summary>Setzten der Spaltenbreiten je nach Vorgabe anzeigen von oben bis zur maximalen Zeilenzahl</summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, Optional BeginUpdate As Boolean = True)
        ' With BeginUpdate False, suspending and resuming painting is left to the caller, so this
        ' resize can be batched with other changes.
        Try
            If BeginUpdate Then
                Me.BeginUpdate()
            End If
            ' Fits every column to the whole table, taking header text and covered cells into
            ' account.
            TableModel.ColWidths.ResizeToFit(GridRangeInfo.Table(), GridResizeToFitOptions.IncludeHeaders Or GridResizeToFitOptions.IncludeCellsWithinCoveredRange)
            ' A MaxColumnWidth of zero or less means no cap. Example: with 600, a column fitted to
            ' 750 is set to 600, and one fitted to 120 stays at 120.
            If MaxColumnWidth > 0 Then
                ' The loop runs from index 0 through ColCount inclusive, so every model column,
                ' index 0 included, is capped.
                For ColumnIndex As Integer = 0 To TableModel.ColCount
                    If TableModel.ColWidths(ColumnIndex) > MaxColumnWidth Then
                        TableModel.ColWidths(ColumnIndex) = MaxColumnWidth
                    End If
                Next
            End If

            ' EndUpdate(True) repaints the grid, and only after that are the new widths written to
            ' the registry.
            If BeginUpdate Then
                Me.EndUpdate(True)
            End If

            'Zwischenspeichern
            SaveColumnsWidthsToRegistry()
        Catch ex As Exception
            ' Any failure is rethrown as a new exception that keeps the original as
            ' InnerException.
            Throw New Exception("Das Anpassen der Spaltenbreiten war nicht erfolgreich.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same cap logic, but only rows top_rowIndex to bottom_rowindex are measured, across
    ''' all columns from 0. This overload always suspends updates itself.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, top_rowIndex As Integer, bottom_rowindex As Integer)
        Try
            Me.BeginUpdate()

            TableModel.ColWidths.ResizeToFit(GridRangeInfo.Cells(
                                                 top_rowIndex, 0, bottom_rowindex, TableModel.ColCount),
                                             GridResizeToFitOptions.IncludeHeaders Or GridResizeToFitOptions.IncludeCellsWithinCoveredRange)

            If MaxColumnWidth > 0 Then
                For ColumnIndex As Integer = 0 To TableModel.ColCount
                    If TableModel.ColWidths(ColumnIndex) > MaxColumnWidth Then
                        TableModel.ColWidths(ColumnIndex) = MaxColumnWidth
                    End If
                Next
            End If

            Me.EndUpdate(True)

            'Zwischenspeichern
            SaveColumnsWidthsToRegistry()
        Catch ex As Exception
            Throw New Exception("Das Anpassen der Spaltenbreiten war nicht erfolgreich.", ex)
        End Try
    End Sub


    ''' <summary>
    ''' A single click handler serves all menu items and dispatches on the clicked item's Tag.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim Tag As Object = Nothing
        Dim MenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If MenuItem IsNot Nothing Then
            Tag = MenuItem.Tag
        End If
        ' A sender that is not a menu item leaves Tag as Nothing, and a non-numeric Tag also ends
        ' here, so such clicks do nothing.
        If Not clsGlobalFunctions.IsNumber(Tag) Then Exit Sub

        Dim ColumnName As String

        ' Values without a Case fall through without any action.
        Select Case CInt(Tag)
            ' IsUseInternColumnSelection chooses between the built-in selector and the
            ' ShowColumnSelector event, which lets the host form handle the request.
            Case 10006
                'Spaltenkonfiguration öffnen => Frage an die Form
                If IsUseInternColumnSelection Then
                    ShowColumnSelectorIntern()
                Else
                    RaiseEvent ShowColumnSelector()
                End If
            ' Caps fitted widths at 600 and suspends updates during the resize.
            Case 10019
                'Spaltenbreiten anpassen
                SetColumnWidthsResizeToFit(600, True)
            ' Column-based cases read the column name from VisibleColumns at the stored
            ' context-menu column index, so that index must still fall inside VisibleColumns.
            Case 10004
                ColumnName = TableDescriptor.VisibleColumns(Me.LastContextMenuColIndex).Name
                ' IsUseInternColumnRemove decides between hiding the column here and leaving the
                ' removal to the host through the RemoveColumn event.
                If IsUseInternColumnRemove Then
                    RemoveColumnIntern(ColumnName)
                Else
                    RaiseEvent RemoveColumn(ColumnName)
                End If
            Case 10020
                ColumnName = TableDescriptor.VisibleColumns(Me.LastContextMenuColIndex).Name
                RenameColumn(ColumnName)
            Case 10001
                ColumnName = TableDescriptor.VisibleColumns(Me.LastContextMenuColIndex).Name
                SortColumn(ColumnName, False)
            Case 10002
                ColumnName = TableDescriptor.VisibleColumns(Me.LastContextMenuColIndex).Name
                SortColumn(ColumnName, True)


            ' Toggles the filter bar through the IsShowFilterBar property rather than the
            ' _IsShowFilterBar field.
            Case 10008
                IsShowFilterBar = Not IsShowFilterBar
            Case 10011
                ' Clearing before SetData means only the string format of the copied cell text is
                ' left on the clipboard.
                Clipboard.Clear()
                Clipboard.SetData(DataFormats.StringFormat, _LastContextMenuValue)
            Case 10010 'Text als Filter
                ' Puts the clicked cell's text into the filter bar of that cell's column.
                ColumnName = TableDescriptor.VisibleColumns(Me._LastContextMenuColIndex).Name
                SetFilterBarValue(ColumnName, _LastContextMenuValue)
            Case 10013
                ClearFilterBarValues()
            Case 10012 'Filter aktuelle Spalte entfernen
                ColumnName = TableDescriptor.VisibleColumns(Me._LastContextMenuColIndex).Name
                RemoveFilterBarValue(ColumnName)
            Case 10018
                ColumnSchemaDelete()
            Case 10017
                ColumnSchemaLoad()
            Case 10016
                ColumnSchemaSave()
        End Select

    End Sub

    ''' <summary>Nimmt die Umbenennung intern vor.....</summary>
    Public Function RenameColumn(ColumnName As String) As Boolean
        ' Captions are stored in the registry under AppTitle and RegistryName. Without both, the
        ' rename is refused with False and no dialog appears.
        If AppTitle.Trim = "" Then Return False
        If RegistryName.Trim = "" Then Return False

        Dim frm As New frmInput
        With frm
            .Title = AppTitle
            .HeaderText = "Listenspalte umbenennen"
            .Caption = "Bitte geben Sie eine Bezeichnung für die Listenspalte an."
            ' Prefills the dialog with the column's current header text.
            .Value = GetColumnHeaderText(ColumnName, "")
        End With

        Dim DialogResult1 = frm.ShowDialog()
        ' The entered value is copied out before the form is disposed.
        Dim FormValue As String = frm.Value
        frm.Dispose()

        If DialogResult1 = System.Windows.Forms.DialogResult.OK Then
            Dim CaptionInput As String = FormValue

            Dim hs As Hashtable
            Dim bExists As Boolean = False

            ' Loads all stored captions of this grid as one string and parses it into a table that
            ' maps column names to captions.
            Dim stringData As String = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), "")
            hs = StringToHashTable(stringData, False)
            For Each key As String In hs.Keys
                ' Matching ignores case and surrounding blanks. Blank input removes the stored
                ' caption; otherwise the caption is replaced with the trimmed input. Exit For ends
                ' the enumeration right after the table is changed.
                If key.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                    If CaptionInput.Trim <> "" Then
                        hs(key) = CaptionInput.Trim
                        bExists = True
                    Else
                        hs.Remove(key)
                        bExists = True
                    End If
                    Exit For
                End If
            Next

            If Not bExists Then
                ' New entries use the trimmed, upper-cased column name. Example: renaming column
                ' Kunde to " Käufer " stores KUNDE => Käufer.
                hs.Add(ColumnName.Trim.ToUpper, CaptionInput.Trim)
            End If

            stringData = HashtableToString(hs)
            ' The whole table is written back, so the stored captions of the other columns are
            ' kept.
            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), stringData)


            ' Reloads _ColumnCaptionsUser so the cache matches the registry, then sets the header
            ' text directly so the new caption shows at once.
            SetColumnCaptionsUser()
            TableDescriptor.Columns(ColumnName).HeaderText = CaptionInput.Trim
            Return True
        End If

        Return False
    End Function

    ' Liest die Spaltentitel aus der Registry
    Private Sub SetColumnCaptionsUser()
        ' Without AppTitle or RegistryName, the cache is left as it is.
        If AppTitle.Trim = "" Then Exit Sub
        If RegistryName.Trim = "" Then Exit Sub  'Reg Key
        Dim stringData As String = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), "")
        Dim hs As Hashtable = StringToHashTable(stringData, False)
        ' The cache is cleared only after the registry read, then rebuilt with normalized keys, so
        ' captions removed from the registry also disappear from the cache.
        _ColumnCaptionsUser.Clear()
        For Each key As String In hs.Keys
            _ColumnCaptionsUser.Add(key.Trim.ToUpper, CStr(hs.Item(key)))
        Next
    End Sub

End Class

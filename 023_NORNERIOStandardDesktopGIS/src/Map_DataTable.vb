' A user control that shows one FeatureLayer's attributes in a Syncfusion grouping grid and turns
' grid actions into events for the map host. FillDataTable builds a private DataTable copy of the
' layer, adding a hidden "34u_IDX" column that holds each feature's position in
' FeatureSet.Features and a "34u_SELECTED" flag column. RefreshGrid binds that copy and switches
' the grid between multi-row selection and single-cell editing. Buttons and the context menu map
' grid rows back to "34u_IDX" values and raise events for the host to act on. Cell edits are only
' recorded in EditRecords; the layer changes only through whatever handles EditData, after which
' the copy is rebuilt. FeatureLayer must be set before RefreshGrid, RefreshDesign or the context
' menu run, because each of them reads it.
Imports ComponentFactory.Krypton.Ribbon
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles

Public Class Map_DataTable

    Private Const cRegistryName As String = "AKDesktopGIS.Map_DataTable"
#Region "Properties & Member"
    Private _Res As New clsRessourcen
    Private _AppTitle As String = ""
    Private _FeatureLayer As FeatureLayer
    ''' <summary>
    ''' Pure yellow by default; QueryCellStyleInfo paints every record cell of a feature in the
    ''' layer's current selection with this color.
    ''' </summary>
    Private _SelectedRowColor As Color = Color.FromArgb(255, 255, 0)
    ''' <summary>
    ''' Lazily built copy of the layer's attributes; setting it to Nothing makes the next DataTable
    ''' read rebuild it from FeatureLayer.
    ''' </summary>
    Private _DataTable As DataTable
    Private _EditEnabled As Boolean = False
    Private _ShowOnlySelected As Boolean = False
    ''' <summary>
    ''' Pending cell edits, filed by the "34u_IDX" value of the edited record.
    ''' </summary>
    Private _EditRecords As clsEditFeatureData

    <Browsable(False)> _
    Public ReadOnly Property EditRecords() As clsEditFeatureData
        Get
            ' Created on first use and cleared when the layer changes.
            If _EditRecords Is Nothing Then
                _EditRecords = New clsEditFeatureData
            End If
            Return _EditRecords
        End Get
    End Property
    <Browsable(False)>
    Private ReadOnly Property DataTable() As DataTable
        Get
            ' Rebuilt on demand, so every caller that cleared _DataTable gets fresh layer data
            ' here; with no FeatureLayer set, FillDataTable fails on the null layer.
            If (_DataTable Is Nothing) Then FillDataTable()
            Return _DataTable
        End Get
    End Property

    <Browsable(False)>
    Public Property FeatureLayer() As FeatureLayer
        Get
            Return _FeatureLayer
        End Get
        Set(ByVal value As FeatureLayer)
            _FeatureLayer = value
            ' Only the cached table, pending edits and modes are reset. The grid keeps its old source until
            ' RefreshGrid(True) is called.
            EditRecords.Clear()
            _DataTable = Nothing
            _EditEnabled = False
            _ShowOnlySelected = False
        End Set
    End Property

    Public Property SelectionColor() As Color
        Get
            Return _SelectedRowColor
        End Get
        Set(ByVal value As Color)
            _SelectedRowColor = value
        End Set
    End Property

    Public Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
        Set(ByVal value As String)
            _AppTitle = value
        End Set
    End Property

    Public Property EditEnabled() As Boolean
        Get
            Return _EditEnabled
        End Get
        Set(ByVal value As Boolean)
            ' The early exit avoids a needless rebind; a real change rebinds with
            ' RefreshGrid(True) so IsReadOnly and the cell options follow the new mode.
            If _EditEnabled = value Then Exit Property
            _EditEnabled = value

            'Tabelle aktualisieren
            RefreshGrid(True)

            'Buttons Einrichten
            RefreshButtons()

            'Design Aktualisieren
            RefreshDesign()
        End Set
    End Property

    Public Property ShowOnlySelected() As Boolean
        Get
            Return _ShowOnlySelected
        End Get
        Set(ByVal value As Boolean)
            ' Only the record filter changes, so RefreshGrid(False) keeps the current data source
            ' and any pending edits in it.
            If _ShowOnlySelected = value Then Exit Property
            _ShowOnlySelected = value

            'Tabelle aktualisieren
            RefreshGrid(False)

            'Buttons Einrichten
            RefreshButtons()
        End Set
    End Property

    ''' <summary>
    ''' Feature indexes of the grid's selected records, read from the hidden column, so the host can
    ''' address FeatureSet.Features directly; empty when nothing is selected.
    ''' </summary>
    Private ReadOnly Property SelectedIndexes() As List(Of Integer)
        Get
            Dim Indexes As New List(Of Integer)
            Dim oSelRec As SelectedRecord

            For Each oSelRec In GridGrouping.Table.SelectedRecords
                Indexes.Add(oSelRec.Record("34u_IDX"))
            Next

            Return Indexes
        End Get
    End Property

    ''' <summary>
    ''' The "34u_IDX" value of every record in GridGrouping.Table.Records, in the grid's record
    ''' order.
    ''' </summary>
    Private ReadOnly Property Indexes() As List(Of Integer)
        Get
            Dim IndexList As New List(Of Integer)
            Dim oSelRec As Record

            For Each oSelRec In GridGrouping.Table.Records
                IndexList.Add(oSelRec("34u_IDX"))
            Next

            Return IndexList
        End Get
    End Property
#End Region

#Region "Events"
    Public Event CloseDataTable()
    ''' <summary>
    ''' The selection events and Identify carry "34u_IDX" values, that is, positions in
    ''' FeatureSet.Features, taken from the selected grid records.
    ''' </summary>
    Public Event SelectionNew(ByVal Indexes As List(Of Integer))
    Public Event SelectionAdd(ByVal Indexes As List(Of Integer))
    Public Event SelectionRemove(ByVal Indexes As List(Of Integer))
    Public Event SelectionZoom()
    Public Event Identify(ByVal Indexes As List(Of Integer))
    ''' <summary>
    ''' Raised on commit before the table is rebuilt from the layer, so changes the handler writes
    ''' to the layer appear in the new grid.
    ''' </summary>
    Public Event EditData()
    ''' <summary>
    ''' Raised before the table is cleared and rebound, so a column the handler adds to the layer
    ''' shows up at once.
    ''' </summary>
    Public Event AddField()
    Public Event ShowEingabe(ByVal GUID_Daten As String)
    Public Event ShowGroup(ByVal GUID_Group As String)
    Public Event ShowAddIn(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer)
#End Region

#Region "Init"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Init()
    End Sub

    ''' <summary>
    ''' The LocalizationProvider is a shared static Syncfusion setting, so assigning it here applies
    ''' to every Syncfusion control in the process, not just this grid.
    ''' </summary>
    Private Sub Init()
        cmdAddField.Image = _Res.GetImage(eIcons16.Add_Green)
        cmdEditData.Image = _Res.GetImage(eIcons16.Table_Row_Edit)
        cmdShowSelected.Image = _Res.GetImage(eIcons16.Document_Check)
        cmdCloseTable.Image = _Res.GetImage(eIcons16.close)
        cmdEditDataCommit.Image = _Res.GetImage(eIcons16.Check)
        cmdEditDataCancel.Image = _Res.GetImage(eIcons16.Delete)

        Create_ContextMenu()

        'Syncfusion Lokalisierung einstellen
        Dim loc As New Localizer
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = loc
    End Sub
#End Region

#Region "Display & Services"

    Private Sub RefreshButtons()
        ' Adding fields is blocked while editing, and cmdAddField_Click checks the same condition
        ' again.
        cmdAddField.Enabled = IIf(EditEnabled, ButtonEnabled.False, ButtonEnabled.True)
        cmdEditData.Checked = IIf(EditEnabled, ButtonCheckState.Checked, ButtonCheckState.Unchecked)
        cmdShowSelected.Checked = IIf(ShowOnlySelected, ButtonCheckState.Checked, ButtonCheckState.Unchecked)

        If EditEnabled Then
            ' Commit and cancel are offered only once at least one changed value has been
            ' recorded.
            cmdEditDataCancel.Enabled = IIf(EditRecords.EditRecords.Count = 0, ButtonEnabled.False, ButtonEnabled.True)
            cmdEditDataCommit.Enabled = IIf(EditRecords.EditRecords.Count = 0, ButtonEnabled.False, ButtonEnabled.True)
            cmdShowSelected.Checked = IIf(ShowOnlySelected, ButtonCheckState.Checked, ButtonCheckState.Unchecked)
            cmdShowSelected.Checked = IIf(ShowOnlySelected, ButtonCheckState.Checked, ButtonCheckState.Unchecked)
        Else
            cmdEditDataCancel.Enabled = ButtonEnabled.False
            cmdEditDataCommit.Enabled = ButtonEnabled.False
        End If
    End Sub

    ''' <summary>
    ''' Column definitions (name, type, expression) come from the layer's DataTable, but row values
    ''' are copied from each feature's own DataRow. A value is copied only when both tables have the
    ''' column; otherwise it stays DBNull. "34u_SELECTED" stays DBNull until RefreshGrid runs with
    ''' ShowOnlySelected.
    ''' </summary>
    Private Sub FillDataTable()
        Dim dr As DataRow
        _DataTable = New DataTable
        ' Added first, so a source column with either of these names would make Columns.Add throw
        ' a DuplicateNameException.
        _DataTable.Columns.Add("34u_IDX", Type.GetType("System.Int32"))
        _DataTable.Columns.Add("34u_SELECTED", Type.GetType("System.Boolean"))
        For Each Column As DataColumn In FeatureLayer.FeatureSet.DataTable.Columns
            _DataTable.Columns.Add(New DataColumn(Column.ColumnName, Column.DataType, Column.Expression))
        Next

        For Each f As Feature In FeatureLayer.FeatureSet.Features
            dr = _DataTable.NewRow
            ' The feature's position in the Features list; for example, the third feature gets 2.
            dr("34u_IDX") = FeatureLayer.FeatureSet.Features.IndexOf(f)
            For Each column As DataColumn In FeatureLayer.FeatureSet.DataTable.Columns
                If dr.Table.Columns.Contains(column.ColumnName) And f.DataRow.Table.Columns.Contains(column.ColumnName) Then
                    dr(column.ColumnName) = f.DataRow(column.ColumnName)
                End If
            Next
            _DataTable.Rows.Add(dr)
        Next
    End Sub

    ''' <summary>
    ''' The description holds the filtered record count plus either the number of edited records or
    ''' the size of the layer selection. For example, with 12 filtered records, 3 selected features
    ''' and editing off, it reads "12 Elemente (3 Elemente ausgewählt)"; an empty selection adds
    ''' nothing.
    ''' </summary>
    Private Sub RefreshDesign()
        Dim Info As New StringBuilder

        'Überschrift
        HeaderTable.ValuesPrimary.Heading = "Attributtabelle von " & CType(FeatureLayer, LegendItem).LegendText

        'Informationen gefilterte Elemente und selektion
        Select Case GridGrouping.Table.FilteredRecords.Count
            Case 0
                Info.Append("keine Elemente")
            Case 1
                Info.Append("1 Element")
            Case Else
                Info.Append(GridGrouping.Table.FilteredRecords.Count & " Elemente")
        End Select

        If EditEnabled Then
            'Infos über ausgeführte Änderungen
            Select Case EditRecords.EditRecords.Count
                Case 0
                    Info.Append(" (keine Änderungen)")
                Case 1
                    Info.Append(" (1 Datensatz mit Änderungen)")
                Case Else
                    Info.Append(" (" & EditRecords.EditRecords.Count & " Datensätze mit Änderungen)")
            End Select
        Else
            Select Case FeatureLayer.Selection.Count
                Case 0
                Case 1
                    Info.Append(" (1 Element ausgewählt)")
                Case Else
                    Info.Append(" (" & FeatureLayer.Selection.Count & " Elemente ausgewählt)")
            End Select
        End If

        HeaderTable.ValuesSecondary.Heading = ""
        HeaderTable.ValuesSecondary.Description = Info.ToString
    End Sub

    ''' <summary>
    ''' True rebinds to DataTable, rebuilding it if it was cleared; False keeps the current binding.
    ''' The selection filter below reads Table.Records, so it has to run after any rebind, and
    ''' RefreshDesign comes after the filter so the counts include it.
    ''' </summary>
    Public Sub RefreshGrid(ByVal SetDataTable As Boolean)
        If SetDataTable Then
            With GridGrouping
                'Datenquelle definieren (nur bei Bedarf neu festlegen)
                .IsShowFilterBar = True
                .FilterBarModus = GridGroupingEx.eFilterBarModus.Simple
                ' Applied with the grid's design when the source is set, also on every switch of
                ' the edit mode.
                .IsReadOnly = Not EditEnabled
                .SetDataSource(DataTable, True, True)
                ' The helper columns stay in the data source so records can still be read by name;
                ' they are only hidden from view.
                .TableDescriptor.VisibleColumns.Remove("34u_IDX")
                .TableDescriptor.VisibleColumns.Remove("34u_SELECTED")
            End With
        End If

        'Table anpassen für Editieren/Auswählen
        With GridGrouping
            ' Editing uses single-cell selection that opens the editor on click. Viewing uses
            ' multi-row list-box selection with the selection color, which gives SelectedIndexes
            ' the rows for the context menu.
            If EditEnabled Then
                .TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.AlwaysVisible
                .TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.ClickOnCell
                .TableOptions.AllowSelection = GridSelectionFlags.Cell
                .TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.MoveCurrentCellWithMouse
                .TableOptions.ListBoxSelectionColorOptions = GridListBoxSelectionColorOptions.None
                .TableOptions.ListBoxSelectionMode = System.Windows.Forms.SelectionMode.One
                .Appearance.AnyCell.ReadOnly = False
            Else

                .TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.WhenGridActive
                .TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.None
                .TableOptions.AllowSelection = GridSelectionFlags.None
                .TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None
                .TableOptions.ListBoxSelectionColorOptions = GridListBoxSelectionColorOptions.ApplySelectionColor
                .TableOptions.ListBoxSelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
                .Appearance.AnyCell.ReadOnly = True
            End If
        End With

        If ShowOnlySelected Then
            ' Matching a row index in the parent FeatureSet.DataTable against "34u_IDX" assumes a
            ' feature's position in Features equals its row position in that DataTable.
            Dim Elemente As List(Of IFeature) = FeatureLayer.Selection.ToFeatureList
            Dim RowIndexes As New List(Of Integer)
            Dim Index As Integer

            For Each Feature As IFeature In Elemente
                Index = Feature.ParentFeatureSet.DataTable.Rows.IndexOf(Feature.DataRow)
                RowIndexes.Add(Index)
            Next

            ' Every record gets True or False, so features that have left the selection drop out
            ' of the filter below.
            For Each rec As Record In GridGrouping.Table.Records
                rec.SetValue("34u_SELECTED", RowIndexes.Contains(rec("34u_IDX")))
            Next

            ' The check keeps repeated calls from stacking duplicate filters on the flag column.
            If Not GridGrouping.TableDescriptor.RecordFilters.Contains("34u_SELECTED") Then
                GridGrouping.TableDescriptor.RecordFilters.Add("34u_SELECTED", FilterCompareOperator.Equals, True)
            End If
        Else
            ' The flag values stay in the records but are hidden, so switching off only removes
            ' the filter.
            GridGrouping.TableDescriptor.RecordFilters.Remove("34u_SELECTED")
        End If

        RefreshDesign()
        RefreshButtons()
        GridGrouping.Refresh()
    End Sub

#End Region

#Region "Schaltflächen-Funktionen"

    Private Sub cmdCloseTable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCloseTable.Click
        RaiseEvent CloseDataTable()
    End Sub
#End Region

#Region "Kontextmenüs"

    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

    ''' <summary>
    ''' Each constant is used both as an item's Name (via ToString) and as its Tag: Menu_Clicked
    ''' switches on the Tag and Opening looks items up by the Name, so the values must stay unique.
    ''' </summary>
    Private Const cContextMenu_Set_Filter As Integer = 100001
    Private Const cContextMenu_Selection_New As Integer = 100002
    Private Const cContextMenu_Selection_Add As Integer = 100003
    Private Const cContextMenu_Selection_Remove As Integer = 100004
    Private Const cContextMenu_Selection_Zoom As Integer = 100005
    Private Const cContextMenu_Identify As Integer = 100006
    Private Const cContextMenu_CopyValue As Integer = 100007

    ''' <summary>
    ''' The separator is given a name so Opening can hide it together with the three items below it.
    ''' </summary>
    Private Const cContextMenu_MultiBaseCS_Seperator As Integer = 100008
    Private Const cContextMenu_ShowEingabe As Integer = 100009
    Private Const cContextMenu_ShowGroup As Integer = 100010
    Private Const cContextMenu_ShowAddIn As Integer = 100011

    'Siehe Create_ContextMenu -> Hier werden alle Elemente des ContextMenu´s festgelegt
    Private Sub Create_ContextMenu()
        Dim cComp As New clsControls
        Dim cRes As New clsRessourcen

        _ContextMenu = New ContextMenuStrip
        _ContextMenu.LayoutStyle = ToolStripLayoutStyle.Table

        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_CopyValue.ToString, "Kopieren", cContextMenu_CopyValue, cRes.GetImage(eIcons16.Copy), "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_Set_Filter.ToString, "Auswahlbasierter Filter", cContextMenu_Set_Filter, Nothing, "Auswahlbasierter Filter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        cComp.AddToolStripSeparator(_ContextMenu, "", Nothing)

        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_Selection_New.ToString, "Neue Selektion", cContextMenu_Selection_New, Nothing, "Neue Selektion", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_Selection_Add.ToString, "Zur Selektion hinzufügen", cContextMenu_Selection_Add, Nothing, "Zur Selektion hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_Selection_Remove.ToString, "Aus Selektion entfernen", cContextMenu_Selection_Remove, Nothing, "Aus Selektion entfernen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_Selection_Zoom.ToString, "Auf Selektion zoomen", cContextMenu_Selection_Zoom, Nothing, "Auf Selektion zoomen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        cComp.AddToolStripSeparator(_ContextMenu, "", Nothing)

        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_Identify.ToString, "In Karte anzeigen", cContextMenu_Identify, Nothing, "In Karte anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        cComp.AddToolStripSeparator(_ContextMenu, cContextMenu_MultiBaseCS_Seperator.ToString, cContextMenu_MultiBaseCS_Seperator)
        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_ShowEingabe.ToString, "Eingabe-Ansicht", cContextMenu_ShowEingabe, Nothing, "Eingabe-Ansicht", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_ShowGroup.ToString, "Gruppenansicht", cContextMenu_ShowGroup, Nothing, "Gruppenansicht", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cComp.AddToolStripMenuItem(_ContextMenu, cContextMenu_ShowAddIn.ToString, "Im Zusatzmodul anzeigen", cContextMenu_ShowAddIn, Nothing, "Im Zusatzmodul anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        GridGrouping.ContextMenuStrip = _ContextMenu
    End Sub

    'Basisfunktion für alle Kontextmenü-Klicks
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Nothing happens unless the sender is a ToolStripMenuItem whose Tag IsNumber accepts.
        Dim Value As Object = Nothing
        Dim FieldName As String = ""
        Dim ID_AddIn As Integer = 0

        Dim oItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If (oItem IsNot Nothing) Then Value = oItem.Tag

        If IsNumber(Value) Then
            Select Case CInt(Value)
                Case cContextMenu_Selection_New
                    RaiseEvent SelectionNew(SelectedIndexes)
                Case cContextMenu_Selection_Add
                    RaiseEvent SelectionAdd(SelectedIndexes)
                Case cContextMenu_Selection_Remove
                    RaiseEvent SelectionRemove(SelectedIndexes)
                Case cContextMenu_Selection_Zoom
                    RaiseEvent SelectionZoom()
                Case cContextMenu_Identify
                    RaiseEvent Identify(SelectedIndexes)
                Case cContextMenu_Set_Filter
                    'Filtern: Selektierte Zelle
                    FieldName = GridGrouping.TableDescriptor.VisibleColumns.Item(GridGrouping.LastContextMenuColIndex).Name
                    GridGrouping.TableDescriptor.RecordFilters.Add(FieldName, FilterCompareOperator.Equals, GridGrouping.LastContextMenuValue)
                Case cContextMenu_CopyValue
                    ' Clipboard.SetText throws on an empty string, so empty and null values are
                    ' skipped.
                    If NZ(GridGrouping.LastContextMenuValue, "").ToString <> "" Then
                        Clipboard.SetText(NZ(GridGrouping.LastContextMenuValue, "").ToString)
                    End If
                Case cContextMenu_ShowEingabe
                    If DataTable.Columns.Contains("GUID_Daten") Then
                        ' The value comes from GridGrouping.SelectedValues for this column with
                        ' "|" as the separator; a missing column or a blank result raises nothing.
                        FieldName = GridGrouping.SelectedValues("GUID_Daten", "|")
                    End If
                    If FieldName.Trim <> "" Then
                        RaiseEvent ShowEingabe(FieldName)
                    End If
                Case cContextMenu_ShowGroup
                    If DataTable.Columns.Contains("GUID_Group") Then
                        FieldName = GridGrouping.SelectedValues("GUID_Group", "|")
                    End If
                    If FieldName.Trim <> "" Then
                        RaiseEvent ShowGroup(FieldName)
                    End If
                Case cContextMenu_ShowAddIn
                    If DataTable.Columns.Contains("GUID_Daten") Then
                        FieldName = GridGrouping.SelectedValues("GUID_Daten", "|")
                    End If
                    If DataTable.Columns.Contains("ID_AddIn") Then
                        ' TryParse leaves ID_AddIn at 0 for text it cannot parse, such as "abc",
                        ' so ShowAddIn needs both a non-blank GUID and a positive id.
                        Integer.TryParse(NZ(GridGrouping.SelectedValues("ID_AddIn", "|"), 0).ToString, ID_AddIn)
                    End If
                    If FieldName.Trim <> "" And ID_AddIn > 0 Then
                        RaiseEvent ShowAddIn(FieldName, ID_AddIn)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is drawn and checks the layer's live selection, so map selection
    ''' changes show on the next repaint without a rebind; each record cell scans the whole
    ''' selection list.
    ''' </summary>
    Private Sub GridGrouping_QueryCellStyleInfo(ByVal sender As System.Object, ByVal e As GridTableCellStyleInfoEventArgs) Handles GridGrouping.QueryCellStyleInfo
        Dim BackColor As Color = Color.White

        ' Cells without a column are left to the grid's default styling.
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        If e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell Then
            Dim oRecord As GridRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)

            If oRecord IsNot Nothing Then

                'Selektierte Elemente aufzeichnen
                Dim idxString As String = CType(oRecord("34u_IDX"), String)

                If IsNumber(idxString) Then

                    Dim idx As Integer = CInt(idxString)

                    For Each Feature As Feature In FeatureLayer.Selection.ToFeatureList
                        If idx = Feature.ParentFeatureSet.DataTable.Rows.IndexOf(Feature.DataRow) Then
                            ' The first match is enough, since any match decides the color.
                            BackColor = _SelectedRowColor
                            Exit For
                        End If
                    Next

                End If

                'Ausgewählte Elemente markieren
                e.Style.BackColor = BackColor

                ' Every record field cell gets either white or the selection color, which replaces
                ' the grid's own styling of alternate rows.
                e.Handled = True

            End If
        End If

        Return
    End Sub

    ''' <summary>
    ''' Enabled states are worked out each time the menu opens. New, Add and Identify need selected
    ''' grid records; Remove and Zoom need a non-empty layer selection.
    ''' </summary>
    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        Dim MultiBaseCS As Boolean = False

        'Interne Kontextmenu's aktualisieren
        _ContextMenu.Items(cContextMenu_Identify.ToString).Enabled = GridGrouping.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(cContextMenu_Selection_Add.ToString).Enabled = GridGrouping.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(cContextMenu_Selection_New.ToString).Enabled = GridGrouping.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(cContextMenu_Selection_Remove.ToString).Enabled = FeatureLayer.Selection.Count > 0
        _ContextMenu.Items(cContextMenu_Selection_Zoom.ToString).Enabled = FeatureLayer.Selection.Count > 0

        ' The extra items appear only when AppTitle is "MultiBaseCS", ignoring case and
        ' surrounding spaces.
        If _AppTitle.Trim.ToLower = "MultiBaseCS".ToLower Then MultiBaseCS = True

        _ContextMenu.Items(cContextMenu_MultiBaseCS_Seperator.ToString).Visible = MultiBaseCS
        Dim Item As ToolStripMenuItem = _ContextMenu.Items(cContextMenu_ShowEingabe.ToString)
        If Item IsNot Nothing Then
            Item.Visible = MultiBaseCS
            Item.Enabled = DataTable.Columns.Contains("GUID_Daten")
        End If
        Item = _ContextMenu.Items(cContextMenu_ShowGroup.ToString)
        If Item IsNot Nothing Then
            Item.Visible = MultiBaseCS
            Item.Enabled = DataTable.Columns.Contains("GUID_Group") And NZ(GridGrouping.SelectedValues("GUID_Group", "|"), "").ToString.Trim <> ""
        End If
        Item = _ContextMenu.Items(cContextMenu_ShowAddIn.ToString)
        If Item IsNot Nothing Then
            Item.Visible = MultiBaseCS
            ' Disabled when the selected ID_AddIn value is "0" or missing, because NZ turns a null
            ' into "0".
            Item.Enabled = DataTable.Columns.Contains("ID_AddIn") And NZ(GridGrouping.SelectedValues("ID_AddIn", "|"), "0").ToString.Trim <> "0"
        End If
    End Sub

#End Region

#Region "Bearbeitung-Funktionen"

    Private Sub cmdAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddField.Click
        If EditEnabled Then Exit Sub
        RaiseEvent AddField()
        ' Cleared so the rebuild picks up any column the AddField handler added to the layer.
        _DataTable = Nothing
        RefreshGrid(True)
    End Sub

    Private Sub cmdEditData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditData.Click
        ' Going through the property triggers the rebind, the button update and the header update.
        EditEnabled = Not EditEnabled
    End Sub

    Private Sub cmdShowSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowSelected.Click
        ShowOnlySelected = Not ShowOnlySelected
    End Sub

    Private Sub GridGrouping_RecordValueChanging(ByVal sender As System.Object, ByVal e As RecordValueChangingEventArgs) Handles GridGrouping.RecordValueChanging
        ' Comparing through NZ treats null and an empty string as equal, so clearing an already
        ' empty cell is not recorded as an edit.
        If NZ(e.Record(e.Column), "") = NZ(e.NewValue, "") Then Exit Sub

        'Änderung aufzeichnen
        Dim Index As Integer = e.Record("34u_IDX")
        ' The new value is stored as a string under the feature index; the layer itself stays
        ' unchanged until the commit handler runs.
        EditRecords.AddEditValue(Index, e.Column, CStr(e.NewValue))

        'Design be-/aktualisieren
        RefreshDesign()
        RefreshButtons()
    End Sub

    Private Sub cmdEditDataCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditDataCancel.Click
        EditRecords.Clear()
        ' Discarding the copy and rebinding restores the layer's current values; setting
        ' EditEnabled afterwards rebinds once more with read-only options.
        _DataTable = Nothing
        RefreshGrid(True)

        EditEnabled = False
    End Sub

    Private Sub cmdEditDataCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditDataCommit.Click
        ' The handler runs first, so the rebuilt table shows what it wrote to the layer.
        RaiseEvent EditData()
        _DataTable = Nothing
        RefreshGrid(True)

        EditEnabled = False
    End Sub

    Private Sub GridGrouping_SelectedRecordsChanged(ByVal sender As System.Object, ByVal e As SelectedRecordsChangedEventArgs) Handles GridGrouping.SelectedRecordsChanged
        ' Keeps the header counts in line with the grid selection.
        RefreshDesign()
    End Sub

    Private Sub GridGrouping_RecordFiltersChanged() Handles GridGrouping.RecordFiltersChanged
        ' Filter changes alter the filtered record count shown in the header.
        RefreshDesign()
    End Sub


#End Region

End Class

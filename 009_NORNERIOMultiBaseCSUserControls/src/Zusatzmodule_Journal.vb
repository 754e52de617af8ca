' Shows one kind of journal for a location (clsOrt) in a read-only grouping grid and raises events
' so the host can edit an entry, edit the location or show it on the map. The host sets
' Application first, which configures the grid and context menu, then ID_JournalTyp and Ort or
' GUID_Ort, and finally calls FillGrid to bind the data. The cached _DataTable is the shared
' state: every setter that changes what should be shown disposes and drops it through
' ResetDatatable, and the DataTable property rebuilds it from the location the next time FillGrid
' reads it. Menu clicks and double clicks never change data themselves; they read GUID columns
' from the single selected record and pass them on through events.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Public Class Zusatzmodule_Journal

#Region " privates Konstanten "

    ''' <summary>
    ''' Passed to the grid as RegistryName in InitControl; the grid's RegistryType is set separately
    ''' from the journal type in the ID_JournalTyp setter.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Zusatzmodule_Journal"

#End Region

#Region " private Variablen"

    Private _App As BaseClasses.clsApplication = Nothing
    Private _Ort As BaseClasses.clsOrt = Nothing
    ''' <summary>
    ''' Cached journal table; Nothing means the DataTable property must query the location again on
    ''' its next read.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Starts at the enum's default value, so assigning that same value to ID_JournalTyp first hits
    ''' the equality check and neither sets RegistryType nor resets the cache.
    ''' </summary>
    Private _ID_JournalTyp As eOrtJournalType = Nothing

#End Region

#Region " Privates ContextMenu_DataGridView"

    Private WithEvents _ContextMenu_DataGridView As New ContextMenuStrip
    ''' <summary>
    ''' These numbers are both the menu items' Tag values, checked in Menu_Clicked, and, via
    ''' ToString, their item names, looked up by the Opening handler.
    ''' </summary>
    Private Const cMenu_DataGrid_Ort_Show As Integer = 200001
    Private Const cMenu_DataGrid_Ort_Edit As Integer = 200002
    Private Const cMenu_DataGrid_EditItem As Integer = 200003
    Private Const cMenu_DataGrid_AddItem As Integer = 200004

#End Region

#Region " Ereignisse"

    Public Event Ort_Edit(ByVal GUID_Ort As String)
    Public Event Ort_Show(ByVal GUID_Ort As String)
    Public Event Ort_Goto(ByVal GUID_Ort As String)
    Public Event Edit_Item(ByVal GUID_GeometrieJournal As String, ByVal ID_JournalType As eOrtJournalType)

#End Region

#Region " Property IsWriteProtected"

    ''' <summary>
    ''' Only disables adding and editing entries (menu and double click); showing or editing the
    ''' location stays available.
    ''' </summary>
    Public Property IsWriteProtected() As Boolean

#End Region

#Region " Property AddChildOrte"

    ''' <summary>
    ''' Passed to the clsOrt journal queries; changing it does not reset the cache, so it only takes
    ''' effect after a reload such as FillGrid(True).
    ''' </summary>
    Public Property AddChildOrte() As Boolean = False

#End Region

#Region " Private Datatable"

    ''' <summary>
    ''' Lazy loader: returns Nothing without a location, otherwise fills _DataTable once from the
    ''' first table of the dataset that matches ID_JournalTyp and reuses it until ResetDatatable
    ''' clears it.
    ''' </summary>
    Private ReadOnly Property DataTable() As DataTable
        Get

            If _Ort Is Nothing Then Return Nothing

            If _DataTable Is Nothing Then

                Select Case ID_JournalTyp

                    Case eOrtJournalType.Gefaehrung
                        _DataTable = _Ort.Gefaehrdungen(AddChildOrte).Tables(0)

                    Case eOrtJournalType.Konflikt
                        _DataTable = _Ort.Konflikte(AddChildOrte).Tables(0)

                    Case eOrtJournalType.Massnahme
                        _DataTable = _Ort.Massnahmen(AddChildOrte).Tables(0)

                End Select

            End If

            Return _DataTable

        End Get
    End Property

#End Region

#Region " Public Properties"

    ''' <summary>
    ''' Setting Nothing is ignored; any other value drops the current location and reruns
    ''' InitControl, so Ort or GUID_Ort must be set after Application, not before.
    ''' </summary>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)

            If Value Is Nothing Then Exit Property

            _App = Value
            _Ort = Nothing
            InitControl()

        End Set
    End Property

    Public Property ID_JournalTyp() As eOrtJournalType
        Get
            Return _ID_JournalTyp
        End Get
        Set(ByVal Value As eOrtJournalType)

            ' Skips the work when the type is unchanged, so the cached table survives redundant
            ' assignments.
            If _ID_JournalTyp = Value Then Exit Property

            _ID_JournalTyp = Value
            ' The grid gets the numeric enum value as text, giving each journal type its own
            ' registry entry key alongside cRegistryName.
            GridGroupingControl.RegistryType = CInt(_ID_JournalTyp).ToString
            ResetDatatable()

        End Set
    End Property

    Public Property Ort() As BaseClasses.clsOrt
        Get
            Return _Ort
        End Get

        Set(ByVal Value As BaseClasses.clsOrt)
            ' No equality check here: assigning even the same location drops the cached table.
            _Ort = Value
            ResetDatatable()
        End Set
    End Property

    Public Property GUID_Ort() As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(ByVal Value As String)

            ' Ignored until Application is set, because a new clsOrt needs the application object.
            If _App Is Nothing Then Exit Property

            ' With no location yet a new clsOrt is built from the GUID; otherwise the existing
            ' instance, possibly one the host passed to Ort, has its GUID_Ort changed in place.
            If _Ort Is Nothing Then
                _Ort = New BaseClasses.clsOrt(_App, Value, False)
                ResetDatatable()
            Else
                ' Uses GUID_Equal, and the table is only reset when the GUID actually differs.
                If Not GUID_Equal(_Ort.GUID_Ort, Value) Then
                    _Ort.GUID_Ort = Value
                    ResetDatatable()
                End If
            End If

        End Set
    End Property

#End Region

#Region " Privates InitControl"

    ''' <summary>
    ''' Only reached from the Application setter after its null check, so _App is set here.
    ''' CreateContextMenu clears its items first, so repeated calls do not duplicate menu entries.
    ''' </summary>
    Private Sub InitControl()

        CreateContextMenu()

        With Me.GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True

            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .AllowUserEditColumnPositions = True

            ' Menu_Clicked and the double-click handler still read GUID_Ort and
            ' GUID_GeometrieJournal from the record data, so those columns must stay in the
            ' DataTable even though they are listed here.
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("GUID_GeometrieJournal")
            .ExcludeColumns.Add("ID_DetailTyp")
            .ExcludeColumns.Add("ID_Status_Massnahme")

            .ColumnCaptions_Set("Detail-Typ", "Detail-Typ")
            .ColumnCaptions_Set("Status_Massnahme", "Status der Maßnahme")
            .ColumnCaptions_Set("Kosten_Massnahme", "Kosten der Maßnahme")
            .ColumnCaptions_Set("Datum", "Datum")
            .ColumnCaptions_Set("Datum_Ende", "Datum (bis)")

        End With

        ' Drops any table loaded for the previous application so the next FillGrid queries again.
        ResetDatatable()

    End Sub

#End Region

#Region " Privates CreateContextMenu"

    ''' <summary>
    ''' Builds four entries all routed to Menu_Clicked; each item's name is its constant as text,
    ''' which the Opening handler relies on to find it.
    ''' </summary>
    Private Sub CreateContextMenu()

        If _App Is Nothing Then Exit Sub

        With _ContextMenu_DataGridView
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' Menu - Vorkommnis hinzufügen
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem.ToString, "Eintrag hinzufügen", cMenu_DataGrid_AddItem, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Hinzufügen16), "Eintrag hinzufügen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Menu - Vorkommnis bearbeiten
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_EditItem.ToString, "Eintrag bearbeiten", cMenu_DataGrid_EditItem, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.EigenschaftTable16), "Eintrag bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Menu - Geometrie anzeigen
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Show.ToString, "Ort in Karte anzeigen", cMenu_DataGrid_Ort_Show, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Weltkugel16), "Ort in Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Menu - Ort eurbeiten
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Edit.ToString, "Ort bearbeiten", cMenu_DataGrid_Ort_Edit, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Edit16), "Öffnet den Dialog zum Bearbeiten des Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Attached to the grid so right-clicking records opens this menu.
        GridGroupingControl.ContextMenuStrip = _ContextMenu_DataGridView

    End Sub

#End Region

#Region " Private Menu_Clicked"

    ''' <summary>
    ''' Dispatches on the clicked item's Tag; clicks from anything without a numeric Tag are
    ''' ignored.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)

        Dim tag As Object = Nothing
        Dim myItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If myItem IsNot Nothing Then tag = myItem.Tag

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tag) Then Exit Sub

        Select Case CInt(tag)

            Case cMenu_DataGrid_Ort_Edit

                ' Every case requires exactly one selected record, matching the enable rules in
                ' the Opening handler.
                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub

                ' The GUID is normalised with FormatGUID_Std; if GUID_Empty reports it empty, no
                ' event is raised.
                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                If GUID_Empty(GUID_Ort) Then Exit Sub
                RaiseEvent Ort_Edit(GUID_Ort)

            Case cMenu_DataGrid_Ort_Show

                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub

                Dim GUID_Ort As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                If GUID_Empty(GUID_Ort) Then Exit Sub
                RaiseEvent Ort_Show(GUID_Ort)

            Case cMenu_DataGrid_EditItem

                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub

                Dim GUID_GeometrieJournal As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_GeometrieJournal").ToString)
                If GUID_Empty(GUID_GeometrieJournal) Then Exit Sub
                ' The current journal type is sent along so the receiver knows which kind of entry
                ' the GUID belongs to.
                RaiseEvent Edit_Item(GUID_GeometrieJournal, ID_JournalTyp)

        End Select

    End Sub

#End Region

#Region " Privates ResetDatatable"

    ''' <summary>
    ''' Disposes the cached table and clears the field; the DataTable property rebuilds it on its
    ''' next read.
    ''' </summary>
    Private Sub ResetDatatable()
        If _DataTable IsNot Nothing Then _DataTable.Dispose()
        _DataTable = Nothing
    End Sub

#End Region

#Region " Privates SetGridOptions"

    ''' <summary>
    ''' Re-read on every FillGrid, so changed display options take effect at the next refresh.
    ''' </summary>
    Private Sub SetGridOptions()

        With Me.GridGroupingControl

            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .TableModel.TableStyle.TextColor = Color.MidnightBlue

        End With

    End Sub

#End Region

#Region " public Sub FillGrid()"

    ''' <summary>
    ''' Does nothing without an application or an open OLE DB connection. Reading the DataTable
    ''' property inside SetDataSource is what triggers the lazy query when the cache is empty.
    ''' </summary>
    Public Sub FillGrid(Optional ByVal ReloadDataset As Boolean = False)

        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' The wait cursor is set and DoEvents lets it appear before the possibly slow load starts.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' With ReloadDataset False the cached table is rebound as is; True forces a fresh query.
        If ReloadDataset Then ResetDatatable()

        SetGridOptions()

        With Me.GridGroupingControl
            .BeginUpdate()
            .SetDataSource(DataTable, False, True)
        End With

        ' Updates are suspended during binding, ended with EndUpdate, then the grid is redrawn
        ' once.
        Me.GridGroupingControl.EndUpdate(True)
        Me.GridGroupingControl.Refresh()

        Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

#End Region


    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer)
        Me.GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
    End Sub

#Region " Private GridGroupingControl_QueryCellStyleInfo"

    ''' <summary>
    ''' Only record field cells are styled. Date columns get a day/month/year format only when their
    ''' field type is DateTime, so text columns named Datum are left alone.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo

        ' Cells that do not belong to a record give Nothing here and are skipped.
        Dim RecordRow As GridRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If RecordRow Is Nothing Then Exit Sub

        If e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell Then

            Select Case e.TableCellIdentity.Column.Name

                Case "Datum"
                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is GetType(DateTime) Then
                        e.Style.Format = "dd/MM/yyyy"
                    End If
                Case "Datum_Ende"
                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is GetType(DateTime) Then
                        e.Style.Format = "dd/MM/yyyy"
                    End If

            End Select

            ' Marks every record field cell as handled, not only the two date columns.
            e.Handled = True

        End If

    End Sub

#End Region

#Region " Private _ContextMenu_DataGridView_Opening"

    ''' <summary>
    ''' Enable states are recomputed each time the menu opens; for example, with two records
    ''' selected, the three record actions are disabled and only Eintrag hinzufügen stays enabled,
    ''' and only if not write protected.
    ''' </summary>
    Private Sub _ContextMenu_DataGridView_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles _ContextMenu_DataGridView.Opening

        _ContextMenu_DataGridView.Items(cMenu_DataGrid_Ort_Edit.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_Ort_Show.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_EditItem.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1) AndAlso Not IsWriteProtected
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_AddItem.ToString).Enabled = Not IsWriteProtected

    End Sub

#End Region

#Region " Private GridGroupingControl_ShowColumnSelector"

    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

#End Region

#Region " Private GridGroupingControl_RefreshGrid"

    ''' <summary>
    ''' The grid's own refresh request always reloads from the location, not from the cached table.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid

        FillGrid(True)

    End Sub

#End Region

#Region " Private GridGroupingControl_RemoveColumn"

    Private Sub GridGroupingControl_RemoveColumn(ByVal ColumnName As String) Handles GridGroupingControl.RemoveColumn
        GridGroupingControl.RemoveColumnIntern(ColumnName)
    End Sub

#End Region

#Region " Private GridGroupingControl_QueryCellFormattedText"

    ''' <summary>
    ''' Header and filter-bar cells are skipped by cell type and by display element type name, both
    ''' compared in lowercase on each side.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellFormattedText(ByVal sender As Object, ByVal e As GridCellTextEventArgs) Handles GridGroupingControl.QueryCellFormattedText
        Dim strColName As String = ""
        If e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower Then Exit Sub
        If e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower Then Exit Sub
        Dim cellIdentity As Grouping.GridTableCellStyleInfoIdentity = CType(e.Style.CellIdentity, Grouping.GridTableCellStyleInfoIdentity)
        If cellIdentity.DisplayElement.GetType().Name.Trim.ToLower = "GridFilterBarRow".ToLower Then Exit Sub
        If cellIdentity.DisplayElement.GetType().Name.Trim.ToLower = "GridColumnHeaderRow".ToLower Then Exit Sub

        Select Case cellIdentity.DisplayElement.GetType().Name.Trim.ToLower

            Case "GridRecordRow".ToLower

                Dim recordRow As Grouping.GridRecordRow = CType(cellIdentity.DisplayElement, Grouping.GridRecordRow)
                If recordRow Is Nothing Then Exit Sub
                If recordRow.Kind <> Syncfusion.Grouping.DisplayElementKind.Record Then Exit Sub

                If Not cellIdentity.Column Is Nothing Then strColName = cellIdentity.Column.Name.Trim.ToLower

                Select Case strColName

                    ' The value from the record is passed through NZ with 0 and CDbl_DE; for
                    ' example 1234.5 becomes "1234,50 €" (German decimal comma, no thousands
                    ' separator), while 0 or less shows an empty cell.
                    Case "Kosten_Massnahme".ToLower

                        ' €-Zeichen anzeigen
                        Dim dblKosten As Double = CDbl_DE(NZ(recordRow.ParentRecord(cellIdentity.Column.Name), 0))
                        If dblKosten > 0 Then
                            e.Text = dblKosten.ToString("0.00", System.Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " €"
                            e.Handled = True
                        Else
                            e.Text = ""
                            e.Handled = True
                        End If

                End Select

        End Select

    End Sub

#End Region

#Region " Private GridGroupingControl_CellDoubleClick"

    ''' <summary>
    ''' Double-clicking opens the entry like the Eintrag bearbeiten menu item, using the first
    ''' selected record, and is blocked entirely while write protected.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellDoubleClick

        If IsWriteProtected Then Exit Sub

        Dim GUID_GeometrieJournal As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_GeometrieJournal").ToString)
        If GUID_Empty(GUID_GeometrieJournal) Then Exit Sub
        RaiseEvent Edit_Item(GUID_GeometrieJournal, ID_JournalTyp)

    End Sub

#End Region

End Class

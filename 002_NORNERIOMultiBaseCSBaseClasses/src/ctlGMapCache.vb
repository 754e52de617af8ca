' Shows a map tile cache grouped by tile type and lets the user delete tiles for the selected grid
' rows. FillGrid queries the cache database for the tile count and oldest insert date of each
' Type. It resolves each Type to a provider name, computes the age in days and binds the result to
' the grid. A context menu on the grid passes the clicked item's tag to DeleteKacheln (all tiles,
' or only those older than 90 days) or DeleteZoomKacheln (a zoom range). Both issue DELETE
' statements per selected row on the cache connection and then call FillGrid again.
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.BaseClasses

Public Class ctlGMapCache
    ''' <summary>
    ''' Used by ContextMenu_Init during construction, so it must already be set then. FillGrid
    ''' returns False while it is Nothing.
    ''' </summary>
    Private _App As clsApplication

    Private WithEvents _ContextMenu As Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' These IDs serve as item name and numeric tag of the menu entries. Menu_Clicked compares the
    ''' clicked item's Tag against them, so each value must stay distinct.
    ''' </summary>
    Private Const cCMenu_DeleteItems As Integer = 100001
    Private Const cCMenu_DeleteOldItems As Integer = 100002
    Private Const cCMenu_DeleteZoomItems As Integer = 100003

    Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters: InitializeComponent creates DataGridView, and Application is assigned
    ''' before ContextMenu_Init because that method dereferences _App and attaches the menu to the
    ''' grid.
    ''' </summary>
    Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

        ContextMenu_Init()
    End Sub

    Private Sub ContextMenu_Init()

        _ContextMenu = New Windows.Forms.ContextMenuStrip

        With _ContextMenu
            .Items.Clear()

            .DropShadowEnabled = True
            .LayoutStyle = Windows.Forms.ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True

        End With

        ' The numeric constant passed here is what Menu_Clicked later reads back from the item's
        ' Tag to choose the action; all three items share that one handler.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_DeleteItems.ToString, "Alle Kacheln löschen", cCMenu_DeleteItems, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.img_erase), "Löscht alle Kacheln.", Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Windows.Forms.Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_DeleteOldItems.ToString, "Alle alten Kacheln löschen", cCMenu_DeleteOldItems, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.img_erase), "Löscht alle Kacheln, die älter als 90 Tage sind.", Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Windows.Forms.Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_DeleteZoomItems.ToString, "Kacheln für Zoomstufe löschen", cCMenu_DeleteZoomItems, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.img_erase), "Löscht alle Kacheln für eine bestimmte Zoomstufe.", Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Windows.Forms.Keys.None)

        ' The menu is attached only to the grid, and every action it triggers works on
        ' DataGridView.SelectedRows.
        Me.DataGridView.ContextMenuStrip = _ContextMenu
    End Sub

    ''' <summary>
    ''' Reads the Tag of the clicked item. If sender is not a ToolStripMenuItem, the tag stays
    ''' Nothing and goes through the IsNumber check. A numeric tag matching none of the constants
    ''' falls through the Select and does nothing.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim MenuTag As Object = Nothing
        Dim mnu As Windows.Forms.ToolStripMenuItem = TryCast(sender, Windows.Forms.ToolStripMenuItem)

        If mnu IsNot Nothing Then
            MenuTag = mnu.Tag
        End If

        If clsGlobalFunctions.IsNumber(MenuTag) = False Then Exit Sub

        Select Case CInt(MenuTag)
            Case cCMenu_DeleteItems
                DeleteKacheln(False)

            Case cCMenu_DeleteOldItems
                DeleteKacheln(True)

            Case cCMenu_DeleteZoomItems

                DeleteZoomKacheln()

        End Select
    End Sub


    ''' <summary>
    ''' Asks for a single zoom level or a range "from-to" and deletes, for every selected row's
    ''' Type, one zoom level per DELETE. For example, "3-5" with two rows selected runs six
    ''' statements. There is no confirmation prompt and no wait cursor here, and the grid is
    ''' refilled even when nothing was selected.
    ''' </summary>
    Private Sub DeleteZoomKacheln()
        Dim strSQL As String = ""
        Dim Eingabe As NORNERIO.Standard.Components.Forms.frmInput
        Dim Zoom() As String
        Dim ZoomStart As Integer = -1
        Dim ZoomBis As Integer = -1

        Eingabe = New NORNERIO.Standard.Components.Forms.frmInput
        With Eingabe
            .Text = _App.Version.AppTitle
            .HeaderText = "Welche Zoomstufe möchten Sie löschen?"
            .IsHeaderVisible = True

            .Label = "Zoomstufe"
            .LabelWidth = 100
            .IsLabelVisible = True

            .Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            ' Only digits and the dash are accepted, with at most five characters, so a range like
            ' "12-18" just fits.
            .AllowedChars = "0123456789-"
            .MaxLength = 5

            .Value = ""
        End With

        If Eingabe.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Eingabe.Value.Contains("-") Then
                Zoom = Eingabe.Value.Split("-"c)

                ' Only a split into exactly two parts is used. A half that is not numeric keeps
                ' its -1 marker, which is replaced by the bound below.
                If Zoom.Count = 2 Then
                    If clsGlobalFunctions.IsNumber(Zoom(0).Trim) Then ZoomStart = CInt(Zoom(0).Trim)
                    If clsGlobalFunctions.IsNumber(Zoom(1).Trim) Then ZoomBis = CInt(Zoom(1).Trim)
                End If
                If Zoom.Count <> 2 Then Exit Sub
            Else
                ' Without a dash the whole value must be numeric; start and end are then the same
                ' level, so one zoom per row is deleted.
                If clsGlobalFunctions.IsNumber(Eingabe.Value) Then
                    ZoomStart = CInt(Eingabe.Value)
                    ZoomBis = CInt(Eingabe.Value)
                Else
                    Exit Sub
                End If
            End If

            ' An open end of the range falls back to 0 or 30. For example, "5-" deletes zooms 5 to
            ' 30, "-" deletes 0 to 30, and "7" deletes only 7. Input with more than one dash deletes
            ' nothing.
            If ZoomBis = -1 Then ZoomBis = 30
            ' If the start ends up above the end, for example "9-4", the For loop runs zero times
            ' and no tiles are deleted, but FillGrid still runs.
            If ZoomStart = -1 Then ZoomStart = 0

            For Each row As DataGridViewRow In DataGridView.SelectedRows
                For i As Integer = ZoomStart To ZoomBis
                    ' Type comes from the hidden grid column and is forced through CInt, so only
                    ' an integer is concatenated into the statement. The table and Type column are
                    ' written as quoted identifiers, while ZOOM is left unquoted.
                    _App.NetObjects.Access.Execute(_App.Map.GMap_Cache_Connection, "DELETE FROM ""GMapNETcache"" WHERE ""Type""=" & CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row.Cells("Type").Value, 0)) & " AND ZOOM=" & i, 180, Nothing, False)
                Next
            Next

            FillGrid()
        End If
    End Sub


    ''' <summary>
    ''' Deletes either all tiles or only tiles older than 90 days for each selected Type. With no
    ''' selection it returns without asking. Otherwise the confirmation text is singular or plural
    ''' depending on the selection count, and any answer other than Yes cancels.
    ''' </summary>
    Private Sub DeleteKacheln(DeleteOnlyOldItems As Boolean)
        Dim strSQL As String = ""

        If DeleteOnlyOldItems Then

            Select Case DataGridView.SelectedRows.Count
                Case 0
                    Exit Sub

                Case 1
                    If MessageBox.Show("Möchten Sie die alten Kacheln für den ausgewählten Layer wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

                Case Else
                    If MessageBox.Show("Möchten Sie die alten Kacheln für die ausgewählten Layer wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

            End Select
        Else

            Select Case DataGridView.SelectedRows.Count
                Case 0
                    Exit Sub

                Case 1
                    If MessageBox.Show("Möchten Sie die Kacheln für den ausgewählten Layer wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

                Case Else
                    If MessageBox.Show("Möchten Sie die Kacheln für die ausgewählten Layer wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

            End Select
        End If

        ' The wait cursor is set and DoEvents is called so the cursor change is painted before the
        ' loop blocks the UI thread with one DELETE per row; both are reset afterwards.
        Me.UseWaitCursor = True
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()

        For Each row As DataGridViewRow In DataGridView.SelectedRows
            If DeleteOnlyOldItems Then
                ' The age condition needs database-specific syntax, so the statement is chosen by
                ' the DBMS of the cache connection.
                Select Case Application.NetObjects.Access.DBMS(_App.Map.GMap_Cache_Connection)

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        ' DATEDIFF with getdate() counts day boundaries, while the PostgreSQL
                        ' branch compares against an exact 90-day interval from now(). A tile
                        ' inserted 91 days ago matches both.
                        strSQL = "DELETE FROM GMapNETcache WHERE Type=" & CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row.Cells("Type").Value, 0)) & " AND DATEDIFF(day, InsertDate, getdate()) > 90"

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                        strSQL = "DELETE FROM GMapNETcache WHERE Type=" & CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row.Cells("Type").Value, 0)) & " AND DATEDIFF(day, InsertDate, getdate()) > 90"

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                        strSQL = "DELETE FROM ""GMapNETcache"" WHERE ""Type""=" & CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row.Cells("Type").Value, 0)) & " AND ""InsertDate"" < now() - interval '90 days'"
                End Select

                _App.NetObjects.Access.Execute(_App.Map.GMap_Cache_Connection, strSQL, 180, Nothing, False)
            Else
                ' Without the age filter every tile of that Type is removed.
                _App.NetObjects.Access.Execute(_App.Map.GMap_Cache_Connection, "DELETE FROM ""GMapNETcache"" WHERE ""Type""=" & CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row.Cells("Type").Value, 0)), 180, Nothing, False)
            End If
        Next

        Me.UseWaitCursor = False
        Me.Cursor = Windows.Forms.Cursors.Default
        Windows.Forms.Application.DoEvents()

        FillGrid()
    End Sub


    ''' <summary>
    ''' Public entry point for callers. It returns FillGrid's result: False when there is no
    ''' application object, the cache is unused or the query failed.
    ''' </summary>
    Public Function LoadData() As Boolean
        Return FillGrid()
    End Function

    Function FillGrid() As Boolean
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim Msg As String = ""
        Dim MapTypeID As Integer = 0
        Dim MaxKacheAge As Integer = 0
        Dim MapName As String = ""

        If _App Is Nothing Then Return False
        ' The reset is called before the IsCacheUsed check, so it runs even when the method then
        ' returns False.
        _App.Map.GMap_Cache_Reset()

        If _App.Map.GMap_IsCacheUsed = False Then Return False

        ' PostgreSQL needs quoted mixed-case identifiers; every other DBMS gets the unquoted form.
        ' Caption and MaxKachelalter are placeholder columns filled per row below. Because the
        ' query groups by Type, MIN(Type) is just the group's Type.
        Select Case _App.NetObjects.Access.DBMS(_App.Map.GMap_Cache_Connection)
            Case Enums.eDBMS.ePostGreSQL
                strSQL = "SELECT '' AS Caption, COUNT(*) AS Tiles, MIN(""InsertDate"") AS Min_InsertDate, 0 AS MaxKachelalter, MIN(""Type"") AS Type FROM ""GMapNETcache"" GROUP BY ""Type"""

            Case Else
                strSQL = "SELECT '' AS Caption, COUNT(*) AS Tiles, MIN(InsertDate) AS Min_InsertDate, 0 AS MaxKachelalter, MIN(Type) AS Type FROM GMapNETcache GROUP BY Type"
        End Select

        ' The header names the cache backend by the runtime class of the cache object. If no class
        ' matches, the header keeps its previous text.
        If TypeOf (_App.Map.GMap_Cache) Is GMap.NET.CacheProviders.MsSQLPureImageCache Then
            Header1.Text = "WebTileServer Kartencache (SQL-Server)"
        ElseIf TypeOf (_App.Map.GMap_Cache) Is GMap.NET.CacheProviders.OraclePureImageCache Then
            Header1.Text = "WebTileServer Kartencache (Oracle)"
        ElseIf TypeOf (_App.Map.GMap_Cache) Is GMap.NET.CacheProviders.PostgreSQLPureImageCache Then
            Header1.Text = "WebTileServer Kartencache (PostgreSQL)"
        ElseIf TypeOf (_App.Map.GMap_Cache) Is GMap.NET.CacheProviders.MsSQLCePureImageCache Then
            Header1.Text = "WebTileServer Kartencache (SQL-Server Compact)"
        ElseIf TypeOf (_App.Map.GMap_Cache) Is GMap.NET.CacheProviders.SQLitePureImageCache Then
            Header1.Text = "WebTileServer Kartencache (SQLite)"
        ElseIf TypeOf (_App.Map.GMap_Cache) Is GMap.NET.CacheProviders.AccessPureImageCache Then
            Header1.Text = "WebTileServer Kartencache (Microsoft Access-Datenbank)"
        End If

        ' On failure an error is shown and False is returned, and the grid keeps its earlier
        ' contents.
        ds = _App.NetObjects.Access.GetDataSet(_App.Map.GMap_Cache_Connection, strSQL, 180, False, Nothing, False, 0)
        If ds Is Nothing Then
            Msg = "Die Daten des Kartencaches konnten nicht geladen werden."
            _App.ShowMsgBox_Error(Msg)
            Return False
        End If

        ' Layer
        Dim allMapsInURL As NORNERIO.Standard.GIS.clsGMapMaps = _App.NetObjects.GetWMTSProvider()
        ' For each row the sorted provider list is scanned linearly for a matching DbId. A Type
        ' with no match keeps its number as the caption.
        Dim allMapsInURL_sort As SortedList(Of String, GMap.NET.MapProviders.GMapProvider) = allMapsInURL.GetMapProvidersSorted("", Nothing)
        Dim dr As DataRow

        For Each dr In ds.Tables(0).Rows
            MapTypeID = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Type"), 0))
            MapName = CStr(MapTypeID)

            ' This one Type ID gets a fixed caption and skips the provider lookup.
            If MapTypeID = 431368446 Then
                MapName = "YandexHybridMap"
            Else
                For Each prov As GMap.NET.MapProviders.GMapProvider In allMapsInURL_sort.Values
                    If prov.DbId = MapTypeID Then
                        MapName = prov.Name
                        Exit For
                    End If
                Next
            End If

            dr("Caption") = MapName

            ' When the oldest insert date is not a valid date, MaxKachelalter stays at the query's
            ' placeholder 0.
            If IsDate(dr("Min_InsertDate")) Then
                MaxKacheAge = CInt(DateDiff(DateInterval.Day, CDate(dr("Min_InsertDate")), Now))

                dr("MaxKachelalter") = MaxKacheAge
            End If
        Next

        ' After removal the columns are Caption, Tiles, MaxKachelalter and Type, which is what the
        ' index-based settings below rely on. Type (index 3) is hidden but still read by name in
        ' the delete methods.
        ds.Tables(0).Columns.Remove("Min_InsertDate")


        With DataGridView
            ' Clearing first lets each refill regenerate the columns from the newly bound table.
            .Columns.Clear()

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .ReadOnly = True

            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = True
            .AllowUserToOrderColumns = False

            .RowHeadersVisible = False
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader)
            .ScrollBars = ScrollBars.Vertical

            .GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundCustom1

            .DataSource = ds.Tables(0)

            .Columns(3).Visible = False

            .Columns(0).FillWeight = 60
            .Columns(1).FillWeight = 20
            .Columns(2).FillWeight = 20

            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(0).HeaderText = "Bezeichnung"
            .Columns(1).HeaderText = "Kacheln"
            .Columns(2).HeaderText = "max. Kachelalter (Tage)"

            .Visible = True
            ' Sorting is by caption, so rows appear alphabetically by layer name rather than by
            ' Type.
            .Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

            ' The first row is deselected so no layer is preselected, and a delete needs an
            ' explicit selection.
            If .Rows.Count > 0 Then .Rows(0).Selected = False
        End With

        Return True
    End Function

    ''' <summary>
    ''' Reloads counts and ages from the database on demand.
    ''' </summary>
    Private Sub Refresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        FillGrid()
    End Sub


    ''' <summary>
    ''' Selection handling for mouse buttons is delegated to SetMouseButtonSelection, and the menu
    ''' actions work on whatever SelectedRows holds afterwards.
    ''' </summary>
    Private Sub DataGridView_MouseDown(sender As Object, e As Windows.Forms.MouseEventArgs) Handles DataGridView.MouseDown
        Dim Hilfsmittel As New NORNERIO.Standard.Components.clsControls

        Hilfsmittel.SetMouseButtonSelection(sender, e)

    End Sub

End Class

' Loads place search results into the grouping grid and keeps the spatial-filter text, the hit
' label, the details pane and the map view in step with them. RefreshData fills _Datatable through
' FillDataTable and binds it to the grid. It then resolves the database field names the other
' handlers rely on, selects the first record and, in map display, calls RefreshMap. RefreshMap
' draws each record's WKB geometry into one of three overlays and does nothing once _IsMapFilled
' is set. Map picks collected in _SelectedMapItems go through RefreshSelectedMapItems, which
' either selects the matching grid row or lists the candidates, while typing restarts a 500 ms
' timer.
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Symbology
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.XtraEditors.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports NORNERIO.Standard.RessourcenFiles
Imports GMap.NET.WindowsForms

Partial Public Class frmSearchOrte
    Inherits KryptonForm

    ' set aside: repeat of the WithEvents _SearchTimer in frmSearchOrte.Eigenschaften.vb
    ' Private _SearchTimer As New Timer
#Region "Private Variablen"
    ''' <summary>
    ''' Set in the constructor and cleared only at the end of RefreshData, so it stays True until
    ''' the first result set is bound.
    ''' </summary>
    Private _LoadingInProgress As Boolean = False

    Private _Filter_ID_Ortstyp As Integer = 0
    Private _Filter_ID_Ortstypen As New List(Of Integer)
    Private _Filter_Ortstyp_Enabled As Boolean = True
    Private _Exclude_GUID_Ort As String = ""
    Private _MultiSelect As Boolean = False
    Private _Include_ID_Ortstypen As New List(Of Integer)
    Private _Include_Gliederung As Boolean = False
    Private _Include_Regionen As Boolean = False
    Private _Include_Ortstypen As Boolean = False
    ''' <summary>
    ''' Number of search geometries in the spatial filter; RefreshData words txtSpatialQuery from
    ''' it, and RefreshMap zooms to the filter instead of the results when it is above zero.
    ''' </summary>
    Private _SpatialFilterItems As Integer = 0
    ''' <summary>
    ''' Number of places the spatial filter found, used alongside _SpatialFilterItems in the
    ''' txtSpatialQuery message.
    ''' </summary>
    Private _SpatialFilterOrte As Integer = 0
    ''' <summary>
    ''' When not blank, this text replaces the geometry count at the start of the txtSpatialQuery
    ''' message.
    ''' </summary>
    Private _SpatialFilterItemGeometryWKT As String = ""
    ''' <summary>
    ''' Set True at the end of every RefreshData.
    ''' </summary>
    Private _MustRefresh As Boolean = True

    Private _ParentForm As String = ""

    Private _VerknuepfungsmodusVisible As Boolean = False

    ''' <summary>
    ''' Map objects picked on the map; their count decides whether RefreshSelectedMapItems hides the
    ''' panel, selects one grid row or fills lstMapOrte.
    ''' </summary>
    Private _SelectedMapItems As New List(Of Object)
    ''' <summary>
    ''' Guard for RefreshMap: once True, RefreshMap returns at once without redrawing.
    ''' </summary>
    Private _IsMapFilled As Boolean = False
    ''' <summary>
    ''' These four names are empty until RefreshData reads them from the bound grid, so the cell
    ''' styling, details and map-selection code only work after the first RefreshData.
    ''' </summary>
    Private _FieldName_Geometrietyp As String = ""
    Private _FieldName_xWGS84 As String = ""
    Private _FieldName_yWGS84 As String = ""
    Private _FieldName_GUID_Ort As String = ""
#End Region


    Private _Ribbon As New NORNERIO.Standard.KryptonEx.clsRibbon


    ''' <summary>
    ''' The help provider is only wired when the help file exists on disk. Otherwise F1 help is
    ''' simply not set for the form.
    ''' </summary>
    Public Sub New(Application As clsApplication, Optional AppHelpPath As String = "", Optional HelpTopicId As String = "")
        InitializeComponent()
        Visible = False
        If IO.File.Exists(AppHelpPath) Then
            With HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        ' Stays True until RefreshData finishes binding the grid.
        _LoadingInProgress = True
        'Spaltennamen, die im Filter nicht berücksichtigt werden dürfen, da die im Grid angezeigten Texte Metawerte sind
        _NoFilterColumns.Add("Geometrietyp".Trim.ToLower)
        _NoFilterColumns.Add("Ortstypen".Trim.ToLower)
        ' Adds the description of every eRegionTyp value, because those columns also show meta
        ' texts rather than filterable values.
        Dim RegionenTypen As Array = System.Enum.GetValues(GetType(eRegionTyp))
        For Each RegionenTyp As eRegionTyp In RegionenTypen
            _NoFilterColumns.Add(clsEnums.GetEnumDescription(RegionenTyp).Trim.ToLower)
        Next

        Me.Application = Application
        Me.Verknuepfungsmodus = clsEnums.eVerknuepfungsmodus.Ortszuordnung
        Me.IsShowVerknuepfungsmodus = False
        ' Stopped here so no search runs until the user types; the TextChanged handler restarts
        ' it.
        _SearchTimer.Stop()
        Me.GridGroupingControl.MultiSelect = False
    End Sub

    ''' <summary>
    ''' Only builds the controls. Application, the filter column list and the help settings stay
    ''' unset with this constructor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clears both the map and the grid selection first, so the result reflects only the current
    ''' _SelectedMapItems. With no items the list panel is hidden. With one item it is highlighted
    ''' on the map and, if its tag is a GUID, the grid row with that GUID is selected. With two or
    ''' more items the user picks from lstMapOrte.
    ''' </summary>
    Private Sub RefreshSelectedMapItems()
        Dim Item As GMapMarker = Nothing
        Dim Route As GMapRoute = Nothing
        Dim Polygon As GMapPolygon = Nothing
        Dim Hole As GMapPolygonHole = Nothing
        Dim ID As String = ""
        Dim Text As String = ""
        Dim Tag As Object = Nothing

        GMapViewer.ClearSelection()
        GridGroupingControl.Table.SelectedRecords.Clear()
        Select Case _SelectedMapItems.Count
            Case 0
                panMapItems.Visible = False
            Case 1
                If TypeOf _SelectedMapItems(0) Is GMapMarker Then
                    Item = _SelectedMapItems(0)
                    ' Markers are selected as objects, while routes, polygons and holes are
                    ' selected by their tag within their own overlay.
                    ID = Item.Tag.ToString
                    GMapViewer.AddSelection(Item)
                ElseIf TypeOf _SelectedMapItems(0) Is GMapRoute Then
                    Route = _SelectedMapItems(0)
                    ID = Route.Tag.ToString
                    GMapViewer.AddSelectionByTag(Route.Overlay, ID)
                ElseIf TypeOf _SelectedMapItems(0) Is GMapPolygon Then
                    Polygon = _SelectedMapItems(0)
                    ID = Polygon.Tag.ToString
                    GMapViewer.AddSelectionByTag(Polygon.Overlay, ID)
                ElseIf TypeOf _SelectedMapItems(0) Is GMapPolygonHole Then
                    Hole = _SelectedMapItems(0)
                    ID = Hole.Tag.ToString
                    GMapViewer.AddSelectionByTag(Hole.Overlay, ID)
                End If
                ' The GUID is put into the database's own format so it can match the grid value; a
                ' tag that is not a GUID leaves the grid unselected.
                If IsGUID(ID) Then
                    GridGroupingControl.SelectRow(_FieldName_GUID_Ort, FormatGUID_DataTable(ID, Application.Database.DBMS))
                End If
                panMapItems.Visible = False
            Case Else
                lstMapOrte.Items.Clear()
                For Each o In _SelectedMapItems
                    ' Image indices into ImageListShapeIcons: 4 none, 3 point, 1 line, 2 polygon;
                    ' the same indices are used by GridGroupingControl_QueryCellStyleInfo.
                    Dim Bildnummer As Integer = 4 'kein Bild
                    If TypeOf o Is GMapMarker Then
                        Item = o
                        Text = Item.ToolTipText
                        Tag = Item
                        Bildnummer = 3 'Punkt
                    ElseIf TypeOf o Is GMapRoute Then
                        Route = o
                        Text = Route.Name
                        Tag = Route
                        Bildnummer = 1 'Linie
                    ElseIf TypeOf o Is GMapPolygon Then
                        Polygon = o
                        Text = Polygon.Name
                        Tag = Polygon
                        Bildnummer = 2 'Polygon
                    End If
                    ' Blank names are shown as "Ohne Name" so every list entry has readable text.
                    If Text.Trim = "" Then Text = "Ohne Name"
                    lstMapOrte.Items.Add(New clsOrteListItem(Text, Tag, ImageListShapeIcons.Images(Bildnummer)))
                Next
                lstMapOrte.DisplayMember = "Text"
                lstMapOrte.ValueMember = "Tag"
                ' Sorting is switched on before SelectedIndex = 0, so the alphabetically first
                ' entry is preselected; this branch only runs with at least two items, so index 0
                ' exists.
                lstMapOrte.Sorted = True
                lstMapOrte.SelectedIndex = 0
                panMapItems.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Füllt _Datatable ein
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshData()

        FillDataTable()

        ' A non-blank WKT text wins over the count. Otherwise, for example, 3 geometries and 1
        ' place give "3 Suchgeometrien: 1 gefundener Ort".
        If _SpatialFilterItemGeometryWKT.Trim <> "" Then
            Select Case _SpatialFilterOrte
                Case 0
                    txtSpatialQuery.Value = _SpatialFilterItemGeometryWKT & ": Keine gefundenen Orte"
                Case 1
                    txtSpatialQuery.Value = _SpatialFilterItemGeometryWKT & ": 1 gefundener Ort"
                Case Else
                    txtSpatialQuery.Value = _SpatialFilterItemGeometryWKT & ": " & _SpatialFilterOrte & " gefundene Orte"
            End Select
        Else
            Select Case _SpatialFilterItems
                Case 0
                    txtSpatialQuery.Value = "Kein räumlicher Filter gesetzt"
                Case 1
                    Select Case _SpatialFilterOrte
                        Case 0
                            txtSpatialQuery.Value = "1 Suchgeometrie: Keine gefundenen Orte"
                        Case 1
                            txtSpatialQuery.Value = "1 Suchgeometrie: 1 gefundener Ort"
                        Case Else
                            txtSpatialQuery.Value = "1 Suchgeometrie: " & _SpatialFilterOrte & " gefundene Orte"
                    End Select
                Case Else
                    Select Case _SpatialFilterOrte
                        Case 0
                            txtSpatialQuery.Value = _SpatialFilterItems & " Suchgeometrien: keine gefundenen Orte"
                        Case 1
                            txtSpatialQuery.Value = _SpatialFilterItems & " Suchgeometrien: 1 gefundener Ort"
                        Case Else
                            txtSpatialQuery.Value = _SpatialFilterItems & " Suchgeometrien: " & _SpatialFilterOrte & " gefundene Orte"
                    End Select
            End Select
        End If
        ' Grid options are set before binding. BeginUpdate is paired with EndUpdate(True) near the
        ' end, so the grid redraws once after all column changes.
        SetGridOptions()
        With GridGroupingControl
            .IsReadOnly = True
            .BeginUpdate()
            .SetDataSource(_Datatable, False, True)
        End With

        'Felder positionieren
        _FieldName_Geometrietyp = GridGroupingControl.Column_DataBaseFieldName("Geometrietyp")
        _FieldName_xWGS84 = GridGroupingControl.Column_DataBaseFieldName("xWGS84")
        _FieldName_yWGS84 = GridGroupingControl.Column_DataBaseFieldName("yWGS84")
        _FieldName_GUID_Ort = GridGroupingControl.Column_DataBaseFieldName("GUID_Ort")

        ' The image list is attached to the name column so the ImageIndex values set in
        ' QueryCellStyleInfo resolve to icons.
        GridGroupingControl.Column_Descriptor("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList = ImageListShapeIcons

        ' The coordinate system is switched only when its EPSG differs from the view setting. The
        ' x/y headers then take its axis labels, and each header is set only if its column exists.
        If _App.NetObjects.CoordSys.EPSG <> _App.Optionen.ViewSettings.EPSG Then
            _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
        End If
        'Koordinatenbezeichnungen aktualisieren
        If GridGroupingControl.TableDescriptor.Columns.Contains(_FieldName_xWGS84) Then
            GridGroupingControl.TableDescriptor.Columns(_FieldName_xWGS84).HeaderText = _App.NetObjects.CoordSys.LabelX
        End If

        If GridGroupingControl.TableDescriptor.Columns.Contains(_FieldName_yWGS84) Then
            GridGroupingControl.TableDescriptor.Columns(_FieldName_yWGS84).HeaderText = _App.NetObjects.CoordSys.LabelY
        End If

        'Überschrift Trefferliste
        If _Datatable Is Nothing = True Then
            lblSearchResults.Text = "Keine Treffer"
            lblSearchResults.Image = Nothing
        Else
            If _Datatable.Rows.Count > 0 Then
                ' Reaching MaxItems means the result was probably cut off, so a warning icon is
                ' shown. For example, with MaxItems 1000 and 1000 rows the label reads "1.000
                ' Treffer (Achtung: …)". The count shown comes from the grid records, while the
                ' limit test uses the table rows.
                If _Datatable.Rows.Count >= _Orte.MaxItems Then
                    lblSearchResults.Text = FormatTausendertrennzeichen(GridGroupingControl.Table.Records.Count) & " Treffer (Achtung: Datensatzbegrenzung auf " & FormatTausendertrennzeichen(_Orte.MaxItems) & " Elemente)"
                    lblSearchResults.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Status_emblem_warning_16)
                Else
                    lblSearchResults.Text = FormatTausendertrennzeichen(GridGroupingControl.Table.Records.Count) & " Treffer"
                    lblSearchResults.Image = Nothing
                End If
                'Ersten Datensatz auswählen
                GridGroupingControl.Table.Records(0).SetSelected(True)
            Else
                lblSearchResults.Text = "Keine Treffer"
                lblSearchResults.Image = Nothing
            End If
        End If

        'Suchaktualisierung
        If _App.Tags.SearchOrte_Reload_Data = True Then _App.Tags.SearchOrte_Reload_Data = False

        'Detailanzeige entfernen, wenn kein Datensatz markiert wurde
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Me.Gebiete_Details.Clear()

        _LoadingInProgress = False
        _MustRefresh = True
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()
        GridGroupingControl.Refresh()
        ' The map is only touched in map display; RefreshMap itself still does nothing when
        ' _IsMapFilled is already set.
        If DisplayType = eDisplayType.Map Then
            RefreshMap()
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke restarts the 500 ms timer and stores the trimmed text in its Tag. Typing
    ''' "Ber" quickly therefore triggers one search, 500 ms after the last key.
    ''' </summary>
    Private Sub txtSuchbegriff_TextChanged(sender As Object, e As EventArgs) Handles txtQuery.TextChanged
        'Query nach einer Wartezeit ausführen (macht Thread schneller, weil zwischenzeitlich gestartete Abfragen storniert werden)
        With _SearchTimer
            .Stop()
            .Interval = 500
            .Tag = txtQuery.Text.Trim
            .Start()
        End With
    End Sub

    ''' <summary>
    ''' Enter applies and Escape cancels the form. Up and Down move the grid selection while the
    ''' focus stays in the search box. A grid row index minus 2 gives the position in Records.
    ''' </summary>
    Private Sub txtSuchbegriff_KeyDown(sender As Object, e As KeyEventArgs) Handles txtQuery.KeyDown
        Dim neuIndex As Integer
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Enter
                FormFooter_ApplyButtonClick()
            Case System.Windows.Forms.Keys.Escape
                FormFooter_CancelButtonClick()
            Case Keys.Up
                If GridGroupingControl.Table.Records.Count > 1 AndAlso GridGroupingControl.Table.SelectedRecords.Count > 0 Then
                    ' Example: the selected record sits on grid row 5, so neuIndex is 3;
                    ' Records(3) is deselected and Records(2) selected. Nothing moves when
                    ' neuIndex is 0 or less.
                    neuIndex = GridGroupingControl.Table.SelectedRecords(0).Record.GetRowIndex - 2
                    If neuIndex > 0 Then
                        GridGroupingControl.Table.Records(neuIndex).SetSelected(False)
                        GridGroupingControl.Table.Records(neuIndex - 1).SetSelected(True)
                    End If
                ElseIf GridGroupingControl.Table.Records.Count = 1 Then
                    GridGroupingControl.Table.Records(0).SetSelected(True)
                End If
                ' Marks the key as handled so the arrow key is not also processed by the text box.
                e.Handled = True
            Case Keys.Down
                If GridGroupingControl.Table.Records.Count > 1 AndAlso GridGroupingControl.Table.SelectedRecords.Count > 0 Then
                    neuIndex = GridGroupingControl.Table.SelectedRecords(0).Record.GetRowIndex() - 2
                    ' Example: with 10 records and neuIndex 9 the last record is already selected,
                    ' so nothing changes; otherwise the selection is replaced by the next record.
                    If neuIndex < GridGroupingControl.Table.Records.Count - 1 Then
                        GridGroupingControl.Table.SelectedRecords.Clear()
                        GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(neuIndex + 1))
                    End If
                ElseIf GridGroupingControl.Table.Records.Count = 1 Then
                    GridGroupingControl.Table.Records(0).SetSelected(True)
                End If
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs for every cell drawn. Only record cells of the Ortsbezeichnung column are styled:
    ''' geometry type code 0 gives icon 4, 1 gives 3, 3 gives 1 and 5 gives 2, and any other code
    ''' gets no icon.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        Select Case e.TableCellIdentity.TableCellType
            Case Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell
                Dim Row As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord = e.TableCellIdentity.DisplayElement.ParentRecord
                ' Cells not belonging to a record, such as caption or summary rows, have no parent
                ' record and are left unchanged.
                If Row Is Nothing Then Exit Sub

                Dim SpaltenName As String = e.TableCellIdentity.Column.Name.Trim.ToUpper
                Select Case SpaltenName
                    Case "Ortsbezeichnung".ToUpper
                        Select Case Row.Item(_FieldName_Geometrietyp).ToString
                            Case "0" 'Kreis
                                e.Style.ImageIndex = 4
                            Case "1" 'Punkt
                                e.Style.ImageIndex = 3
                            Case "3" 'Linie
                                e.Style.ImageIndex = 1
                            Case "5" 'Polygon
                                e.Style.ImageIndex = 2
                        End Select
                        e.Style.WrapText = False
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing when the extra fields are hidden or no record is selected. Otherwise it loads
    ''' the selected place into Gebiete_Details by its GUID in standard format, or clears the pane
    ''' when the GUID field is Nothing.
    ''' </summary>
    Private Sub RefreshDetails()
        Dim GUID_Ort As String
        If IsShowZusatzfelder = False Then Exit Sub
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
        If GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item(_FieldName_GUID_Ort) IsNot Nothing Then
            GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item(_FieldName_GUID_Ort).ToString)
            Gebiete_Details.GMap_StatusBarVisible = False
            Gebiete_Details.GMap_ToolBarVisible = True
            Gebiete_Details.RegistryType = "Ortssuche"
            Gebiete_Details.LoadOrt(GUID_Ort)
            Gebiete_Details.RefreshGrid(True)
        Else
            Gebiete_Details.Clear()
        End If
    End Sub

    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        RefreshDetails()
    End Sub

    Private Sub GridGroupingControl_TableControlCellDoubleClick(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellClickEventArgs) Handles GridGroupingControl.TableControlCellDoubleClick
        If e.Inner.MouseEventArgs.Button <> MouseButtons.Left Then Exit Sub
        ' Grid row index minus 2 gives the Records position; a negative value means a header row
        ' was clicked, which is ignored.
        Dim RowIndex As Integer = e.Inner.RowIndex - 2
        If RowIndex < 0 Then Exit Sub
        GridGroupingControl.Table.SelectedRecords.Clear()
        ' The clicked record becomes the only selection before applying, so the double-clicked
        ' place is the one returned.
        GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records.Item(RowIndex))
        FormFooter_ApplyButtonClick()
    End Sub

#Region "Kartenansicht"
    ''' <summary>
    ''' Rebuilds all three overlays from the grid's current records. Rows with an empty WKB, or with
    ''' WKB that does not decode, are skipped. Each geometry is added with SRID 4326, keyed by its
    ''' GUID and labelled with its name, and multi-part types go to the same overlay as their
    ''' single-part types.
    ''' </summary>
    Private Sub RefreshMap()
        Dim Geometry As NetTopologySuite.Geometries.Geometry = Nothing

        If _IsMapFilled = True Then Exit Sub
        With GMapViewer
            .SuspendLayout()
            .Overlay(FeatureType.Polygon.ToString).ClearGeometries()
            .Overlay(FeatureType.Line.ToString).ClearGeometries()
            .Overlay(FeatureType.Point.ToString).ClearGeometries()

            For Each Zeile As Syncfusion.Grouping.Record In GridGroupingControl.Table.Records

                Dim row = Zeile.GetData

                ' NZ turns a database null into an empty string, so a null and a blank WKB are
                ' both skipped.
                If NZ(CObj(row.Item("WKB")), "").ToString.Trim = "" Then Continue For
                Geometry = Nothing
                Geometry = NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.BinaryToGeometry(row.Item("WKB"))

                If Geometry Is Nothing Then Continue For
                Dim GUID_Ort = NZ(CObj(row.Item("GUID_Ort")), "").ToString
                Dim Ortsbezeichnung = NZ(CObj(row.Item("Ortsbezeichnung")), "").ToString

                If TypeOf Geometry Is Polygon Then
                    .AddGeometrie(FeatureType.Polygon.ToString, (Geometry), 4326, GUID_Ort, Ortsbezeichnung)
                ElseIf TypeOf Geometry Is MultiPolygon Then
                    .AddGeometrie(FeatureType.Polygon.ToString, (Geometry), 4326, GUID_Ort, Ortsbezeichnung)
                ElseIf TypeOf Geometry Is LineString Then
                    .AddGeometrie(FeatureType.Line.ToString, (Geometry), 4326, GUID_Ort, Ortsbezeichnung)
                ElseIf TypeOf Geometry Is MultiLineString Then
                    .AddGeometrie(FeatureType.Line.ToString, (Geometry), 4326, GUID_Ort, Ortsbezeichnung)
                ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Point Then
                    .AddGeometrie(FeatureType.Point.ToString, (Geometry), 4326, GUID_Ort, Ortsbezeichnung)
                ElseIf TypeOf Geometry Is MultiPoint Then
                    .AddGeometrie(FeatureType.Point.ToString, (Geometry), 4326, GUID_Ort, Ortsbezeichnung)
                End If

            Next
            ' Clearing the list before RefreshSelectedMapItems drops any earlier map selection and
            ' hides the candidate panel.
            _SelectedMapItems.Clear()
            RefreshSelectedMapItems()
            If _SpatialFilterItems > 0 Then
                ZoomToSpatialFilter()
            Else
                ZoomToGeometries()
            End If
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With
        ' Set only after drawing and zooming, so later calls skip the redraw.
        _IsMapFilled = True
    End Sub

    ''' <summary>
    ''' The HasGeometries check keeps an empty result from changing the current map extent.
    ''' </summary>
    Private Sub ZoomToGeometries()
        If GMapViewer.HasGeometries Then
            GMapViewer.ZoomToGeometries()
        End If
    End Sub

#End Region

End Class

' Lets the user search places (Orte) in this form by type, by search text and by spatial
' geometries, and switches between a list view and a map view. RefreshForm fills the place-type
' combo, reloads the data through RefreshData, and rebuilds the search-field combo from the
' columns of the loaded table. FillDataTable turns the type, user, exclusion and search-text
' settings into the WhereClause of Orte and then takes its table. The spatial filter routines each
' reset the counters, load new geometries into FilterOrt and call DoSpatialFilter, which applies
' the buffer from cboBuffer and sets Orte.OnlyFilteredItems before RefreshData. _LoadingInProgress
' stays True while these refreshes run.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Partial Public Class frmSearchOrte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Column names to leave out of the search-field combo and out of the all-fields search; they
    ''' are matched after trimming and ignoring case.
    ''' </summary>
    Private _NoFilterColumns As New List(Of String)

    ''' <summary>
    ''' Extra entry in the search-field combo; when it is the combo text, FillDataTable ORs one
    ''' condition over every eligible column instead of searching a single field.
    ''' </summary>
    Private Const cAlleFelder As String = "- Alle Felder -"

    ''' <summary>
    ''' Rebuilds the combos and reloads the data. RefreshData must run before the column loop,
    ''' because the loop reads the columns of the freshly loaded _Datatable.
    ''' </summary>
    Private Sub RefreshForm()

        Dim sb_Ortstyp_Filter As New Text.StringBuilder

        _LoadingInProgress = True

        ' NZ turns a missing selection into "", so the previous choice survives as text after the
        ' items are cleared.
        Dim strSelectedColumn As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(cboSuchfeld.SelectedItem, "").ToString.Trim
        ' With no field chosen yet the search runs on Ortsbezeichnung (as in the DevEx copy).
        If strSelectedColumn = "" Then strSelectedColumn = "Ortsbezeichnung"

        ' Works on a local copy of the current type. The flag records whether that type is in the
        ' allowed list.
        Dim ID_Ortstyp As Integer = Filter_ID_Ortstyp
        Dim Filter_ID_Ortstyp_Force As Boolean = False

        ' With allowed types {3, 7}, the filter becomes "(ID_Ortstyp=3 OR ID_Ortstyp=7)". A
        ' current type of 5 is replaced by 3, the first list entry. A current type of 0 or less is
        ' left unchanged.
        If Me.Filter_ID_Ortstypen.Count > 0 Then
            For Each IntID_Ortstyp As Integer In Me.Filter_ID_Ortstypen
                If sb_Ortstyp_Filter.Length > 0 Then sb_Ortstyp_Filter.Append(" OR ")
                sb_Ortstyp_Filter.Append("ID_Ortstyp=" & CStr(IntID_Ortstyp))
                If IntID_Ortstyp = ID_Ortstyp Then Filter_ID_Ortstyp_Force = True
            Next
            If ID_Ortstyp > 0 Then
                If Not Filter_ID_Ortstyp_Force Then ID_Ortstyp = Me.Filter_ID_Ortstypen(0)
            End If
            cboOrtstyp.DataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True, 0, clsEnums.eAddInType.Unbekannt, "(" & sb_Ortstyp_Filter.ToString & ")")
        Else
            cboOrtstyp.DataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True)
        End If
        ' Writes the value back so Filter_ID_Ortstyp matches what the combo is about to show, even
        ' after a correction to the first allowed type.
        Filter_ID_Ortstyp = ID_Ortstyp

        cboOrtstyp.DisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen)
        cboOrtstyp.ValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen)
        ' Set after DisplayMember and ValueMember, so the value is looked up in the value column.
        cboOrtstyp.SelectedValue = ID_Ortstyp

        RefreshData()

        cboSuchfeld.Items.Clear()

        Dim isNoFilterColumn As Boolean

        ' Each column is skipped when it is in _NoFilterColumns. The WGS84 coordinate columns are
        ' added under fixed names, except in the Environment edition. Any other column is added by
        ' its grid header text unless the grid excludes it.
        For I As Integer = 0 To _Datatable.Columns.Count - 1

            isNoFilterColumn = False
            For Each Spaltenname As String In _NoFilterColumns
                If Spaltenname.Trim.ToUpper = _Datatable.Columns(I).ColumnName.Trim.ToUpper Then
                    isNoFilterColumn = True
                End If
            Next
            If isNoFilterColumn Then Continue For

            Select Case _Datatable.Columns(I).ColumnName.Trim.ToUpper
                Case "xWGS84".ToUpper
                    If _App.Version.AppEdition <> clsEnums.eAppEdition.Environment Then
                        cboSuchfeld.Items.Add("xWGS84")
                    End If
                Case "yWGS84".ToUpper
                    If _App.Version.AppEdition <> clsEnums.eAppEdition.Environment Then
                        cboSuchfeld.Items.Add("yWGS84")
                    End If
                Case Else
                    If Not GridGroupingControl.ExcludeColumns.Contains(_Datatable.Columns(I).ColumnName) Then
                        cboSuchfeld.Items.Add(GridGroupingControl.GetColumnHeaderText(_Datatable.Columns(I).ColumnName, _Datatable.Columns(I).Caption))

                        ' A case-insensitive match takes over the header's exact spelling, so the
                        ' Text assignment below matches the item in the list.
                        If strSelectedColumn.Trim.ToLower = GridGroupingControl.GetColumnHeaderText(_Datatable.Columns(I).ColumnName, _Datatable.Columns(I).Caption).Trim.ToLower Then
                            strSelectedColumn = GridGroupingControl.GetColumnHeaderText(_Datatable.Columns(I).ColumnName, _Datatable.Columns(I).Caption)
                        End If
                    End If
            End Select
        Next
        ' Added after the loop; Sorted then places it among the field names.
        cboSuchfeld.Items.Add(cAlleFelder)

        cboSuchfeld.Sorted = True
        ' Restores the earlier field. If none was chosen, Ortsbezeichnung is used.
        cboSuchfeld.Text = strSelectedColumn
        txtQuery.Focus()

        'Zusatzfelder löschen
        Gebiete_Details.Clear()

        ' Both flags are cleared before the first record is selected below.
        _LoadingInProgress = False
        _MustRefresh = False

        'Wenn Tabelle Zeilen hat aber keine Zeile markiert ist dann immer die oberste auswählen
        If GridGroupingControl.Table.SelectedRecords.Count = 0 And GridGroupingControl.Table.Records.Count > 0 Then
            GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(0))
            GridGroupingControl.Table.StartIndex = GridGroupingControl.Table.Records(0).GetRowIndex
        End If

        ' Selecting all the text means the next keystrokes replace the previous query.
        txtQuery.Focus()
        txtQuery.SelectAll()

    End Sub
    ''' <summary>
    ''' Brings the splitters, the grid and map panels, and the ribbon buttons in line with
    ''' IsShowZusatzfelder, IsShowVerknuepfungsmodus and DisplayType. The map-rectangle filter
    ''' button is enabled only in map view, because NewSpatialFilerRect reads the visible area of
    ''' GMapViewer.
    ''' </summary>
    Private Sub RefreshDesign()

        SplitterMain.Panel2Collapsed = Not IsShowZusatzfelder
        ' Runs whether or not the details panel is collapsed.
        RefreshDetails()
        SplitterBottom.Panel2Collapsed = Not IsShowVerknuepfungsmodus
        Select Case DisplayType
            Case eDisplayType.Map
                ' The map is refreshed before its panel becomes visible.
                RefreshMap()
                panGrid.Visible = False
                panMap.Visible = True
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_SpatialQuery_SetMapRect).Enabled = True
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_Ansicht_Liste).Checked = False
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_Ansicht_Karte).Checked = True
            Case Else
                panGrid.Visible = True
                panMap.Visible = False
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_SpatialQuery_SetMapRect).Enabled = False
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_Ansicht_Liste).Checked = True
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_Ansicht_Karte).Checked = False
        End Select
        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_Zusatzfelder).Checked = IsShowZusatzfelder
    End Sub

    ''' <summary>
    ''' Does nothing while no record is selected, so this button never returns OK without a
    ''' selection.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' Returns OK without checking for a selected record, unlike the apply button. It has no
    ''' Handles clause, so it runs only when attached with AddHandler.
    ''' </summary>
    Private Sub DataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub ClearSpatialFilter()
        ' The geometries held by FilterOrt are cleared too, so a later DoSpatialFilter (for example
        ' after a buffer change) does not bring the removed filter back. Returning early avoids a
        ' reload when no spatial filter is active.
        If _SpatialFilterItems = 0 Then Exit Sub
        _SpatialFilterItems = 0
        _SpatialFilterOrte = 0
        _SpatialFilterItemGeometryWKT = ""
        ' Turning this off lets Orte load all places again instead of only the spatial result.
        Orte.OnlyFilteredItems = False
        FilterOrt.ClearFilterTable()
        FilterOrt.ClearGeometrys()
        RefreshData()
    End Sub
    ''' <summary>
    ''' Replaces any spatial filter with one rectangle covering the visible map area. The Extent is
    ''' given as min X, min Y, max X, max Y. If no polygon can be made, the old filter stays. There
    ''' is no zoom afterwards, because the view already shows the rectangle.
    ''' </summary>
    Private Sub NewSpatialFilerRect()

        Dim rect = GMapViewer.ViewArea
        Dim aGeomExtentClear As New DotSpatial.Data.Extent(rect.Left, rect.Bottom, rect.Right, rect.Top)
        Dim aCurrentGeometry As NetTopologySuite.Geometries.Geometry = Application.NetObjects.GISFunctions.ExtentToPolygon(aGeomExtentClear)
        If aCurrentGeometry Is Nothing Then Exit Sub

        ' DoEvents lets the wait cursor appear before the filtering starts.
        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        Windows.Forms.Application.DoEvents()

        _LoadingInProgress = True

        _SpatialFilterItems = 0
        _SpatialFilterOrte = 0
        _SpatialFilterItemGeometryWKT = ""

        FilterOrt.ClearFilterTable()
        FilterOrt.ClearGeometrys()
        ' The counter goes up only when FilterOrt accepts the geometry, so a rejected rectangle
        ' leaves _SpatialFilterItems at 0.
        If FilterOrt.AddGeometry(aCurrentGeometry, 4326, 0) Then _SpatialFilterItems += 1
        DoSpatialFilter()

        _LoadingInProgress = False

        Cursor = Cursors.Default
        UseWaitCursor = False
        Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' A non-numeric buffer entry counts as 0. The extent of the filter geometries, widened by the
    ''' buffer, is handed to the map as min and max corners. An entry of "250", for example, gives
    ''' Geometries_Extent(250).
    ''' </summary>
    Private Sub ZoomToSpatialFilter()
        Dim aBuffer As Integer = 0
        Dim aGeomExtent As DotSpatial.Data.Extent
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBuffer.Value.Trim) Then
            aBuffer = CInt(cboBuffer.Value.Trim)
        End If
        aGeomExtent = FilterOrt.Geometries_Extent(aBuffer)
        GMapViewer.ZoomToRect(aGeomExtent.MinX, aGeomExtent.MinY, aGeomExtent.MaxX, aGeomExtent.MaxY)
    End Sub
    ''' <summary>
    ''' Takes a WKT geometry from the clipboard as the new spatial filter. Empty or unparseable
    ''' clipboard text returns before anything is reset, so the existing filter stays.
    ''' </summary>
    Private Sub NewSpatialFilterWKT()

        Dim wkt As String = Windows.Forms.Clipboard.GetText
        If wkt.Trim = "" Then Exit Sub

        Dim aCurrentGeometry As NetTopologySuite.Geometries.Geometry = _App.NetObjects.GISFunctions.WKTToGeometry(wkt)
        If aCurrentGeometry Is Nothing Then Exit Sub

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        Windows.Forms.Application.DoEvents()

        _LoadingInProgress = True

        _SpatialFilterItems = 0
        _SpatialFilterOrte = 0
        _SpatialFilterItemGeometryWKT = ""

        FilterOrt.ClearFilterTable()
        FilterOrt.ClearGeometrys()
        If FilterOrt.AddGeometry(aCurrentGeometry, 4326, 0) Then
            _SpatialFilterItems += 1
            ' The text kept from the WKT is stored only when the geometry was accepted.
            _SpatialFilterItemGeometryWKT = NORNERIO.Standard.Components.clsGlobalFunctions.Substring(wkt, 50)
        End If
        DoSpatialFilter()
        ' Zooms only after DoSpatialFilter has run on the new geometry.
        ZoomToSpatialFilter()

        _LoadingInProgress = False

        Cursor = Cursors.Default
        UseWaitCursor = False
        Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Opens the Map dialog in digitizing mode with polygon and rectangle drawing enabled. The
    ''' current filter geometries are preloaded so the user can edit them.
    ''' </summary>
    Private Sub NewSpatialFilter()

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        Windows.Forms.Application.DoEvents()

        With Map
            .Application = Application

            .Result_RasterValueLength = 5
            .MapControlModus = clsMap.eMapControlModus.Digitalisierung
            .AllowUserDrawPolygons = True
            .AllowUserDrawRects = True
        End With

        For i As Integer = 0 To FilterOrt.Count_Geometrys - 1
            Map.UserGeometries.Add(FilterOrt.Geometry(i))
        Next

        ' Both early exits restore the cursor set before the dialog. They leave FilterOrt and the
        ' counters untouched, so cancelling or drawing nothing keeps the old filter.
        If Not Map.ShowDialog Then

            Cursor = Cursors.Default
            UseWaitCursor = False
            Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        If Map.UserGeometries.Count = 0 Then
            Cursor = Cursors.Default
            UseWaitCursor = False
            Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        ' The counters are reset only after the dialog is confirmed with at least one geometry.
        _SpatialFilterItems = 0
        _SpatialFilterOrte = 0
        _SpatialFilterItemGeometryWKT = ""

        _LoadingInProgress = True
        FilterOrt.ClearFilterTable()
        FilterOrt.ClearGeometrys()
        For i As Integer = 0 To Map.UserGeometries.Count - 1
            ' Only accepted geometries are counted. Unlike the other routines, AddGeometry is
            ' called here without a third argument.
            If FilterOrt.AddGeometry(Map.UserGeometries(i), 4326) Then _SpatialFilterItems += 1
        Next

        DoSpatialFilter()
        ZoomToSpatialFilter()
        _LoadingInProgress = False

        Cursor = Cursors.Default
        UseWaitCursor = False
        Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Rebuilds the filter table from the geometries held in FilterOrt, using the cboBuffer value
    ''' (0 when it is not numeric).
    ''' </summary>
    Private Sub DoSpatialFilter()
        Dim aBuffer As Integer = 0
        FilterOrt.ClearFilterTable()
        ' With no geometries, only the table is cleared and the data reloaded; OnlyFilteredItems
        ' keeps its previous value.
        If FilterOrt.Count_Geometrys > 0 Then

            FilterOrt.InsertToFilterTable = True
            aBuffer = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBuffer.Value.Trim) Then
                aBuffer = CInt(cboBuffer.Value.Trim)
            End If
            ' If Filter_All fails, the counters drop to 0 and the full list is shown. On success,
            ' the number of matching places is stored and Orte is limited to them.
            If Not FilterOrt.Filter_All(aBuffer) Then
                _SpatialFilterItems = 0
                _SpatialFilterOrte = 0
                Orte.OnlyFilteredItems = False
            Else
                _SpatialFilterOrte = FilterOrt.GUIDs_Orte_Result.Count
                Orte.OnlyFilteredItems = True
            End If
        End If
        RefreshData()
    End Sub
    ''' <summary>
    ''' Builds the WHERE clause in two parts. sb_SQLZusatz collects fixed restrictions joined by
    ''' AND. sb_SQLMerker collects search conditions joined by OR. For example, "only my places"
    ''' plus "Teich" in Ortsbezeichnung on SQL Server gives "tblGeometrie.GUID_User=... AND
    ''' (UPPER(tblGeometrie.Ortsbezeichnung) LIKE UPPER('%Teich%'))".
    ''' </summary>
    Private Sub FillDataTable()
        Dim sb_SQLZusatz As New System.Text.StringBuilder
        Dim sb_SQLMerker As New System.Text.StringBuilder
        Dim aAllFields As New List(Of String)
        Dim isNoFilterColumn As Boolean

        Dim aColumnProperty As String

        If chkOnlyUserOrte.Checked Then
            If sb_SQLZusatz.Length > 0 Then sb_SQLZusatz.Append(" AND ")
            ' FormatGUID gets the OLEDB connection so the GUID literal suits the database in use.
            sb_SQLZusatz.Append("tblGeometrie.GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True))
        End If
        If Me.Include_ID_Ortstypen.Count > 0 Then
            If sb_SQLZusatz.Length > 0 Then sb_SQLZusatz.Append(" AND ")
            sb_SQLZusatz.Append("tblGeometrie.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & Include_ID_Ortstyp_IN_SQL & "))")
        End If
        ' A non-numeric or 0 combo value means all types. Only a positive type adds the subquery.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboOrtstyp.SelectedValue) Then
            If CInt(cboOrtstyp.SelectedValue) > 0 Then
                If sb_SQLZusatz.Length > 0 Then sb_SQLZusatz.Append(" AND ")
                sb_SQLZusatz.Append("tblGeometrie.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CInt(cboOrtstyp.SelectedValue) & ")")
            End If
        End If
        If _Exclude_GUID_Ort.Trim <> "" Then
            If sb_SQLZusatz.Length > 0 Then sb_SQLZusatz.Append(" AND ")
            sb_SQLZusatz.Append("NOT tblGeometrie.GUID_Ort IN (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Exclude_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ")")
        End If

        ' The loop runs over the columns of the previously loaded _Datatable. A Guid column gets a
        ' condition only when the text is a GUID, and an Int32 or Decimal column only when the
        ' text is numeric. A String column always gets a LIKE, and columns of other types are
        ' ignored.
        If Filter_Suchtext.Trim <> "" AndAlso cboSuchfeld.Text = cAlleFelder Then
            For I As Integer = 0 To _Datatable.Columns.Count - 1
                With _Datatable.Columns(I)
                    isNoFilterColumn = False
                    For Each Spaltenname As String In _NoFilterColumns
                        If Spaltenname.Trim.ToUpper = .ColumnName.Trim.ToUpper Then
                            isNoFilterColumn = True
                        End If
                    Next
                    If isNoFilterColumn Then Continue For

                    aColumnProperty = .DataType.FullName
                    ' Compares full type names rather than Type objects.
                    If aColumnProperty = System.Type.GetType("System.Guid").FullName Then
                        If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Filter_Suchtext.Trim) Then
                            If sb_SQLMerker.ToString.Trim = "" Then
                                sb_SQLMerker.Append("[" & .ColumnName & "] = " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Filter_Suchtext.Trim, _App.Database.OLEDBConnection, ",", True))
                            Else
                                sb_SQLMerker.Append(" OR [" & .ColumnName & "] = " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Filter_Suchtext.Trim, _App.Database.OLEDBConnection, ",", True))
                            End If
                        End If
                    ElseIf aColumnProperty = System.Type.GetType("System.String").FullName Then
                        ' PostgreSQL and SQL Server get UPPER on both sides for a case-insensitive
                        ' match; other systems use a plain LIKE. Doubling quotes turns "O'Brien"
                        ' into "O''Brien" inside the literal.
                        Select Case _App.Database.DBMS
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                                If sb_SQLMerker.ToString.Trim = "" Then
                                    sb_SQLMerker.Append("UPPER([" & .ColumnName & "]) LIKE UPPER('%" & Filter_Suchtext.Trim.Replace("'", "''") & "%')")
                                Else
                                    sb_SQLMerker.Append(" OR UPPER([" & .ColumnName & "]) LIKE UPPER('%" & Filter_Suchtext.Trim.Replace("'", "''") & "%')")
                                End If
                            Case Else
                                If sb_SQLMerker.ToString.Trim = "" Then
                                    sb_SQLMerker.Append("[" & .ColumnName & "] LIKE '%" & Filter_Suchtext.Trim.Replace("'", "''") & "%'")
                                Else
                                    sb_SQLMerker.Append(" OR [" & .ColumnName & "] LIKE '%" & Filter_Suchtext.Trim.Replace("'", "''") & "%'")
                                End If
                        End Select


                    ElseIf aColumnProperty = System.Type.GetType("System.Int32").FullName OrElse aColumnProperty = System.Type.GetType("System.Decimal").FullName Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Filter_Suchtext.Trim) Then
                            If sb_SQLMerker.ToString.Trim = "" Then
                                ' Parses in the current culture and writes in invariant culture,
                                ' so under German settings "3,5" reaches SQL as "3.5".
                                sb_SQLMerker.Append("[" & .ColumnName & "] = " & Double.Parse(Filter_Suchtext.Trim, Globalization.NumberStyles.Any).ToString(Globalization.CultureInfo.InvariantCulture))
                            Else
                                sb_SQLMerker.Append(" OR [" & .ColumnName & "] = " & Double.Parse(Filter_Suchtext.Trim, Globalization.NumberStyles.Any).ToString(Globalization.CultureInfo.InvariantCulture))
                            End If
                        End If
                    End If
                End With
            Next
        ElseIf Filter_Suchtext.Trim <> "" AndAlso cboSuchfeld.Text <> cAlleFelder AndAlso cboSuchfeld.Text.Trim <> "" Then
            Dim strColumnName As String = ""
            strColumnName = GridGroupingControl.Column_DataBaseFieldName(cboSuchfeld.Text)

            aColumnProperty = _Datatable.Columns(strColumnName).DataType.FullName
            If aColumnProperty = System.Type.GetType("System.Guid").FullName Then
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Filter_Suchtext.Trim) Then
                    sb_SQLMerker.Append("[" & strColumnName & "] = " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Filter_Suchtext.Trim, _App.Database.OLEDBConnection, ",", True))
                End If
            ElseIf aColumnProperty = System.Type.GetType("System.String").FullName Then
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        sb_SQLMerker.Append("UPPER([" & strColumnName & "]) LIKE UPPER('%" & Filter_Suchtext.Trim.Replace("'", "''") & "%')")
                    Case Else
                        sb_SQLMerker.Append("[" & strColumnName & "] LIKE '%" & Filter_Suchtext.Trim.Replace("'", "''") & "%'")
                End Select
            ElseIf aColumnProperty = System.Type.GetType("System.Int32").FullName OrElse aColumnProperty = System.Type.GetType("System.Decimal").FullName Then
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Filter_Suchtext.Trim) Then
                    sb_SQLMerker.Append("[" & strColumnName & "] = " & Double.Parse(Filter_Suchtext.Trim, Globalization.NumberStyles.Any).ToString(Globalization.CultureInfo.InvariantCulture))
                End If
            End If
        End If

        ' Maps bracketed column names to the qualified expressions of the query; "[Betreuer]", for
        ' example, becomes tblBetreuer.Beobachter. The FFH columns are mapped under both their
        ' field names and their captions. Names not listed here stay bracketed.
        sb_SQLMerker.Replace("[Betreuer]", "tblBetreuer.Beobachter")
        sb_SQLMerker.Replace("[Bearbeiter]", "tblBearbeiter.Beobachter")
        sb_SQLMerker.Replace("[Paechter]", "tblPaechter.Beobachter")
        sb_SQLMerker.Replace("[Eigentuemer]", "tblEigentuemer.Beobachter")
        sb_SQLMerker.Replace("[Region]", "tblGeometrie.Region")
        sb_SQLMerker.Replace("[Ortsbezeichnung]", "tblGeometrie.Ortsbezeichnung")
        sb_SQLMerker.Replace("[Biotop]", "tblGeometrie.Biotop")
        sb_SQLMerker.Replace("[Nummer]", "tblGeometrie.Nummer")
        sb_SQLMerker.Replace("[Gewaessertyp]", "tblGewaessertyp.Gewaessertyp")
        sb_SQLMerker.Replace("[Kastentyp]", "tblKastentyp.Kastentyp")
        sb_SQLMerker.Replace("[Landschaftstyp]", "tblLandschaftstyp.Landschaftstyp")
        sb_SQLMerker.Replace("[Naturraum]", "tblNaturraum.ItemValue")
        sb_SQLMerker.Replace("[Einzugsgebiet]", "tblEinzugsgebiet.ItemValue")
        sb_SQLMerker.Replace("[Ortsstatus]", "tblOrtsstatus.ItemValue")
        sb_SQLMerker.Replace("[Synonyme]", "tblGeometrie.Synonyme")
        sb_SQLMerker.Replace("[Bemerkung]", "tblGeometrie.Bemerkung")
        sb_SQLMerker.Replace("[ID_Ort_FFH_BfN]", "tblGeometrie.ID_Ort_FFH_BfN")
        sb_SQLMerker.Replace("[ID_Ort_FFH_Land]", "tblGeometrie.ID_Ort_FFH_Land")
        sb_SQLMerker.Replace("[FFH-Ortskennung (BfN)]", "tblGeometrie.ID_Ort_FFH_BfN")
        sb_SQLMerker.Replace("[FFH-Ortskennung (Land)]", "tblGeometrie.ID_Ort_FFH_Land")
        sb_SQLMerker.Replace("[Toleranz]", "tblToleranz.Toleranz")
        sb_SQLMerker.Replace("[Code-EU]", "tblGeometrie.Code_EU")
        sb_SQLMerker.Replace("[Qualitaet]", "tblQualitaet.Qualitaet")
        sb_SQLMerker.Replace("[Biberrevierdetail]", "tblBiberrevierdetail.ItemValue")

        sb_SQLMerker.Replace("[Art_Deutsch_Habitat]", "tblArten.Art_Deutsch")
        sb_SQLMerker.Replace("[Art_Wissenschaftlich_Habitat]", "tblArten.Art_Wissenschaftlich")
        sb_SQLMerker.Replace("[Autor_Habitat]", "tblArten.Autor")
        ' PostgreSQL does not take square-bracket identifiers, so every remaining bracket is
        ' removed there; other systems keep them.
        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                sb_SQLMerker.Replace("[", "")
                sb_SQLMerker.Replace("]", "")

        End Select

        ' The search part is wrapped in parentheses when joined to the restrictions, so its ORs
        ' cannot escape the ANDs.
        If sb_SQLMerker.ToString.Trim <> "" Then
            If sb_SQLZusatz.ToString <> "" Then
                sb_SQLZusatz.Append(" AND (" & sb_SQLMerker.ToString & ")")
            Else
                sb_SQLZusatz.Append(sb_SQLMerker.ToString)
            End If
        End If

        ' The WhereClause and the 1000-item limit are both set before Dataset is read on the next
        ' line.
        Orte.WhereClause = sb_SQLZusatz.ToString

        Orte.MaxItems = 1000

        _Datatable = Orte.Dataset.Tables(0)

        ' Marks the map as not yet filled for the newly loaded data.
        _IsMapFilled = False

        ' Copies the field names into a new list before handing them to the grid together with the
        ' captions.
        For Each Spaltenname As String In Orte.AllFields
            aAllFields.Add(Spaltenname)
        Next
        GridGroupingControl.AllColumns = aAllFields
        GridGroupingControl.ColumnCaptions = Orte.ColumnCaptions

    End Sub

End Class

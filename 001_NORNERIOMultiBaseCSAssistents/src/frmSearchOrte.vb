' A search dialog for picking places (Orte). Each change to the search text, search field, place
' type or "only my places" box, and each spatial filter drawn on a map, runs FillDataTable to
' rebuild the query and then SetFilter to bind the resulting table to the grid. Text input is
' debounced by a 700 ms timer. Selecting a grid row drives RefreshDetails, which fills the map and
' property panel. Applying copies the GUID_Ort values of the selected rows into SelectedValue and
' SelectedValues and closes with OK. _LoadingInProgress keeps event handlers from reloading while
' the constructor, Load and Shown set up controls.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Ressourcen16
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.MapControl
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Public Class frmSearchOrte
    ''' <summary>
    ''' Registry key under which the window position, window size and the ShowDetails setting are
    ''' stored.
    ''' </summary>
    Const cRegistryName As String = "Assistents.frmSearchOrte"
    ''' <summary>
    ''' Debounce timer. Every text change restarts it, and only its tick runs the actual search.
    ''' </summary>
    Private WithEvents _SearchTimer As New System.Windows.Forms.Timer
    Private _App As clsApplication
    ''' <summary>
    ''' The result table bound to the grid. It is Nothing before the first fill and after a fill
    ''' that threw, and SetFilter then shows "keine Treffer".
    ''' </summary>
    Private _Datatable As DataTable = Nothing
    ''' <summary>
    ''' GUID string of the first selected record. It is set on apply and cleared to Nothing on
    ''' cancel.
    ''' </summary>
    Private _SelectedValue As Object
    ''' <summary>
    ''' Trimmed search text used by FillDataTable. Each timer tick overwrites it with the text box
    ''' content.
    ''' </summary>
    Private _SuchText As String = ""
    ''' <summary>
    ''' GUID excluded from the results, kept in the standard format produced by FormatGUID_Std.
    ''' </summary>
    Private _ExcludeGUID As String = ""
    Private _MultiSelect As Boolean = False
    ''' <summary>
    ''' GUID strings of all selected records. Each apply replaces this with a new collection.
    ''' </summary>
    Private _SelectedValues As New Collection
    ''' <summary>
    ''' Position of the GUID_ORT column, found case-insensitively when the form is shown. It stays
    ''' -1 if no such column exists.
    ''' </summary>
    Private _IndexColumnIndex As Integer = -1
    ''' <summary>
    ''' Lower-case names of the grid columns that stay visible. SetFilter removes every other column
    ''' from the visible set.
    ''' </summary>
    Private _VisibleFields As New List(Of String)
    ''' <summary>
    ''' Lower-case column names that are not offered in the search-field combo.
    ''' </summary>
    Private _NoFilterColumns As New List(Of String)
    ''' <summary>
    ''' Number of geometries accepted into the spatial filter. Zero means no spatial filter is
    ''' active.
    ''' </summary>
    Private _SpatialFilterItems As Integer = 0
    ''' <summary>
    ''' Number of places the spatial filter found. It is only used for the status text.
    ''' </summary>
    Private _SpatialFilterOrte As Integer = 0
    ''' <summary>
    ''' Query object, created lazily by FillDataTable. The refresh button sets it back to Nothing so
    ''' the next fill builds a new one.
    ''' </summary>
    Private _Dataset As clsOrte = Nothing
    ''' <summary>
    ''' While True, the combo, checkbox and details handlers return early and position changes are
    ''' not saved. The constructor sets it, and it is cleared at the end of Shown.
    ''' </summary>
    Private _LoadingInProgress As Boolean = False
    Private _IsShowDetailPanel As Boolean
    Private _IncludeGliederung As Boolean = False

    ''' <summary>
    ''' Place type to preselect when the form is shown. Shown uses it once and then sets it back to
    ''' 0.
    ''' </summary>
    Private _Init_ID_Ortstyp As Integer = 0
    Private _OrtstypEnabled As Boolean = True
    Public Property OrtstypEnabled() As Boolean
        Get
            Return _OrtstypEnabled
        End Get
        Set(ByVal value As Boolean)
            _OrtstypEnabled = value
        End Set
    End Property

    Public Property Init_ID_Ortstyp() As Integer
        Get
            Return _Init_ID_Ortstyp
        End Get
        Set(ByVal value As Integer)
            _Init_ID_Ortstyp = value
        End Set
    End Property

    ''' <summary>
    ''' Collapses or expands the detail panel right away. RefreshDesign later also takes the stored
    ''' ShowDetails setting into account.
    ''' </summary>
    Public Property IsShowDetailPanel() As Boolean
        Get
            Return _IsShowDetailPanel
        End Get
        Set(ByVal value As Boolean)
            _IsShowDetailPanel = value
            Me.SplitterMain.Panel2Collapsed = Not _IsShowDetailPanel
        End Set
    End Property

    ''' <summary>
    ''' This property and the next two pass straight through to the detail control.
    ''' </summary>
    Public Property IsShowDetails() As Boolean
        Get
            Return Gebiete_Details.IsShowDetails
        End Get
        Set(ByVal value As Boolean)
            Me.Gebiete_Details.IsShowDetails = value
        End Set
    End Property

    Public Property IsShowStandardData() As Boolean
        Get
            Return Gebiete_Details.IsShowStandardData
        End Get
        Set(ByVal value As Boolean)
            Me.Gebiete_Details.IsShowStandardData = value
        End Set
    End Property

    Public Property IsShowMap() As Boolean
        Get
            Return Gebiete_Details.IsShowMap
        End Get
        Set(ByVal value As Boolean)
            Gebiete_Details.IsShowMap = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads only when the value actually changes, rebuilding the query and then rebinding the
    ''' grid.
    ''' </summary>
    Public Property IncludeGliederung() As Boolean
        Get
            Return _IncludeGliederung
        End Get
        Set(ByVal value As Boolean)
            If _IncludeGliederung <> value Then
                _IncludeGliederung = value
                FillDataTable()
                SetFilter()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reloads every time, even when the value is unchanged or loading is in progress. In those
    ''' cases the CheckedChanged handler would not reload.
    ''' </summary>
    Public Property OnlyUserOrte() As Boolean
        Get
            Return chkOnlyUserOrte.Checked
        End Get
        Set(ByVal value As Boolean)
            chkOnlyUserOrte.Checked = value
            FillDataTable()
            SetFilter()
        End Set
    End Property

    Public Property OnlyValuesVisible() As Boolean
        Get
            Return chkOnlyValues.Visible
        End Get
        Set(ByVal value As Boolean)
            chkOnlyValues.Visible = value
        End Set
    End Property

    Public Property OnlyValues() As Boolean
        Get
            Return chkOnlyValues.Checked
        End Get
        Set(ByVal value As Boolean)
            chkOnlyValues.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before any other member runs, because they all go through _App. The constructor
    ''' sets it. The setter dereferences the value, so Nothing throws here.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            KryptonManager = _App.System.KryptonManager
            Me.Gebiete_Details.Application = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the trimmed text. It takes effect on the next FillDataTable, and a later timer
    ''' tick replaces it with the text box content.
    ''' </summary>
    Public Property FilterText() As String
        Get
            Return _SuchText
        End Get
        Set(ByVal Value As String)
            _SuchText = Value.Trim
        End Set
    End Property

    Public Property Exclude_GUID_Ort() As String
        Get
            Return _ExcludeGUID
        End Get
        Set(ByVal Value As String)
            ' GUID_Equal makes a differently formatted copy of the same GUID a no-op. Once a
            ' dataset exists, its WhereClause is replaced by the exclusion alone until the next
            ' FillDataTable rebuilds the full clause.
            If Not GUID_Equal(Value, _ExcludeGUID) Then
                _ExcludeGUID = FormatGUID_Std(Value.Trim)
                If Not _Dataset Is Nothing Then
                    If _ExcludeGUID.Trim <> "" Then
                        _Dataset.WhereClause = "NOT GUID_Ort IN (" & FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ")"
                        _Dataset.Reset()
                    Else
                        _Dataset.WhereClause = ""
                        _Dataset.Reset()
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' SetFilter applies the same mode again after each rebind, so setting this before the grid is
    ''' filled still takes effect.
    ''' </summary>
    Public Property MultiSelect() As Boolean
        Get
            Return _MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            _MultiSelect = Value
            If _MultiSelect Then
                GridGroupingControl.TableOptions.ListBoxSelectionMode = SelectionMode.MultiExtended
            Else
                GridGroupingControl.TableOptions.ListBoxSelectionMode = SelectionMode.One
            End If
        End Set
    End Property

    Public ReadOnly Property SelectedValue() As Object
        Get
            Return _SelectedValue
        End Get

    End Property

    Public ReadOnly Property SelectedValues() As Collection
        Get
            Return _SelectedValues
        End Get
    End Property

    ''' <summary>
    ''' Restores the saved position and size, clears the detail controls, sets the button icons and
    ''' applies panel visibility. _LoadingInProgress stays True until Shown finishes, so the
    ''' restored position is not written straight back.
    ''' </summary>
    Private Sub frmSearchOrte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Ex As Exception

        Try

            _LoadingInProgress = True

            _App.NetObjects.Registry.Get34uFormStatus(_App.Version.AppTitle, cRegistryName, Me.Location, Me.Size)

            Gebiete_Details.Clear()
            PropertyGrid.Items.Clear()

            cmdShowDetails.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.Details)
            cmdRefreshList.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.Record_add)
            RefreshDesign()

        Catch Ex
            'nix machen, ist OK
        End Try
    End Sub

    ''' <summary>
    ''' Handles both resize-end and location changes. Both save the current bounds, except while
    ''' loading.
    ''' </summary>
    Private Sub frmSearchOrte_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd, MyBase.LocationChanged
        If _LoadingInProgress Then Return

        _App.NetObjects.Registry.Save34uFormStatus(_App.Version.AppTitle, cRegistryName, Me.Location, Me.Size)
    End Sub

    ''' <summary>
    ''' Runs the first search. The steps are ordered so that the initial control changes happen
    ''' while the loading flag is still set and do not start extra reloads.
    ''' </summary>
    Private Sub frmListSearch_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim i As Integer
        Dim j As Integer
        Dim Ex As Exception

        Try
            Me.SuspendLayout()

            Me.Visible = True

            ' The loading flag keeps SelectedValueChanged from filling here. OrtstypEnabled only
            ' reaches the combo on this path, so it only applies when a start type greater than 0
            ' was given.
            If _Init_ID_Ortstyp > 0 Then
                _LoadingInProgress = True
                Me.cboOrtstyp.SelectedValue = _Init_ID_Ortstyp
                Me.cboOrtstyp.Enabled = _OrtstypEnabled
                _Init_ID_Ortstyp = 0
                _LoadingInProgress = False
            End If

            ' The first fill runs after the type has been preselected, because FillDataTable reads
            ' cboOrtstyp.
            If _Datatable Is Nothing Then FillDataTable()

            For i = 0 To _Datatable.Columns.Count - 1
                If _Datatable.Columns(i).ColumnName.Trim.ToUpper = "GUID_ORT" Then
                    _IndexColumnIndex = i
                    Exit For
                End If
            Next

            cboSuchfeld.Items.Clear()
            For j = 0 To _Datatable.Columns.Count - 1
                If Not _NoFilterColumns.Contains(_Datatable.Columns(j).ColumnName.Trim.ToLower) Then cboSuchfeld.Items.Add(_Datatable.Columns(j).ColumnName)
            Next

            ' Pseudo-entry meaning "search every column". FillDataTable compares the combo text to
            ' this exact string.
            cboSuchfeld.Items.Add("- Alle Felder -")

            ' Sorting is switched on after all items are added, so the pseudo-entry is sorted in
            ' among the column names.
            cboSuchfeld.Sorted = True

            ' The loading flag is still set, so this default does not start a search through
            ' TextChanged.
            cboSuchfeld.Text = "Ortsbezeichnung"

            txtQuery.Clear()
            txtQuery.Focus()

            SetFilter()
            Gebiete_Details.Clear()
            ' From here on, selection changes reach RefreshDetails.
            _LoadingInProgress = False


            GridGroupingControl.Table.SelectedRecords.Clear()
            ' With an empty result, Records(0) throws, and the catch then skips the map padding
            ' below.
            GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(0))

            If IsShowMap Then Gebiete_Details.SetMapPadding(True)

        Catch Ex
            'nix machen, ist OK
        Finally
            Me.ResumeLayout(True)
        End Try
    End Sub

    ''' <summary>
    ''' The detail panel is shown only if IsShowDetailPanel is set and the stored ShowDetails value
    ''' (default 1) is true. The button's checked state is the reverse of the panel's visibility.
    ''' </summary>
    Private Sub RefreshDesign()
        Dim Ex As Exception

        Try
            If _IsShowDetailPanel And CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowDetails", 1)) Then
                cmdShowDetails.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
                Me.SplitterMain.Panel2Collapsed = False
            Else
                cmdShowDetails.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
                Me.SplitterMain.Panel2Collapsed = True
            End If

        Catch Ex
            'nix machen, ist OK
        End Try

    End Sub

    ''' <summary>
    ''' With no selection the dialog closes as Cancel and SelectedValue keeps its old value.
    ''' Otherwise the first selected GUID goes to SelectedValue and every selected GUID goes to
    ''' SelectedValues, in selection order.
    ''' </summary>
    Private Sub btnUebernehmen_Click() Handles FormFooter.ApplyButtonClick
        Dim i As Integer

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Return
        End If

        _SelectedValue = GridGroupingControl.Table.SelectedRecords(0).Record("GUID_Ort").ToString

        _SelectedValues = New Collection
        For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
            _SelectedValues.Add(GridGroupingControl.Table.SelectedRecords(i).Record("GUID_Ort").ToString)
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Also reached through Escape in the text box and the combo, and through the A key in the
    ''' grid.
    ''' </summary>
    Private Sub btnAbbrechen_Click() Handles FormFooter.CancelButtonClick
        _SelectedValue = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Does nothing when no spatial filter is set. Otherwise it switches the dataset back to all
    ''' places and reloads.
    ''' </summary>
    Private Sub ClearSpatialFilter()
        Dim Ex As Exception

        Try
            If _SpatialFilterItems = 0 Then Return

            _SpatialFilterItems = 0
            _SpatialFilterOrte = 0
            _Dataset.OnlyFilteredItems = False
            ' The table is read again so _Datatable is not Nothing. FillDataTable then only
            ' replaces the where clause.
            _Datatable = _Dataset.Dataset.Tables(0)

            FillDataTable()
            SetFilter()

        Catch Ex
            ' nix machen, ist ok
        End Try
    End Sub

    ''' <summary>
    ''' Opens the map dialog in filter mode so the user can draw polygons and rectangles. Each drawn
    ''' shape is added to a new spatial query with SRID 4326 and counted only when AddGeometry
    ''' returns True. Cancelling or drawing nothing leaves both counters at 0 but still reloads the
    ''' list.
    ''' </summary>
    Private Sub NewSpatialFilter()
        Dim Filter As clsSpatialQuery_Orte
        Dim MapDialog As New clsMap
        Dim Ex As Exception
        Dim i As Integer


        Filter = New clsSpatialQuery_Orte(_App)

        Try
            Me.Cursor = Cursors.WaitCursor

            _SpatialFilterItems = 0
            _SpatialFilterOrte = 0

            ' Removes the previous filter results and geometries before the new shapes are added.
            Filter.ClearFilterTable()
            Filter.ClearGeometrys()

            With MapDialog
                .Application = Application
                .Result_RasterValueLength = 5
                .MapControlModus = clsMap.eMapControlModus.Filter
                .AllowUserDrawPolygons = True
                .AllowUserDrawRects = True

                If .ShowDialog Then
                    If MapDialog.UserGeometries.Count > 0 Then

                        For i = 0 To MapDialog.UserGeometries.Count - 1
                            If Filter.AddGeometry(MapDialog.UserGeometries.Item(i), 4326, 0) Then _SpatialFilterItems += 1
                        Next

                    End If
                End If
            End With

            If _SpatialFilterItems > 0 Then
                ' Stores the results in the filter table before Filter_All runs.
                Filter.InsertToFilterTable = True
                ' If Filter_All fails, the counters go back to 0 and the dataset returns to
                ' unfiltered. If it succeeds, the number of places found is kept for the status
                ' text and the dataset is reset to filtered mode.
                If Not Filter.Filter_All() Then
                    _SpatialFilterItems = 0
                    _SpatialFilterOrte = 0
                    _Dataset.OnlyFilteredItems = False
                    _Datatable = _Dataset.Dataset.Tables(0)
                Else
                    _SpatialFilterOrte = Filter.GUID_Orte_Result.Count
                    _Dataset.OnlyFilteredItems = True
                    _Dataset.Reset()
                    _Datatable = _Dataset.Dataset.Tables(0)
                End If
            End If

            ' Runs on every path, including a cancelled map dialog.
            FillDataTable()
            SetFilter()

        Catch Ex
            ' nix machen, ist ok
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Builds one WHERE clause from conditions joined by AND: the current user's places, the place
    ''' type, the excluded GUID and finally the text filter in parentheses. It caps the result at
    ''' 1000 rows and takes the first table of the dataset. Any exception sets _Datatable to
    ''' Nothing.
    ''' </summary>
    Private Sub FillDataTable()
        Dim SQL As New System.Text.StringBuilder
        Dim SQLFilter As New System.Text.StringBuilder
        Dim i As Integer
        Dim FieldTyp As String
        Dim Ex As Exception

        Try


            ' Only the first dataset is created here. Its spatial mode is copied from the filter
            ' count at that moment.
            If _Dataset Is Nothing Then
                _Dataset = New clsOrte(_App)
                _Dataset.DatasetTyp = clsOrte.eDatasetTyp.Table
                _Dataset.OnlyFilteredItems = (_SpatialFilterItems > 0)
            End If

            _Dataset.IncludeGliederung = _IncludeGliederung

            '=============================================================
            If chkOnlyUserOrte.Checked Then
                ' Example: own places plus type 3 gives "tblGeometrie.GUID_User=<user guid> AND
                ' GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=3)".
                SQL.Append("tblGeometrie.GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True))
            End If

            ' A non-numeric or zero selection adds no type condition, so every type is listed.
            If IsNumeric(cboOrtstyp.SelectedValue) AndAlso Convert.ToInt32(cboOrtstyp.SelectedValue) > 0 Then
                If SQL.ToString.Trim = "" Then
                    SQL.Append("GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & Convert.ToInt32(cboOrtstyp.SelectedValue) & ")")
                Else
                    SQL.Append(" AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & Convert.ToInt32(cboOrtstyp.SelectedValue) & ")")
                End If
            End If

            If _ExcludeGUID.Trim <> "" Then
                If SQL.ToString.Trim = "" Then
                    SQL.Append("NOT GUID_Ort IN (" & FormatGUID(_ExcludeGUID, _App.Database.OLEDBConnection, ",", True) & ")")
                Else
                    SQL.Append(" AND NOT GUID_Ort IN (" & FormatGUID(_ExcludeGUID, _App.Database.OLEDBConnection, ",", True) & ")")
                End If
            End If

            '=============================================================
            If _Datatable Is Nothing Then
                ' On the first load only the base conditions are applied. This gives the column
                ' list and types that the text filter below reads from _Datatable.
                _Dataset.WhereClause = SQL.ToString
                _Dataset.MaxItems = 1000
                _Datatable = _Dataset.Dataset.Tables(0)
            End If

            ' All-fields mode ORs one condition per column, chosen by type. GUID columns are used
            ' only if the text is a GUID, string columns always get LIKE '%text%' with quotes
            ' doubled, and Int32 or Decimal columns are used only if the text is numeric. Example:
            ' "12" over one string column A and one Int32 column B gives "[A] LIKE '%12%' OR [B] =
            ' 12".
            If _SuchText <> "" And cboSuchfeld.Text = "- Alle Felder -" Then
                For i = 0 To _Datatable.Columns.Count - 1
                    FieldTyp = _Datatable.Columns(i).DataType.FullName
                    If FieldTyp = System.Type.GetType("System.Guid").FullName Then
                        If IsGUID(_SuchText) Then
                            If SQLFilter.ToString.Trim = "" Then
                                SQLFilter.Append("[" & _Datatable.Columns(i).ColumnName & "] = " & FormatGUID(_SuchText, _App.Database.OLEDBConnection, ",", True))
                            Else
                                SQLFilter.Append(" OR [" & _Datatable.Columns(i).ColumnName & "] = " & FormatGUID(_SuchText, _App.Database.OLEDBConnection, ",", True))
                            End If
                        End If


                    ElseIf FieldTyp = System.Type.GetType("System.String").FullName Then
                        If SQLFilter.ToString.Trim = "" Then
                            SQLFilter.Append("[" & _Datatable.Columns(i).ColumnName & "] LIKE '%" & _SuchText.Replace("'", "''") & "%'")
                        Else
                            SQLFilter.Append(" OR [" & _Datatable.Columns(i).ColumnName & "] LIKE '%" & _SuchText.Replace("'", "''") & "%'")
                        End If

                    ElseIf FieldTyp = System.Type.GetType("System.Int32").FullName OrElse FieldTyp = System.Type.GetType("System.Decimal").FullName Then
                        If IsNumeric(_SuchText) Then
                            If SQLFilter.ToString.Trim = "" Then
                                ' CDec parses in the current culture and the value is written in
                                ' invariant form. Under a German culture, "1,5" therefore becomes
                                ' "1.5" in the SQL.
                                SQLFilter.Append("[" & _Datatable.Columns(i).ColumnName & "] = " & CDec(_SuchText).ToString(System.Globalization.CultureInfo.InvariantCulture))
                            Else
                                SQLFilter.Append(" OR [" & _Datatable.Columns(i).ColumnName & "] = " & CDec(_SuchText).ToString(System.Globalization.CultureInfo.InvariantCulture))
                            End If
                        End If
                    End If
                Next

            ElseIf _SuchText <> "" And cboSuchfeld.Text <> "- Alle Felder -" Then
                ' The column is looked up by the combo text, and an unknown name throws, which
                ' leaves _Datatable as Nothing. If the text does not fit the column's type, for
                ' example a non-GUID in a GUID column, no text filter is added.
                FieldTyp = _Datatable.Columns(cboSuchfeld.Text).DataType.FullName
                If FieldTyp = System.Type.GetType("System.Guid").FullName Then
                    If IsGUID(_SuchText) Then
                        SQLFilter.Append("[" & cboSuchfeld.Text & "] = " & FormatGUID(_SuchText, _App.Database.OLEDBConnection, ",", True))
                    End If

                ElseIf FieldTyp = System.Type.GetType("System.String").FullName Then
                    SQLFilter.Append("[" & cboSuchfeld.Text & "] LIKE '%" & _SuchText.Replace("'", "''") & "%'")

                ElseIf FieldTyp = System.Type.GetType("System.Int32").FullName OrElse FieldTyp = System.Type.GetType("System.Decimal").FullName Then
                    If IsNumeric(_SuchText) Then SQLFilter.Append("[" & cboSuchfeld.Text & "] = " & CDec(_SuchText).ToString(System.Globalization.CultureInfo.InvariantCulture))
                End If
            End If
            '========================================================================
            SQLFilter.Replace("[Betreuer]", "tblBeobachter.Beobachter")
            ' Together with the Betreuer replacement above, this maps grid column names to
            ' table-qualified names for the query. Columns not listed keep their bracketed name.
            SQLFilter.Replace("[Region]", "tblGeometrie.Region")
            SQLFilter.Replace("[Ortsbezeichnung]", "tblGeometrie.Ortsbezeichnung")
            SQLFilter.Replace("[Biotop]", "tblGeometrie.Biotop")
            SQLFilter.Replace("[Nummer]", "tblGeometrie.Nummer")
            SQLFilter.Replace("[Gewaessertyp]", "tblGewaessertyp.Gewaessertyp")
            SQLFilter.Replace("[Kastentyp]", "tblKastentyp.Kastentyp")
            SQLFilter.Replace("[Landschaftstyp]", "tblLandschaftstyp.Landschaftstyp")
            SQLFilter.Replace("[Ortsbezeichnung]", "tblGeometrie.Ortsbezeichnung")
            SQLFilter.Replace("[Synonyme]", "tblGeometrie.Synonyme")
            ' For Access 2007, all remaining brackets are stripped.
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Access_2007
                    SQLFilter.Replace("[", "")
                    SQLFilter.Replace("]", "")
            End Select

            ' The text filter is wrapped in parentheses so its ORs do not mix with the ANDs of the
            ' base conditions.
            If SQLFilter.ToString.Trim <> "" Then
                If SQL.ToString <> "" Then
                    SQL.Append(" AND (" & SQLFilter.ToString & ")")
                Else
                    SQL.Append(SQLFilter.ToString)
                End If
            End If

            _Dataset.WhereClause = SQL.ToString

            ' Row cap. SetFilter shows a warning when the row count reaches this value.
            _Dataset.MaxItems = 1000

            _Datatable = _Dataset.Dataset.Tables(0)

        Catch Ex
            _Datatable = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Text values of the selected row, handed to the property panel.
    ''' </summary>
    Private Structure OrtsDetails
        Public ID_Ort_FFH_BfN As String
        Public Biotop As String
        Public Betreuer As String
        Public Region As String
        Public Gewaessertyp As String
        Public Kastentyp As String
        Public Landschaftstyp As String
        Public GUID_Ort As String
        Public Synonyme As String
    End Structure

    ''' <summary>
    ''' Replaces the property panel with the nine values of the selected place, all in the category
    ''' "Weitere Ortsdaten". The GUID is shown in standard format, and layout is suspended while the
    ''' items are swapped.
    ''' </summary>
    Private Sub RefreshDetails(ByVal OrtsDetails As OrtsDetails)
        Dim Ex As Exception

        Try

            With PropertyGrid
                .SuspendLayout()
                .ShowCustomProperties = True

                .Items.Clear()
            End With

            PropertyGrid.Items.Add("Synonyme", OrtsDetails.Synonyme, True, "Weitere Ortsdaten", "", True)
            PropertyGrid.Items.Add("Betreuer", OrtsDetails.Betreuer, True, "Weitere Ortsdaten", "", True)
            PropertyGrid.Items.Add("Biotop", OrtsDetails.Biotop, True, "Weitere Ortsdaten", "", True)
            PropertyGrid.Items.Add("Gewaessertyp", OrtsDetails.Gewaessertyp, True, "Weitere Ortsdaten", "", True)
            PropertyGrid.Items.Add("Kastentyp", OrtsDetails.Kastentyp, True, "Weitere Ortsdaten", "", True)
            PropertyGrid.Items.Add("Landschaftstyp", OrtsDetails.Landschaftstyp, True, "Weitere Ortsdaten", "", True)
            PropertyGrid.Items.Add("Region", OrtsDetails.Region, True, "Weitere Ortsdaten", "", True)
            PropertyGrid.Items.Add("ID_Ort_FFH_BfN", OrtsDetails.ID_Ort_FFH_BfN, True, "Weitere Ortsdaten", "", True)
            PropertyGrid.Items.Add("GUID_Ort", FormatGUID_Std(OrtsDetails.GUID_Ort), True, "Weitere Ortsdaten", "", True)

            With PropertyGrid
                .ResumeLayout()
                .Refresh()
            End With

        Catch Ex
            'nix machen, ist OK
        End Try
    End Sub

    ''' <summary>
    ''' Writes the spatial-filter status, binds _Datatable to the grid, writes the hit count,
    ''' applies the fixed grid styles and hides every column not listed in _VisibleFields.
    ''' </summary>
    Private Sub SetFilter()
        ' Example: 2 geometries with 1 place found gives "2 Suchgeometrien, 1 gefundener Ort".
        ' With no geometries, the place count is not shown.
        Select Case _SpatialFilterItems
            Case 0
                txtSpatialQuery.Text = "Kein räumlicher Filter gesetzt"
            Case 1
                Select Case _SpatialFilterOrte
                    Case 0
                        txtSpatialQuery.Text = "1 Suchgeometrie, keine gefundenen Orte"
                    Case 1
                        txtSpatialQuery.Text = "1 Suchgeometrie, 1 gefundener Ort"
                    Case Else
                        txtSpatialQuery.Text = "1 Suchgeometrie, " & _SpatialFilterOrte & " gefundene Orte"
                End Select
            Case Else
                Select Case _SpatialFilterOrte
                    Case 0
                        txtSpatialQuery.Text = _SpatialFilterItems & " Suchgeometrien, keine gefundenen Orte"
                    Case 1
                        txtSpatialQuery.Text = _SpatialFilterItems & " Suchgeometrien, 1 gefundener Ort"
                    Case Else
                        txtSpatialQuery.Text = _SpatialFilterItems & " Suchgeometrien, " & _SpatialFilterOrte & " gefundene Orte"
                End Select
        End Select

        GridGroupingControl.BeginUpdate()

        Dim Dataset As clsOrte

        ' Only when nothing is bound yet: the grid is briefly bound to the table of a query
        ' limited to one fixed GUID_Ort, then unbound before the real table is bound.
        If GridGroupingControl.DataSource Is Nothing Then
            Dataset = New clsOrte(_App)
            Dataset.DatasetTyp = clsOrte.eDatasetTyp.Table
            Dataset.WhereClause = "GUID_Ort=" & FormatGUID("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", _App.Database.OLEDBConnection, ",", True)
            GridGroupingControl.DataSource = Dataset.Dataset.Tables(0)
            GridGroupingControl.DataSource = Nothing
        End If

        Dim i As Integer

        With GridGroupingControl
            ' Binding Nothing, after a failed fill, ends in "keine Treffer".
            .DataSource = _Datatable


            If _Datatable Is Nothing Then
                lblSearchResults.Text = "keine Treffer"

            ElseIf _Datatable.Rows.Count > 0 Then
                ' The warning is chosen by comparing the row count with MaxItems. For example,
                ' 1000 rows with MaxItems 1000 shows the limit note, while the number shown is the
                ' grid's record count.
                If _Datatable.Rows.Count >= _Dataset.MaxItems Then
                    lblSearchResults.Text = .Table.Records.Count.ToString & " Treffer (Achtung: Datensatzbegrenzung auf " & _Dataset.MaxItems & " Elemente)"
                Else
                    lblSearchResults.Text = .Table.Records.Count.ToString & " Treffer"
                End If

                ' Selecting the first record raises SelectedRecordsChanged and so refreshes the
                ' details.
                .Table.Records(0).SetSelected(True)

            Else
                lblSearchResults.Text = "keine Treffer"
            End If

            .TableModel.TableStyle.Font.Facename = "Arial"
            .TableModel.TableStyle.TextColor = Color.Black

            .TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.AlwaysVisible
            .TableModel.ReadOnly = True
            .TableModel.Options.SelectCellsMouseButtonsMask = MouseButtons.Left
            .TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.None
            .TableControl.CellToolTip.UseAnimation = True
            .TableControl.EnableIntelliMouse = True
            .TableControl.HScrollBehavior = GridScrollbarMode.Disabled

            If Not _Datatable Is Nothing Then
                If _Datatable.Rows.Count > 0 Then
                    .TableControl.VScrollBehavior = GridScrollbarMode.Enabled
                    .TableControl.VScrollBar.Enabled = True
                Else
                    .TableControl.VScrollBehavior = GridScrollbarMode.Automatic
                End If
            End If

            .TableControl.EnableForwardCurrentCellControlKeyMessages(True)

            .TableOptions.GridLineBorder = New GridBorder(GridBorderStyle.Solid, Color.FromArgb(208, 215, 229), GridBorderWeight.Thin)
            .TableOptions.AllowMultiColumnSort = False
            .TableOptions.ShowRowHeader = False
            .TableOptions.ShowRecordPlusMinus = False
            .TableOptions.ShowRecordPreviewRow = False
            ' Cell selection is switched off, so selection works on whole records in list-box
            ' style, using the mode set just below.
            .TableOptions.AllowSelection = GridSelectionFlags.None
            .TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None
            .TableOptions.SelectionBackColor = Color.FromArgb(192, 221, 252)
            .TableOptions.SelectionTextColor = Color.Black
            .TableOptions.RecordRowHeight = 17

            If _MultiSelect Then
                .TableOptions.ListBoxSelectionMode = SelectionMode.MultiExtended
            Else
                .TableOptions.ListBoxSelectionMode = SelectionMode.One
            End If

            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
            .TopLevelGroupOptions.ShowCaption = False
            .Appearance.AlternateRecordFieldCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(255, 255, 225))
            .Appearance.RowHeaderCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))
            .Appearance.ColumnHeaderCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))
            .Appearance.ColumnHeaderCell.WrapText = False
            .Appearance.ColumnHeaderCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Left


            .Appearance.AnyCell.WrapText = False
            .Appearance.AnyCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.AnyCell.ReadOnly = True

            .ShowNavigationBar = False
            .ShowNestedPropertiesFields = False
            .ShowRelationFields = Syncfusion.Grouping.ShowRelationFields.Hide

            ' Removes every column whose lower-case name is not in _VisibleFields. With the
            ' constructor's list, only Ortsbezeichnung and Nummer stay visible.
            For i = 0 To GridGroupingControl.TableDescriptor.Columns.Count - 1
                If Not _VisibleFields.Contains(GridGroupingControl.TableDescriptor.Columns(i).Name.Trim.ToLower) Then
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove(GridGroupingControl.TableDescriptor.Columns(i).Name)
                End If
            Next

            .EndUpdate(True)
        End With
    End Sub

    ''' <summary>
    ''' Help is wired only if the help file exists. The loading flag is set before the place-type
    ''' combo is bound, so the SelectedValueChanged that binding can raise does not start a query.
    ''' Application must not be Nothing, because its setter and the combo setup use it.
    ''' </summary>
    Sub New(ByVal Application As clsApplication, Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")

        InitializeComponent()

        Dim Ex As Exception

        Try
            Me.Visible = False

            If System.IO.File.Exists(AppHelpPath) Then
                With Me.HelpProvider
                    .HelpNamespace = AppHelpPath
                    .SetHelpNavigator(Me, HelpNavigator.TopicId)
                    .SetHelpKeyword(Me, HelpTopicId)
                End With
            End If
            _LoadingInProgress = True

            _VisibleFields.Add("Ortsbezeichnung".Trim.ToLower)
            _VisibleFields.Add("Nummer".Trim.ToLower)
            _NoFilterColumns.Add("Geometrietyp".Trim.ToLower)
            GridGroupingControl.Visible = True

            GridGroupingControl.AllowOptimizeLoadTime = True
            AddHandler GridGroupingControl.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth
            Me.Application = Application

            chkOnlyValues.Visible = False
            cboOrtstyp.DisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.OrtsTyp)
            cboOrtstyp.ValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.OrtsTyp)
            cboOrtstyp.DataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.OrtsTyp, True, 0, 0, "")

            _SearchTimer.Stop()
            _SearchTimer.Enabled = False

        Catch Ex
            'nix machen, ist OK
        End Try
    End Sub

    ''' <summary>
    ''' Each keystroke restarts the 700 ms interval, so the search runs only after typing pauses.
    ''' The tick reads the text box rather than Tag.
    ''' </summary>
    Private Sub txtSuchbegriff_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuery.TextChanged
        _SearchTimer.Stop()
        _SearchTimer.Enabled = False

        _SearchTimer.Interval = 700
        _SearchTimer.Tag = txtQuery.Text.Trim
        _SearchTimer.Enabled = True

        _SearchTimer.Start()

    End Sub

    ''' <summary>
    ''' Enter applies and Escape cancels. Up and Down move the grid selection while focus stays in
    ''' the text box.
    ''' </summary>
    Private Sub txtSuchbegriff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQuery.KeyDown
        Dim Value As Integer

        Select Case e.KeyValue
            Case Keys.Enter
                btnUebernehmen_Click()
            Case Keys.Escape
                btnAbbrechen_Click()

            Case Keys.Up
                If GridGroupingControl.Table.Records.Count > 1 AndAlso GridGroupingControl.Table.SelectedRecords.Count > 0 Then
                    ' The grid row index minus 2 gives the record index, the same offset the
                    ' double-click handler uses. Up only moves when that index is above 0.
                    Value = GridGroupingControl.Table.SelectedRecords(0).Record.GetRowIndex - 2
                    If Value > 0 Then
                        GridGroupingControl.Table.Records(Value).SetSelected(False)
                        GridGroupingControl.Table.Records(Value - 1).SetSelected(True)
                    End If
                ElseIf GridGroupingControl.Table.Records.Count = 1 Then
                    GridGroupingControl.Table.Records(0).SetSelected(True)
                End If
                e.Handled = True

            Case Keys.Down
                If GridGroupingControl.Table.Records.Count > 1 AndAlso GridGroupingControl.Table.SelectedRecords.Count > 0 Then
                    ' Down only moves when the record is not the last one. For example, with 5
                    ' records and index 4 selected, nothing happens.
                    Value = GridGroupingControl.Table.SelectedRecords(0).Record.GetRowIndex - 2
                    If Value < GridGroupingControl.Table.Records.Count - 1 Then
                        GridGroupingControl.Table.SelectedRecords.Clear()
                        GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(Value + 1))
                    End If
                ElseIf GridGroupingControl.Table.Records.Count = 1 Then
                    GridGroupingControl.Table.Records(0).SetSelected(True)
                End If
                e.Handled = True

        End Select

    End Sub


    ''' <summary>
    ''' Puts a shape icon in the Ortsbezeichnung cells according to Geometrietyp: 0 gives image 4, 1
    ''' gives 3, 3 gives 1 and 5 gives 2. Any other value gets no icon. The image list is attached
    ''' the first time a record cell is queried.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim CurrentRecord As GridRecord
        Dim GeometryType As String
        Dim Ex As Exception

        Try

            If e.TableCellIdentity.Column Is Nothing Then Return

            If e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell Then
                CurrentRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
                e.Style.ReadOnly = False

                If CurrentRecord Is Nothing = False Then

                    If GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList Is Nothing Then
                        GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList = ImageListShapeIcons
                    End If

                    Select Case e.TableCellIdentity.Column.Name
                        Case "Ortsbezeichnung"
                            GeometryType = CurrentRecord("Geometrietyp").ToString
                            Select Case GeometryType
                                Case "0"
                                    e.Style.ImageIndex = 4
                                Case "1"
                                    e.Style.ImageIndex = 3
                                Case "3"
                                    e.Style.ImageIndex = 1
                                Case "5"
                                    e.Style.ImageIndex = 2
                            End Select
                            e.Style.WrapText = False
                    End Select

                End If
            End If

        Catch Ex
            'erstmal ignorieren, das brauchen wir nicht sonderlich kritisch zu sein
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while loading or when the map is hidden, and acts only when exactly one record
    ''' is selected, so a multi-selection leaves the previous details. The map is redrawn only when
    ''' the GUID changes, but the property panel is always rebuilt.
    ''' </summary>
    Private Sub RefreshDetails()
        Dim NewID_Ort As String = ""
        Dim OrtDetails As OrtsDetails
        Dim Ex As Exception

        OrtDetails = New OrtsDetails

        Try
            If _LoadingInProgress Then Return
            If Not Gebiete_Details.IsShowMap Then Return

            If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                NewID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record("GUID_Ort").ToString)
                If NewID_Ort.Trim <> "" Then

                    If Not GUID_Equal(Gebiete_Details.GUID_Ort, NewID_Ort) Then
                        Gebiete_Details.GUID_Ort = NewID_Ort
                        Gebiete_Details.RefreshMap()
                    End If

                    With OrtDetails
                        .ID_Ort_FFH_BfN = GridGroupingControl.Table.SelectedRecords(0).Record("ID_Ort_FFH_BfN").ToString
                        .Synonyme = GridGroupingControl.Table.SelectedRecords(0).Record("Synonyme").ToString
                        .Biotop = GridGroupingControl.Table.SelectedRecords(0).Record("Biotop").ToString
                        .Betreuer = GridGroupingControl.Table.SelectedRecords(0).Record("Betreuer").ToString
                        .Gewaessertyp = GridGroupingControl.Table.SelectedRecords(0).Record("Gewaessertyp").ToString
                        .GUID_Ort = GridGroupingControl.Table.SelectedRecords(0).Record("GUID_Ort").ToString
                        .Kastentyp = GridGroupingControl.Table.SelectedRecords(0).Record("Kastentyp").ToString
                        .Landschaftstyp = GridGroupingControl.Table.SelectedRecords(0).Record("Landschaftstyp").ToString
                        .Region = GridGroupingControl.Table.SelectedRecords(0).Record("Region").ToString
                    End With

                    RefreshDetails(OrtDetails)
                End If
            End If

            ' After each refresh the padding is set with False, whereas Shown sets it with True.
            If IsShowMap Then Gebiete_Details.SetMapPadding(False)
        Catch Ex
            'nix machen, ist OK
        End Try
    End Sub
    Private Sub GridGroupingControl_SelectedRecordsChanged(ByVal sender As Object, ByVal e As Syncfusion.Grouping.SelectedRecordsChangedEventArgs) Handles GridGroupingControl.SelectedRecordsChanged
        RefreshDetails()
    End Sub

    ''' <summary>
    ''' On a left double-click, the row index minus 2 gives the record. A negative value, such as a
    ''' header row, is ignored. Otherwise only that record is selected and applied.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDoubleClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellClickEventArgs) Handles GridGroupingControl.TableControlCellDoubleClick

        If e.Inner.MouseEventArgs.Button = Windows.Forms.MouseButtons.Left Then
            Dim ind As Integer = e.Inner.RowIndex - 2
            If ind < 0 Then Return
            GridGroupingControl.Table.SelectedRecords.Clear()
            GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(ind))
            btnUebernehmen_Click()

        End If

    End Sub

    ''' <summary>
    ''' Key shortcuts while the grid has focus. Tab returns focus to the search box.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlKeyDown(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlKeyDown
        Select Case e.Inner.KeyValue
            Case Keys.Oem1
                btnUebernehmen_Click()
            Case Keys.A
                btnAbbrechen_Click()
            Case Keys.Tab
                txtQuery.Focus()
        End Select
    End Sub

    Private Sub cboSuchfeld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSuchfeld.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                btnUebernehmen_Click()
            Case Keys.Escape
                btnAbbrechen_Click()
        End Select
    End Sub

    ''' <summary>
    ''' Changing the search field reloads at once, without the text debounce.
    ''' </summary>
    Private Sub cboSuchfeld_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSuchfeld.TextChanged
        If _LoadingInProgress Then Return
        FillDataTable()
        SetFilter()
    End Sub

    Private Sub cmdSetSpatialQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetSpatialQuery.Click
        NewSpatialFilter()
    End Sub

    Private Sub cmdDeleteSpatialQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteSpatialQuery.Click
        ClearSpatialFilter()
    End Sub

    ''' <summary>
    ''' Column 1 gets 70% and column 2 gets 30% of the client width minus 18 pixels, and every other
    ''' column is given width 0. For example, a width of 418 gives 400, split into 280 and 120.
    ''' </summary>
    Private Sub TableModel_QueryColWidth(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        If GridGroupingControl.TableDescriptor Is Nothing Then Return
        If GridGroupingControl.TableDescriptor.Columns.Count = 0 Then Return

        Select Case e.Index
            Case 1
                e.Size = CInt((GridGroupingControl.ClientSize.Width - 18) * 0.7)
                e.Handled = True
            Case 2
                e.Size = CInt((GridGroupingControl.ClientSize.Width - 18) * 0.3)
                e.Handled = True
            Case Else
                e.Size = 0
                e.Handled = True
        End Select
    End Sub

    Private Sub chkOnlyUserOrte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnlyUserOrte.CheckedChanged
        If _LoadingInProgress Then Return

        FillDataTable()
        SetFilter()
    End Sub

    Private Sub cboOrtstyp_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOrtstyp.SelectedValueChanged
        If _LoadingInProgress Then Return
        FillDataTable()
        SetFilter()
    End Sub

    ''' <summary>
    ''' The timer stops first, so one pause in typing runs exactly one search.
    ''' </summary>
    Private Sub _SearchTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _SearchTimer.Tick
        _SearchTimer.Stop()
        _SearchTimer.Enabled = False

        _SuchText = txtQuery.Text.Trim

        FillDataTable()
        SetFilter()

    End Sub

    ''' <summary>
    ''' After each map refresh the property panel is set back to a height of 170.
    ''' </summary>
    Private Sub Gebiete_Details_Map_Refreshed() Handles Gebiete_Details.Map_Refreshed
        If PropertyGrid.Height <> 170 Then PropertyGrid.Height = 170
    End Sub

    ''' <summary>
    ''' Toggles the stored ShowDetails value between "0" and "1", then applies panel visibility and
    ''' the details again.
    ''' </summary>
    Private Sub cmdShowDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowDetails.Click
        If CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowDetails", 1)) Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowDetails", "0")

        Else
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowDetails", "1")
        End If

        RefreshDesign()
        RefreshDetails()
    End Sub


    Private Sub frmSearchOrte_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles MyBase.Scroll

    End Sub

    ''' <summary>
    ''' Drops the query object so FillDataTable creates a new one with the current spatial mode.
    ''' Because _Datatable is still set, the first-load branch is skipped and only the full clause
    ''' is applied.
    ''' </summary>
    Private Sub cmdRefreshList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshList.Click
        _Dataset = Nothing
        FillDataTable()
        SetFilter()
    End Sub
End Class

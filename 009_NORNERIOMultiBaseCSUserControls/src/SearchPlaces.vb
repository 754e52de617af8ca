''' <summary>
''' Lets the user look up a place by name and reports its WGS84 coordinates through OrtSelect, or
''' asks the host to close through CloseSearch. The state-wide and nationwide modes query
''' tblOrtssuche over the application's database connection into DataGridView, and re-run a short
''' pause after each edit; the worldwide mode fills DataGridViewWorld from
''' GeocodingPlaces_GetCoordsFromName, but only on Enter or the search button. Application must be
''' set first: its setter runs InitControl once and restores the last saved mode, and LoadData then
''' fills the grid. _SearchType is the shared state that the load, key, timer and filter code branch
''' on. SetNewSearchType only switches visible controls, so its callers reload the results
''' themselves.
''' </summary>
Public Class SearchPlaces

    ''' <summary>
    ''' Set once InitControl has finished, so that later assignments of Application do not reload
    ''' the icons or reset the mode again.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' The numeric values are saved as integers under MapControl_LastPlaceSearchType and read back
    ''' from there, so renumbering them would change which mode a stored setting restores.
    ''' </summary>
    Public Enum eSearchType As Integer
        Bundesland = 1
        Deutschland = 2
        Weltweit = 3
    End Enum
    ''' <summary>
    ''' Holds the result of the tblOrtssuche query for the two local modes and is bound as
    ''' DataGridView's data source. It is disposed and replaced by ClearData.
    ''' </summary>
    Private _DataSet_Ortssuche As DataSet = Nothing
    ''' <summary>
    ''' Built fresh in SetFilterText on every worldwide search. It is the data source for
    ''' DataGridViewWorld.
    ''' </summary>
    Private _DataTable_Orte_Weltweit As DataTable = Nothing
    Private _SearchType As eSearchType = eSearchType.Deutschland


    ''' <summary>
    ''' Raised with the coordinates read from the chosen row's xWGS84 and yWGS84 cells. The grid or
    ''' key that made the choice makes no difference to the values.
    ''' </summary>
    Public Event OrtSelect(xWGS84 As Double, yWGS84 As Double)
    Public Event CloseSearch()

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' _App is assigned before InitControl runs, because InitControl exits at once while
            ' _App is Nothing.
            _App = value
            InitControl()
            If _App Is Nothing = False Then
                ' This reads the saved mode again even when InitControl has already done so, so
                ' every later assignment also restores the saved mode into _SearchType. It does
                ' not change the visible controls, though.
                _SearchType = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "MapControl_LastPlaceSearchType", CInt(eSearchType.Deutschland))
            End If

        End Set
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Disposes both result holders and sets them to Nothing. Each reload therefore starts without
    ''' stale rows, and a missing holder is simply skipped.
    ''' </summary>
    Public Sub ClearData()
        If _DataSet_Ortssuche Is Nothing = False Then
            _DataSet_Ortssuche.Dispose()
            _DataSet_Ortssuche = Nothing
        End If
        If _DataTable_Orte_Weltweit Is Nothing = False Then
            _DataTable_Orte_Weltweit.Dispose()
            _DataTable_Orte_Weltweit = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only the visible grid, the caption, the search button and the three check marks change here.
    ''' Nothing is persisted or queried, which the click handlers and LoadData do afterwards. Only
    ''' the worldwide mode shows cmdSearch, because typing does not trigger a worldwide lookup.
    ''' </summary>
    Public Sub SetNewSearchType(SearchType As eSearchType)
        _SearchType = SearchType
        Select Case _SearchType
            Case eSearchType.Bundesland
                Me.DataGridViewWorld.Visible = False
                Me.DataGridView.Visible = True
                Me.cmdSearchType.Text = "Bundeslandweite Suche"
                Me.cmdSearch.Visible = False

                Me.cmdSearchBL.Checked = True
                Me.cmdSearchDL.Checked = False
                Me.cmdSearchWorld.Checked = False

            Case eSearchType.Deutschland
                Me.DataGridViewWorld.Visible = False
                Me.DataGridView.Visible = True
                Me.cmdSearchType.Text = "Deutschlandweite Suche"
                Me.cmdSearch.Visible = False

                Me.cmdSearchBL.Checked = False
                Me.cmdSearchDL.Checked = True
                Me.cmdSearchWorld.Checked = False

            Case eSearchType.Weltweit
                Me.DataGridViewWorld.Visible = True
                Me.DataGridView.Visible = False
                Me.cmdSearchType.Text = "Weltweite Suche"
                Me.cmdSearch.Visible = True

                Me.cmdSearchBL.Checked = False
                Me.cmdSearchDL.Checked = False
                Me.cmdSearchWorld.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Builds an extra WHERE fragment for the current local mode and loads at most 100 rows,
    ''' ordered by Name, into _DataSet_Ortssuche. Only the state-wide and nationwide cases add a
    ''' filter, and SetFilterText calls this only for those modes.
    ''' </summary>
    Private Sub SetDataSet_Ortssuche(Optional FilterText As String = "")
        Dim SQLFilter As String = ""
        ' MySQL treats a backslash as an escape character both in string literals and in LIKE
        ' patterns, so each backslash becomes four to match one literal backslash.
        If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL Then FilterText = FilterText.Replace("\", "\\\\")

        Select Case _SearchType
            Case eSearchType.Bundesland
                If FilterText.Trim <> "" Then
                    ' The text is upper-cased to match UPPER(Name), and single quotes are doubled
                    ' so that they stay inside the literal. For example, o'b becomes " AND
                    ' UPPER(Name) LIKE '%O''B%' AND Land = 1", followed by the Bundesland filter.
                    SQLFilter = " AND UPPER(Name) LIKE '%" & FilterText.ToUpper.Replace("'", "''") & "%' AND Land = " & 1 & " AND Bundesland = " & CInt(_App.System.Bundesland)
                Else
                    ' An empty or blank filter still restricts the rows by Land and Bundesland, so
                    ' the grid lists the first 100 places of the state by name.
                    SQLFilter = " AND Land = " & 1 & " AND Bundesland = " & CInt(_App.System.Bundesland)
                End If

            Case eSearchType.Deutschland
                If FilterText.Trim <> "" Then
                    SQLFilter = " AND UPPER(Name) LIKE '%" & FilterText.ToUpper.Replace("'", "''") & "%' AND Land = " & 1
                Else
                    SQLFilter = " AND Land = " & 1
                End If
        End Select

        ' The 100-row cap is written differently for each DBMS. Oracle applies ROWNUM in an outer
        ' query so that the limit is taken after the ORDER BY, PostgreSQL uses LIMIT, and every
        ' other DBMS uses TOP.
        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                ' The column aliases fix the names that SetFilterText hides or renames and that
                ' SelectOrt reads, so they must stay as they are.
                _DataSet_Ortssuche = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM (SELECT ID_Ortssuche AS ID_Ortssuche, Land AS Land, Bundesland AS Bundesland, Name AS Name, Province AS Province, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblOrtssuche WHERE Flag_Visible=1 AND Flag_Deleted=0" & SQLFilter & " ORDER BY Name) A WHERE ROWNUM < 101", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                _DataSet_Ortssuche = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Ortssuche AS ID_Ortssuche, Land AS Land, Bundesland AS Bundesland, Name AS Name, Province AS Province, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblOrtssuche WHERE Flag_Visible=1 AND Flag_Deleted=0" & SQLFilter & " ORDER BY Name LIMIT 100", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Case Else
                _DataSet_Ortssuche = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP 100 ID_Ortssuche AS ID_Ortssuche, Land AS Land, Bundesland AS Bundesland, Name AS Name, Province AS Province, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblOrtssuche WHERE Flag_Visible=1 AND Flag_Deleted=0" & SQLFilter & " ORDER BY Name", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
        End Select

    End Sub

    ''' <summary>
    ''' Reloads the list for the current text. Without Application set, the method returns after
    ''' clearing the data and leaves the grids empty.
    ''' </summary>
    Public Sub LoadData()

        ClearData()

        If Application Is Nothing Then Exit Sub

        Select Case _SearchType
            Case eSearchType.Bundesland
                ' The state-wide mode has no matching state when the system region is
                ' Other_Region, so the control falls back to the nationwide mode.
                If _App.System.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Other_Region Then
                    SetNewSearchType(eSearchType.Deutschland)
                End If
            Case eSearchType.Weltweit
                ' A load never starts in the worldwide mode. It switches to the nationwide mode,
                ' which avoids a geocoding call every time the control loads.
                SetNewSearchType(eSearchType.Deutschland)
        End Select

        Select Case _App.System.Bundesland
            Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Other_Region
                ' The state-wide choice is hidden when no state is configured, which matches the
                ' fallback above.
                Me.cmdSearchBL.Visible = False
            Case Else
                Me.cmdSearchBL.Visible = True
        End Select

        Me.DataGridView.ColumnHeadersVisible = True

        SetFilterText(txtSearch.Text)

        DataGridViewWorld.Refresh()
        DataGridView.Refresh()

        txtSearch.Focus()
    End Sub

    Public Sub SetFocus()
        txtSearch.Focus()
    End Sub

    ''' <summary>
    ''' Enter reports the selected row, Escape asks the host to close, and Tab returns focus to the
    ''' search box so the user can keep typing.
    ''' </summary>
    Private Sub DataGridView_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                If DataGridView.SelectedRows.Count > 0 Then
                    SelectOrt(DataGridView, DataGridView.SelectedRows(0).Index)
                    e.Handled = True
                End If
            Case Keys.Escape
                RaiseEvent CloseSearch()
            Case Keys.Tab
                txtSearch.Focus()
        End Select
    End Sub

    Private Sub DataGridViewWorld_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewWorld.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                If DataGridViewWorld.SelectedRows.Count > 0 Then
                    SelectOrt(DataGridViewWorld, DataGridViewWorld.SelectedRows(0).Index)
                    e.Handled = True
                End If
            Case Keys.Escape
                RaiseEvent CloseSearch()
            Case Keys.Tab
                txtSearch.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in a local mode picks the row selected in DataGridView. If no row is selected, the
    ''' exception from SelectedRows(0) is caught and ignored, so nothing happens. In the worldwide
    ''' mode, Enter runs the lookup instead.
    ''' </summary>
    Private Sub txtSuchbegriff_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                Try
                    Select Case _SearchType
                        Case eSearchType.Bundesland, eSearchType.Deutschland
                            SelectOrt(DataGridView, DataGridView.SelectedRows(0).Index)
                        Case eSearchType.Weltweit
                            SetFilterText(txtSearch.Text.Trim)
                    End Select
                Catch ex As Exception

                End Try
            Case Keys.Escape
                RaiseEvent CloseSearch()

            ' Up and Down move the grid's selection while the user is in the search box. A single
            ' row is simply selected, and the index is kept inside 0 to Rows.Count - 1.
            Case Keys.Up
                Select Case _SearchType
                    Case eSearchType.Bundesland, eSearchType.Deutschland
                        If DataGridView.Rows.Count > 1 Then
                            Dim RowIndex As Integer = DataGridView.SelectedRows(0).Index
                            If RowIndex > 0 Then
                                DataGridView.Rows(RowIndex - 1).Selected = True
                            End If
                        ElseIf DataGridView.Rows.Count = 1 Then
                            DataGridView.Rows(0).Selected = True
                        End If

                        txtSearch.SelectionStart = txtSearch.TextLength + 2
                        txtSearch.ScrollToCaret()

                    Case eSearchType.Weltweit
                        If DataGridViewWorld.Rows.Count > 1 Then
                            Dim RowIndex As Integer = DataGridViewWorld.SelectedRows(0).Index
                            If RowIndex > 0 Then
                                DataGridViewWorld.Rows(RowIndex - 1).Selected = True
                            End If
                        ElseIf DataGridViewWorld.Rows.Count = 1 Then
                            DataGridViewWorld.Rows(0).Selected = True
                        End If

                        txtSearch.SelectionStart = txtSearch.TextLength + 2
                        txtSearch.ScrollToCaret()
                        ' In the worldwide mode, focus moves into DataGridViewWorld. After that,
                        ' its own KeyDown handler takes Enter, Escape and Tab.
                        DataGridViewWorld.Focus()

                End Select

            Case Keys.Down
                Select Case _SearchType
                    Case eSearchType.Bundesland, eSearchType.Deutschland
                        If DataGridView.Rows.Count > 1 Then
                            Dim RowIndex As Integer = DataGridView.SelectedRows(0).Index
                            If RowIndex < DataGridView.Rows.Count - 1 Then
                                DataGridView.Rows(RowIndex + 1).Selected = True
                            End If
                        ElseIf DataGridView.Rows.Count = 1 Then
                            DataGridView.Rows(0).Selected = True
                        End If

                        txtSearch.SelectionStart = txtSearch.TextLength + 1
                        txtSearch.ScrollToCaret()

                    Case eSearchType.Weltweit
                        If DataGridViewWorld.Rows.Count > 1 Then
                            Dim RowIndex As Integer = DataGridViewWorld.SelectedRows(0).Index
                            If RowIndex < DataGridViewWorld.Rows.Count - 1 Then
                                DataGridViewWorld.Rows(RowIndex + 1).Selected = True
                            End If
                        ElseIf DataGridViewWorld.Rows.Count = 1 Then
                            DataGridViewWorld.Rows(0).Selected = True
                        End If

                        txtSearch.SelectionStart = txtSearch.TextLength + 1
                        txtSearch.ScrollToCaret()
                        DataGridViewWorld.Focus()

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' This debounces typing in the local modes. Each keystroke stops and restarts the timer, so
    ''' the query runs only once the interval passes without a change. The interval is left at 500
    ''' ms. The worldwide mode does not react to typing.
    ''' </summary>
    Private Sub txtSuchbegriff_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        Select Case _SearchType
            Case eSearchType.Bundesland, eSearchType.Deutschland
                With Timer
                    .Stop()
                    .Interval = 1000
                    .Enabled = True
                    .Interval = 500
                    .Start()
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the active grid for the given text and updates the row count in stlOrte.
    ''' SuspendLayout and ResumeLayout bracket each path, including every early exit, so the grid is
    ''' never left suspended.
    ''' </summary>
    Private Sub SetFilterText(Value As String)

        Dim SearchText As String = ""

        Select Case _SearchType
            Case eSearchType.Bundesland, eSearchType.Deutschland
                Me.DataGridView.SuspendLayout()
                SetDataSet_Ortssuche(Value)

                ' Binding the DataTable creates the columns named by the query aliases, which the
                ' lines below then hide or rename by name.
                Me.DataGridView.DataSource = _DataSet_Ortssuche.Tables(0)

                Select Case _DataSet_Ortssuche.Tables(0).Rows.Count
                    Case 0
                        stlOrte.Text = "keine Treffer"
                    Case 1
                        stlOrte.Text = "1 Ort"
                    ' Every query stops at 100 rows, so exactly 100 means the list may have been
                    ' cut. It is shown as ">= 100 Orte" instead of a count.
                    Case 100
                        stlOrte.Text = ">= 100 Orte"
                    Case Else
                        stlOrte.Text = DataGridView.Rows.Count.ToString & " Orte"
                End Select

                DataGridView.Columns("ID_Ortssuche").Visible = False
                DataGridView.Columns("Land").Visible = False
                DataGridView.Columns("Bundesland").Visible = False

                DataGridView.Columns("xWGS84").Visible = False
                DataGridView.Columns("yWGS84").Visible = False

                DataGridView.Columns("Province").HeaderText = "Landkreis/Provinz"
                DataGridView.Columns("Name").HeaderText = "Name"

                ' The grid sorts by Name on its own side. This keeps the order alphabetical even
                ' though Oracle's ROWNUM and the other caps are applied by the database.
                DataGridView.Sort(DataGridView.Columns("Name"), System.ComponentModel.ListSortDirection.Ascending)
                DataGridView.ResumeLayout()

            Case eSearchType.Weltweit
                Me.DataGridViewWorld.SuspendLayout()

                If _DataTable_Orte_Weltweit Is Nothing = False Then
                    _DataTable_Orte_Weltweit.Dispose()
                    _DataTable_Orte_Weltweit = Nothing
                End If

                ' A new table with only Name and the two coordinate columns is built on each
                ' search. SelectOrt reads the coordinate columns by name, so the table must keep
                ' them.
                _DataTable_Orte_Weltweit = New DataTable
                _DataTable_Orte_Weltweit.Columns.Add(New DataColumn("Name", Type.GetType("System.String")))
                _DataTable_Orte_Weltweit.Columns.Add(New DataColumn("xWGS84", Type.GetType("System.Double")))
                _DataTable_Orte_Weltweit.Columns.Add(New DataColumn("yWGS84", Type.GetType("System.Double")))

                ' Blank text skips the lookup and binds the empty table, which clears the
                ' worldwide list and its status text.
                If Value.Trim = "" Then
                    DataGridViewWorld.DataSource = _DataTable_Orte_Weltweit
                    DataGridViewWorld.ResumeLayout()
                    stlOrte.Text = ""
                    StatusStrip.Refresh()
                Else
                    ' The status is set to "Suche Orte..." and the strip is refreshed before the
                    ' call, so the message is painted while the lookup runs.
                    Me.Cursor = Cursors.WaitCursor
                    Me.UseWaitCursor = True
                    stlOrte.Text = "Suche Orte..."
                    StatusStrip.Refresh()

                    Dim GeoData As List(Of clsMultiBaseCSAPI.udtGeoItemData) = _App.NetObjects.MultiBaseCSAPI.GeocodingPlaces_GetCoordsFromName(Value, 30)

                    ' A Nothing result and an empty list are handled the same way. Each shows
                    ' "keine Treffer", restores the cursor and resumes layout before leaving.
                    If GeoData Is Nothing Then
                        DataGridViewWorld.DataSource = _DataTable_Orte_Weltweit
                        DataGridViewWorld.ResumeLayout()
                        stlOrte.Text = "keine Treffer"
                        StatusStrip.Refresh()
                        Me.Cursor = Cursors.Default
                        Me.UseWaitCursor = False
                        Exit Sub
                    Else
                        If GeoData.Count = 0 Then
                            DataGridViewWorld.DataSource = _DataTable_Orte_Weltweit
                            DataGridViewWorld.ResumeLayout()
                            stlOrte.Text = "keine Treffer"
                            StatusStrip.Refresh()
                            Me.Cursor = Cursors.Default
                            Me.UseWaitCursor = False
                            Exit Sub
                        End If
                    End If

                    Dim NewRow As DataRow
                    For Each GeoDataItem As clsMultiBaseCSAPI.udtGeoItemData In GeoData
                        NewRow = _DataTable_Orte_Weltweit.NewRow
                        With NewRow
                            .Item("Name") = GeoDataItem.name
                            .Item("xWGS84") = GeoDataItem.xWGS84
                            .Item("yWGS84") = GeoDataItem.yWGS84
                        End With
                        _DataTable_Orte_Weltweit.Rows.Add(NewRow)
                    Next

                    DataGridViewWorld.DataSource = _DataTable_Orte_Weltweit

                    Select Case _DataTable_Orte_Weltweit.Rows.Count
                        Case 0
                            stlOrte.Text = "keine Treffer"
                        Case 1
                            stlOrte.Text = "1 Ort"
                            ' Row 0 is selected so that Enter and the Up and Down keys find an
                            ' entry in SelectedRows.
                            DataGridViewWorld.Rows(0).Selected = True
                        Case Else
                            stlOrte.Text = DataGridViewWorld.Rows.Count.ToString & " Orte"
                            DataGridViewWorld.Rows(0).Selected = True
                    End Select

                    DataGridViewWorld.Columns("xWGS84").Visible = False
                    DataGridViewWorld.Columns("yWGS84").Visible = False

                    DataGridViewWorld.Sort(DataGridViewWorld.Columns("Name"), System.ComponentModel.ListSortDirection.Ascending)
                    DataGridViewWorld.ResumeLayout()

                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    ' DoEvents lets the pending repaints of the grid and status strip run before
                    ' the handler returns.
                    System.Windows.Forms.Application.DoEvents()
                End If
        End Select
    End Sub

    Private Sub DataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView.CellDoubleClick
        SelectOrt(DataGridView, e.RowIndex)
    End Sub


    ''' <summary>
    ''' Both grids share this method, with the target grid passed in. The guards reject the -1 index
    ''' of a header double-click and any index at or beyond Rows.Count.
    ''' </summary>
    Private Sub SelectOrt(DataGridView As System.Windows.Forms.DataGridView, RowIndex As Integer)
        If RowIndex < 0 Then Exit Sub
        If RowIndex < DataGridView.Rows.Count = False Then Exit Sub
        If DataGridView.Rows(RowIndex) Is Nothing = True Then Exit Sub

        ' Each coordinate cell value goes through NZ with a default of 0 and is then converted
        ' with CDbl.
        Dim xWGS84 As Double = CDbl(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataGridView.Rows(RowIndex).Cells("xWGS84").Value, 0))
        Dim yWGS84 As Double = CDbl(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataGridView.Rows(RowIndex).Cells("yWGS84").Value, 0))

        RaiseEvent OrtSelect(xWGS84, yWGS84)
    End Sub

    ''' <summary>
    ''' Runs only once and only after _App is set. It docks both grids to fill the control, loads
    ''' the button icons, restores the saved mode and applies it to the visible controls.
    ''' </summary>
    Public Sub InitControl()
        If _IsInit = True Then Exit Sub
        If Me._App Is Nothing Then Exit Sub


        Me.DataGridView.Controls(1).Visible = True

        DataGridView.Dock = DockStyle.Fill
        DataGridViewWorld.Dock = DockStyle.Fill

        cmdSearch.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eSearch_16)
        cmdClose.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eError_16)
        _SearchType = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "MapControl_LastPlaceSearchType", CInt(eSearchType.Deutschland))


        SetNewSearchType(_SearchType)

        _IsInit = True
    End Sub

    ''' <summary>
    ''' The three mode buttons follow the same order. They switch the visible controls, save the
    ''' mode so that the next Application assignment restores it, repaint, and then reload for the
    ''' trimmed text.
    ''' </summary>
    Private Sub cmdSearchBL_Click(sender As Object, e As EventArgs) Handles cmdSearchBL.Click
        SetNewSearchType(eSearchType.Bundesland)
        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "MapControl_LastPlaceSearchType", CInt(_SearchType))
        Me.Refresh()
        SetFilterText(txtSearch.Text.Trim)
    End Sub

    Private Sub cmdSearchDL_Click(sender As Object, e As EventArgs) Handles cmdSearchDL.Click
        SetNewSearchType(eSearchType.Deutschland)
        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "MapControl_LastPlaceSearchType", CInt(_SearchType))
        Me.Refresh()
        SetFilterText(txtSearch.Text.Trim)
    End Sub

    Private Sub cmdSearchWorld_Click(sender As Object, e As EventArgs) Handles cmdSearchWorld.Click
        SetNewSearchType(eSearchType.Weltweit)
        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "MapControl_LastPlaceSearchType", CInt(_SearchType))
        Me.Refresh()
        SetFilterText(txtSearch.Text.Trim)
    End Sub

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        SetFilterText(txtSearch.Text.Trim)
    End Sub


    Private Sub DataGridViewWorld_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewWorld.CellDoubleClick
        SelectOrt(DataGridViewWorld, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Stopping the timer makes each pause in typing run the query once, not again on every later
    ''' interval.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        With Timer
            .Stop()
            .Enabled = False
        End With
        SetFilterText(txtSearch.Text.Trim)
    End Sub

    ''' <summary>
    ''' The close button raises the same CloseSearch event as the Escape key.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        RaiseEvent CloseSearch()
    End Sub
End Class

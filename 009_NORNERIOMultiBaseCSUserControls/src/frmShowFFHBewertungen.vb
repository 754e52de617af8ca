' Shows the FFH assessments of one species (ID_Art), one site (GUID_Ort) and one federal state
' (Bundesland) in a read-only grid, with a combo box for choosing one year and project. Assigning
' Application runs Init, and a change to any of the three key properties calls RefreshData.
' RefreshData fills the combo with the year/project pairs found in the database and then calls
' RefreshList, which builds the grid's DataTable through the NetObjects.Functions helpers and lays
' out its columns. While these rebuilds run, _LoadingInProgress makes the combo and column-width
' handlers ignore the events they raise. Window placement, the info-panel flag and two column fill
' weights are kept as registry settings under cRegistryName.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports System.Text
Imports NORNERIO.Standard.RessourcenFiles

Public Class frmShowFFHBewertungen
    ''' <summary>
    ''' Registry section for every setting this form reads or writes; each call pairs it with the
    ''' application title, so each application keeps its own window status, info-panel flag and fill
    ''' weights.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmShowFFHBewertungen"

    ''' <summary>
    ''' Every data method dereferences this field, so Application must be assigned before ID_Art,
    ''' GUID_Ort or Bundesland are given non-empty values.
    ''' </summary>
    Private _App As clsApplication
    Private _GUID_Ort As String = ""
    Private _ID_Art As Integer = 0
    Private _Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.Uninitialized
    ''' <summary>
    ''' The table bound to the grid; RefreshList disposes it before building the next one, and also
    ''' when the new selection is empty.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Set while the combo or grid is rebuilt, so that ValueChanged and ColumnWidthChanged events
    ''' raised by the rebuild itself do not trigger a second RefreshList or overwrite the stored
    ''' fill weights.
    ''' </summary>
    Private _LoadingInProgress As Boolean = False

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Init runs on every assignment, so setting Application is also what restores the
            ' window and configures the grid.
            _App = Value
            Init()
        End Set
    End Property

    ''' <summary>
    ''' Counts the rows in tblGeometrieOrtstypen that link the current site to the FFH monitoring
    ''' study-area site type, with a new query on each read. An empty GUID returns False without
    ''' touching the database. The result chooses the data-type filter in RefreshData and the kind
    ''' of summary in RefreshStatusBar.
    ''' </summary>
    Private ReadOnly Property IsMonitoringUG() As Boolean
        Get
            If GUID_Empty(GUID_Ort) Then Return False

            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                           "*",
                                           "tblGeometrieOrtstypen",
                                           "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp=" & clsEnums.eOrtstypen.FFH_Monitoring_Untersuchungsgebiet,
                                           _App.Database.CommandTimeOut,
                                           _App.Database.OLEDBTransaction,
                                           False) > 0 Then
                Return True
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stored as the string "1" or "0" and converted with CBool on read and on write. Without an
    ''' application the getter returns False and the setter does nothing. Each write also calls
    ''' RefreshDesign, so the panel follows the stored value at once.
    ''' </summary>
    Public Property IsShowParameterInfos() As Object
        Get
            If _App Is Nothing Then Return False
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", "0"))
        End Get
        Set(ByVal Value As Object)
            If _App Is Nothing Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", CStr(IIf(CBool(Value), "1", "0")))
            RefreshDesign()
        End Set
    End Property

    Public Property Bundesland As Enums.eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(ByVal Value As Enums.eBundeslaender)
            ' The data is reloaded only when the value really changes, so assigning the same state
            ' again does not query the database.
            If _Bundesland <> Value Then
                _Bundesland = Value
                RefreshData()
            End If
        End Set
    End Property

    Public Property GUID_Ort() As String
        Get
            ' The getter returns the GUID in the form FormatGUID_Std produces, so callers and the
            ' SQL builders all see the same form, whatever form the setter received.
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal Value As String)
            ' The change test uses GUID_Equal rather than string equality, so the same GUID
            ' written in a different form does not trigger a reload.
            If Not GUID_Equal(_GUID_Ort, Value) Then
                _GUID_Ort = Value
                RefreshData()
            End If
        End Set
    End Property

    Public Property ID_Art() As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal Value As Integer)
            ' A value of 0 counts as "no species"; RefreshData then clears the combo and grid
            ' instead of querying.
            If _ID_Art <> Value Then
                _ID_Art = Value
                RefreshData()
            End If
        End Set
    End Property

    Sub Init()
        ' Restores the saved window state, falling back to 900 by 600 pixels, centered and in
        ' normal state, when nothing has been stored yet.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        Text = _App.Version.AppTitle

        ' Only the footer's cancel button stays visible; its click handler closes the form.
        FormFooter.OKButtonVisible = False
        FormFooter.ApplyButtonVisible = False

        cmdShowParameterInfos.ToolTipTitle = "Merkmalsinformationen anzeigen"
        cmdShowParameterInfos.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ie_Info)

        ' The grid is display-only and allows one selected full row at a time; SelectionChanged
        ' passes that single row to the info bar.
        With DataGrid_Bewertungen
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .ReadOnly = True
            .ShowCellToolTips = True
            .RowTemplate.Height = 26
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        End With

        ' Applies the stored info-panel flag as soon as the application is known.
        RefreshDesign()
    End Sub

    Public Sub RefreshDesign()
        ' Panel2 of SplitterGrid is expanded only while IsShowParameterInfos is true; the check
        ' state of the toolbar button is set in both branches.
        If Me.IsShowParameterInfos() Then
            SplitterGrid.Panel2Collapsed = False
            cmdShowParameterInfos.Checked = ButtonCheckState.Unchecked
        Else
            SplitterGrid.Panel2Collapsed = True
            cmdShowParameterInfos.Checked = ButtonCheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the header and the year/project combo for the current species, site and state, then
    ''' loads the grid for the first combo entry through RefreshList.
    ''' </summary>
    Private Sub RefreshData()
        Dim mstrSql As New StringBuilder
        Dim lstrFlagColumns As String = ""
        Dim lobjDataset As DataSet
        Dim lstrOrtsbezeichnung As String

        _LoadingInProgress = True

        ' If the species or the site is missing, the combo and the grid are emptied and a hint is
        ' shown. The status bar then reports the empty grid, and no query is run.
        If ID_Art = 0 OrElse GUID_Empty(GUID_Ort) Then
            cboSelection.Clear()
            DataGrid_Bewertungen.DataSource = Nothing
            Header.Text = "keine Auswahl für Jahr, Art oder Untersuchungsgebiet"
            RefreshStatusBar()

            _LoadingInProgress = False
            Exit Sub
        End If

        ' The site name comes from tblGeometrie; an empty string is used when no name is found, so
        ' the header still shows the species text followed by "; ".
        lstrOrtsbezeichnung = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                "Ortsbezeichnung",
                                                                "tblGeometrie",
                                                                "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True),
                                                                _App.Database.CommandTimeOut,
                                                                _App.Database.OLEDBTransaction,
                                                                True), ""))

        Header.Text = _App.NetObjects.ArtData.ArtData(ID_Art).DisplayText & "; " & lstrOrtsbezeichnung

        ' The two ID list strings are used unchanged in the ID_DataType IN filter of the query
        ' below, so which data types can supply a year depends on whether the site is a monitoring
        ' study area.
        If Me.IsMonitoringUG Then
            lstrFlagColumns = "1,2,3,4,5,6,7,9,10,12,13,15,16,18,19,20,21,22,23,24,25,26"
        Else
            lstrFlagColumns = "6,8,9,11,12,14,15,17"
        End If

        ' Selects the distinct year/project pairs that have assessment rows for this species and
        ' site. Only KBS entries that are visible, match one of the chosen data types and are
        ' flagged for the current state count. The state flag column is named after the numeric
        ' enum value: a value of 5 gives "Flag_5=1". The pairs are sorted by year and then by
        ' project, so the combo lists years in ascending order.
        mstrSql.Append("SELECT DISTINCT tblFFHBewertung.Jahr AS Jahr, tblFFHKBS.ID_Projekt As ID_Projekt FROM tblFFHBewertung ")
        mstrSql.Append("LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        mstrSql.Append("WHERE ")
        mstrSql.Append("tblFFHKBS.ID_Art=" & ID_Art & " AND tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND tblFFHKBS.ID_KBS > 0 ")
        mstrSql.Append("AND tblFFHKBS.Flag_" & CInt(Bundesland) & "=1 ")
        mstrSql.Append("AND tblFFHKBS.Flag_Visible=1 AND tblFFHKBS.ID_DataType IN (" & lstrFlagColumns & ") ")
        mstrSql.Append("ORDER BY tblFFHBewertung.Jahr, tblFFHKBS.ID_Projekt")

        lobjDataset = _App.Database.GetDataset(mstrSql.ToString)

        ' The years of the previous species, site or state are removed first.
        cboSelection.Clear()

        ' Each pair becomes one combo item whose key is "<Jahr>#<ID_Projekt>"; RefreshList splits
        ' this key at '#'. For project 2 the caption is "<Jahr> (Sachsen)", for project 3 "<Jahr>
        ' (Mecklenburg-Vorpommern)", and every other project, including a missing one read as 0,
        ' gets "(BfN-Standard)".
        For Each lobjDataRow As DataRow In lobjDataset.Tables(0).Rows
            Select Case CInt(NZ(lobjDataRow.Item("ID_Projekt"), 0))
                Case 2
                    cboSelection.AddItem(CStr(CInt(NZ(lobjDataRow.Item("Jahr"), 0))) & "#" & CStr(CInt(NZ(lobjDataRow.Item("ID_Projekt"), 0))), CStr(CInt(NZ(lobjDataRow.Item("Jahr"), 0))) & " (Sachsen)", "", Nothing)
                Case 3
                    cboSelection.AddItem(CStr(CInt(NZ(lobjDataRow.Item("Jahr"), 0))) & "#" & CStr(CInt(NZ(lobjDataRow.Item("ID_Projekt"), 0))), CStr(CInt(NZ(lobjDataRow.Item("Jahr"), 0))) & " (Mecklenburg-Vorpommern)", "", Nothing)
                Case Else
                    cboSelection.AddItem(CStr(CInt(NZ(lobjDataRow.Item("Jahr"), 0))) & "#" & CStr(CInt(NZ(lobjDataRow.Item("ID_Projekt"), 0))), CStr(CInt(NZ(lobjDataRow.Item("Jahr"), 0))) & " (BfN-Standard)", "", Nothing)
            End Select

        Next

        lobjDataset.Dispose()
        lobjDataset = Nothing

        ' Selects the first, earliest pair. Any ValueChanged raised here is ignored because the
        ' loading flag is set, which is why RefreshList is called explicitly next.
        cboSelection.SetFirstValue()

        RefreshList()

        ' RefreshList has already reset the flag on both of its paths; resetting it here again
        ' leaves the form ready for user input.
        _LoadingInProgress = False
    End Sub

    ''' <summary>
    ''' Loads the grid for the year and project encoded in the combo's current value. A value such
    ''' as "abc" or an empty one leaves year or project at 0, and the grid is then unbound.
    ''' </summary>
    Private Sub RefreshList()
        Dim lintID_Jahr As Integer = 0
        Dim lintID_Projekt As Integer = 0
        Dim lstrValue As String = cboSelection.Value
        Dim lstrValues() As String
        Dim lobjDataset As DataSet

        ' Split always yields at least one element; a value without '#' leaves the project at 0,
        ' which takes the empty-grid branch below.
        lstrValues = lstrValue.Split(New Char() {"#"c})
        If lstrValues.Length > 0 Then
            If IsNumber(lstrValues(0)) Then lintID_Jahr = CInt(lstrValues(0))
        End If
        If lstrValues.Length > 1 Then
            If IsNumber(lstrValues(1)) Then lintID_Projekt = CInt(lstrValues(1))
        End If

        _LoadingInProgress = True

        If Not _DataTable Is Nothing Then _DataTable.Dispose()
        _DataTable = Nothing

        If lintID_Jahr = 0 OrElse lintID_Projekt = 0 Then
            DataGrid_Bewertungen.DataSource = Nothing
            _LoadingInProgress = False
        Else
            ' The shared helper reads the assessment data for species, site, year, state and
            ' project; CreateFFHDataTable turns it into the display table for the year, and the
            ' dataset is disposed once the table exists.
            lobjDataset = Application.NetObjects.Functions.GetFFHBewertungenDataset(Application,
                                                                                    ID_Art,
                                                                                    GUID_Ort,
                                                                                    lintID_Jahr,
                                                                                    Bundesland,
                                                                                    False,
                                                                                    True,
                                                                                    True,
                                                                                    False,
                                                                                    lintID_Projekt)

            _DataTable = Application.NetObjects.Functions.CreateFFHDataTable(Application,
                                                                             lobjDataset,
                                                                             lintID_Jahr,
                                                                             True)

            If Not lobjDataset Is Nothing Then
                lobjDataset.Dispose()
                lobjDataset = Nothing
            End If

            With DataGrid_Bewertungen
                ' After binding, columns are addressed by name, so every name listed here must
                ' exist in the table CreateFFHDataTable returns. The hidden columns carry IDs,
                ' limits and the raw database and grid values, which the helpers and
                ' RefreshStatusBar still read from the row cells.
                .DataSource = _DataTable
                .Columns.Item("ID_KBS").Visible = False
                .Columns.Item("ID_KBSGruppe").Visible = False
                .Columns.Item("ID_Mapping").Visible = False
                .Columns.Item("ID_DataType").Visible = False
                .Columns.Item("ID_Projekt").Visible = False
                .Columns.Item("ID_RequiredGroup").Visible = False
                .Columns.Item("IDs_Required").Visible = False
                .Columns.Item("Flag_Begruendung").Visible = False
                .Columns.Item("Grenze_A").Visible = False
                .Columns.Item("Grenze_C").Visible = False
                .Columns.Item("A_Bedeutung").Visible = False
                .Columns.Item("B_Bedeutung").Visible = False
                .Columns.Item("C_Bedeutung").Visible = False
                .Columns.Item("A").Visible = False
                .Columns.Item("B").Visible = False
                .Columns.Item("C").Visible = False
                .Columns.Item("Kriterium_Info").Visible = False
                .Columns.Item("Wert_DB").Visible = False
                .Columns.Item("Bewertung_DB").Visible = False
                .Columns.Item("Bewertung_Grid").Visible = False
                .Columns.Item("Bewertung_Gutachterlich_DB").Visible = False
                .Columns.Item("Bewertung_Gutachterlich_Grid").Visible = False
                .Columns.Item("Bemerkung_DB").Visible = False
                .Columns.Item("Bemerkung_Grid").Visible = False
                .Columns.Item("Gutachterlich_Begruendung_DB").Visible = False
                .Columns.Item("Gutachterlich_Begruendung_Grid").Visible = False
                .Columns.Item("Einheit").Visible = False
                .Columns.Item("GUID_Beobachter").Visible = False
                .Columns.Item("GUID_Bewertung").Visible = False
                .Columns.Item("Anzahl_Logs").Visible = False
                .Columns.Item("ID_RequiredGroup").Visible = False
                .Columns.Item("Flag_Veraltet").Visible = False

                ' The four icon columns get empty captions; the header painting in CellPainting
                ' draws icons into two of them instead.
                .Columns.Item("Kriterium").HeaderText = "Zusatzinformation / Merkmal"
                .Columns.Item("Bewertung_Text").HeaderText = "Bewertung"
                .Columns.Item("Bewertung_Gutachterlich_Text").HeaderText = "Gutachterlich"
                .Columns.Item("Wert_Grid").HeaderText = "Wert / Begründung"
                .Columns.Item("Img_Bundesland").HeaderText = ""
                .Columns.Item("Img_Gutachterlich_Begruendung").HeaderText = ""
                .Columns.Item("Img_Bemerkung").HeaderText = ""
                .Columns.Item("Img_Status").HeaderText = ""

                .Columns.Item("Img_Gutachterlich_Begruendung").ToolTipText = "Begründung für gutachterliche Bewertung"
                .Columns.Item("Img_Bemerkung").ToolTipText = "Bemerkung zum Merkmal"
                .Columns.Item("Img_Status").ToolTipText = "Status des Merkmals"

                ' Icon and rating columns keep fixed widths of 40 and 90 pixels, while Wert_Grid
                ' and Kriterium share the remaining width in proportion to their FillWeight.
                .Columns.Item("Img_Bundesland").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Img_Gutachterlich_Begruendung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Img_Bemerkung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Img_Status").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

                .Columns.Item("Bewertung_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Bewertung_Gutachterlich_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Wert_Grid").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns.Item("Kriterium").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                .Columns.Item("Img_Bundesland").Width = 40
                .Columns.Item("Img_Gutachterlich_Begruendung").Width = 40
                .Columns.Item("Img_Bemerkung").Width = 40

                .Columns.Item("Bewertung_Text").Width = 90
                .Columns.Item("Bewertung_Gutachterlich_Text").Width = 90

                .Columns.Item("Img_Status").Width = 40

                Dim lintWidth As Integer

                ' Fill weights come from the registry and default to 50 each, which gives an even
                ' split; stored values of 75 and 25 would give Wert_Grid three quarters of the
                ' free width. A stored 0 is raised to 1 because DataGridView rejects a FillWeight
                ' that is not greater than zero.
                lintWidth = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CStr(50)))
                If lintWidth = 0 Then lintWidth = 1
                .Columns.Item("Wert_Grid").FillWeight = lintWidth

                lintWidth = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CStr(50)))
                If lintWidth = 0 Then lintWidth = 1
                .Columns.Item("Kriterium").FillWeight = lintWidth

                ' Sorting is disabled on all visible columns, so rows keep the order in which the
                ' table was built.
                .Columns.Item("Img_Bundesland").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Img_Gutachterlich_Begruendung").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Img_Bemerkung").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Img_Status").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Kriterium").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Bewertung_Text").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Bewertung_Gutachterlich_Text").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Wert_Grid").SortMode = DataGridViewColumnSortMode.NotSortable
            End With

            ' Row styles and the status bar are refreshed while the loading flag is still set, so
            ' width changes caused by styling are not saved.
            RefreshRowStyle()

            _LoadingInProgress = False
        End If
    End Sub

    Private Sub cboSelection_ValueChanged(ByVal Sender As Object) Handles cboSelection.ValueChanged
        ' Only a selection made by the user reaches RefreshList here; combo changes made during
        ' RefreshData are skipped.
        If _LoadingInProgress Then Exit Sub

        RefreshList()
    End Sub

    ''' <summary>
    ''' Styles every row in two passes. The first pass passes no list of filled IDs. GetFilledIDKBS
    ''' then reads the rows as that pass left them, and the second pass passes the resulting list.
    ''' The status bar is updated afterwards.
    ''' </summary>
    Private Sub RefreshRowStyle()
        For Each lobjRow As DataGridViewRow In DataGrid_Bewertungen.Rows
            Application.NetObjects.Functions.RefreshFFHRowStyle(Application, lobjRow, Nothing, True)
        Next

        Dim llstID_KBS_Filled As List(Of Integer) = GetFilledIDKBS()

        For Each lobjRow As DataGridViewRow In DataGrid_Bewertungen.Rows
            Application.NetObjects.Functions.RefreshFFHRowStyle(Application, lobjRow, llstID_KBS_Filled, True)
        Next

        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Collects the ID_KBS of each row the helper reports as filled. Rows whose ID is 0 or missing
    ''' are skipped, and an ID shared by several filled rows appears once per row.
    ''' </summary>
    Private Function GetFilledIDKBS() As List(Of Integer)
        Dim llstID_KBS As New List(Of Integer)
        Dim lintID_KBS As Integer

        For Each lobjRow As DataGridViewRow In Me.DataGrid_Bewertungen.Rows
            lintID_KBS = CInt(NZ(lobjRow.Cells("ID_KBS").Value, 0))
            If lintID_KBS = 0 Then Continue For

            If Application.NetObjects.Functions.GetFFHRowStatusIsFilled(lobjRow) Then
                llstID_KBS.Add(lintID_KBS)
            End If
        Next

        Return (llstID_KBS)
    End Function

    Private Sub DataGrid_Bewertungen_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid_Bewertungen.SelectionChanged
        ' With no selected row the info bar is cleared by passing Nothing; otherwise it shows the
        ' single selected row.
        If DataGrid_Bewertungen.SelectedRows.Count = 0 Then
            Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
        Else
            Dim lobjRow As DataGridViewRow = DataGrid_Bewertungen.SelectedRows.Item(0)
            Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, lobjRow)
        End If
    End Sub

    ''' <summary>
    ''' Writes the summary heading. For other sites it only counts rows. For a monitoring site it
    ''' skips rows with ID_DataType 6 to 17 and counts the rest. A row's rating is the expert value
    ''' if it is at least 1, otherwise the standard value, and only positive ratings enter count,
    ''' sum and maximum. Example: counted rows with (standard 1, expert 0), (standard 2, expert 3)
    ''' and (0, 0) give the ratings 1 and 3, the count 2 and the average 2, so the heading is "3
    ''' Merkmale, 2 Bewertungen (Durchschnitt: 2; Schlechtester Wert: 3)".
    ''' </summary>
    Sub RefreshStatusBar()
        Dim llngZaehler As Integer = 0
        Dim lintBewertung As Integer
        Dim lintBewertungCount As Integer = 0
        Dim lintBewertungMin As Integer = 0
        Dim lintBewertungMax As Integer = 0
        Dim lintBewertungSum As Integer = 0
        Dim ldblAvg As Double

        ' IsMonitoringUG runs a query on every status-bar refresh; with an empty site it returns
        ' False, so the plain row count is shown.
        If Not IsMonitoringUG Then
            Select Case DataGrid_Bewertungen.Rows.Count
                Case 0
                    HeaderStatus.Values.Heading = "keine Merkmale"
                Case 1
                    HeaderStatus.Values.Heading = "1 Merkmal"
                Case Else
                    HeaderStatus.Values.Heading = "" & DataGrid_Bewertungen.Rows.Count & " Merkmale"
            End Select
        Else
            If DataGrid_Bewertungen.Rows.Count = 0 Then
                HeaderStatus.Values.Heading = "keine Merkmale, keine Bewertungen"
                Exit Sub
            End If

            For Each lobjRow As DataGridViewRow In Me.DataGrid_Bewertungen.Rows

                ' A missing data type is read as 0, which lies outside 6 to 17, so such a row is
                ' counted.
                Dim lenmFFHDataType As clsEnums.eFFHDataType = CType(CInt(NZ(lobjRow.Cells("ID_DataType").Value, 0)), clsEnums.eFFHDataType)

                Select Case lenmFFHDataType
                    Case 6 To 17
                        Continue For
                    Case Else
                        ' OK für Wertberechnung
                End Select

                llngZaehler += 1

                ' Abfrage auf Bewertung (gutachterlich hat Vorrang)
                lintBewertung = CInt(NZ(lobjRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))

                If lintBewertung < 1 Then
                    lintBewertung = CInt(NZ(lobjRow.Cells("Bewertung_Grid").Value, 0))
                End If

                If lintBewertung > 0 Then
                    lintBewertungCount += 1
                    lintBewertungSum += lintBewertung

                    If lintBewertung > lintBewertungMax Then lintBewertungMax = lintBewertung
                    If lintBewertung < lintBewertungMin Or lintBewertungMin = 0 Then lintBewertungMin = lintBewertung
                End If
            Next

            ' The average is calculated only when there is at least one rating; otherwise it stays
            ' 0 and the heading omits it.
            If lintBewertungCount > 0 Then
                ldblAvg = lintBewertungSum / lintBewertungCount
            End If

            If lintBewertungCount = 0 Then
                HeaderStatus.Values.Heading = "" & llngZaehler & " Merkmale, keine Bewertungen"
            ElseIf lintBewertungCount = 1 Then
                ' The label "Schlechtester Wert" is given the largest rating value found.
                HeaderStatus.Values.Heading = "" & llngZaehler & " Merkmale, 1 Bewertung (Durchschnitt: " & Math.Round(ldblAvg, 1) & "; Schlechtester Wert: " & lintBewertungMax & ")"
            Else
                HeaderStatus.Values.Heading = "" & llngZaehler & " Merkmale, " & lintBewertungCount & " Bewertungen (Durchschnitt: " & Math.Round(ldblAvg, 1) & "; Schlechtester Wert: " & lintBewertungMax & ")"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when the user resizes a column. Icon columns are set back to 40 pixels and rating
    ''' columns to 90. Any other resize stores the current fill weights of Wert_Grid and Kriterium,
    ''' rounded by CInt and never below 1, so a weight of 62.7 is saved as 63 and read back by
    ''' RefreshList on the next load.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGrid_Bewertungen.ColumnWidthChanged
        ' Resizes made while columns are being laid out are skipped, so the layout code does not
        ' overwrite the stored weights.
        If _LoadingInProgress Then Exit Sub

        Select Case e.Column.Name
            Case "Img_Bundesland", "Img_Gutachterlich_Begruendung", "Img_Bemerkung", "Img_Status"
                e.Column.Width = 40
            Case "Bewertung_Text", "Bewertung_Gutachterlich_Text"
                e.Column.Width = 90
            Case Else
                If Not DataGrid_Bewertungen.Columns.Item("Wert_Grid") Is Nothing Then
                    If DataGrid_Bewertungen.Columns.Item("Wert_Grid").FillWeight > 1 Then
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CStr(CInt(DataGrid_Bewertungen.Columns.Item("Wert_Grid").FillWeight)))
                    Else
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CStr(1))
                    End If
                End If
                If Not DataGrid_Bewertungen.Columns.Item("Kriterium") Is Nothing Then
                    If DataGrid_Bewertungen.Columns.Item("Kriterium").FillWeight > 1 Then
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CStr(CInt(DataGrid_Bewertungen.Columns.Item("Kriterium").FillWeight)))
                    Else
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CStr(1))
                    End If
                End If
        End Select
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub frmShowFFHBewertungen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Without an application there is no registry access, so closing then saves nothing.
        If _App Is Nothing Then Exit Sub

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    Private Sub cmdShowParameterInfos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowParameterInfos.Click
        ' The property setter saves the toggled flag and calls RefreshDesign, so the panel and the
        ' button update in one step.
        Me.IsShowParameterInfos = Not Me.IsShowParameterInfos
    End Sub

    Private Sub frmShowFFHBewertungen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Row styles are applied again once the form is displayed, after any RefreshList run
        ' caused by assigning the properties.
        RefreshRowStyle()
    End Sub

    Private Sub DataGrid_Bewertungen_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGrid_Bewertungen.CellPainting

        ' A RowIndex of -1 is the header row. For the two icon columns, background and border are
        ' painted (no caption) and a 16-pixel icon is drawn at offset 12,4. Handled stops the
        ' default header painting.
        If e.RowIndex = -1 Then

            ' Column names are trimmed and lowercased, and each case label is lowercased too, so
            ' the match ignores case.
            Select Case DataGrid_Bewertungen.Columns.Item(e.ColumnIndex).Name.Trim.ToLower

                Case "Img_Gutachterlich_Begruendung".ToLower
                    e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)
                    Me.DataGrid_Bewertungen.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(eIcons16.ie_feld_BV), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                    e.Handled = True

                Case "Img_Bemerkung".ToLower
                    e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)
                    Me.DataGrid_Bewertungen.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(eIcons16.ie_BV_Bemerkung), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                    e.Handled = True

            End Select

            Exit Sub
        End If

        ' Data cells use their default painting except in Img_Bundesland.
        Select Case DataGrid_Bewertungen.Columns.Item(e.ColumnIndex).Name.Trim.ToLower

            Case "Img_Bundesland".ToLower
                ' Only rows with an ID_RequiredGroup greater than 0 get custom painting; a group
                ' of 0 or a missing group is painted by the grid itself.
                If NZ(DataGrid_Bewertungen.Rows(e.RowIndex).Cells("ID_RequiredGroup").Value, 0) > 0 Then
                    e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                    ' After the normal cell paint, a 3-pixel vertical line is drawn along the left
                    ' edge of the cell. It is light gray (160) when IsNumberGerade is true for the
                    ' group value and darker gray (110) otherwise, and Handled stops the grid from
                    ' painting the cell a second time.
                    If IsNumberGerade(NZ(DataGrid_Bewertungen.Rows(e.RowIndex).Cells("ID_RequiredGroup").Value, 0)) Then
                        Using P As New Pen(Color.FromArgb(160, 160, 160), 3)
                            e.Graphics.DrawLine(P, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.X, e.CellBounds.Y + e.CellBounds.Height)
                        End Using
                    Else
                        Using P As New Pen(Color.FromArgb(110, 110, 110), 3)
                            e.Graphics.DrawLine(P, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.X, e.CellBounds.Y + e.CellBounds.Height)
                        End Using

                    End If
                    e.Handled = True
                End If
        End Select
    End Sub

End Class

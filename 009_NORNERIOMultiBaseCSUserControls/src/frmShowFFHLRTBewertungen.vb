' Shows, read-only, the habitat-type assessment criteria recorded for one site, one habitat type
' and one federal state, one year at a time. Setting Application runs Init, which restores the
' window and configures the grid. Setting GUID_Ort, ID_LRT or Bundesland runs RefreshData, which
' queries the available years into cboSelection and then calls RefreshList to bind that year's
' rows; RefreshRowStyle then formats the rows and updates the status header. The routines and the
' event handlers share _LoadingInProgress so that programmatic changes to the selector or the grid
' do not start reloads or registry writes. Application must be set before the other properties,
' because the refresh routines dereference _App.
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports System.Text
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Public Class frmShowFFHLRTBewertungen
#Region "Dec"

    ''' <summary>
    ''' Registry section for this form: window status, the info-panel flag and the two saved column
    ''' fill weights are all stored under it.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmShowFFHLRTBewertungen"
    Private _App As clsApplication = Nothing
    Private _GUID_Ort As String = ""
    Private _ID_LRT As Integer = 0
    Private _Bundesland As eBundeslaender = eBundeslaender.Uninitialized
    ''' <summary>
    ''' Rebuilt by each RefreshList and passed to RefreshFFHLRTRowStyle in the second styling pass;
    ''' because entries are added with Add, a repeated ID_KBSLRT in the table would throw.
    ''' </summary>
    Private _IDs_LRTArten As New Dictionary(Of Integer, List(Of Integer))
    ''' <summary>
    ''' Owned by the form: RefreshList disposes the previous table before building the next one and
    ''' binding it to the grid.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' True while RefreshData or RefreshList rebuild the selector and grid, so
    ''' cboSelection_ValueChanged and DataGrid_Bewertungen_ColumnWidthChanged ignore the events
    ''' those changes raise.
    ''' </summary>
    Private _LoadingInProgress As Boolean = False

#End Region

#Region "Prop"

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            ' Init dereferences _App straight away, so this setter must receive a non-null
            ' application.
            Call Init()
        End Set
    End Property

    ''' <summary>
    ''' True, wenn der Ort den Ortstyp Monitoring_UG (ID_Ortstyp=12) hat
    ''' </summary>
    Private ReadOnly Property IsMonitoringUG As Boolean
        Get
            ' Runs a count query on every read; RefreshData and RefreshStatusBar both read it, so
            ' a single refresh queries the database more than once.
            If GUID_Empty(GUID_Ort) = True Then Return False
            ' Any row linking the site to the FFH monitoring study-area type makes the result
            ' True.
            If (_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp=" & CInt(clsEnums.eOrtstypen.FFH_Monitoring_Untersuchungsgebiet), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False) > 0) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Merkmalsinformationen anzeigen?
    ''' </summary>
    Public Property IsShowParameterInfos As Object
        Get
            ' Before Application is set this returns False instead of touching the registry; the
            ' flag is stored as the text "1" or "0", default "0", and converted with CBool.
            If _App Is Nothing = True Then Return False
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", "0"))
        End Get
        Set(ByVal Value As Object)
            If _App Is Nothing = True Then Exit Property
            ' The new value is saved first, so the RefreshDesign call that follows reads it back
            ' and collapses or expands the info panel immediately.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos", CType(IIf(CType(Value, Boolean) = True, "1", "0"), String))
            Call RefreshDesign()
        End Set
    End Property

    Public Property Bundesland As eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(ByVal Value As eBundeslaender)
            ' The equality guards here and in the other two setters stop an unchanged value from
            ' re-querying the database.
            If _Bundesland = Value Then Exit Property
            _Bundesland = Value
            Call RefreshData()
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            ' The field keeps the value exactly as assigned; callers always get the standard GUID
            ' form, and the setter compares with GUID_Equal so an equal GUID in another format
            ' does not reload.
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal Value As String)
            If GUID_Equal(_GUID_Ort, Value) = True Then Exit Property
            _GUID_Ort = Value
            Call RefreshData()
        End Set
    End Property

    Public Property ID_LRT As Integer
        Get
            Return _ID_LRT
        End Get
        Set(ByVal Value As Integer)
            If _ID_LRT = Value Then Exit Property
            _ID_LRT = Value
            Call RefreshData()
        End Set
    End Property

    ''' <summary>
    ''' Key= ID_KBSLRT, Value= Liste mit LRTArten
    ''' </summary>
    Private ReadOnly Property IDs_LRTArten As Dictionary(Of Integer, List(Of Integer))
        Get
            Return _IDs_LRTArten
        End Get
    End Property

#End Region

#Region "Init"

    Public Sub Init()

        ' Falls back to 900 x 600, centered and in normal state, when no window status has been
        ' saved yet.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        Me.Text = _App.Version.AppTitle

        ' Only Cancel stays available; its handler closes the form.
        FormFooter.OKButtonVisible = False
        FormFooter.ApplyButtonVisible = False

        cmdShowParameterInfos.ToolTipTitle = "Merkmalsinformationen anzeigen"
        cmdShowParameterInfos.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Info)

        ' The grid is display-only: no editing, adding, deleting, clipboard copy or column
        ' reordering, and a single full row is selected at a time.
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

        Call RefreshDesign()

    End Sub

    Public Sub RefreshDesign()

        ' The button's checked state is the inverse of panel visibility: with the info panel shown
        ' the button is unchecked, with it collapsed the button is checked.
        If IsShowParameterInfos = True Then
            SplitterGrid.Panel2Collapsed = False
            cmdShowParameterInfos.Checked = ButtonCheckState.Unchecked
        Else
            SplitterGrid.Panel2Collapsed = True
            cmdShowParameterInfos.Checked = ButtonCheckState.Checked
        End If

    End Sub

#End Region

#Region "RefreshData"

    Private Sub RefreshData()

        Dim lvds As DataSet
        Dim ortsBez As String
        Dim SQL As New System.Text.StringBuilder
        Dim ID_Ortstyp As String = ""

        _LoadingInProgress = True

        ' Without a habitat type or a site nothing can be queried: the selector and grid are
        ' emptied and the header says nothing is selected.
        If ID_LRT = 0 OrElse GUID_Empty(GUID_Ort) = True Then
            cboSelection.Clear()
            DataGrid_Bewertungen.DataSource = Nothing
            Header.Text = "keine Auswahl für Jahr, LRT oder Untersuchungsgebiet"
            Call RefreshStatusBar()
            _LoadingInProgress = False
            Exit Sub
        End If

        ' NZ turns a missing site name into an empty string, so the header still builds.
        ortsBez = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
        ' The header joins the cached habitat-type name and the site name, e.g. "<habitat name>;
        ' <site name>".
        Header.Text = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.LRT, CStr(_ID_LRT), clsEnums.eSprache.German) & "; " & ortsBez

        'Prüfe ob der IDOrtstyp=12 ist
        If IsMonitoringUG = True Then
            ' The set of ID_DataType values allowed in the year query depends on whether the site
            ' is a monitoring study area; the chosen list goes verbatim into the IN clause below.
            ID_Ortstyp = "1,2,3,4,5,6,7,9,10,12,13,15,16,18,19,20,21,22,23,24,25,26"
        Else
            ID_Ortstyp = "6,8,9,11,12,14,15,17"
        End If

        SQL.Append("SELECT DISTINCT tblFFHLRTBewertung.Jahr AS Jahr FROM tblFFHLRTBewertung ")
        SQL.Append("LEFT OUTER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
        SQL.Append("WHERE ")
        SQL.Append("tblFFHKBSLRT.ID_LRT=" & ID_LRT & " AND tblFFHLRTBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND tblFFHKBSLRT.ID_KBSLRT > 0 ")
        ' The state filter column is built from the enum's numeric value, so a Bundesland whose
        ' value is 5 filters on Flag_5.
        SQL.Append("AND tblFFHKBSLRT.Flag_" & CInt(Bundesland) & "=1 ")
        SQL.Append("AND tblFFHKBSLRT.Flag_Visible=1 AND tblFFHKBSLRT.ID_DataType IN (" & ID_Ortstyp & ") ")
        SQL.Append("ORDER BY tblFFHLRTBewertung.Jahr")

        ' DISTINCT with ORDER BY yields each year with assessments once, in ascending order.
        lvds = _App.Database.GetDataset(SQL.ToString)

        ' The years of the previous site, habitat type or state are removed first.
        cboSelection.Clear()

        For Each zg As DataRow In lvds.Tables(0).Rows
            ' The year is both the item key and its display text; a null year becomes 0.
            cboSelection.AddItem(CInt(NZ(zg("Jahr"), 0)), CStr(CInt(NZ(zg("Jahr"), 0))), "", Nothing)
        Next

        lvds.Dispose()
        lvds = Nothing

        ' _LoadingInProgress is still True here, so if selecting the first (earliest) year raises
        ' ValueChanged the handler returns early; the list is loaded by the explicit call below
        ' instead.
        cboSelection.SetFirstValue()

        Call RefreshList()

        _LoadingInProgress = False

    End Sub

    ''' <summary>
    ''' Loads the rows for the year selected in cboSelection, binds them to the grid, sets up the
    ''' columns and applies row styles; a selector value that is empty or not numeric leaves Jahr at
    ''' 0 and only unbinds the grid.
    ''' </summary>
    Private Sub RefreshList()

        Dim Jahr As Integer = 0
        Dim s As String
        Dim ds As DataSet
        Dim r As DataRow
        Dim IDs_LRTArten As List(Of Integer)

        s = cboSelection.Value
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) = True Then Jahr = CType(s.Trim, Integer)

        _LoadingInProgress = True

        'Alte DataTable Löschen
        If _DataTable Is Nothing = False Then
            _DataTable.Dispose()
        End If
        _DataTable = Nothing

        If Jahr = 0 Then
            DataGrid_Bewertungen.DataSource = Nothing
            _LoadingInProgress = False
        Else
            ' The dataset is only the source for CreateFFHLRTDataTable and is disposed once the
            ' table has been built from it.
            ds = Application.NetObjects.Functions.GetFFHLRTBewertungenDataset(Application, ID_LRT, GUID_Ort, Jahr, Bundesland, False, True, True, False)
            _DataTable = Application.NetObjects.Functions.CreateFFHLRTDataTable(Application, ds, Jahr, True)
            If ds Is Nothing = False Then
                ds.Dispose()
                ds = Nothing
            End If

            'LRT Arten im Dict zw.speichern
            _IDs_LRTArten.Clear()
            ' Rows with no species list or no ID_KBSLRT are skipped; every other row stores its
            ' species IDs, looked up through its GUID_Bewertung, under its ID_KBSLRT.
            For Each r In _DataTable.Rows
                If NZ(r("ID_LRTArtenliste"), 0) = 0 Then Continue For
                If NZ(r("ID_KBSLRT"), 0) = 0 Then Continue For
                IDs_LRTArten = _App.NetObjects.Functions.GetFFHLRTBewertungArten(_App, NZ(r("GUID_Bewertung"), "").ToString)
                _IDs_LRTArten.Add(CInt(NZ(r("ID_KBSLRT"), 0)), IDs_LRTArten)
            Next

            With DataGrid_Bewertungen
                ' Binding generates the columns from the DataTable; each name used below must
                ' exist there, because Columns.Item returns Nothing for an unknown name and the
                ' property access would then throw.
                .DataSource = _DataTable
                .Columns.Item("ID_KBSLRT").Visible = False
                .Columns.Item("ID_KBSLRTGruppe").Visible = False
                .Columns.Item("ID_Mapping").Visible = False
                .Columns.Item("ID_DataType").Visible = False
                .Columns.Item("IDs_Required").Visible = False
                .Columns.Item("ID_LRTArtenliste").Visible = False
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
                .Columns.Item("Flag_Begruendung").Visible = False
                .Columns.Item("Flag_Veraltet").Visible = False

                .Columns.Item("Bewertung_Text").HeaderText = "Bewertung"
                .Columns.Item("Bewertung_Gutachterlich_Text").HeaderText = "Gutachterlich"
                .Columns.Item("Wert_Grid").HeaderText = "Wert"
                .Columns.Item("Artenliste_Anzahl").HeaderText = "Arten"
                .Columns.Item("Img_Bundesland").HeaderText = ""
                .Columns.Item("Img_Gutachterlich_Begruendung").HeaderText = ""
                .Columns.Item("Img_Bemerkung").HeaderText = ""
                .Columns.Item("Img_Status").HeaderText = ""

                ' The icon, score and species columns keep fixed widths, and Wert_Grid and
                ' Kriterium share the remaining space by fill weight.
                .Columns.Item("Img_Bundesland").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Img_Gutachterlich_Begruendung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Img_Bemerkung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Img_Status").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Bewertung_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Artenliste_Anzahl").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Bewertung_Gutachterlich_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns.Item("Wert_Grid").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns.Item("Kriterium").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                .Columns.Item("Img_Bundesland").Width = 40
                .Columns.Item("Img_Gutachterlich_Begruendung").Width = 40
                .Columns.Item("Img_Bemerkung").Width = 40
                .Columns.Item("Bewertung_Text").Width = 90
                .Columns.Item("Bewertung_Gutachterlich_Text").Width = 90
                .Columns.Item("Img_Status").Width = 40
                .Columns.Item("Artenliste_Anzahl").Width = 40

                'Prüfen ob in der Registrieung eine Breite hinterlegt ist für Wert_Grid
                Dim iTemp As Integer = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CStr(50)))
                If iTemp = 0 Then iTemp = 1
                .Columns("Wert_Grid").FillWeight = CType(iTemp, Single)

                'Prüfen ob in der Registrieung eine Breite hinterlegt ist für Kriterium
                iTemp = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CStr(50)))
                If iTemp = 0 Then iTemp = 1
                .Columns("Kriterium").FillWeight = CType(iTemp, Single)

                ' Header clicks cannot re-sort these columns, so the rows stay in the order the
                ' DataTable delivers them.
                .Columns.Item("Img_Bundesland").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Img_Gutachterlich_Begruendung").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Img_Bemerkung").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Img_Status").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Artenliste_Anzahl").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Kriterium").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Bewertung_Text").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Bewertung_Gutachterlich_Text").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns.Item("Wert_Grid").SortMode = DataGridViewColumnSortMode.NotSortable

            End With

            ' Styling runs before the flag is cleared, while the grid is fully bound.
            Call RefreshRowStyle()

            _LoadingInProgress = False

        End If

    End Sub

#End Region

#Region "RefreshRowStyle"

    Private Sub cboSelection_ValueChanged(ByVal Sender As Object) Handles cboSelection.ValueChanged
        ' Only a year chosen by the user reloads the list; selector changes made during a refresh
        ' are ignored.
        If _LoadingInProgress = True Then Exit Sub
        Call RefreshList()
    End Sub


    ''' <summary>
    ''' Collects the ID_KBSLRT of every criterion row that GetFFHRowStatusIsFilled reports as
    ''' filled; rows with ID 0 are header rows and are skipped.
    ''' </summary>
    Private Function GetFilledIDKBSLRT() As List(Of Integer)

        Dim IDKBSLRT As List(Of Integer)
        Dim ID_KBSLRT As Integer

        IDKBSLRT = New List(Of Integer)
        For Each r As DataGridViewRow In DataGrid_Bewertungen.Rows
            ID_KBSLRT = CInt(NZ(r.Cells("ID_KBSLRT").Value, 0))
            If ID_KBSLRT = 0 Then Continue For 'Kopfdaten-Zeile
            'Prüfen ob der Merkmalszeile einen Wert hat
            If Application.NetObjects.Functions.GetFFHRowStatusIsFilled(r) = True Then
                IDKBSLRT.Add(ID_KBSLRT)
            End If
        Next

        Return IDKBSLRT

    End Function

    ''' <summary>
    ''' Styles every row in two passes: first without context, then with the list of filled criteria
    ''' and the species dictionary. The filled list is gathered between the passes, so it reflects
    ''' the rows after the first pass; the status header and a grid repaint follow.
    ''' </summary>
    Private Sub RefreshRowStyle()

        Dim id_AlleBewertungen As List(Of Integer) 'Liste mit allen gefüllten Bewertungen

        For Each r As DataGridViewRow In DataGrid_Bewertungen.Rows
            Application.NetObjects.Functions.RefreshFFHLRTRowStyle(Application, r, Nothing, Nothing, False)
        Next

        'Nun werden alle LRT-BewertungsZeilen entsprechend formatiert
        id_AlleBewertungen = GetFilledIDKBSLRT()

        For Each r As DataGridViewRow In DataGrid_Bewertungen.Rows
            Application.NetObjects.Functions.RefreshFFHLRTRowStyle(Application, r, id_AlleBewertungen, _IDs_LRTArten, False)
        Next

        Call RefreshStatusBar()
        DataGrid_Bewertungen.Refresh()

    End Sub

#End Region

#Region "RefreshStatusBar & SelectionChanged"

    ''' <summary>
    ''' The info bar shows details for the selected row, or is cleared when no row is selected.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_SelectionChanged(sender As Object, e As EventArgs) Handles DataGrid_Bewertungen.SelectionChanged

        If DataGrid_Bewertungen.SelectedRows.Count = 0 Then
            Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
        Else
            Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, DataGrid_Bewertungen.SelectedRows.Item(0))
        End If

    End Sub

    ''' <summary>
    ''' For a site that is not a monitoring study area the header only counts grid rows; for a
    ''' monitoring area it counts the criteria and the scored criteria and shows the average score
    ''' and the highest score.
    ''' </summary>
    Public Sub RefreshStatusBar()

        Dim ErfassteMerkmale As Integer = 0
        Dim ErfassteBewertungen As Integer = 0
        Dim iTemp As Integer
        Dim iMin As Integer = 0
        Dim icnt As Integer = 0
        Dim iMax As Integer = 0
        Dim iSum As Integer = 0
        Dim dDurchschnitt As Double

        'Darf nur bei Monitoring UG aufgerufen werden
        If IsMonitoringUG = False Then
            Select Case DataGrid_Bewertungen.Rows.Count
                Case 0
                    HeaderStatus.Values.Heading = "keine Merkmale"
                Case 1
                    HeaderStatus.Values.Heading = "1 Merkmal"
                Case Else
                    HeaderStatus.Values.Heading = DataGrid_Bewertungen.Rows.Count & " Merkmale"
            End Select
            Exit Sub
        End If

        If DataGrid_Bewertungen.Rows.Count = 0 Then
            HeaderStatus.Values.Heading = "keine Merkmale, keine Bewertungen"
            Exit Sub
        End If

        'Anzahl der erfassten Merkmale und Bewertungen zählen
        For Each r As DataGridViewRow In DataGrid_Bewertungen.Rows
            ' A null ID_DataType is read as 0; rows whose data type matches the case below are
            ' left out of both counts.
            Select Case CType(NZ(r.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)
                Case clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl
                    'Alle Merkmale die nicht gezählt werden sollen
                    Continue For
                Case Else
                    'OK, zählen
            End Select
            ErfassteMerkmale += 1
            ' The expert score takes precedence and the original score is used only when the
            ' expert score is below 1; e.g. expert 0 and original 2 counts as 2, while both 0
            ' counts as unscored.
            iTemp = CInt(NZ(r.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) 'Nur auslesen aus dem Grid!!
            If iTemp < 1 Then
                'Keine Gutachterliche Bewertung, probiere die originale Bewertung
                iTemp = CInt(NZ(r.Cells("Bewertung_Grid").Value, 0)) 'Nur auslesen aus dem Grid!!
            End If
            If iTemp > 0 Then
                ErfassteBewertungen += 1
                iSum += iTemp
                If iTemp > iMax Then iMax = iTemp
                If iTemp < iMin Or iMin = 0 Then iMin = iTemp
            End If
        Next

        If ErfassteBewertungen > 0 Then
            ' The guard avoids division by zero; e.g. scores 1, 2 and 3 give a sum of 6 over 3, an
            ' average of 2.0 and iMax 3.
            dDurchschnitt = iSum / ErfassteBewertungen
        End If

        If ErfassteBewertungen = 0 Then
            HeaderStatus.Values.Heading = ErfassteMerkmale & " Merkmale, keine Bewertungen"
        ElseIf ErfassteBewertungen = 1 Then
            ' The highest score found is shown as the worst value.
            HeaderStatus.Values.Heading = ErfassteMerkmale & " Merkmale, 1 Bewertung (Durchschnitt: " & Math.Round(dDurchschnitt, 1) & "; Schlechtester Wert: " & iMax & ")"
        Else
            HeaderStatus.Values.Heading = ErfassteMerkmale & " Merkmale, " & CStr(ErfassteBewertungen) & " Bewertungen (Durchschnitt: " & Math.Round(dDurchschnitt, 1) & "; Schlechtester Wert: " & iMax & ")"
        End If

    End Sub

#End Region

#Region "Fill-Zellen & Column Size"

    ''' <summary>
    ''' Snaps the fixed-width columns back to their set widths and otherwise saves the fill weights
    ''' of Wert_Grid and Kriterium, which RefreshList reads back when it next builds the grid.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGrid_Bewertungen.ColumnWidthChanged

        If _LoadingInProgress = True Then Exit Sub

        Select Case e.Column.Name
            ' Snapping back returns before anything is saved, so resizing one of these columns
            ' never writes fill weights.
            Case "Img_Bundesland" : e.Column.Width = 40 : Exit Sub
            Case "Img_Gutachterlich_Begruendung" : e.Column.Width = 40 : Exit Sub
            Case "Img_Bemerkung" : e.Column.Width = 40 : Exit Sub
            Case "Img_Status" : e.Column.Width = 40 : Exit Sub
            Case "Bewertung_Text" : e.Column.Width = 90 : Exit Sub
            Case "Bewertung_Gutachterlich_Text" : e.Column.Width = 90 : Exit Sub
            Case Else
        End Select

        If DataGrid_Bewertungen.Columns("Wert_Grid") Is Nothing = False Then
            ' The weight is stored as a rounded whole number, e.g. 73.6 becomes 74; weights of 1
            ' or less are stored as 1, matching the minimum RefreshList accepts.
            If DataGrid_Bewertungen.Columns("Wert_Grid").FillWeight > 1 Then
                'Wenn Breite grösser 1 ist, Speichern
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CStr(CInt(DataGrid_Bewertungen.Columns("Wert_Grid").FillWeight)))
            Else
                'Ansonsten Defaultwert = 1 speichern
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CStr(1))
            End If
        End If

        If DataGrid_Bewertungen.Columns("Kriterium") Is Nothing = False Then
            If DataGrid_Bewertungen.Columns("Kriterium").FillWeight > 1 Then
                'Wenn Breite grösser 1 ist, Speichern
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CStr(CInt(DataGrid_Bewertungen.Columns("Kriterium").FillWeight)))
            Else
                'Ansonsten Defaultwert = 1 speichern
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CStr(1))
            End If
        End If


    End Sub

#End Region

#Region "SpecialCommands"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Call Me.Close()
    End Sub

    Private Sub frmShowFFHBewertungen_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Window status is saved only once Application has been set, since the registry is reached
        ' through it.
        If _App Is Nothing Then Exit Sub
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    Private Sub cmdShowParameterInfos_Click(sender As Object, e As EventArgs) Handles cmdShowParameterInfos.Click
        ' Assigning through the property persists the new flag and runs RefreshDesign.
        IsShowParameterInfos = Not IsShowParameterInfos
    End Sub

    Private Sub frmShowFFHLRTBewertungen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Applies the row styling again once the form has been displayed.
        Call RefreshRowStyle()
    End Sub

    Private Sub DataGrid_Bewertungen_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGrid_Bewertungen.CellPainting

        Dim ColTmp As String
        Dim RowIndex As Integer = e.RowIndex

        ' Header cells of the two comment-icon columns are painted with an icon instead of their
        ' empty header text; other header cells keep default painting.
        If RowIndex = -1 Then 'Header
            ' Column names are trimmed and lower-cased, and each case label is lower-cased too, so
            ' the match ignores letter case.
            ColTmp = DataGrid_Bewertungen.Columns(e.ColumnIndex).Name.Trim.ToLower
            Select Case ColTmp
                Case "Img_Gutachterlich_Begruendung".ToLower
                    e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)
                    DataGrid_Bewertungen.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Clipboard), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                    e.Handled = True
                Case "Img_Bemerkung".ToLower
                    e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.Focus)
                    DataGrid_Bewertungen.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    e.Graphics.DrawImage(Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Bemerkung), e.CellBounds.X + 12, e.CellBounds.Y + 4)
                    e.Handled = True
            End Select
            Exit Sub
        End If

        ColTmp = DataGrid_Bewertungen.Columns(e.ColumnIndex).Name.Trim.ToLower
        Select Case ColTmp
            Case "Img_Bundesland".ToLower
                ' Rows with an ID_RequiredGroup above 0 get a 3-pixel vertical bar on the left
                ' edge of this cell, lighter for even group IDs and darker for odd ones; e.g.
                ' group 2 is drawn with gray 160 and group 3 with gray 110, so neighbouring groups
                ' alternate.
                If NZ(DataGrid_Bewertungen.Rows(e.RowIndex).Cells("ID_RequiredGroup").Value, 0) > 0 Then
                    e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                    If IsNumberGerade(CLng(NZ(DataGrid_Bewertungen.Rows(e.RowIndex).Cells("ID_RequiredGroup").Value, 0))) = True Then
                        ' Using disposes each pen after the single line it draws.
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

#End Region

End Class

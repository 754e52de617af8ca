' Hosts the Fischkataster control and a lazily created Daten_Details panel in SplitterMain, and
' turns Fischkataster's events into dialogs, database updates and its own public events. Setting
' Application is the entry point: it hands the application to Fischkataster and runs InitControl,
' which restores the splitter position and builds or hides the details panel. Search forms and the
' map are kept in Application.Objects under fixed keys and reused across calls, while the edit
' forms are cached in private fields until Dispose. Changes made through the dialogs are written
' through clsBeobachtung or clsAufnahme, and Fischkataster's list is then refreshed. After a
' selection change, a one-shot timer reloads the details panel for the newly selected record.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls

Public Class ctlFischkataster

#Region "Declarations"
    ''' <summary>
    ''' Registry section name under which this control's settings (splitter distance,
    ''' IsShowZusatzfelder) are stored, and which the place search form receives as its parent
    ''' registry name.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlFischkataster"

#Region "Variables"
    Private _App As clsApplication

    ''' <summary>
    ''' Cached reference to the shared place search form held in Application.Objects, so the lookup
    ''' by key is done only once.
    ''' </summary>
    Private _frmSearchOrte As frmSearchOrte = Nothing
    ''' <summary>
    ''' Result table of the last protocol search; it is disposed before each new search and again in
    ''' Dispose.
    ''' </summary>
    Private _SearchDataTable As DataTable = Nothing
    ''' <summary>
    ''' Edit forms for regular and by-catch observations, created on first use through their
    ''' properties and then reused for later dialogs.
    ''' </summary>
    Private _EditBeobachtung As frmEditFischkataster = Nothing
    Private _EditBeobachtungBeifang As frmEditFischkatasterBeifang = Nothing
    Private _IsInit As Boolean = False
#End Region

#Region "Events"

    Public Event BeobachtungChanged()
    Public Event ShowDatensatz(ByVal GUID_Daten As String)
    Public Event IsWriteProtectedChanged()
    Public Event IsPreserveOrtChanged()
    Public Event ShowWaitBar(ByVal InfoText As String)
    Public Event CloseWaitBar()
    Public Event SplitterMoved()
    Public Event IsShowPropertiesChanged()
    Public Event VisibleFieldsChanged()
    Public Event Navigating(ByRef Cancel As Boolean)
    Public Event SelectionChanged()

#End Region

#Region "DisposeEvents"

#End Region

#Region "ControlEvents"
    WithEvents _EditOrt As frmEditOrt = Nothing
    ''' <summary>
    ''' One-shot debounce timer: SelectionChanged starts it and its Tick stops it before loading the
    ''' details panel.
    ''' </summary>
    WithEvents _Timer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Details panel shown in SplitterMain.Panel2; it stays Nothing until RefreshDesign finds
    ''' IsShowZusatzfelder on, which is why every property below checks it first.
    ''' </summary>
    WithEvents _Daten_Details As UserControls.DevEx.Daten_Details = Nothing
#End Region

#End Region

#Region "MultiBaseCS"

#Region "Properties"
    Public Property DetailModus() As Fischkataster.eDetailModus
        Get
            Return Fischkataster.DetailModus
        End Get
        Set(ByVal value As Fischkataster.eDetailModus)
            Fischkataster.DetailModus = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the application-wide map object and creates and registers it on first use, so every
    ''' map call shares one instance; Result_RasterValueLength is therefore set only when the map is
    ''' created.
    ''' </summary>
    Private ReadOnly Property Map() As clsMap
        Get
            If Not Application.Objects.Exists(clsApplication_Objects.eObjects.Map) Then
                Dim _clsMap As New clsMap
                With _clsMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With
                Application.Objects.AddObject(clsApplication_Objects.eObjects.Map, _clsMap)
            End If
            Return CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.Map), clsMap)
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared place search form. Because the form lives in Application.Objects and is
    ''' fetched by key, the Ortstyp filter, single selection and registry name are reapplied on
    ''' every access, not only when the form is created.
    ''' </summary>
    Private ReadOnly Property SearchOrte() As frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) = False Then
                    Dim _SearchOrte As New frmSearchOrte(Application, "", "")
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, _SearchOrte)
                End If
                _frmSearchOrte = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt), frmSearchOrte)
            End If
            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False
                .Include_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstyp = 18
                .Filter_Ortstyp_Enabled = True

                .MultiSelect = False
                .IsShowVerknuepfungsmodus = False

                .ParentRegistryName = cRegistryName
            End With
            Return _frmSearchOrte
        End Get
    End Property
    ''' <summary>
    ''' Creates the by-catch edit form on first access and binds it to the current Application;
    ''' later calls return the same form.
    ''' </summary>
    Private ReadOnly Property EditBeobachtungBeifang() As frmEditFischkatasterBeifang
        Get
            If _EditBeobachtungBeifang Is Nothing Then
                _EditBeobachtungBeifang = New frmEditFischkatasterBeifang
                _EditBeobachtungBeifang.Application = Application
            End If
            Return _EditBeobachtungBeifang
        End Get
    End Property
    Private ReadOnly Property EditBeobachtung() As frmEditFischkataster
        Get
            If _EditBeobachtung Is Nothing Then
                _EditBeobachtung = New frmEditFischkataster
                _EditBeobachtung.Application = Application
            End If
            Return _EditBeobachtung
        End Get
    End Property
    ''' <summary>
    ''' The Is... display properties all delegate to the details panel; they read as False and
    ''' ignore assignments while the panel has not been created.
    ''' </summary>
    Public Property IsShowAdditionalFields() As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            Else
                Return _Daten_Details.IsShowAdditionalFields
            End If
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowAdditionalFields = value
        End Set
    End Property
    Public Property IsShowMap() As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            Else
                Return _Daten_Details.IsShowMap
            End If
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowMap = value
        End Set
    End Property
    Public Property IsShowFiles() As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            Else
                Return _Daten_Details.IsShowFiles
            End If
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowFiles = value
        End Set
    End Property
    Public Property IsShowKorrekturElemente() As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            Else
                Return _Daten_Details.IsShowKorrekturElemente
            End If
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowKorrekturElemente = value
        End Set
    End Property
    Public Property IsShowDetails() As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            Else
                Return _Daten_Details.IsShowDetails
            End If
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowDetails = value
        End Set
    End Property
    Public Property IsShowGeographischeElemente() As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            Else
                Return _Daten_Details.IsShowGeographischeElemente
            End If
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowGeographischeElemente = value
        End Set
    End Property
    ''' <summary>
    ''' Stored in the registry as "1" or "0", with "0" as the default; CBool turns "1" into True.
    ''' The getter returns False when no Application is set.
    ''' </summary>
    Public Property IsShowZusatzfelder() As Boolean
        Get
            If Application Is Nothing Then
                Return False
            Else
                Return CBool(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", CStr(0)))
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The value is saved before RefreshDesign runs, because RefreshDesign reads it back
            ' through the getter to decide whether to create the panel or collapse it.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", CStr(IIf(value, "1", "0")))
            RefreshDesign()
            If _Daten_Details IsNot Nothing Then
                ' When the panel is switched on, the selected record is loaded only if the panel
                ' shows a different GUID_Daten, so turning it on twice does not reload the grid.
                If value Then
                    If Not GUID_Equal(Fischkataster.GUID_Daten_Selected, _Daten_Details.GUID_Daten) Then
                        If _Daten_Details.LoadBeobachtung(Fischkataster.GUID_Daten_Selected, True) Then
                            _Daten_Details.RefreshGrid(True, True, True, True, True, True, True)
                        End If
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property GUID_Ort() As String
        Get
            Return Fischkataster.GUID_Ort
        End Get
    End Property
    Public ReadOnly Property CanEdit() As Boolean
        Get
            Return Fischkataster.CanEdit
        End Get
    End Property
    Public Property IsWriteProtected() As Boolean
        Get
            Return Fischkataster.IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            ' The flag is passed on to the details panel as well, when the panel exists, so both
            ' parts stay in the same write-protection state.
            Fischkataster.IsWriteProtected = value
            If _Daten_Details IsNot Nothing Then _Daten_Details.IsWriteProtected = value
        End Set
    End Property
    Public Property IsPreserveOrt() As Boolean
        Get
            Return Fischkataster.IsPreserveOrt
        End Get
        Set(ByVal value As Boolean)
            Fischkataster.IsPreserveOrt = value
        End Set
    End Property
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' The order matters: Fischkataster needs the application before InitControl, and
            ' InitControl reads the registry through Application. Each assignment runs the
            ' initialisation again.
            _App = value
            Fischkataster.Application = _App
            InitControl()
        End Set
    End Property
    Public ReadOnly Property Aufnahme_IsNew() As Boolean
        Get
            Return Fischkataster.Aufnahme_IsNew
        End Get
    End Property
#End Region

#Region "Functions"
    ''' <summary>
    ''' Returns True when there is no details panel, so callers that save can treat "nothing to
    ''' store" as success.
    ''' </summary>
    Public Function AdditionalFields_Store() As Boolean
        If _Daten_Details Is Nothing Then
            Return True
        Else
            Return _Daten_Details.AdditionalFields_Store(True, "")
        End If
    End Function
    Public Sub Daten_Details_RefreshDesign()
        If _Daten_Details IsNot Nothing Then _Daten_Details.RefreshDesign()
    End Sub
    Public Sub AdditionalFields_RefreshDesign()
        If _Daten_Details IsNot Nothing Then _Daten_Details.AdditionalFields_RefreshDesign()
    End Sub
    ''' <summary>
    ''' Creates the details panel the first time IsShowZusatzfelder is on, shows Panel2 while the
    ''' flag is on and collapses it otherwise. The wait bar is raised only while the panel is being
    ''' built, and IsWaitBar makes sure CloseWaitBar follows only in that case.
    ''' </summary>
    Public Sub RefreshDesign()
        Dim IsWaitBar As Boolean
        If IsShowZusatzfelder Then
            If _Daten_Details Is Nothing Then
                RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")
                IsWaitBar = True
                _Daten_Details = New UserControls.DevEx.Daten_Details
                _Daten_Details.RegistryType = "Fischkataster"
                _Daten_Details.Application = Application
                SplitterMain.Panel2.Controls.Add(_Daten_Details)
                _Daten_Details.Dock = DockStyle.Fill
                _Daten_Details.RefreshDesign()
            End If
            SplitterMain.Panel2Collapsed = False
        Else
            SplitterMain.Panel2Collapsed = True
        End If
        If IsWaitBar Then
            RaiseEvent CloseWaitBar()
        End If
    End Sub
    ''' <summary>
    ''' Restores the splitter and builds the layout for the current Application. It also drops the
    ''' cached place edit form, so the next EditOrt creates one for the new Application.
    ''' </summary>
    Private Sub InitControl()
        _IsInit = False
        ' The stored value is the width of the right panel, measured from the right edge: with a
        ' width of 1000 and the default 350, SplitterDistance becomes 650.
        SplitterMain.SplitterDistance = CInt(SplitterMain.Width - CDbl(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(350))))
        RefreshDesign()
        _EditOrt = Nothing
        _IsInit = True
    End Sub
    Public Function Cancel() As Boolean
        Return Fischkataster.Cancel()
    End Function
    Public Function Store(ByVal ReloadData As Boolean, Optional ByRef sErrorMsg As String = "") As Boolean
        Dim bResult As Boolean = Fischkataster.Store(ReloadData, sErrorMsg)
        Return bResult
    End Function
    ''' <summary>
    ''' The current place is passed to Fischkataster.Navigate only when IsPreserveOrt is set;
    ''' otherwise an empty GUID is passed.
    ''' </summary>
    Public Function Navigate(ByVal Direction As eNavigation) As Boolean
        Dim sGUID_Ort As String = ""
        If Fischkataster.IsPreserveOrt Then sGUID_Ort = Fischkataster.GUID_Ort
        Return Fischkataster.Navigate(Direction, sGUID_Ort)
    End Function
    ''' <summary>
    ''' Does nothing when there is no database connection.
    ''' </summary>
    Public Sub AddNewAufnahme()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        Fischkataster.AddNewAufnahme()
    End Sub
    ''' <summary>
    ''' Lists all protocols of Aufnahmetyp 24 with place, observer and number of linked tblDaten
    ''' rows, and lets the user pick one. It returns the GUID in standard format, or "" when the
    ''' dialog is cancelled, nothing is selected or the selected GUID is empty.
    ''' </summary>
    Private Function SearchAufnahmeInt() As String
        Dim sSQL As New System.Text.StringBuilder
        Dim sKlammerAuf As String = ""
        Dim sKlammerZu As String = ""
        Dim sGUID_Aufnahme As String = ""
        Dim frmSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch

        ' Access needs the first join wrapped in parentheses when a query has more than one join,
        ' so the brackets are filled in only for Access and stay empty for other DBMS.
        Select Case Application.Database.DBMS
            Case eDBMS.eAccess
                sKlammerAuf = "("
                sKlammerZu = ")"
        End Select

        sSQL.Append("SELECT tblAufnahme.GUID_Aufnahme AS GUID_Aufnahme, tblAufnahme.Datum AS Datum, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblAufnahme.Abschnitt AS Abschnitt, tblBeobachter.Beobachter AS Beobachter, tblAufnahme.WeitereBeobachter AS WeitereBeobachter, tblAufnahme.Aktenzeichen AS Aktenzeichen, tblAufnahme.Bemerkung AS Bemerkung, ")
        sSQL.Append("(SELECT COUNT(*) FROM tblDaten WHERE tblDaten.GUID_Group=tblAufnahme.GUID_Aufnahme) AS Anzahl_Beobachtungen ")
        sSQL.Append("FROM " & sKlammerAuf & "tblAufnahme ")
        sSQL.Append("LEFT OUTER JOIN tblGeometrie ON tblAufnahme.GUID_Ort=tblGeometrie.GUID_Ort ")
        sSQL.Append(sKlammerZu & "LEFT OUTER JOIN tblBeobachter ON tblAufnahme.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
        sSQL.Append("WHERE tblAufnahme.ID_Aufnahmetyp=" & CStr(24))

        ' The DBMS is checked again on the open connection, and for Access "LEFT OUTER JOIN" is
        ' rewritten to "LEFT JOIN" across the whole statement built so far.
        If Application.Database.OLEDBConnection IsNot Nothing Then
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                Case eDBMS.eAccess
                    sSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            End Select
        End If

        ' The previous result table is released before the new one replaces it, because the field
        ' always holds only the latest search.
        _SearchDataTable?.Dispose()
        _SearchDataTable = Nothing
        _SearchDataTable = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)

        frmSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        _App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, _App)
        With frmSearch
            .ExcludeSearchColumns.Clear()
            ' The GUID column is used as the selection key but is hidden and excluded from text
            ' search, so users search only the readable columns.
            .ExcludeSearchColumns.Add("GUID_Aufnahme")
            .Datatable = _SearchDataTable
            .IndexColumn = "GUID_Aufnahme"
            .HeaderTitle = "Fangprotokoll suchen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("WeitereBeobachter")
            .VisibleColumns.Add("Aktenzeichen")
            .VisibleColumns.Add("Abschnitt")
            .VisibleColumns.Add("Ortsbezeichnung")
            .VisibleColumns.Add("Beobachter")
            .VisibleColumns.Add("Datum")
            .VisibleColumns.Add("Bemerkung")
            .VisibleColumns.Add("Anzahl_Beobachtungen")
            .ColumnCaptions.Add("WeitereBeobachter", "Weitere Beobachter")
            .ColumnCaptions.Add("Beobachter", "Befischer")
            .ColumnCaptions.Add("Anzahl_Beobachtungen", "Beobachtungen")
            .ColumnWidths.Add("Datum", 120)
            .ColumnWidths.Add("Anzahl_Beobachtungen", 120)
            .MultiSelect = False
        End With

        If frmSearch.ShowDialog() <> DialogResult.OK Then
            Return ""
        ElseIf frmSearch.SelectedValues.Count = 0 Then
            Return ""
        Else
            sGUID_Aufnahme = frmSearch.SelectedValues(0).ToString
            If GUID_Empty(sGUID_Aufnahme) Then
                Return ""
            Else
                Return FormatGUID_Std(sGUID_Aufnahme)
            End If
        End If
    End Function
    ''' <summary>
    ''' Lets the user pick a protocol, then loads one of its observations if the protocol has any;
    ''' otherwise it loads the protocol itself. ExecuteScalar yields the GUID_Daten of the first row
    ''' returned.
    ''' </summary>
    Public Sub SearchAufnahme()
        Dim sGUID_Aufnahme As String = ""
        Dim sGUID_Daten As String = ""
        sGUID_Aufnahme = SearchAufnahmeInt()
        sGUID_Daten = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE GUID_Group=" & FormatGUID(sGUID_Aufnahme, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
        If GUID_Empty(sGUID_Daten) Then
            LoadAufnahme(sGUID_Aufnahme)
        Else
            LoadBeobachtung(sGUID_Daten)
        End If
    End Sub
    ''' <summary>
    ''' The data is reloaded before the list is rebuilt from it.
    ''' </summary>
    Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)
        Fischkataster.RefreshData(ReloadCombos)
        Fischkataster.RefreshList(True)
    End Sub
    Public Sub CloseCombos()
        Fischkataster.CloseCombos()
    End Sub
    Public Function LoadAufnahme(ByVal GUID_Aufnahme As String) As Boolean
        Return Fischkataster.LoadAufnahme(GUID_Aufnahme)
    End Function
    Public Function LoadBeobachtung(ByVal GUID_Daten As String) As Boolean
        Return Fischkataster.LoadBeobachtung(GUID_Daten)
    End Function
    ''' <summary>
    ''' Shows the place search with the wait cursor on and applies the result only when exactly one
    ''' place was selected; on cancel, or with no or several selections, the current place is kept.
    ''' </summary>
    Public Sub SearchOrt()
        Dim sGUID_Ort As String = ""
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()
        With SearchOrte
            If .ShowDialog() = DialogResult.OK Then
                If .Selected_GUIDs_Ort.Count = 1 Then sGUID_Ort = .Selected_GUIDs_Ort(0).ToString
            End If
        End With
        If sGUID_Ort.Trim <> "" Then Fischkataster.Set_GUID_Ort(sGUID_Ort)
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Opens the place editor on Fischkataster's current place when no GUID is given, or on the
    ''' given GUID otherwise, and reloads the place data only when the dialog returns OK. It exits
    ''' at once when no place is loaded.
    ''' </summary>
    Public Sub EditOrt(Optional ByVal GUID_Ort As String = "")
        If Fischkataster.Ort Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()
        ' The editor is created once and reused; InitControl resets it to Nothing.
        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(Application)
        End If
        With _EditOrt
            If GUID_Empty(GUID_Ort) Then
                .Ort = Fischkataster.Ort
            Else
                .GUID_Ort = GUID_Ort
            End If
            If .ShowDialog() = DialogResult.OK Then Fischkataster.ReloadData_Ort()
        End With
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Opens the shared map in point-editing mode with the given point and the place geometry, and
    ''' writes the chosen point back to Fischkataster when the dialog returns a true result.
    ''' </summary>
    Public Sub EditInMap(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal GUID_Ort As String, ByVal CanEdit As Boolean)
        Dim Geom1 As NetTopologySuite.Geometries.Geometry = Nothing
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()
        Dim _clsMap As clsMap = Map
        With _clsMap
            .AllowEdit = CanEdit
            .MapControlModus = clsMap.eMapControlModus.Fundpunktanzeige
            ' All four geometry types are cleared first, because the map instance is shared and
            ' may still hold shapes from an earlier call.
            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(clsMap.eGeometrieTypes.Points)

            ' (0,0) is treated as "no point": a point is set only when at least one coordinate is
            ' non-zero.
            If xWGS84 <> 0 Or yWGS84 <> 0 Then
                .SetFundpunkt(xWGS84, yWGS84, 4326)
            End If

            If Not GUID_Empty(GUID_Ort) Then
                Geom1 = Application.NetObjects.Functions.GetGeometryFromGUID_Ort(Application.Database, GUID_Ort)
                .AddGeometrie(Geom1, 30, True, False)
            End If

            If .ShowDialog(Application.System.MainWindow) Then
                Fischkataster.Set_Koordinate(.Fundpunkt_X, .Fundpunkt_Y)
            End If
        End With
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Read-only map view: it shows the place's own point and geometry when a GUID is given, and
    ''' the current record's point as an orange marker, again skipping (0,0).
    ''' </summary>
    Public Sub ShowInMap(Optional ByVal GUID_Ort As String = "")
        Dim Geom1 As NetTopologySuite.Geometries.Geometry = Nothing
        Dim Geom3 As NetTopologySuite.Geometries.Coordinate = Nothing
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()
        Dim _clsMap As clsMap = Map
        With _clsMap
            .AllowEdit = False
            .MapControlModus = clsMap.eMapControlModus.Fundpunktanzeige
            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(clsMap.eGeometrieTypes.Points)

            If Not GUID_Empty(GUID_Ort) Then
                Geom3 = Application.NetObjects.Functions.GetFundpunktFromGUID_Ort(Application, GUID_Ort)
                Geom1 = Application.NetObjects.Functions.GetGeometryFromGUID_Ort(Application.Database, GUID_Ort)
                If Geom3.X <> 0 Or Geom3.Y <> 0 Then
                    .SetFundpunkt(Geom3.X, Geom3.Y, 4326)
                End If
                If Geom1 IsNot Nothing Then
                    .AddGeometrie(Geom1, 30, True, False)
                End If
            End If
            If Fischkataster.Fundpunkt.X <> 0 Or Fischkataster.Fundpunkt.Y <> 0 Then
                .AddGeometrie(Fischkataster.Fundpunkt.X, Fischkataster.Fundpunkt.Y, 4326, Color.Orange, Color.Orange, 2, 0, True)
            End If

            .ShowDialog(Application.System.MainWindow)
        End With
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub ShowColumnSelector()
        Fischkataster.ShowColumnSelector()
    End Sub
    ''' <summary>
    ''' Shows the shared species search, locked to the given category and set to single selection,
    ''' and returns the chosen ID_Art. It returns 0 when the dialog is cancelled, and callers treat
    ''' 0 as "nothing chosen".
    ''' </summary>
    Private Function SearchArt(ByVal ID_Kategorie As eKategorie) As Integer
        Dim frmSearch As frmSearchArt
        Dim ID_Art As Integer = 0
        Dim ID_Art_Checked As Integer = 0

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
            frmSearch = New frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, frmSearch)
        End If
        frmSearch = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), frmSearchArt)
        With frmSearch
            .UseFilterArtentyp = True
            .Kategorie_Init = ID_Kategorie
            .Kategorie_Locked = True
            .Root_SystemCode = ""
            .Root_Gruppe = 0
            .Include_DummyArt = False
            .Include_Negativnachweis = False
            .Include_NichtKartiert = False
            .CanSearchChilds = False
            .MultiSelect = False
            .RefreshForm()
            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then ID_Art = .Selected_ID_Art
        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        ' The species returned by CheckSelectedArt replaces the selection whenever the two differ,
        ' so the caller gets the checked ID.
        ID_Art_Checked = _App.NetObjects.Functions.CheckSelectedArt(_App, ID_Art)
        If ID_Art_Checked <> ID_Art Then ID_Art = ID_Art_Checked
        Return ID_Art
    End Function
    ''' <summary>
    ''' Releases the cached edit form, place editor and search table and then disposes
    ''' Fischkataster; the fields are set to Nothing so the forms are no longer referenced.
    ''' </summary>
    Public Overloads Sub Dispose()
        _EditBeobachtung?.Dispose()
        _EditBeobachtung = Nothing
        _EditOrt?.Dispose()
        _EditOrt = Nothing
        _SearchDataTable?.Dispose()
        _SearchDataTable = Nothing
        Fischkataster.Dispose()
    End Sub
#End Region

#Region "ControlEvents"
    Private Sub ctlFischkataster_IsWriteProtectedChanged() Handles Fischkataster.IsWriteProtectedChanged
        RaiseEvent IsWriteProtectedChanged()
    End Sub
    ''' <summary>
    ''' The timer is stopped first so it fires only once per selection change. When the details
    ''' panel is Nothing, the null-conditional call gives Nothing and the If does not run.
    ''' </summary>
    Private Sub _Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Timer.Tick
        With _Timer
            .Enabled = False
            .Stop()
        End With
        If _Daten_Details?.LoadBeobachtung(Fischkataster.GUID_Daten_Selected, True) Then
            _Daten_Details?.RefreshGrid(True, True, True, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' The details panel relayouts only when this control is docked to Fill.
    ''' </summary>
    Private Sub ctlZusatzmodule_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockChanged
        Select Case Me.Dock
            Case DockStyle.Fill
                If _Daten_Details Is Nothing Then Exit Sub
                _Daten_Details.RefreshDesign()
        End Select
    End Sub
    Private Sub Daten_Details_SplitterMoved() Handles _Daten_Details.SplitterMoved
        RaiseEvent SplitterMoved()
    End Sub
    Private Sub Daten_Details_IsShowPropertiesChanged() Handles _Daten_Details.IsShowPropertiesChanged
        RaiseEvent IsShowPropertiesChanged()
    End Sub
    Private Sub _Daten_Details_VisibleFieldsChanged() Handles _Daten_Details.VisibleFieldsChanged
        RaiseEvent VisibleFieldsChanged()
    End Sub
    Private Sub Fischkataster_EditOrt(ByVal GUID_Ort As String) Handles Fischkataster.EditOrt
        EditOrt(GUID_Ort)
    End Sub
    ''' <summary>
    ''' Handles a request to add an observation: the user picks a species in the category, then one
    ''' of three paths runs. For a negative record or a not-mapped record, the record is written
    ''' directly from the protocol's data. For a by-catch or regular catch, the matching edit form
    ''' opens. Choosing no species (0) only resets the wait cursor.
    ''' </summary>
    Private Sub Fischkataster_AddBeobachtung(ByVal IsNegativNachweis As Boolean, ByVal IsNichtKartiert As Boolean, ByVal IsBeifang As Boolean, ByVal ID_Kategorie As eKategorie) Handles Fischkataster.AddBeobachtung
        Dim ID_Art As Integer = 0
        Dim sGUID_Daten As String = ""

        Fischkataster.SetWaitCursor(True)
        ID_Art = SearchArt(ID_Kategorie)
        If ID_Art = 0 Then
            Fischkataster.SetWaitCursor(False)
        Else
            Dim oBeobachtung As clsBeobachtung
            If IsNegativNachweis Then
                ' The lookup searches both Fischkataster add-in types in the current protocol for
                ' an existing negative record of this species, and its GUID, or "" when none is
                ' found, is passed to clsBeobachtung.
                sGUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & CStr(10000002) & " AND ID_Art_Negativnachweis=" & CStr(ID_Art) & " AND GUID_Group=" & FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn IN (" & CStr(eAddInType.Fischkataster) & "," & CStr(eAddInType.Fischkataster_Beifaenge) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
                oBeobachtung = New clsBeobachtung(Application, sGUID_Daten)
                With oBeobachtung
                    ' Date, observer, place and point are copied from the protocol, so the record
                    ' matches the protocol's other data; quantity and mass are cleared and the
                    ' count precision is set to "none given".
                    .ID_AddIn = eAddInType.Fischkataster_Beifaenge
                    .GUID_Group = Fischkataster.GUID_Aufnahme
                    .GUID_Beobachter = Fischkataster.Aufnahme.GUID_Beobachter
                    .Datum = Fischkataster.Aufnahme.Datum
                    .Set_GUID_Ort(Fischkataster.Aufnahme.GUID_Ort, True)
                    .SetNewFundpunkt(Fischkataster.Aufnahme.xWGS84, Fischkataster.Aufnahme.yWGS84, eToleranz.genau_bis_100_m)
                    .Set_Negativnachweis(ID_Kategorie, ID_Art)
                    .Ortsbezeichnung = Fischkataster.Aufnahme.Ort.Ortsbezeichnung
                    .GenauigkeitAnzahl = eGenauigkeit_Anzahl.Keine_Angaben
                    .ID_Einheit = 0
                    .AnzahlMin = Nothing
                    .Masse_kg_gesamt = Nothing
                    .Store(True)
                End With
                Fischkataster.RefreshList(True)
                Fischkataster.SetWaitCursor(False)
            Else
                If IsNichtKartiert Then
                    ' Same pattern as the negative-record path, but with the not-mapped marker
                    ' species and its own column.
                    sGUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & CStr(10000012) & " AND ID_Art_NichtKartiert=" & CStr(ID_Art) & " AND GUID_Group=" & FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn IN (" & CStr(eAddInType.Fischkataster) & "," & CStr(eAddInType.Fischkataster_Beifaenge) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
                    oBeobachtung = New clsBeobachtung(Application, sGUID_Daten)
                    With oBeobachtung
                        .ID_AddIn = eAddInType.Fischkataster_Beifaenge
                        .GUID_Group = Fischkataster.GUID_Aufnahme
                        .GUID_Beobachter = Fischkataster.Aufnahme.GUID_Beobachter
                        .Datum = Fischkataster.Aufnahme.Datum
                        .Set_GUID_Ort(Fischkataster.Aufnahme.GUID_Ort, True)
                        .SetNewFundpunkt(Fischkataster.Aufnahme.xWGS84, Fischkataster.Aufnahme.yWGS84, eToleranz.genau_bis_100_m)
                        .Set_NichtKartiert(ID_Kategorie, ID_Art)
                        .Ortsbezeichnung = Fischkataster.Aufnahme.Ort.Ortsbezeichnung
                        .GenauigkeitAnzahl = eGenauigkeit_Anzahl.Keine_Angaben
                        .ID_Einheit = 0
                        .AnzahlMin = Nothing
                        .Masse_kg_gesamt = Nothing
                        .Store(True)
                    End With
                    Fischkataster.RefreshList(True)
                    Fischkataster.SetWaitCursor(False)
                Else
                    If IsBeifang Then
                        ' Only by-catch records are looked up here; the found GUID, or "", goes to
                        ' the by-catch form together with the species.
                        sGUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & CStr(ID_Art) & " AND GUID_Group=" & FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn = " & CStr(eAddInType.Fischkataster_Beifaenge), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
                        With EditBeobachtungBeifang
                            .IsWriteProtected = Not CanEdit
                            .Aufnahme = Fischkataster.Aufnahme
                            .SetData(sGUID_Daten, ID_Art)
                            .RefreshForm(False)
                        End With
                        ' When the dialog is cancelled, the method exits without refreshing the
                        ' list; the wait cursor is reset first so it does not stay on.
                        If EditBeobachtungBeifang.ShowDialog() <> DialogResult.OK Then
                            Fischkataster.SetWaitCursor(False)
                            Exit Sub
                        End If
                    Else
                        With EditBeobachtung
                            .IsWriteProtected = Not CanEdit
                            .Aufnahme = Fischkataster.Aufnahme
                            .SetData(ID_Art)
                            .RefreshForm(False)
                        End With
                        If EditBeobachtung.ShowDialog() <> DialogResult.OK Then
                            Fischkataster.SetWaitCursor(False)
                            Exit Sub
                        End If
                    End If
                    Fischkataster.RefreshList(True)
                    Fischkataster.SetWaitCursor(False)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the edit form that matches the record's ID_AddIn. Negative and not-mapped records, and
    ''' rows without a species, are never opened. For any other ID_AddIn no form is shown, but the
    ''' list is still refreshed.
    ''' </summary>
    Private Sub Fischkataster_EditBeobachtung(ByVal GUID_Daten As String, ByVal CanEdit As Boolean) Handles Fischkataster.EditBeobachtung
        Dim ID_AddIn As eAddInType = Nothing
        Dim ID_Art As Integer = 0

        ID_Art = CInt(NZ(Application.Database.DLookup("ID_Art", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0))
        If ID_Art = 0 Then Exit Sub
        If Application.NetObjects.Functions.IsNegativNachweis(ID_Art) Then Exit Sub
        If Application.NetObjects.Functions.IsNichtKartiert(ID_Art) Then Exit Sub

        Fischkataster.SetWaitCursor(True)
        ID_AddIn = CType(NZ(Application.Database.DLookup("ID_AddIn", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0), eAddInType)
        Select Case ID_AddIn
            Case eAddInType.Fischkataster_Beifaenge
                With EditBeobachtungBeifang
                    .IsWriteProtected = Not CanEdit
                    .Aufnahme = Fischkataster.Aufnahme
                    .SetData(GUID_Daten, ID_Art)
                    .RefreshForm(False)
                End With
                If EditBeobachtungBeifang.ShowDialog() <> DialogResult.OK Then
                    Fischkataster.SetWaitCursor(False)
                    Exit Sub
                End If
            Case eAddInType.Fischkataster
                With EditBeobachtung
                    .IsWriteProtected = Not CanEdit
                    .Aufnahme = Fischkataster.Aufnahme
                    .SetData(GUID_Daten)
                    .RefreshForm(False)
                End With
                If EditBeobachtung.ShowDialog() <> DialogResult.OK Then
                    Fischkataster.SetWaitCursor(False)
                    Exit Sub
                End If
        End Select
        Fischkataster.RefreshList(True)
        Fischkataster.SetWaitCursor(False)
    End Sub
    Private Sub Fischkataster_Navigating(ByRef Cancel As Boolean) Handles Fischkataster.Navigating
        RaiseEvent Navigating(Cancel)
    End Sub
    Private Sub Fischkataster_SearchAufnahme() Handles Fischkataster.SearchAufnahme
        SearchAufnahme()
    End Sub
    ''' <summary>
    ''' Each selection change restarts the timer, so when the selection changes several times within
    ''' 300 ms only the last one loads the details panel; the later Interval assignment of 300 is
    ''' the one that applies.
    ''' </summary>
    Private Sub Fischkataster_SelectionChanged() Handles Fischkataster.SelectionChanged
        RaiseEvent SelectionChanged()
        If IsShowZusatzfelder Then
            With _Timer
                .Stop()
                .Enabled = False
                .Interval = 1000
                .Interval = 300
                .Enabled = True
                .Start()
            End With
        End If
    End Sub
    Private Sub Fischkataster_ShowDatensatz(ByVal GUID_Daten As String) Handles Fischkataster.ShowDatensatz
        RaiseEvent ShowDatensatz(GUID_Daten)
    End Sub
    Private Sub Fischkataster_ShowInMap(ByVal GUID_Ort As String) Handles Fischkataster.ShowInMap
        ShowInMap(GUID_Ort)
    End Sub
    Private Sub Fischkataster_EditInMap(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal GUID_Ort As String, ByVal CanEdit As Boolean) Handles Fischkataster.EditInMap
        EditInMap(xWGS84, yWGS84, GUID_Ort, CanEdit)
    End Sub
    ''' <summary>
    ''' Switches the lock status of every observation in the current protocol. Turning it on opens
    ''' the lock dialog with all of the protocol's GUIDs; turning it off asks for confirmation and
    ''' then deletes the lock entry of each one. It requires a loaded protocol, lock items enabled
    ''' and the eEditLockStatus right.
    ''' </summary>
    Private Sub Fischkataster_SetNewLockStatus(ByVal NewStatus As Boolean) Handles Fischkataster.SetNewLockStatus
        Dim frmLock As frmEditLockStatus = Nothing
        Dim lstGUID_Daten As New List(Of String)

        If Fischkataster.GUID_Aufnahme.Trim = "" Then Exit Sub
        If Not _App.UserRights.AllowLockItems Then Exit Sub
        If Not _App.User.HasRights(eUserRights.eEditLockStatus, "", "", "") Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If GUID_Empty(Fischkataster.GUID_Aufnahme) Then Exit Sub
        lstGUID_Daten = Application.NetObjects.Functions.GetGUID_Daten_From_GUID_Group(Application, Fischkataster.GUID_Aufnahme)

        If NewStatus Then
            frmLock = New frmEditLockStatus
            With frmLock
                .Application = _App
                .ID_Entity = eLockEntity.Beobachtungen
                .GUIDs_Clear()
                For Each sGUID_Daten As String In lstGUID_Daten
                    .GUID_Add(sGUID_Daten)
                Next
                If .ShowDialog() <> DialogResult.OK Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    Exit Sub
                End If
            End With
        Else
            ' The confirmation text asks whether the change protection for this group should
            ' really be switched off.
            If MessageBox.Show("Möchten Sie den Änderungsschutz für diese Gruppe wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If
            For Each sGUID_Daten As String In lstGUID_Daten
                _App.NetObjects.LockItems.Item_Delete(sGUID_Daten)
            Next
        End If

        ' The data is reloaded before the list so that the list shows the new lock state.
        Fischkataster.RefreshData(False)
        Fischkataster.RefreshList(True)

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Changes the species of an observation after a new species has been picked in the record's
    ''' category. Choosing nothing, or the same species again, changes nothing.
    ''' </summary>
    Private Sub Fischkataster_EditArt(ByVal GUID_Daten As String) Handles Fischkataster.EditArt
        Dim ID_AddIn As eAddInType = Nothing
        Dim ID_Art_Alt As Integer = 0
        Dim ID_Art_Neu As Integer = 0
        Dim ID_Kategorie As eKategorie = eKategorie.Fische
        Dim sGUID_Daten_Einheit9 As String = ""

        ID_Art_Alt = CInt(NZ(Application.Database.DLookup("ID_Art", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0))
        If ID_Art_Alt = 0 Then Exit Sub
        If Application.NetObjects.Functions.IsNegativNachweis(ID_Art_Alt) Then Exit Sub
        If Application.NetObjects.Functions.IsNichtKartiert(ID_Art_Alt) Then Exit Sub

        Fischkataster.SetWaitCursor(True)
        ID_AddIn = CType(NZ(Application.Database.DLookup("ID_AddIn", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0), eAddInType)
        ID_Kategorie = CType(NZ(Application.Database.DLookup("ID_Kategorie", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0), eKategorie)

        ID_Art_Neu = SearchArt(ID_Kategorie)
        If ID_Art_Neu = 0 OrElse ID_Art_Alt = ID_Art_Neu Then
            Fischkataster.SetWaitCursor(False)
        Else
            Select Case ID_AddIn
                Case eAddInType.Fischkataster
                    ' For regular catches, the change is refused when the protocol already has a
                    ' catch of the new species, which keeps one catch per species in each
                    ' protocol.
                    If Application.Database.DCount("*", "tblDaten", "ID_Art=" & CStr(ID_Art_Neu) & " AND GUID_Group=" & FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CStr(eAddInType.Fischkataster)) > 0 Then
                        MessageBox.Show("Es ist bereits eine Beobachtung für diese Art vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Fischkataster.SetWaitCursor(False)
                        Exit Sub
                    End If
                    ' A regular catch may consist of two rows, one with ID_Einheit 9 and one with
                    ' any other unit, so both are looked up and moved to the new species together.
                    ' For other add-in types, GUID_Daten stays the record that was passed in, and
                    ' only that record changes.
                    GUID_Daten = NZ(Application.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & CStr(ID_Art_Alt) & " AND ID_Einheit <> 9 AND GUID_Group=" & FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CStr(eAddInType.Fischkataster)), "").ToString
                    sGUID_Daten_Einheit9 = NZ(Application.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & CStr(ID_Art_Alt) & " AND ID_Einheit=9 AND GUID_Group=" & FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CStr(eAddInType.Fischkataster)), "").ToString
            End Select

            Dim oBeobachtung As clsBeobachtung
            If Not GUID_Empty(GUID_Daten) Then
                oBeobachtung = New clsBeobachtung(Application, GUID_Daten)
                oBeobachtung.ID_Art = ID_Art_Neu
                oBeobachtung.Store(True)
            End If
            If Not GUID_Empty(sGUID_Daten_Einheit9) Then
                oBeobachtung = New clsBeobachtung(Application, sGUID_Daten_Einheit9)
                oBeobachtung.ID_Art = ID_Art_Neu
                oBeobachtung.Store(True)
            End If

            Fischkataster.RefreshData(False)
            Fischkataster.RefreshList(True)
            Fischkataster.SetWaitCursor(False)
        End If
    End Sub
    ''' <summary>
    ''' Moves an observation to another protocol picked by the user, updating its protocol link,
    ''' observer, date, place and point. Picking no protocol, or the current one, ends without
    ''' changes.
    ''' </summary>
    Private Sub Fischkataster_EditAufnahme(ByVal GUID_Daten As String) Handles Fischkataster.EditAufnahme
        Dim ID_AddIn As eAddInType = Nothing
        Dim ID_Art As Integer = 0
        Dim sGUID_Aufnahme As String = ""
        Dim sGUID_Daten_Einheit9 As String = ""
        Dim oBeobachtung As clsBeobachtung
        Dim oAufnahme As clsAufnahme
        Dim ID_Toleranz As Integer = 0
        Dim ID_Nachweistyp As Integer = 0
        Dim ID_Herausgabegenauigkeit As Integer = 0
        Dim ID_Verwendung As Integer = 0
        Dim sGUID_Herkunft As String = ""
        Dim IsTakeOver As Boolean = False

        ID_Art = CInt(NZ(Application.Database.DLookup("ID_Art", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0))
        If ID_Art = 0 Then Exit Sub
        If Application.NetObjects.Functions.IsNegativNachweis(ID_Art) Then Exit Sub
        If Application.NetObjects.Functions.IsNichtKartiert(ID_Art) Then Exit Sub

        Fischkataster.SetWaitCursor(True)
        ID_AddIn = CType(NZ(Application.Database.DLookup("ID_AddIn", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0), eAddInType)

        sGUID_Aufnahme = SearchAufnahmeInt()
        If GUID_Empty(sGUID_Aufnahme) OrElse GUID_Equal(sGUID_Aufnahme, Fischkataster.GUID_Aufnahme) Then
            Fischkataster.SetWaitCursor(False)
        Else
            Select Case ID_AddIn
                Case eAddInType.Fischkataster
                    ' For regular catches, the move is refused when the target protocol already
                    ' has a catch of this species; both unit rows are then located in the current
                    ' protocol.
                    If Application.Database.DCount("*", "tblDaten", "ID_Art=" & CStr(ID_Art) & " AND GUID_Group=" & FormatGUID(sGUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CStr(eAddInType.Fischkataster)) > 0 Then
                        MessageBox.Show("Es ist bereits eine Beobachtung für diese Art in dem ausgewählten Fangprotokoll vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Fischkataster.SetWaitCursor(False)
                        Exit Sub
                    End If
                    GUID_Daten = NZ(Application.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & CStr(ID_Art) & " AND ID_Einheit <> 9 AND GUID_Group=" & FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CStr(eAddInType.Fischkataster)), "").ToString
                    sGUID_Daten_Einheit9 = NZ(Application.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & CStr(ID_Art) & " AND ID_Einheit=9 AND GUID_Group=" & FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CStr(eAddInType.Fischkataster)), "").ToString
            End Select

            oAufnahme = New clsAufnahme(Application, sGUID_Aufnahme)
            ' Tolerance, release precision, use, proof type and source are taken from the target's
            ' existing records only when the target already has tblDaten rows, filtered on
            ' ID_Kategorie=2; for an empty target, IsTakeOver stays False and the moved records
            ' keep their own values.
            If Application.Database.DCount("*", "tblDaten", "GUID_Group=" & FormatGUID(oAufnahme.GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True)) > 0 Then
                ID_Toleranz = CInt(oAufnahme.GetDataFromBeobachtungen("ID_Toleranz", "ID_Kategorie=2"))
                ID_Herausgabegenauigkeit = CInt(oAufnahme.GetDataFromBeobachtungen("ID_Herausgabegenauigkeit", "ID_Kategorie=2"))
                ID_Verwendung = CInt(oAufnahme.GetDataFromBeobachtungen("ID_Verwendung", "ID_Kategorie=2"))
                ID_Nachweistyp = CInt(oAufnahme.GetDataFromBeobachtungen("ID_Nachweistyp", "ID_Kategorie=2"))
                sGUID_Herkunft = oAufnahme.GetDataFromBeobachtungen("GUID_Herkunft", "ID_Kategorie=2").ToString
                IsTakeOver = True
            End If

            If Not GUID_Empty(GUID_Daten) Then
                oBeobachtung = New clsBeobachtung(Application, GUID_Daten)
                With oBeobachtung
                    .GUID_Group = oAufnahme.GUID_Aufnahme
                    .GUID_Beobachter = oAufnahme.GUID_Beobachter
                    .Datum = oAufnahme.Datum
                    .Set_GUID_Ort(oAufnahme.GUID_Ort, True)
                    .Ortsbezeichnung = oAufnahme.Ort.Ortsbezeichnung
                    .SetNewFundpunkt(oAufnahme.xWGS84, oAufnahme.yWGS84, eToleranz.genau_bis_100_m)
                    If IsTakeOver Then
                        .ID_Toleranz = ID_Toleranz
                        .ID_Herausgabegenauigkeit = ID_Herausgabegenauigkeit
                        .ID_Verwendung = ID_Verwendung
                        .ID_Nachweistyp = ID_Nachweistyp
                        .GUID_Herkunft = sGUID_Herkunft
                    End If
                End With
                oBeobachtung.Store(True)
            End If
            If Not GUID_Empty(sGUID_Daten_Einheit9) Then
                oBeobachtung = New clsBeobachtung(Application, sGUID_Daten_Einheit9)
                With oBeobachtung
                    .GUID_Group = oAufnahme.GUID_Aufnahme
                    .GUID_Beobachter = oAufnahme.GUID_Beobachter
                    .Datum = oAufnahme.Datum
                    .Set_GUID_Ort(oAufnahme.GUID_Ort, True)
                    .Ortsbezeichnung = oAufnahme.Ort.Ortsbezeichnung
                    .SetNewFundpunkt(oAufnahme.xWGS84, oAufnahme.yWGS84, eToleranz.genau_bis_100_m)
                    If IsTakeOver Then
                        .ID_Toleranz = ID_Toleranz
                        .ID_Herausgabegenauigkeit = ID_Herausgabegenauigkeit
                        .ID_Verwendung = ID_Verwendung
                        .ID_Nachweistyp = ID_Nachweistyp
                        .GUID_Herkunft = sGUID_Herkunft
                    End If
                End With
                oBeobachtung.Store(True)
            End If

            ' The target protocol is stored after its observations, and then Fischkataster's data
            ' and list are refreshed.
            oAufnahme.Store()
            Fischkataster.RefreshData(False)
            Fischkataster.RefreshList(True)
            Fischkataster.SetWaitCursor(False)
        End If
    End Sub
#End Region

#End Region

End Class

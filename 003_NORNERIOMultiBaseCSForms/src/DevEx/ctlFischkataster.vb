' Wraps an inner Fischkataster control, passing its properties and events through to the host and
' handling its requests by opening dialogs: species search, observation and by-catch edit forms,
' place search and edit, the shared map, and the lock-status dialog. Several handlers also write
' tblDaten rows directly, through clsBeobachtung and clsAufnahme. Application must be assigned
' before almost any other member, because its setter initialises the inner control and builds the
' layout. When IsShowZusatzfelder is on, a Daten_Details panel is created in the right splitter
' panel and refilled 300 ms after the selection settles. The map and the place and species search
' forms are stored in Application.Objects and reused, so every use reapplies its own settings.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Public Class ctlFischkataster
    ''' <summary>
    ''' Registry section under which this control keeps IsShowZusatzfelder and SplitterDistance. The
    ''' place search form also receives it as its ParentRegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlFischkataster"

    ''' <summary>
    ''' Default width of the right panel in 96-DPI logical units. It is used when no
    ''' SplitterDistance has been saved or the saved value is not numeric, and it passes through
    ''' LogicalToDeviceUnits before being applied.
    ''' </summary>
    Private Const cBreiteZusatzfelder As Integer = 350

    ''' <summary>
    ''' Backing field for Application. Handlers that use _App directly depend on the Application
    ''' setter having run first.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Local copy of the place search form that is shared through Application.Objects. It is filled
    ''' on the first access to SearchOrte.
    ''' </summary>
    Private _frmSearchOrte As UserControls.DevEx.frmSearchOrte = Nothing
    ''' <summary>
    ''' Result of the last Fangprotokoll query. The previous table is disposed before each new query
    ''' and again in Dispose.
    ''' </summary>
    Private _SearchDataTable As DataTable = Nothing
    ''' <summary>
    ''' Created lazily by EditBeobachtung and reused for every later dialog.
    ''' </summary>
    Private _EditBeobachtung As frmEditFischkataster = Nothing
    Private _EditBeobachtungBeifang As frmEditFischkatasterBeifang = Nothing
    ''' <summary>
    ''' Stays False while InitControl runs, so that setting SplitterPosition during layout does not
    ''' save a splitter distance back to the registry.
    ''' </summary>
    Private _IsInit As Boolean = False

    Public Event BeobachtungChanged()
    Public Event ShowDatensatz(ByVal GUID_Daten As String)
    Public Event IsWriteProtectedChanged()
    Public Event IsPreserveOrtChanged()

    Public Event ShowWaitBar(ByVal InfoText As String)
    Public Event CloseWaitBar()

    Public Event SplitterMoved()
    Public Event IsShowPropertiesChanged()
    Public Event VisibleFieldsChanged()
    ''' <summary>
    ''' Cancel is passed ByRef, so a host handler can set it to True and veto the inner control's
    ''' navigation.
    ''' </summary>
    Public Event Navigating(ByRef Cancel As Boolean)
    Public Event SelectionChanged()

    ''' <summary>
    ''' Declared WithEvents so that handlers can bind to it. InitControl resets it to Nothing so
    ''' that EditOrt builds a new form for the current Application.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    ''' <summary>
    ''' Single-shot debounce timer. Fischkataster_SelectionChanged restarts it, and _Timer_Tick
    ''' stops it before it loads the details.
    ''' </summary>
    Private WithEvents _Timer As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' Remains Nothing until RefreshDesign runs with IsShowZusatzfelder on. Every member that uses
    ''' it checks for Nothing first, or uses the null-conditional operator.
    ''' </summary>
    Private WithEvents _Daten_Details As UserControls.DevEx.Daten_Details = Nothing


    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Creates the by-catch edit form on first access and then returns the same instance.
    ''' Application is handed to it only at that moment.
    ''' </summary>
    Private ReadOnly Property EditBeobachtungBeifang() As frmEditFischkatasterBeifang
        Get

            If _EditBeobachtungBeifang Is Nothing Then
                _EditBeobachtungBeifang = New frmEditFischkatasterBeifang()
                _EditBeobachtungBeifang.Application = Me.Application
            End If

            Return _EditBeobachtungBeifang

        End Get
    End Property

    ''' <summary>
    ''' Same lazy pattern as EditBeobachtungBeifang, applied to the regular observation edit form.
    ''' </summary>
    Private ReadOnly Property EditBeobachtung() As frmEditFischkataster
        Get

            If _EditBeobachtung Is Nothing Then
                _EditBeobachtung = New frmEditFischkataster()
                _EditBeobachtung.Application = Me.Application
            End If

            Return _EditBeobachtung

        End Get
    End Property

    ''' <summary>
    ''' No value is stored here. Reads and writes go straight to the inner Fischkataster control.
    ''' </summary>
    Public Property DetailModus As UserControls.DevEx.Fischkataster.eDetailModus
        Set(value As UserControls.DevEx.Fischkataster.eDetailModus)
            Fischkataster.DetailModus = value
        End Set
        Get
            Return Fischkataster.DetailModus
        End Get
    End Property

#Region "Orte suchen nach Gliederung und in Karte anzeigen"

    ''' <summary>
    ''' One clsMap is shared application-wide under the key pMap. It is created once with
    ''' Result_RasterValueLength 5 and reused afterwards, so its edit mode, mode and geometries
    ''' carry over between callers. For that reason EditInMap and ShowInMap reset them on every
    ''' call.
    ''' </summary>
    Private ReadOnly Property Map() As clsMap
        Get
            If Application.Objects.Exists(clsApplication_Objects.eObjects.pMap) = False Then
                Dim mMap As New clsMap()
                With mMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With

                Application.Objects.AddObject(clsApplication_Objects.eObjects.pMap, mMap)
            End If

            ' Returns the object held in Application.Objects, whether it was created just now or
            ' earlier.
            Return Application.Objects.GetObject(clsApplication_Objects.eObjects.pMap)
        End Get
    End Property

    ''' <summary>
    ''' Returns the place search form held in Application.Objects, creating it on first use. The
    ''' filter settings below are reapplied on every access because the instance is shared. This
    ''' guarantees that this control always opens it with single selection, one fixed place type and
    ''' no region, hierarchy or link options.
    ''' </summary>
    Private ReadOnly Property SearchOrte() As UserControls.DevEx.frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Application.Objects.Exists(clsApplication_Objects.eObjects.pSearchOrte) = False Then
                    Dim fSearchOrte As New UserControls.DevEx.frmSearchOrte(Application, "", "")
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.pSearchOrte, fSearchOrte)
                End If

                _frmSearchOrte = Application.Objects.GetObject(clsApplication_Objects.eObjects.pSearchOrte)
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
#End Region

    ''' <summary>
    ''' Like the other Is* display properties below, this one forwards to the details panel. While
    ''' no panel exists, reads return False and writes are dropped. Setting these before
    ''' IsShowZusatzfelder has created the panel therefore has no lasting effect.
    ''' </summary>
    Public Property IsShowAdditionalFields As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowAdditionalFields
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowAdditionalFields = value
        End Set
    End Property

    Public Property IsShowMap As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowMap
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowMap = value
        End Set
    End Property

    Public Property IsShowFiles As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowFiles
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowFiles = value
        End Set
    End Property

    Public Property IsShowKorrekturElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowKorrekturElemente
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowKorrekturElemente = value
        End Set
    End Property

    Public Property IsShowDetails As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowDetails
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowDetails = value
        End Set
    End Property

    Public Property IsShowGeographischeElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowGeographischeElemente
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowGeographischeElemente = value
        End Set
    End Property

    Public Property IsShowInfoArt As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowInfoArt
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowInfoArt = value
        End Set
    End Property

    Public Property IsShowInfoBeobachtung As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowInfoBeobachtung
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowInfoBeobachtung = value
        End Set
    End Property

    Public Property IsShowInfoWetter As Boolean
        Get
            If _Daten_Details Is Nothing Then
                Return False
            End If
            Return _Daten_Details.IsShowInfoWetter
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then
                Exit Property
            End If
            _Daten_Details.IsShowInfoWetter = value
        End Set
    End Property

    ''' <summary>
    ''' Persisted in the registry as "1" or "0" with a default of 0. The getter converts the stored
    ''' value to Boolean implicitly and returns False while Application is not set.
    ''' </summary>
    Public Property IsShowZusatzfelder As Boolean
        Get
            If Application Is Nothing Then Return False
            Return Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", 0)
        End Get
        Set(value As Boolean)
            ' The value is saved before RefreshDesign runs, because RefreshDesign reads
            ' IsShowZusatzfelder back from the registry to decide whether to create and show the
            ' panel.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", IIf(value, "1", "0"))

            RefreshDesign()

            If _Daten_Details IsNot Nothing Then
                If value = True Then
                    ' Reloads only when the panel shows a different record than the inner
                    ' control's selection. This avoids a redundant database load when the panel is
                    ' switched on again for the same record.
                    If clsGlobalFunctions.GUID_Equal(Fischkataster.GUID_Daten_Selected, _Daten_Details.GUID_Daten) = False Then
                        If _Daten_Details.LoadBeobachtung(Fischkataster.GUID_Daten_Selected(), True) = True Then
                            _Daten_Details.RefreshGrid(True, True, True, True, True, True, True, True)
                        End If
                    End If
                End If
            End If
        End Set

    End Property

    ''' <summary>
    ''' GUID des in der ctlFischkataster anzeigte Ortes
    ''' </summary>
    ''' <returns>GUID</returns>
    Public ReadOnly Property GUID_Ort As String
        Get
            Return Fischkataster.GUID_Ort
        End Get
    End Property

    ''' <summary>
    ''' AddBeobachtung reads this to set IsWriteProtected on both edit forms.
    ''' </summary>
    Public ReadOnly Property CanEdit As Boolean
        Get
            Return Fischkataster.CanEdit

        End Get
    End Property

    ''' <summary>
    ''' Ist das Steuerelement schreibgeschutzt?
    ''' </summary>
    ''' <returns>True/False</returns>
    Public Property IsWriteProtected As Boolean
        Set(value As Boolean)
            ' Writes to the inner control and to the details panel when it exists, so both sides
            ' share the same write protection. Reads come only from the inner control.
            Fischkataster.IsWriteProtected = value

            If _Daten_Details IsNot Nothing Then
                _Daten_Details.IsWriteProtected = value
            End If

        End Set
        Get
            Return Fischkataster.IsWriteProtected
        End Get
    End Property

    Public Property IsPreserveOrt As Boolean
        Set(value As Boolean)
            Fischkataster.IsPreserveOrt = value
        End Set
        Get
            Return Fischkataster.IsPreserveOrt
        End Get
    End Property

    ''' <summary>
    ''' Order matters in this setter: the inner control gets the application before InitControl
    ''' runs. RefreshDesign then reads registry settings and creates the details panel through this
    ''' same Application.
    ''' </summary>
    Public Property Application As clsApplication
        Set(value As clsApplication)
            _App = value

            Fischkataster.Application = _App
            InitControl()

        End Set
        Get
            Return _App
        End Get
    End Property

    Public ReadOnly Property Aufnahme_IsNew As Boolean
        Get
            Return Fischkataster.Aufnahme_IsNew()
        End Get
    End Property

    ''' <summary>
    ''' Returns True when there is no details panel, so callers treat "nothing to store" as success.
    ''' Otherwise it returns the result of the panel's own store call.
    ''' </summary>
    Public Function AdditionalFields_Store() As Boolean
        If _Daten_Details Is Nothing Then
            Return True
        Else
            Return _Daten_Details.AdditionalFields_Store(True, "")
        End If
    End Function

    Public Sub Daten_Details_RefreshDesign()
        If _Daten_Details Is Nothing Then
            Exit Sub
        End If

        _Daten_Details.RefreshDesign()
    End Sub

    Public Sub AdditionalFields_RefreshDesign()
        If _Daten_Details Is Nothing Then
            Exit Sub
        End If

        _Daten_Details.AdditionalFields_RefreshDesign()
    End Sub

    ''' <summary>
    ''' Creates the details panel the first time Zusatzfelder are wanted, shows or hides the right
    ''' panel, and restores the splitter position. Turning Zusatzfelder off only hides Panel2, and
    ''' the panel object is kept for later reuse.
    ''' </summary>
    Public Sub RefreshDesign()
        Dim bIsNewControl As Boolean

        If IsShowZusatzfelder = True Then
            If _Daten_Details Is Nothing Then
                ' The wait bar is raised only when a new panel is created. bIsNewControl makes
                ' sure that CloseWaitBar is sent exactly when ShowWaitBar was.
                RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")

                bIsNewControl = True

                _Daten_Details = New UserControls.DevEx.Daten_Details()
                ' RegistryType must be set before Application is assigned, because the panel may
                ' read its stored settings as soon as it receives the application.
                _Daten_Details.RegistryType = "Fischkataster"
                _Daten_Details.Application = Application
                SplitterMain.Panel2.Controls.Add(_Daten_Details)
                _Daten_Details.Dock = DockStyle.Fill

                _Daten_Details.RefreshDesign()
            End If

            SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both
        Else
            SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        End If

        If Me.Application IsNot Nothing Then
            ' The stored distance is in 96-DPI logical units and is converted for the current
            ' screen. For example, "350" on a 144-DPI display becomes 525 pixels. A non-numeric
            ' value falls back to cBreiteZusatzfelder.
            Dim sSplitterDistance As String = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "SplitterDistance", cBreiteZusatzfelder)
            If sSplitterDistance.IsNumber = True Then
                Me.SplitterMain.SplitterPosition = Me.LogicalToDeviceUnits(CInt(sSplitterDistance))
            Else
                Me.SplitterMain.SplitterPosition = Me.LogicalToDeviceUnits(cBreiteZusatzfelder)
            End If
        End If

        If bIsNewControl = True Then
            RaiseEvent CloseWaitBar()
        End If
    End Sub

    ''' <summary>
    ''' Called from the Application setter. _IsInit is kept False while RefreshDesign moves the
    ''' splitter, so SplitterMain_SplitterPositionChanged does not write that programmatic position
    ''' back.
    ''' </summary>
    Private Sub InitControl()
        _IsInit = False

        RefreshDesign()

        _EditOrt = Nothing

        _IsInit = True
    End Sub

    Public Function Cancel() As Boolean
        Return Fischkataster.Cancel()
    End Function

    ''' <summary>
    ''' Delegates saving to the inner control and, only on success, reloads the details panel
    ''' because the stored record may have changed. On failure the inner control's message is
    ''' returned in sErrorMsg and the panel is left untouched.
    ''' </summary>
    Public Function Store(ReloadData As Boolean, Optional ByRef sErrorMsg As String = "") As Boolean
        If Fischkataster.Store(ReloadData, sErrorMsg) = True Then

            DetailsNachladen()

            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reloads the details panel for the inner control's current selection. It does nothing when
    ''' Zusatzfelder are off or the panel is missing or already disposed.
    ''' </summary>
    Private Sub DetailsNachladen()
        If IsShowZusatzfelder = False Then Exit Sub

        If _Daten_Details Is Nothing Then Exit Sub

        If _Daten_Details.IsDisposed = True Then Exit Sub

        If _Daten_Details.LoadBeobachtung(Fischkataster.GUID_Daten_Selected, True) = True Then
            _Daten_Details.RefreshGrid(True, True, True, True, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' With IsPreserveOrt on, the current place GUID is passed along so navigation keeps that
    ''' place. Otherwise an empty string is passed.
    ''' </summary>
    Public Function Navigate(ByVal Direction As clsEnums.eNavigation) As Boolean
        Dim GUID_Ort As String = ""

        If Fischkataster.IsPreserveOrt = True Then GUID_Ort = Fischkataster.GUID_Ort

        Return Fischkataster.Navigate(Direction, GUID_Ort)
    End Function

    ''' <summary>
    ''' Does nothing when there is no database connection.
    ''' </summary>
    Public Sub AddNewAufnahme()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Fischkataster.AddNewAufnahme()

    End Sub

    ''' <summary>
    ''' Shows a list of all Fangprotokolle, meaning tblAufnahme rows of the Aufnahmetyp given in the
    ''' WHERE clause, together with place, observer and the number of tblDaten rows grouped under
    ''' them. It returns the chosen GUID in standard format, or "" on cancel, when nothing is
    ''' selected, or when the selection is an empty GUID.
    ''' </summary>
    Private Function SearchAufnahmeInt() As String
        Dim str As New Text.StringBuilder
        Dim BracketOpen As String = ""
        Dim BracketClose As String = ""
        Dim GUID_Aufnahme As String

        ' Access requires parentheses around chained joins. For Access the statement becomes "FROM
        ' (tblAufnahme LEFT OUTER JOIN tblGeometrie ON …) LEFT OUTER JOIN tblBeobachter …"; other
        ' DBMS get no brackets.
        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Access
                BracketOpen = "("
                BracketClose = ")"
        End Select

        str.Append("SELECT tblAufnahme.GUID_Aufnahme AS GUID_Aufnahme, tblAufnahme.Datum AS Datum, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblAufnahme.Abschnitt AS Abschnitt, tblBeobachter.Beobachter AS Beobachter, tblAufnahme.WeitereBeobachter AS WeitereBeobachter, tblAufnahme.Aktenzeichen AS Aktenzeichen, tblAufnahme.Bemerkung AS Bemerkung, ")
        ' The correlated subquery counts the observations whose GUID_Group equals the Aufnahme
        ' GUID. The list can then show empty Fangprotokolle with a count of 0.
        str.Append("(SELECT COUNT(*) FROM tblDaten WHERE tblDaten.GUID_Group=tblAufnahme.GUID_Aufnahme) AS Anzahl_Beobachtungen ")
        str.Append("FROM " & BracketOpen & "tblAufnahme ")
        str.Append("LEFT OUTER JOIN tblGeometrie ON tblAufnahme.GUID_Ort=tblGeometrie.GUID_Ort ")
        str.Append(BracketClose & "LEFT OUTER JOIN tblBeobachter ON tblAufnahme.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
        str.Append("WHERE tblAufnahme.ID_Aufnahmetyp=" & 24)

        ' This second check looks at the DBMS of the actual connection rather than the configured
        ' one, and rewrites the join keywords to the LEFT JOIN form for Access.
        If Application.Database.OLEDBConnection IsNot Nothing Then
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Access
                    str.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            End Select
        End If

        If _SearchDataTable IsNot Nothing Then
            Call _SearchDataTable.Dispose()
        End If
        _SearchDataTable = Nothing

        ' Only the first table of the returned DataSet is used. The previous table was released
        ' above, so only one search result is held at a time.
        _SearchDataTable = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, str.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)

        Using fSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
            _App.NetObjects.Functions.SetStyle_ListSearch(fSearch, _App)

            With fSearch
                ' The GUID column is excluded from text search and hidden, yet it is still the
                ' IndexColumn. SelectedValues therefore yields Aufnahme GUIDs.
                .ExcludeSearchColumns.Clear()
                .ExcludeSearchColumns.Add("GUID_Aufnahme")

                .Datatable = _SearchDataTable
                .IndexColumn = "GUID_Aufnahme"
                .Text = "Fangprotokoll suchen"
                .HeaderTitle = "Verfügbare Fangprotokolle"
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

            ' Any result other than OK, and an OK with no row selected, both end the function with
            ' "". The Using block then still disposes the list form.
            If fSearch.ShowDialog = DialogResult.OK Then
                If fSearch.SelectedValues.Count = 0 Then
                    Return ""
                Else
                    GUID_Aufnahme = fSearch.SelectedValues(0).ToString
                End If
            Else
                Return ""
            End If
        End Using

        If clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) = True Then
            Return ""
        Else
            Return clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme)
        End If
    End Function

    ''' <summary>
    ''' Opens the Fangprotokoll picked in the search list. When the group has at least one tblDaten
    ''' row, the first row returned by ExecuteScalar is loaded as an observation. An empty group is
    ''' loaded as an Aufnahme instead.
    ''' </summary>
    Public Sub SearchAufnahme()
        Dim GUID_Aufnahme As String = SearchAufnahmeInt()
        If clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) = True Then Exit Sub

        ' NZ turns a database null into "", so an empty group produces an empty GUID and takes the
        ' LoadAufnahme branch.
        Dim GUID_Daten As String = clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString

        If clsGlobalFunctions.GUID_Empty(GUID_Daten) = True Then
            LoadAufnahme(GUID_Aufnahme)
        Else
            LoadBeobachtung(GUID_Daten)
        End If

    End Sub

    ''' <summary>
    ''' Reloads the data first and then the list, so the list is built from fresh data. ReloadCombos
    ''' is passed through to the inner control.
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

    Private Sub Fischkataster_IsWriteProtectedChanged() Handles Fischkataster.IsWriteProtectedChanged
        RaiseEvent IsWriteProtectedChanged()
    End Sub

    Private Sub Fischkataster_IsPreserveOrtChanged() Handles Fischkataster.IsPreserveOrtChanged
        RaiseEvent IsPreserveOrtChanged()
    End Sub

    ''' <summary>
    ''' Runs once per restart. The timer stops itself first, then loads the current selection into
    ''' the details panel. If the panel does not exist, the null-conditional call yields Nothing and
    ''' the If treats it as False, so nothing happens.
    ''' </summary>
    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        With _Timer
            .Enabled = False
            .Stop()
        End With

        If _Daten_Details?.LoadBeobachtung(Fischkataster.GUID_Daten_Selected(), True) = True Then
            _Daten_Details?.RefreshGrid(True, True, True, True, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Only docking to Fill triggers a re-layout of the details panel. Other dock styles are
    ''' ignored.
    ''' </summary>
    Private Sub ctlFischkataster_DockChanged(sender As Object, e As EventArgs) Handles Me.DockChanged
        Select Case Me.Dock
            Case DockStyle.Fill
                _Daten_Details?.RefreshDesign()
        End Select
    End Sub

#Region "Zusatzfelder"
    ''' <summary>
    ''' The three handlers in this region only relay the details panel's events to the host under
    ''' the same names.
    ''' </summary>
    Private Sub Daten_Details_SplitterMoved() Handles _Daten_Details.SplitterMoved
        RaiseEvent SplitterMoved()
    End Sub

    Private Sub Daten_Details_IsShowPropertiesChanged() Handles _Daten_Details.IsShowPropertiesChanged
        RaiseEvent IsShowPropertiesChanged()
    End Sub

    Private Sub _Daten_Details_VisibleFieldsChanged() Handles _Daten_Details.VisibleFieldsChanged
        RaiseEvent VisibleFieldsChanged()
    End Sub
#End Region

    ''' <summary>
    ''' Persists the splitter position only after initialisation and only while both panels are
    ''' visible, so hiding Panel2 does not overwrite the saved width. The device pixels are
    ''' converted back to 96-DPI units; for example, 525 px at 144 DPI gives 525 * 96 / 144 = 350,
    ''' rounded to an Integer.
    ''' </summary>
    Private Sub SplitterMain_SplitterPositionChanged(sender As Object, e As EventArgs) Handles SplitterMain.SplitterPositionChanged
        If _IsInit = False Then Exit Sub
        If Me.Application Is Nothing Then Exit Sub

        If SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both Then
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "SplitterDistance", CType((SplitterMain.SplitterPosition * 96) / Me.DeviceDpi, Integer).ToString)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick exactly one place from the shared search form and hands it to the inner
    ''' control. Cancel, or a selection count other than one, leaves the place unchanged. DoEvents
    ''' is called so the wait cursor is painted before the dialog opens and is reset after it
    ''' closes.
    ''' </summary>
    Public Sub SearchOrt()
        Dim GUID_Ort As String = ""

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        With SearchOrte
            If .ShowDialog = DialogResult.OK Then
                If .Selected_GUIDs_Ort.Count = 1 Then
                    GUID_Ort = .Selected_GUIDs_Ort(0).ToString
                End If
            End If
        End With

        ' GUID_Ort is still "" when nothing usable was chosen, so Set_GUID_Ort runs only for a
        ' real selection.
        If GUID_Ort.Trim <> "" Then
            Call Fischkataster.Set_GUID_Ort(GUID_Ort)
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Requires the inner control to have a place object, and returns without doing anything
    ''' otherwise. The edit form is created once and reused. With an empty GUID it edits the inner
    ''' control's current place object; otherwise it loads the place by GUID.
    ''' </summary>
    Public Sub EditOrt(Optional GUID_Ort As String = "")
        If Fischkataster.Ort Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(Application)
        End If

        With _EditOrt
            If clsGlobalFunctions.GUID_Empty(GUID_Ort) = True Then
                .Ort = Fischkataster.Ort
            Else
                .GUID_Ort = GUID_Ort
            End If

            ' Only an OK result reloads the place data in the inner control and refreshes the
            ' details panel. Cancel leaves both as they were.
            If .ShowDialog() = DialogResult.OK Then
                Fischkataster.ReloadData_Ort()

                DetailsNachladen()
            End If

        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Opens the shared map for placing or moving the find point. Layers 4, 2, 3 and the find-point
    ''' layer are cleared first because the map keeps geometries from earlier callers. Coordinates
    ''' (0, 0) are treated as "no point" and are not drawn. 4326 is the EPSG code of WGS 84, which
    ''' matches the xWGS84 and yWGS84 inputs.
    ''' </summary>
    Public Sub EditInMap(ByVal xWGS84 As Double, ByVal yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean)
        Dim Geometrie As NetTopologySuite.Geometries.Geometry
        Dim pMap As clsMap

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        pMap = Me.Map
        With pMap
            .AllowEdit = CanEdit
            .MapControlModus = clsMap.eMapControlModus.cfFundpunkte

            .ClearGeometries(4)
            .ClearGeometries(2)
            .ClearGeometries(3)
            .ClearGeometries(clsMap.eGeometrieTypes.pFundpunkt)

            If xWGS84 <> 0 Or yWGS84 <> 0 Then
                .SetFundpunkt(xWGS84, yWGS84, 4326)
            End If

            If clsGlobalFunctions.GUID_Empty(GUID_Ort) = False Then
                Geometrie = Application.NetObjects.Functions.GetGeometryFromGUID_Ort(Application.Database, GUID_Ort)

                ' Adds the place geometry for orientation, using the style arguments 30, True and
                ' False as given.
                .AddGeometrie(Geometrie, 30, True, False)
            End If

            ' This map's ShowDialog returns a Boolean. Only True copies the map's find point back
            ' into the inner control; any other result leaves the coordinates unchanged.
            If .ShowDialog(Me.Application.System.MainWindow) = True Then
                Fischkataster.Set_Koordinate(.Fundpunkt_X, .Fundpunkt_Y)
            End If
        End With

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the shared map read-only. It clears the same layers as EditInMap, then draws the given
    ''' place's own find point and outline, and finally adds the current record's find point as a
    ''' separate orange geometry so it stands apart from the place point.
    ''' </summary>
    Public Sub ShowInMap(Optional GUID_Ort As String = "")
        Dim Geometrie As NetTopologySuite.Geometries.Geometry
        Dim FP As NetTopologySuite.Geometries.Coordinate
        Dim pMap As clsMap

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        pMap = Me.Map
        With pMap
            .AllowEdit = False
            .MapControlModus = clsMap.eMapControlModus.cfFundpunkte

            .ClearGeometries(4)
            .ClearGeometries(2)
            .ClearGeometries(3)
            .ClearGeometries(clsMap.eGeometrieTypes.pFundpunkt)

            If clsGlobalFunctions.GUID_Empty(GUID_Ort) = False Then
                FP = Application.NetObjects.Functions.GetFundpunktFromGUID_Ort(Application, GUID_Ort)
                Geometrie = Application.NetObjects.Functions.GetGeometryFromGUID_Ort(Application.Database, GUID_Ort)

                ' A place point of (0, 0) counts as missing and is skipped, and the outline is
                ' added only when a geometry was found.
                If FP.X <> 0 Or FP.Y <> 0 Then
                    .SetFundpunkt(FP.X, FP.Y, 4326)
                End If

                If Geometrie IsNot Nothing Then
                    .AddGeometrie(Geometrie, 30, True, False)
                End If

            End If

            ' Draws the record's point only when at least one of its coordinates is non-zero,
            ' following the same (0, 0) rule.
            If Fischkataster.Fundpunkt.X <> 0 Or Fischkataster.Fundpunkt.Y <> 0 Then
                Call .AddGeometrie(Fischkataster.Fundpunkt.X, Fischkataster.Fundpunkt.Y, 4326, Color.Orange, Color.Orange, 2, 0, True)
            End If

            .ShowDialog(Me.Application.System.MainWindow)
        End With

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Ruft das Formular zur Sichtbarkeit der Spalten auf.
    ''' </summary>
    Public Sub ShowColumnSelector()

        Fischkataster.ShowColumnSelector()

    End Sub

#Region "Fischkataster-Events"

    ''' <summary>
    ''' The inner control asks for a place edit, and this forwards the requested GUID to EditOrt.
    ''' </summary>
    Private Sub Fischkataster_EditOrt(GUID_Ort As String) Handles Fischkataster.EditOrt
        EditOrt(GUID_Ort)
    End Sub

    ''' <summary>
    ''' Opens the shared species search locked to the given category, with single selection and no
    ''' dummy, negative or not-mapped entries. It returns 0 on cancel. The chosen id, or 0, is then
    ''' passed through CheckSelectedArt, and whatever that returns is what the caller receives.
    ''' </summary>
    Private Function SearchArt(ID_Kategorie As clsEnums.eKategorie) As Integer
        Dim ID_Art As Integer = 0
        Dim fSearch As UserControls.DevEx.frmSearchArt

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' The form is created only if Application.Objects does not hold one yet. The GetObject
        ' call below then fetches the instance in both cases.
        If _App.Objects.Exists(clsApplication_Objects.eObjects.pSearchArt) = False Then
            fSearch = New UserControls.DevEx.frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.pSearchArt, fSearch)
        End If

        fSearch = _App.Objects.GetObject(clsApplication_Objects.eObjects.pSearchArt)

        ' All settings are reapplied on every call because other callers share the same form
        ' instance. RefreshForm is called after configuration so that the form reflects these
        ' settings before it is shown.
        With fSearch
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

            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
                ID_Art = .Selected_ID_Art
            End If
        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        Dim ID_Art_Aktuell As Integer

        ID_Art_Aktuell = _App.NetObjects.Functions.CheckSelectedArt(_App, ID_Art)
        If ID_Art_Aktuell <> ID_Art Then
            ID_Art = ID_Art_Aktuell
        End If

        Return ID_Art
    End Function

    ''' <summary>
    ''' Adds an entry to the current Aufnahme after a species search restricted to ID_Kategorie. A
    ''' species id of 0 ends the method. Negative-record and not-mapped entries are written directly
    ''' as tblDaten rows, while by-catch and regular observations go through their edit dialogs. The
    ''' wait cursor is reset on every exit path.
    ''' </summary>
    Private Sub Fischkataster_AddBeobachtung(ByVal IsNegativNachweis As Boolean, ByVal IsNichtKartiert As Boolean, ByVal IsBeifang As Boolean, ByVal ID_Kategorie As clsEnums.eKategorie) Handles Fischkataster.AddBeobachtung
        Fischkataster.SetWaitCursor(True)

        Dim ID_Art As Integer

        ID_Art = SearchArt(ID_Kategorie)
        If ID_Art = 0 Then
            Fischkataster.SetWaitCursor(False)
            Exit Sub
        End If

        Dim GUID_Daten As String, B As clsBeobachtung

        If IsNegativNachweis = True Then
            ' Looks for an existing negative-record row for this species in the current Aufnahme:
            ' it must have the fixed ID_Art shown, carry the chosen species in
            ' ID_Art_Negativnachweis, and belong to one of the two add-in types. NZ yields "" when
            ' there is none, and that GUID is passed to clsBeobachtung.
            GUID_Daten = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & 10000002 & " AND ID_Art_Negativnachweis=" & ID_Art & " AND GUID_Group=" & clsGlobalFunctions.FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn IN (" & eAddInType.cfZoodat & "," & eAddInType.cfZoodat_Beifang & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString

            B = New clsBeobachtung(Application, GUID_Daten)
            With B
                ' Both this branch and the not-mapped branch mark the row as by-catch. Observer,
                ' date, place, find point and place name are copied from the current Aufnahme, and
                ' the count and mass fields are cleared.
                .ID_AddIn = eAddInType.cfZoodat_Beifang
                .GUID_Group = Fischkataster.GUID_Aufnahme
                .GUID_Beobachter = Fischkataster.Aufnahme.GUID_Beobachter
                .Datum = Fischkataster.Aufnahme.Datum

                .Set_GUID_Ort(Fischkataster.Aufnahme.GUID_Ort, True)
                .SetNewFundpunkt(Fischkataster.Aufnahme.xWGS84, Fischkataster.Aufnahme.yWGS84, clsEnums.eToleranz.cfToleranz01m)

                .Set_Negativnachweis(ID_Kategorie, ID_Art)

                .Ortsbezeichnung = Fischkataster.Aufnahme.Ort.Ortsbezeichnung
                .GenauigkeitAnzahl = eGenauigkeit_Anzahl.cfAnzahl01
                .ID_Einheit = 0
                .AnzahlMin = Nothing
                .Masse_kg_gesamt = Nothing

                Call .Store(True)

            End With

            Fischkataster.RefreshList(True)

            Fischkataster.SetWaitCursor(False)

        Else
            If IsNichtKartiert = True Then
                ' Works like the negative-record lookup, but uses the fixed not-mapped ID_Art and
                ' the ID_Art_NichtKartiert column.
                GUID_Daten = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & 10000012 & " AND ID_Art_NichtKartiert=" & ID_Art & " AND GUID_Group=" & clsGlobalFunctions.FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn IN (" & eAddInType.cfZoodat & "," & eAddInType.cfZoodat_Beifang & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString

                B = New clsBeobachtung(Application, GUID_Daten)
                With B
                    .ID_AddIn = eAddInType.cfZoodat_Beifang
                    .GUID_Group = Fischkataster.GUID_Aufnahme
                    .GUID_Beobachter = Fischkataster.Aufnahme.GUID_Beobachter
                    .Datum = Fischkataster.Aufnahme.Datum

                    .Set_GUID_Ort(Fischkataster.Aufnahme.GUID_Ort, True)
                    .SetNewFundpunkt(Fischkataster.Aufnahme.xWGS84, Fischkataster.Aufnahme.yWGS84, clsEnums.eToleranz.cfToleranz01m)

                    .Set_NichtKartiert(ID_Kategorie, ID_Art)

                    .Ortsbezeichnung = Fischkataster.Aufnahme.Ort.Ortsbezeichnung
                    .GenauigkeitAnzahl = eGenauigkeit_Anzahl.cfAnzahl01
                    .ID_Einheit = 0
                    .AnzahlMin = Nothing
                    .Masse_kg_gesamt = Nothing

                    Call .Store(True)

                End With

                Fischkataster.RefreshList(True)

                Fischkataster.SetWaitCursor(False)
            Else

                If IsBeifang = True Then
                    ' An existing by-catch row for the same species in this Aufnahme is passed to
                    ' the form, so the form can open that row. When there is none, NZ gives "" and
                    ' the form receives an empty GUID together with the species.
                    GUID_Daten = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & ID_Art & " AND GUID_Group=" & clsGlobalFunctions.FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn = " & eAddInType.cfZoodat_Beifang, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString

                    With Me.EditBeobachtungBeifang
                        .IsWriteProtected = Not CanEdit
                        .Aufnahme = Fischkataster.Aufnahme
                        .SetData(GUID_Daten, ID_Art)
                        .RefreshForm(False)
                    End With

                    ' Cancelling either dialog skips the list refresh. Only an OK result reaches
                    ' RefreshList below.
                    If Me.EditBeobachtungBeifang.ShowDialog() <> DialogResult.OK Then
                        Fischkataster.SetWaitCursor(False)
                        Exit Sub
                    End If

                Else

                    With Me.EditBeobachtung
                        .IsWriteProtected = Not CanEdit
                        .Aufnahme = Fischkataster.Aufnahme
                        ' The regular form receives only the species id, with no existing row
                        ' looked up first.
                        .SetData(ID_Art)
                        .RefreshForm(False)
                    End With

                    If Me.EditBeobachtung.ShowDialog() <> DialogResult.OK Then
                        Fischkataster.SetWaitCursor(False)
                        Exit Sub
                    End If

                End If

                Fischkataster.RefreshList(True)

                Fischkataster.SetWaitCursor(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the edit form that matches the row's add-in type. Rows without a species, and rows
    ''' whose species is a negative or not-mapped marker, are ignored before the wait cursor is set,
    ''' so those exits need no reset. Add-in types other than the two handled ones show no dialog
    ''' but still refresh the list.
    ''' </summary>
    Private Sub Fischkataster_EditBeobachtung(ByVal GUID_Daten As String, ByVal CanEdit As Boolean) Handles Fischkataster.EditBeobachtung
        Dim ID_Art As Integer

        ID_Art = clsGlobalFunctions.NZ(Application.Database.DLookup("ID_Art", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0)
        If ID_Art = 0 Then Exit Sub

        If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) = True Then Exit Sub
        If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) = True Then Exit Sub

        Fischkataster.SetWaitCursor(True)

        ' ID_AddIn is read in a separate lookup and converted to eAddInType. A null value becomes
        ' 0 and matches neither Case.
        Select Case CType(clsGlobalFunctions.NZ(Application.Database.DLookup("ID_AddIn", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0), clsEnums.eAddInType)
            Case clsEnums.eAddInType.cfZoodat_Beifang
                With Me.EditBeobachtungBeifang
                    .IsWriteProtected = Not CanEdit
                    .Aufnahme = Fischkataster.Aufnahme
                    .SetData(GUID_Daten, ID_Art)
                    .RefreshForm(False)
                End With

                If Me.EditBeobachtungBeifang.ShowDialog <> DialogResult.OK Then
                    Fischkataster.SetWaitCursor(False)
                    Exit Sub
                End If

            Case clsEnums.eAddInType.cfZoodat
                With Me.EditBeobachtung
                    .IsWriteProtected = Not CanEdit
                    .Aufnahme = Fischkataster.Aufnahme
                    .SetData(GUID_Daten)
                    .RefreshForm(False)
                End With

                If Me.EditBeobachtung.ShowDialog <> DialogResult.OK Then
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
    ''' Releases the cached dialogs and the last search table, then the inner control and the base
    ''' control. Fields are set to Nothing so that a second call does not dispose them again.
    ''' </summary>
    Public Overloads Sub Dispose()
        If _EditBeobachtung IsNot Nothing Then _EditBeobachtung.Dispose()
        _EditBeobachtung = Nothing

        If _EditBeobachtungBeifang IsNot Nothing Then _EditBeobachtungBeifang.Dispose()
        _EditBeobachtungBeifang = Nothing

        If _EditOrt IsNot Nothing Then _EditOrt.Dispose()
        _EditOrt = Nothing

        ' This table comes from the last SearchAufnahmeInt call and may be Nothing if no search
        ' was run.
        If _SearchDataTable IsNot Nothing Then _SearchDataTable.Dispose()
        _SearchDataTable = Nothing

        Fischkataster.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Relays the event first. With Zusatzfelder on, it then restarts the 300 ms timer on every
    ''' change, so fast selection changes, such as scrolling with arrow keys, load the details panel
    ''' only once, 300 ms after the last change.
    ''' </summary>
    Private Sub Fischkataster_SelectionChanged() Handles Fischkataster.SelectionChanged
        RaiseEvent SelectionChanged()

        If IsShowZusatzfelder = True Then
            With _Timer
                .Stop()
                .Enabled = False
                .Interval = 300
                .Enabled = True
                .Start()
            End With
        End If
    End Sub

    Private Sub Fischkataster_ShowDatensatz(ByVal GUID_Daten As String) Handles Fischkataster.ShowDatensatz
        RaiseEvent ShowDatensatz(GUID_Daten)
    End Sub

    Private Sub Fischkataster_ShowInMap(GUID_Ort As String) Handles Fischkataster.ShowInMap
        ShowInMap(GUID_Ort)
    End Sub

    Private Sub Fischkataster_EditInMap(ByVal xWGS84 As Double, ByVal yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean) Handles Fischkataster.EditInMap
        EditInMap(xWGS84, yWGS84, GUID_Ort, CanEdit)
    End Sub

    ''' <summary>
    ''' Switches the lock on or off for every tblDaten row of the current Aufnahme. It requires a
    ''' non-empty group GUID, the lock feature being enabled, and the user holding the lock right.
    ''' True opens the lock dialog prefilled with all row GUIDs; False asks for confirmation and
    ''' then deletes the lock item of each row.
    ''' </summary>
    Private Sub Fischkataster_SetNewLockStatus(ByVal NewStatus As Boolean) Handles Fischkataster.SetNewLockStatus
        Dim GUIDs_Daten As List(Of String)

        If Fischkataster.GUID_Aufnahme.Trim = "" Then Exit Sub
        If clsGlobalFunctions.GUID_Empty(Fischkataster.GUID_Aufnahme) = True Then Exit Sub
        If _App.UserRights.AllowLockItems = False Then Exit Sub
        If _App.User.HasRights(clsEnums.eUserRights.cfLockItems, "", "", "") = False Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' The row GUIDs are collected once, before either branch, so both branches act on the same
        ' set of rows.
        GUIDs_Daten = _App.NetObjects.Functions.GetGUID_Daten_From_GUID_Group(_App, Fischkataster.GUID_Aufnahme)

        If NewStatus = True Then
            Using fLockStatus As New frmEditLockStatus()
                With fLockStatus
                    .Application = _App
                    .ID_Entity = clsEnums.eLockEntity.cfBeobachtung

                    .GUIDs_Clear()

                    For Each GUID_Daten As String In GUIDs_Daten
                        .GUID_Add(GUID_Daten)
                    Next

                    ' Cancelling the dialog, or answering anything but Yes below, resets the wait
                    ' cursor and leaves without refreshing.
                    If .ShowDialog <> DialogResult.OK Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        System.Windows.Forms.Application.DoEvents()
                        Exit Sub
                    End If

                End With
            End Using
        Else
            If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Änderungsschutz ausschalten?", "Möchten Sie den Änderungsschutz für diese Gruppe wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If

            For Each GUID_Daten As String In GUIDs_Daten
                _App.NetObjects.LockItems.Item_Delete(GUID_Daten)
            Next

        End If

        ' Both data and list are reloaded so the list shows the new lock state.
        Fischkataster.RefreshData(False)
        Fischkataster.RefreshList(True)

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Changes the species of an observation. The current species, add-in type and category are
    ''' read from tblDaten, and the search is restricted to that category. Cancelling, or choosing
    ''' the same species, ends the method.
    ''' </summary>
    Private Sub Fischkataster_EditArt(GUID_Daten As String) Handles Fischkataster.EditArt
        Dim GUID_Daten_Times As String = "", ID_Art_Aktuell As Integer, ID_Art As Integer = 0, ID_Kategorie As eKategorie, ID_AddIn As eAddInType
        Dim B As clsBeobachtung

        ID_Art_Aktuell = clsGlobalFunctions.NZ(Application.Database.DLookup("ID_Art", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0)
        If ID_Art_Aktuell = 0 Then Exit Sub

        If _App.NetObjects.Functions.IsNegativNachweis(ID_Art_Aktuell) = True Then Exit Sub
        If _App.NetObjects.Functions.IsNichtKartiert(ID_Art_Aktuell) = True Then Exit Sub

        Fischkataster.SetWaitCursor(True)

        ID_AddIn = clsGlobalFunctions.NZ(Application.Database.DLookup("ID_AddIn", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0)
        ID_Kategorie = clsGlobalFunctions.NZ(Application.Database.DLookup("ID_Kategorie", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0)

        ID_Art = SearchArt(ID_Kategorie)
        If ID_Art = 0 Or ID_Art_Aktuell = ID_Art Then
            Fischkataster.SetWaitCursor(False)
            Exit Sub
        End If

        Select Case ID_AddIn
            Case clsEnums.eAddInType.cfZoodat
                ' For regular rows, a species that already has a regular row in this Aufnahme is
                ' refused with a warning, so at most one regular row per species and Aufnahme is
                ' produced here.
                If Application.Database.DCount("*", "tblDaten", "ID_Art=" & ID_Art & " AND GUID_Group=" & clsGlobalFunctions.FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & clsEnums.eAddInType.cfZoodat) > 0 Then
                    Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung bereits vorhanden", "Es ist bereits eine Beobachtung für diese Art vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Fischkataster.SetWaitCursor(False)
                    Exit Sub
                End If

                ' A regular species can have two rows in the Aufnahme, one with ID_Einheit 9 and
                ' one without, and both are looked up so they change species together. For any
                ' other add-in type this Case is skipped: GUID_Daten keeps the passed row,
                ' GUID_Daten_Times stays "", and only that row is updated.
                GUID_Daten = clsGlobalFunctions.NZ(Application.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & ID_Art_Aktuell & " AND ID_Einheit <> 9 AND GUID_Group=" & clsGlobalFunctions.FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & clsEnums.eAddInType.cfZoodat), "").ToString
                GUID_Daten_Times = clsGlobalFunctions.NZ(Application.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & ID_Art_Aktuell & " AND ID_Einheit=9 AND GUID_Group=" & clsGlobalFunctions.FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & clsEnums.eAddInType.cfZoodat), "").ToString

        End Select

        ' Each non-empty GUID is loaded, given the new species, and stored. An empty GUID is
        ' simply skipped.
        If clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
            B = New clsBeobachtung(Application, GUID_Daten)
            B.ID_Art = ID_Art
            B.Store(True)
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Daten_Times) = False Then
            B = New clsBeobachtung(Application, GUID_Daten_Times)
            B.ID_Art = ID_Art
            B.Store(True)
        End If

        Fischkataster.RefreshData(False)
        Fischkataster.RefreshList(True)

        Fischkataster.SetWaitCursor(False)

    End Sub

    ''' <summary>
    ''' Moves an observation to another Fangprotokoll chosen in the search list. The same guards as
    ''' EditArt apply. Choosing nothing, or the current Aufnahme, ends the method. Regular rows are
    ''' refused when the target already holds a regular row for this species.
    ''' </summary>
    Private Sub Fischkataster_EditAufnahme(GUID_Daten As String) Handles Fischkataster.EditAufnahme
        Dim ID_Art_Aktuell As Integer
        Dim ID_AddIn As eAddInType
        Dim GUID_Aufnahme As String
        Dim GUID_Daten_Times As String = ""
        Dim B As clsBeobachtung, A As clsAufnahme
        Dim ID_Toleranz As Integer = 0
        Dim ID_Nachweistyp As Integer = 0
        Dim ID_Herausgabegenauigkeit As Integer = 0
        Dim ID_Verwendung As Integer = 0
        Dim GUID_Herkunft As String = ""
        Dim Is_DatenOk As Boolean = False

        ID_Art_Aktuell = clsGlobalFunctions.NZ(Application.Database.DLookup("ID_Art", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0)
        If ID_Art_Aktuell = 0 Then Exit Sub

        If _App.NetObjects.Functions.IsNegativNachweis(ID_Art_Aktuell) = True Then Exit Sub
        If _App.NetObjects.Functions.IsNichtKartiert(ID_Art_Aktuell) = True Then Exit Sub

        Fischkataster.SetWaitCursor(True)

        ID_AddIn = clsGlobalFunctions.NZ(Application.Database.DLookup("ID_AddIn", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True)), 0)

        GUID_Aufnahme = SearchAufnahmeInt()
        If clsGlobalFunctions.GUID_Empty(GUID_Aufnahme) = True OrElse clsGlobalFunctions.GUID_Equal(GUID_Aufnahme, Fischkataster.GUID_Aufnahme) = True Then
            Fischkataster.SetWaitCursor(False)
            Exit Sub
        End If

        Select Case ID_AddIn
            Case clsEnums.eAddInType.cfZoodat
                If Application.Database.DCount("*", "tblDaten", "ID_Art=" & ID_Art_Aktuell & " AND GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & clsEnums.eAddInType.cfZoodat) > 0 Then
                    Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung bereits vorhanden", "Es ist bereits eine Beobachtung für diese Art in dem ausgewählten Fangprotokoll vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Fischkataster.SetWaitCursor(False)
                    Exit Sub
                End If

                ' As in EditArt, a regular species' pair of rows (with and without ID_Einheit 9)
                ' is located in the current Aufnahme so that both move. Other add-in types move
                ' only the passed row.
                GUID_Daten = clsGlobalFunctions.NZ(Application.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & ID_Art_Aktuell & " AND ID_Einheit <> 9 AND GUID_Group=" & clsGlobalFunctions.FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & clsEnums.eAddInType.cfZoodat), "").ToString
                GUID_Daten_Times = clsGlobalFunctions.NZ(Application.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & ID_Art_Aktuell & " AND ID_Einheit=9 AND GUID_Group=" & clsGlobalFunctions.FormatGUID(Fischkataster.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & clsEnums.eAddInType.cfZoodat), "").ToString

        End Select

        'Daten speichern
        A = New clsAufnahme(Me.Application, GUID_Aufnahme)

        ' Only when the target already has rows are tolerance, release accuracy, use, record type
        ' and origin read from its observations filtered by ID_Kategorie=2. Is_DatenOk then makes
        ' the moved rows take these values. A target without rows leaves the moved rows' own
        ' values unchanged.
        If Me.Application.Database.DCount("*", "tblDaten", "GUID_Group=" & clsGlobalFunctions.FormatGUID(A.GUID_Aufnahme, Me.Application.Database.OLEDBConnection, ",", True)) > 0 Then
            ID_Toleranz = ZahlOderNull(A.GetDataFromBeobachtungen("ID_Toleranz", "ID_Kategorie=2"))
            ID_Herausgabegenauigkeit = ZahlOderNull(A.GetDataFromBeobachtungen("ID_Herausgabegenauigkeit", "ID_Kategorie=2"))
            ID_Verwendung = ZahlOderNull(A.GetDataFromBeobachtungen("ID_Verwendung", "ID_Kategorie=2"))
            ID_Nachweistyp = ZahlOderNull(A.GetDataFromBeobachtungen("ID_Nachweistyp", "ID_Kategorie=2"))
            GUID_Herkunft = A.GetDataFromBeobachtungen("GUID_Herkunft", "ID_Kategorie=2").ToString

            Is_DatenOk = True
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
            B = New clsBeobachtung(Application, GUID_Daten)
            With B
                ' The moved row takes the target's group, observer, date, place, place name and
                ' find point, so it matches the Aufnahme it now belongs to.
                .GUID_Group = A.GUID_Aufnahme
                .GUID_Beobachter = A.GUID_Beobachter
                .Datum = A.Datum

                .Set_GUID_Ort(A.GUID_Ort, True)
                .Ortsbezeichnung = A.Ort.Ortsbezeichnung
                .SetNewFundpunkt(A.xWGS84, A.yWGS84, clsEnums.eToleranz.cfToleranz01m)

                If Is_DatenOk Then
                    .ID_Toleranz = ID_Toleranz
                    .ID_Herausgabegenauigkeit = ID_Herausgabegenauigkeit
                    .ID_Verwendung = ID_Verwendung
                    .ID_Nachweistyp = ID_Nachweistyp
                    .GUID_Herkunft = GUID_Herkunft
                End If

            End With

            B.Store(True)
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Daten_Times) = False Then
            B = New clsBeobachtung(Application, GUID_Daten_Times)
            With B
                .GUID_Group = A.GUID_Aufnahme
                .GUID_Beobachter = A.GUID_Beobachter
                .Datum = A.Datum

                .Set_GUID_Ort(A.GUID_Ort, True)
                .Ortsbezeichnung = A.Ort.Ortsbezeichnung
                .SetNewFundpunkt(A.xWGS84, A.yWGS84, clsEnums.eToleranz.cfToleranz01m)

                If Is_DatenOk Then
                    .ID_Toleranz = ID_Toleranz
                    .ID_Herausgabegenauigkeit = ID_Herausgabegenauigkeit
                    .ID_Verwendung = ID_Verwendung
                    .ID_Nachweistyp = ID_Nachweistyp
                    .GUID_Herkunft = GUID_Herkunft
                End If

            End With

            B.Store(True)
        End If

        ' The target Aufnahme is stored after its rows have been reassigned.
        A.Store()


        Fischkataster.RefreshData(False)
        Fischkataster.RefreshList(True)

        Fischkataster.SetWaitCursor(False)
    End Sub

    ''' <summary>
    ''' Turns a value that IsNumber accepts into an Integer and anything else into 0. For example,
    ''' "3" gives 3 and "" gives 0. The ID_* values copied in EditAufnahme therefore fall back to 0.
    ''' </summary>
    Private Shared Function ZahlOderNull(sWert As String) As Integer
        If sWert.IsNumber Then
            Return CInt(sWert)
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Handles the Disposed event, so the cached dialogs are also released when the control is
    ''' disposed through the base Dispose, for example by its parent container, rather than through
    ''' the overload above.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        If _EditBeobachtung IsNot Nothing Then _EditBeobachtung.Dispose()

        If _EditBeobachtungBeifang IsNot Nothing Then _EditBeobachtungBeifang.Dispose()

        If _EditOrt IsNot Nothing Then _EditOrt.Dispose()
    End Sub

#End Region


End Class
End Namespace

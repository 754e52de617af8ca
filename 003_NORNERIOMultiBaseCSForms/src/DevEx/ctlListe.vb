' Hosts an observation list (Beobachtungen_List) in the upper panel of SplitterMain. The lower
' panel holds one of three side panels, a detail view, a BirdBase filter or a list filter, chosen
' by DetailMode and created the first time it is needed. Most public members pass straight through
' to the list. List events are either re-raised to the host or handled here by opening edit,
' search, SQL and delete dialogs, which then reload the list with RefreshList(True). DetailMode
' and the splitter position are stored in the registry under cRegistryName and read back by
' RefreshDesign and TeilerEinstellen. Setting Application runs Init, and many members use _App, so
' that assignment has to come first.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.MultiBaseCS.Tables

Namespace DevEx
Public Class ctlListe
    Inherits ctlBase


#Region "Enums"
    ''' <summary>
    ''' Side-panel modes. Numbering starts at 1, so None is 1, Details 2, BirdBaseFilter 3 and
    ''' ListeFilter 4. These integers are what DetailMode writes to and reads from the registry,
    ''' which is why the getter's default string "1" yields None.
    ''' </summary>
    Enum eDetailMode
        None = 1
        Details
        BirdBaseFilter
        ListeFilter
    End Enum
#End Region

#Region "Konstanten"
    ''' <summary>
    ''' Registry section for this control's settings, DetailMode and SplitterDistance. It is also
    ''' passed to the place search dialog as its ParentRegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlListe"
#End Region

#Region "Events"
    ''' <summary>
    ''' Events re-raised to the host. Most are raised from the handlers below, which relay an event
    ''' of Beobachtungen_List or of the detail panel unchanged. ShowAddIn, ShowGroup and ShowEingabe
    ''' are also raised by EditItems, ShowInMapView comes from the list's ShowInGmapMap event, and
    ''' SearchBeobachtungen carries the place GUIDs joined with "|".
    ''' </summary>
    Public Event ShowEingabe(ByVal GUID_Daten As String)
    Public Event ShowGroup(ByVal GUID_Group As String)
    Public Event ShowAddIn(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer)
    Public Event ShowInMap(ByVal GUID_Daten As String, ByVal GUID_Ort As String)
    Public Event ShowInMapView(ByVal ItemsKey As String)
    Public Event ShowOrt(ByVal GUID_Ort As String)
    Public Event ShowMasterDataSQL()
    Public Event ShowInOverViewMap(ByVal Beobachtungen As List(Of clsBeobachtungData))
    Public Event ListLoaded(ByVal Title As String, ByVal BackCommand As String)
    Public Event SetDescription(ByVal Description As String)
    Public Event SelectionChanged()
    Public Event AddToEtikettendruck(ByVal GUIDs_Daten As List(Of String))
    Public Event DBFFileLoaded()
    Public Event ShowWaitBar(ByVal InfoText As String)
    Public Event CloseWaitBar()
    Public Event SplitterMoved()
    Public Event DetailModeChanged()
    Public Event IsShowPropertiesChanged()
    Public Event VisibleFieldsChanged()
    Public Event RunUserCode(ByVal Prozedur As String)
    Public Event SearchBeobachtungen(ByVal GUID_Orte As String)
#End Region

#Region "Variablen"
    ''' <summary>
    ''' Application object. It stays Nothing until the Application property is set, and many members
    ''' dereference it without a check, so they depend on Init having run.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' False while Init runs, so the splitter handlers ignore the position and collapse changes
    ''' that Init itself triggers. That keeps Init from writing a splitter position to the registry
    ''' or switching DetailMode.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Last non-None detail mode, recorded by the DetailMode setter before each change.
    ''' DetailModeZumAufklappen returns it when a collapsed panel is reopened, so collapsing and
    ''' expanding brings back the previous panel.
    ''' </summary>
    Private _LetzterDetailMode As eDetailMode = eDetailMode.None
    ''' <summary>
    ''' Cached reference to the place search dialog. SearchOrte fills it from Application.Objects on
    ''' first use.
    ''' </summary>
    Private _frmSearchOrte As frmSearchOrte = Nothing
    ''' <summary>
    ''' Created on the first call of EditBirdBaseItem and reused by every later call, together with
    ''' the BirdBase observation helper below.
    ''' </summary>
    Private _frmEditBirdBaseBeobachtung As BirdBase.DevEx.frmEditBeobachtung = Nothing
    Private _BirdBaseBeobachtungen As clsBirdBaseBeobachtungen = Nothing
#End Region

#Region "Properties"

    ''' <summary>
    ''' One-shot debounce timer. Beobachtungen_List_SelectionChanged restarts it, and Timer_Tick
    ''' stops it before filling the details.
    ''' </summary>
    Private WithEvents _Timer As New Timer
    ''' <summary>
    ''' The three side panels are created only when RefreshDesign first needs them and are then
    ''' kept; later calls only switch their Visible flags. WithEvents lets their events be handled
    ''' further down.
    ''' </summary>
    Private WithEvents _Daten_Details As Daten_Details = Nothing
    Private WithEvents _BirdBase_Filter As BirdBase.DevEx.ctlBirdBaseFilter = Nothing
    Private WithEvents _Liste_Filter As ctlListeFilter = Nothing
    ''' <summary>
    ''' Dialogs below are cached after they are first created and reused for later requests. All of
    ''' them are disposed in ZwischengespeicherteDialogeFreigeben when this control is disposed.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    Private WithEvents _frmEditDetails As frmEditDetail = Nothing
    Private WithEvents _frmEditAnzahl As frmEditAnzahl = Nothing
    Private WithEvents _frmEditReferenzort As BirdBase.DevEx.frmEditReferenzort = Nothing
    Private WithEvents _frmAssiBeobachtungenEdit As Assistents.DevEx.frmAssiBeobachtungenEdit = Nothing

    ''' <summary>
    ''' Display switches of the detail panel. Each getter returns False and each setter does nothing
    ''' while _Daten_Details does not exist, that is, until Details mode has been shown once. Values
    ''' set before then are not kept anywhere.
    ''' </summary>
    Public Property IsShowAdditionalFields() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowAdditionalFields
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowAdditionalFields = value
        End Set
    End Property

    Public Property IsShowMap() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowMap
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowMap = value
        End Set
    End Property

    Public Property IsShowFiles() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowFiles
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowFiles = value
        End Set
    End Property

    Public Property IsShowDetails() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowDetails
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowDetails = value
        End Set
    End Property

    Public Property IsShowGeographischeElemente() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowGeographischeElemente
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowGeographischeElemente = value
        End Set
    End Property

    Public Property IsShowInfoArt() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowInfoArt
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowInfoArt = value
        End Set
    End Property

    Public Property IsShowInfoBeobachtung() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowInfoBeobachtung
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowInfoBeobachtung = value
        End Set
    End Property

    Public Property IsShowInfoWetter() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowInfoWetter
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowInfoWetter = value
        End Set
    End Property

    Public Property IsShowKorrekturElemente() As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowKorrekturElemente
        End Get
        Set(ByVal value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowKorrekturElemente = value
        End Set
    End Property
#End Region

#Region "Standard-Eigenschaften (durchgereicht)"
    Private ReadOnly Property frmAssiBeobachtungenEdit() As Assistents.DevEx.frmAssiBeobachtungenEdit
        Get
            ' Created once with _App and reused. The bulk edits for ChangeSystemDSMultiple and
            ' ChangeDurchMapping both open this same instance, each setting all of its options
            ' again.
            If _frmAssiBeobachtungenEdit Is Nothing Then _frmAssiBeobachtungenEdit = New Assistents.DevEx.frmAssiBeobachtungenEdit(_App)
            Return _frmAssiBeobachtungenEdit
        End Get
    End Property

    Private ReadOnly Property frmEditReferenzort() As BirdBase.DevEx.frmEditReferenzort
        Get
            ' Application is reassigned on every access, not only on creation, so the cached
            ' dialog always carries the current _App. frmEditDetails and frmEditAnzahl follow the
            ' same pattern.
            If _frmEditReferenzort Is Nothing Then _frmEditReferenzort = New BirdBase.DevEx.frmEditReferenzort
            With _frmEditReferenzort
                .Application = _App
            End With
            Return _frmEditReferenzort
        End Get
    End Property

    Private ReadOnly Property frmEditDetails() As frmEditDetail
        Get
            If _frmEditDetails Is Nothing Then _frmEditDetails = New frmEditDetail
            With _frmEditDetails
                .Application = _App
            End With
            Return _frmEditDetails
        End Get
    End Property

    Private ReadOnly Property frmEditAnzahl() As frmEditAnzahl
        Get
            If _frmEditAnzahl Is Nothing Then _frmEditAnzahl = New frmEditAnzahl
            With _frmEditAnzahl
                .Application = _App
            End With
            Return _frmEditAnzahl
        End Get
    End Property

    Private ReadOnly Property SearchOrte() As frmSearchOrte
        Get
            Dim NeuerDialog As frmSearchOrte

            ' The dialog is shared across the application through Application.Objects. It is
            ' created and registered only if no instance is registered yet, and this control keeps
            ' the instance it looked up in _frmSearchOrte.
            If _frmSearchOrte Is Nothing Then
                If Not Application.Objects.Exists(clsApplication_Objects.eObjects.frmSearchOrte) Then
                    NeuerDialog = New frmSearchOrte(Application, "", "")
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.frmSearchOrte, NeuerDialog)
                End If

                _frmSearchOrte = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.frmSearchOrte), frmSearchOrte)
            End If

            ' Because the instance may be shared, its options are set again on every access:
            ' single selection, place-type filter enabled, grouping, regions and place types
            ' excluded, link mode hidden.
            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False
                .Include_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .ParentRegistryName = cRegistryName
                .IsShowVerknuepfungsmodus = False
            End With

            Return _frmSearchOrte
        End Get
    End Property

    ''' <summary>
    ''' Pass-through members: each reads or writes the member of the same name on Beobachtungen_List
    ''' and adds no logic of its own.
    ''' </summary>
    Public ReadOnly Property TrefferText() As String
        Get
            Return Beobachtungen_List.TrefferText
        End Get
    End Property

    Public Property DisableUserSQL() As Boolean
        Get
            Return Beobachtungen_List.DisableUserSQL
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen_List.DisableUserSQL = value
        End Set
    End Property

    Public Property NoFalse() As Boolean
        Get
            Return Beobachtungen_List.NoFalse
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen_List.NoFalse = value
        End Set
    End Property

    Public Property NoIntern() As Boolean
        Get
            Return Beobachtungen_List.NoIntern
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen_List.NoIntern = value
        End Set
    End Property

    Public Property OnlyProtected() As Boolean
        Get
            Return Beobachtungen_List.OnlyProtected
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen_List.OnlyProtected = value
        End Set
    End Property

    Public ReadOnly Property LastServerResponseTime() As Double
        Get
            Return Beobachtungen_List.LastServerResponseTime
        End Get
    End Property

    Public Property MustReload() As Boolean
        Get
            Return Beobachtungen_List.MustReload
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen_List.MustReload = value
        End Set
    End Property

    Public ReadOnly Property FilterdListItems() As List(Of clsBeobachtungData)
        Get
            Return Beobachtungen_List.FilterdListItems
        End Get
    End Property

    Public ReadOnly Property SelectedListItems() As List(Of clsBeobachtungData)
        Get
            Return Beobachtungen_List.SelectedListItems
        End Get
    End Property

    Public ReadOnly Property SelectedListItems_List() As List(Of String)
        Get
            Return Beobachtungen_List.SelectedListItems_List
        End Get
    End Property

    Public ReadOnly Property FilterItems() As List(Of clsBeobachtungData)
        Get
            Return Beobachtungen_List.FilterItems
        End Get
    End Property

    Public ReadOnly Property FilterItems_List() As List(Of String)
        Get
            Return Beobachtungen_List.FilterItems_List
        End Get
    End Property

    ''' <summary>
    ''' A non-Nothing value is stored and Init runs every time, even when the same object is
    ''' assigned again. Assigning Nothing is ignored and keeps the previous application.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property

            _App = value

            Init()
        End Set
    End Property

    Public Property MaxListCount() As Integer
        Get
            Return Beobachtungen_List.MaxListCount
        End Get
        Set(ByVal value As Integer)
            Beobachtungen_List.MaxListCount = value
        End Set
    End Property

    Public Property FilterText() As String
        Get
            Return Beobachtungen_List.FilterText
        End Get
        Set(ByVal value As String)
            ' Leading and trailing blanks are trimmed before the text reaches the list.
            Beobachtungen_List.FilterText = value.Trim
        End Set
    End Property

    Public Property CanShowFilterBar() As Boolean
        Get
            Return Beobachtungen_List.CanShowFilterBar
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen_List.CanShowFilterBar = value
        End Set
    End Property

    Public Property IsShowSQLFilter() As Boolean
        Get
            Return Beobachtungen_List.IsShowSQLFilter
        End Get
        Set(ByVal value As Boolean)
            Beobachtungen_List.IsShowSQLFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Default property, so ctl("GUID_Daten") returns that column's value for the current selection
    ''' as the list provides it. FillDetails and EditItems read GUID_Daten, ID_AddIn and GUID_Group
    ''' this way through the list.
    ''' </summary>
    Default Public ReadOnly Property SelectedValues(ByVal FieldName As String) As String
        Get
            Return Beobachtungen_List.SelectedValues(FieldName)
        End Get
    End Property

    Public ReadOnly Property HasFilterBarValues() As Boolean
        Get
            Return Beobachtungen_List.HasFilterBarValues
        End Get
    End Property

    Public ReadOnly Property NumSelected() As Integer
        Get
            Return Beobachtungen_List.NumSelected
        End Get
    End Property

    Public ReadOnly Property NumRows() As Integer
        Get
            Return Beobachtungen_List.NumRows
        End Get
    End Property

    Public ReadOnly Property NumColumns() As Integer
        Get
            Return Beobachtungen_List.NumColumns
        End Get
    End Property

    Public ReadOnly Property NumRecordsAll() As Integer
        Get
            Return Beobachtungen_List.NumRecordsAll
        End Get
    End Property

    Public ReadOnly Property NumFilteredRows() As Integer
        Get
            Return Beobachtungen_List.NumFilteredRows
        End Get
    End Property

    Public ReadOnly Property FilterModus() As clsBeobachtungenList.eFilterModus
        Get
            Return Beobachtungen_List.FilterModus
        End Get
    End Property

    Public ReadOnly Property FilterDescription() As String
        Get
            Return Beobachtungen_List.FilterDescription
        End Get
    End Property

    Public ReadOnly Property WhereClause() As String
        Get
            Return Beobachtungen_List.WhereClause
        End Get
    End Property
#End Region

#Region "Properties"

    Public Property DetailMode() As eDetailMode
        Get
            ' Without an application there is no registry to read, so None is reported.
            If _App Is Nothing Then Return eDetailMode.None

            Dim Modus As eDetailMode

            ' Stored as the enum's integer. A missing setting falls back to "1", which is None.
            Modus = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailMode", CStr(1))), eDetailMode)

            ' Prüfen, ob de Details Modus für die Ausgabe freigegeben ist!
            Select Case Modus
                ' Modes that the running edition does not offer fall back to None. BirdBaseFilter
                ' is allowed only in the BirdBase edition, Details and ListeFilter only outside
                ' it. Example: a stored 3 (BirdBaseFilter) read by a non-BirdBase edition yields
                ' None, so RefreshDesign hides the side panel.
                Case eDetailMode.BirdBaseFilter
                    If _App.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then Modus = eDetailMode.None

                Case eDetailMode.ListeFilter
                    If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then Modus = eDetailMode.None

                Case eDetailMode.Details
                    If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then Modus = eDetailMode.None

            End Select

            Return Modus
        End Get
        Set(ByVal value As eDetailMode)
            Dim AktuellerDetailsMode As eDetailMode

            ' The effective mode before the change is read first. If it is not None it becomes
            ' _LetzterDetailMode, so collapsing, which sets None, never overwrites the mode to
            ' restore.
            If _App Is Nothing Then Exit Property
            AktuellerDetailsMode = DetailMode
            If AktuellerDetailsMode <> eDetailMode.None Then _LetzterDetailMode = AktuellerDetailsMode
            ' The mode is kept only in the registry. Every later DetailMode read returns this
            ' value, after the edition check.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailMode", CStr(CInt(value)))

            ' Runs the selection handler again. If the new mode is Details, this starts the
            ' debounce timer so the details get filled; it also raises SelectionChanged to the
            ' host.
            Beobachtungen_List_SelectionChanged()

            ' Creates or shows the panel for the new mode and hides the others before the host is
            ' notified.
            RefreshDesign()
            RaiseEvent DetailModeChanged()
        End Set
    End Property

    Private ReadOnly Property DetailModeZumAufklappen() As eDetailMode
        Get
            ' Mode used when the user reopens the collapsed panel: the last mode seen, else
            ' BirdBaseFilter in the BirdBase edition, else Details. Example: after Details
            ' followed by a collapse, this returns Details.
            If _LetzterDetailMode <> eDetailMode.None Then
                Return _LetzterDetailMode
            ElseIf _App IsNot Nothing AndAlso _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                Return eDetailMode.BirdBaseFilter
            Else
                Return eDetailMode.Details
            End If
        End Get
    End Property

#End Region

#Region "Konstruktor und Initialisierung"

    Sub New()

        ' Dieser Aufruf ist für Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Called from the Application setter, and the order matters. The list receives the application
    ''' before RefreshDesign, which reads DetailMode from the registry and may create panels. The
    ''' splitter position is restored last, and _IsInit turns True only at the end, so splitter
    ''' events raised on the way are ignored.
    ''' </summary>
    Private Sub Init()
        _IsInit = False

        ' Details-Teil ist zuerst unsichtbar
        SplitterMain.Panel2Zeigen(False)

        ' Anwendungsobjekt der Liste einstellen
        Beobachtungen_List.Application = Application

        ' Designanpassungen vornehmen
        RefreshDesign()

        ' Teilerposition festlegen.
        TeilerEinstellen()

        _IsInit = True
    End Sub
#End Region

#Region "ctlListe"

    ''' <summary>
    ''' List actions passed straight to Beobachtungen_List without further checks.
    ''' </summary>
    Public Sub ColumnSchemaDelete()
        Beobachtungen_List.ColumnSchemaDelete()
    End Sub

    Public Sub ColumnSchemaLoad()
        Beobachtungen_List.ColumnSchemaLoad()
    End Sub

    Public Sub ColumnSchemaSave()
        Beobachtungen_List.ColumnSchemaSave()
    End Sub

    Public Sub DeleteSelected()
        Beobachtungen_List.DeleteSelected()
    End Sub

    Public Sub ShowTables()
        Beobachtungen_List.ShowTables()
    End Sub

    Public Sub ClearFilter()
        Beobachtungen_List.ClearFilter()
    End Sub

    Public Sub ClearFilterBarFilters()
        Beobachtungen_List.ClearFilterBarFilters()
    End Sub

    ''' <summary>
    ''' Returns the list's own result. The optional order clause, the original filter text and
    ''' NoMessage are passed on unchanged.
    ''' </summary>
    Public Function SetFilter(ByVal FilterModus As clsBeobachtungenList.eFilterModus, ByVal FilterText As String, Optional ByVal FilterOrderClause As String = "", Optional ByVal FilterTextOriginal As String = "", Optional ByVal NoMessage As Boolean = False) As Boolean
        Return Beobachtungen_List.SetFilter(FilterModus, FilterText, FilterOrderClause, FilterTextOriginal, NoMessage)
    End Function

    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)
        If OnlyVisibleRows Then
            ' Measures only the rows currently in view, from TopRowIndex to BottomRowIndex;
            ' otherwise every row is measured.
            Beobachtungen_List.SetColumnWidthsResizeToFit(MaxColumnWidth, Beobachtungen_List.TopRowIndex, Beobachtungen_List.BottomRowIndex)
        Else
            Beobachtungen_List.SetColumnWidthsResizeToFit(MaxColumnWidth)
        End If
    End Sub

    ''' <summary>
    ''' By default there is no dataset reload, TimeOut4RecordCount is 5 and not all records are
    ''' counted. The edit paths in this control call it with ReloadDataset set to True.
    ''' </summary>
    Public Sub RefreshList(Optional ByVal ReloadDataset As Boolean = False, Optional ByVal TimeOut4RecordCount As Integer = 5, Optional ByVal bCountAllRecords As Boolean = False)
        Beobachtungen_List.RefreshList(ReloadDataset, TimeOut4RecordCount, bCountAllRecords)
    End Sub

    Public Sub RefreshWindow()
        Beobachtungen_List.RefreshWindow()
    End Sub

    Public Sub ShowColumnSelector()
        Beobachtungen_List.ShowColumnSelector()
    End Sub

    ''' <summary>
    ''' Builds the warning text: ErrorMsg, then, when errors exist, an empty line and one error per
    ''' CRLF-terminated line. Example: ErrorMsg "X" with errors "a" and "b" gives "X", an empty
    ''' line, "a", "b". With no errors only ErrorMsg is shown.
    ''' </summary>
    Private Sub ShowBeobachtungenEditErrorMsg(ByVal ErrorMsg As String, ByVal Errors As List(Of String))
        Dim Meldungstext As New Text.StringBuilder

        Meldungstext.Append(ErrorMsg)

        If Errors.Count > 0 Then
            Meldungstext.Append(ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10))

            For Each Hinweis As String In Errors
                Meldungstext.Append(Hinweis & ChrW(13) & ChrW(10))
            Next
        End If

        clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung fehlgeschlagen", Meldungstext.ToString(), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

#End Region

#Region "Beobachtungen_List"

    ''' <summary>
    ''' Central handler for edit requests from the list and from EditItems. It checks rights first,
    ''' then dispatches on EditMode. Most cases write one field for every selected observation
    ''' through clsBeobachtungenEdit and then reload with RefreshList(True). The affected
    ''' observations are read from SelectedListItems_List, not from the GUIDs_Daten argument.
    ''' </summary>
    Private Sub Beobachtungen_List_EditItems(ByVal GUIDs_Daten As List(Of String), ByVal EditMode As clsEnums.eEditDataMode, ByVal NewValue As String, ByVal InitDataField As clsEnums.eEditDataField, ByVal DisableFieldSelection As Boolean) Handles Beobachtungen_List.EditItems
        Dim GUID_Ort As String = ""
        Dim BeobachtungenEdit As clsBeobachtungenEdit
        Dim ResultMessage As String = ""

        Select Case EditMode
            Case clsEnums.eEditDataMode.DeleteBeobachtungen,
                 clsEnums.eEditDataMode.MoveBeobachtungenToTrash

                ' The rights check is skipped for Access and XML file databases. For every other
                ' DBMS, deleting and moving to the trash require BeobachtungenDeleteAction.
                Select Case Application.Database.DBMS
                    Case clsEnums.eDBMS.AccessDatabase,
                         clsEnums.eDBMS.XMLDatei

                    Case Else
                        If Not Application.User.HasRights(clsEnums.eUserRights.BeobachtungenDeleteAction, "", ResultMessage) Then
                            ' If HasRights gives no reason, a generic text is shown instead. The
                            ' handler then returns before any change is made.
                            If ResultMessage.Trim = "" Then ResultMessage = "Sie besitzen keine Berechtigung für diese Aktion."
                            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", ResultMessage, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            Exit Sub
                        End If
                End Select

            Case Else
                ' Every other mode requires BeobachtungenEditAction, with the same skip for Access
                ' and XML databases.
                Select Case Application.Database.DBMS
                    Case clsEnums.eDBMS.AccessDatabase,
                         clsEnums.eDBMS.XMLDatei

                    Case Else
                        If Not Application.User.HasRights(clsEnums.eUserRights.BeobachtungenEditAction, "", ResultMessage) Then
                            If ResultMessage.Trim = "" Then ResultMessage = "Sie besitzen keine Berechtigung für diese Aktion."
                            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", ResultMessage, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            Exit Sub
                        End If
                End Select
        End Select

        Select Case EditMode
            Case clsEnums.eEditDataMode.ChangeSystemDSMultiple
                ' Opens the bulk edit assistant with no preset field and the field choice
                ' unlocked, so the user picks what to change.
                With frmAssiBeobachtungenEdit
                    ' FilterModus is an enum used as a Boolean here. Any non-zero mode counts as
                    ' filtered, and then the filtered GUIDs are passed as strings alongside the
                    ' selection; without a filter the assistant receives Nothing.
                    If Beobachtungen_List.FilterModus Then
                        ' Filterelemente
                        .GUID_Daten_Filter = Beobachtungen_List.Beobachtungen.FilterItems.Select(Function(e) e.ToString()).ToList()
                    Else
                        .GUID_Daten_Filter = Nothing
                    End If

                    ' Ausgewählte Elemente
                    .GUID_Daten_SelectedEntrys = SelectedListItems_List

                    ' Gruppenmodus
                    .IsGroupModus = False

                    ' Initialisieren mit Bearbeitungsfeld
                    .EditDataField_Init = clsEnums.eEditDataField.Nichts

                    ' Bearbeitungsfeld vorgeben und sperren
                    .EditDataField_Locked = False

                    ' Auswahldialog starten
                    .ShowDialog(_App.System.MainWindow)
                End With

            ' ChangeReferenzort and ChangeGeneralOrt require exactly one picked place. Zero or
            ' several picks, or a cancelled dialog, leave GUID_Ort empty, IsGUID fails, and
            ' nothing changes.
            Case clsEnums.eEditDataMode.ChangeReferenzort

                With SearchOrte
                    If .ShowDialog(Me) = DialogResult.OK Then
                        If .Selected_GUIDs_Ort.Count = 1 Then GUID_Ort = .Selected_GUIDs_Ort(0).ToString
                    End If
                End With

                If Not IsGUID(GUID_Ort.Trim) Then Exit Sub

                ' Neuen Ort zu Beobachtungen eintragen!
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                ' Writes the place into ID_Ort for all selected observations. False means the save
                ' failed, and its Errors are listed. True with a ResultMessage means some
                ' observations were left unchanged. The list reloads in either case.
                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.ID_Ort, FormatGUID_Std(GUID_Ort), clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ChangeGeneralOrt

                With SearchOrte
                    If .ShowDialog(Me) = DialogResult.OK Then
                        If .Selected_GUIDs_Ort.Count = 1 Then GUID_Ort = .Selected_GUIDs_Ort(0).ToString
                    End If
                End With

                If Not IsGUID(GUID_Ort.Trim) Then Exit Sub

                ' Neuen Ort zu Beobachtungen eintragen!
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                ' Same flow as ChangeReferenzort, but the chosen place goes into ID_Gen_Ort.
                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.ID_Gen_Ort, FormatGUID_Std(GUID_Ort), clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            ' The detail and count dialogs are cached. Clear_GUID_Daten runs before the new
            ' selection is assigned and RefreshForm after it, so the reused dialog starts from the
            ' current selection; reloading happens through their BeobachtungenEdited event.
            Case clsEnums.eEditDataMode.Detaileingabe
                With frmEditDetails
                    .Clear_GUID_Daten()
                    .GUID_Daten = Me.SelectedListItems_List
                    .RefreshForm()
                    .ShowDialog(Me)
                End With

            Case clsEnums.eEditDataMode.ChangeAnzahl
                With frmEditAnzahl
                    .Clear_GUID_Daten()
                    .GUID_Daten = Me.SelectedListItems_List
                    .RefreshForm()
                    .ShowDialog(Me)
                End With

            ' Same assistant as ChangeSystemDSMultiple, but preset to the Mapping field and locked
            ' to it.
            Case clsEnums.eEditDataMode.ChangeDurchMapping
                With frmAssiBeobachtungenEdit
                    If Beobachtungen_List.FilterModus Then
                        ' Filterelemente
                        .GUID_Daten_Filter = Beobachtungen_List.Beobachtungen.FilterItems.Select(Function(e) e.ToString()).ToList()
                    Else
                        .GUID_Daten_Filter = Nothing
                    End If

                    ' Ausgewählte Elemente
                    .GUID_Daten_SelectedEntrys = SelectedListItems_List

                    ' Gruppenmodus
                    .IsGroupModus = False

                    ' Initialisieren mit Bearbeitungsfeld
                    .EditDataField_Init = clsEnums.eEditDataField.Mapping

                    ' Bearbeitungsfeld vorgeben und sperren
                    .EditDataField_Locked = True

                    ' Auswahldialog starten
                    .ShowDialog(_App.System.MainWindow)
                End With

            ' Moves the selection to the trash through clsDataFunctions inside a transaction. The
            ' list reloads only when DoWork reports success.
            Case clsEnums.eEditDataMode.MoveBeobachtungenToTrash

                Dim objBeobachtung As clsDataFunctions = New clsDataFunctions()

                With objBeobachtung
                    .Application = _App
                    .UseTransaction = True
                    .WorkMode = clsDataFunctions.eWorkMode.DeleteBeobachtungen
                    .GUID_Daten = SelectedListItems_List
                    If .DoWork() Then
                        RefreshList(True)
                    End If
                End With

            ' Correction cases write a fixed value into one flag field for all selected
            ' observations: "1" to set, "0" to reset, or an empty value for some flags. Reporting
            ' and reloading follow the same pattern as ChangeReferenzort.
            Case clsEnums.eEditDataMode.CorrectKoordinaten
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectKoordinaten, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.UnCorrectKoordinaten
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectKoordinaten, "0", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            ' From here the Correct and Convert cases differ only in message wording and in the
            ' field and fixed value passed to SaveData.
            Case clsEnums.eEditDataMode.CorrectOrt
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectOrt, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.UnCorrectOrt
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectOrt, "0", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.CorrectUnsicherMethode
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectUnsicherMethode, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.CorrectUnsicherDatum
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectUnsicherDatum, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.CorrectUnsicherArt
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectUnsicherArt, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.CorrectKoorNullnull
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectKoorNullnull, "", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.CorrectNoRingnummer
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectNoRingnummer, "", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.CorrectNoFundort
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_CorrectNoFundort, "", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ChangeGeneralArt
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.General_ID_Art, "", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            ' Conversions on the general fields and on the quality fields pass "1". ConvertTaume
            ' and ConvertMapping pass an empty value.
            Case clsEnums.eEditDataMode.ConvertZeitQuantitaet
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.General_ID_Zeitangabe, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ConvertZeitIntensitaet
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.General_ID_Intensitaet, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ConvertZeitAbweichung
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.General_ID_Abweichung, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ConvertQualitaetZeit
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Qualitaet_Zeit, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ConvertQualitaetAngabe
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Qualitaet_Angabe, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ConvertQualitaetAlter
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Qualitaet_Alter, "1", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ConvertTaume
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.ID_Taume, "", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ConvertMapping
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.ID_Mapping, "", clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            ' The cached reference-place dialog must be confirmed with OK and must return a
            ' non-empty place GUID in UpdateData; otherwise nothing is written. That UpdateData is
            ' then applied to all selected observations in one transaction, and the list reloads
            ' only if DoWork succeeds.
            Case clsEnums.eEditDataMode.ChangeReferenzortInfo
                If frmEditReferenzort.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub
                If GUID_Empty(frmEditReferenzort.UpdateData.GUID_Ort) Then Exit Sub

                Dim objBeobachtung As clsDataFunctions = New clsDataFunctions()

                With objBeobachtung
                    .Application = _App
                    .UseTransaction = True
                    .WorkMode = clsDataFunctions.eWorkMode.NewUpdateBirdBaseReferencePlaces
                    .GUID_Daten = SelectedListItems_List
                    .UpdateDataBirdBaseReferecePlaces = frmEditReferenzort.UpdateData
                    If .DoWork() Then
                        RefreshList(True)
                    End If
                End With

            Case clsEnums.eEditDataMode.ChangeLockStatus
                ' NewValue "1", after trimming and lower-casing, locks; any other value unlocks.
                ' In both branches the shared lock list is cleared first, so it holds exactly the
                ' current selection.
                Select Case NewValue.Trim.ToLower
                    Case "1"
                        ' Items sperren
                        _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachtung)
                        _App.NetObjects.LockItems.Add_GUIDs_Item(clsEnums.eLockEntity.Beobachtung, SelectedListItems_List)

                        ' The lock list is prepared before the dialog opens. The list reloads only
                        ' if the dialog ends with OK.
                        Using dlg As New frmEditLockStatus
                            With dlg
                                .Application = _App

                                If .ShowDialog(Me) = DialogResult.OK Then RefreshList(True)
                            End With
                        End Using

                    Case Else
                        ' Entsperren
                        _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachtung)
                        _App.NetObjects.LockItems.Add_GUIDs_Item(clsEnums.eLockEntity.Beobachtung, SelectedListItems_List)
                        ' Unlocking needs no dialog: the locks of the listed items are deleted
                        ' directly and the list reloads.
                        _App.NetObjects.LockItems.Items_Delete_Lock(clsEnums.eLockEntity.Beobachtung)
                        RefreshList(True)
                End Select

            ' From here the value comes from NewValue instead of a constant. For the flag changes
            ' it is trimmed and lower-cased first, while ChangePflicht and ChangeDurchgang pass it
            ' unchanged.
            Case clsEnums.eEditDataMode.ChangePflicht
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.EMail, NewValue, clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ChangeDurchgang
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Durchgang, NewValue, clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ChangeMethode
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_Unsicher_Methode, NewValue.Trim.ToLower, clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ChangeFlagUnsicherArt
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_Unsicher_Art, NewValue.Trim.ToLower, clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ChangeFlagUnsicherDatum
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_Unsicher_Datum, NewValue.Trim.ToLower, clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)

            Case clsEnums.eEditDataMode.ChangeFlagUnsicherOrt
                BeobachtungenEdit = New clsBeobachtungenEdit(_App)
                BeobachtungenEdit.GUID_Daten = SelectedListItems_List

                If Not BeobachtungenEdit.SaveData(clsEnums.eEditDataField.Flag_Unsicher_Ort, NewValue.Trim.ToLower, clsBeobachtungenEdit.eSpecialFunctions.None) Then
                    ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobachtungenEdit.Errors)
                Else
                    If BeobachtungenEdit.ResultMessage.Trim <> "" Then clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", BeobachtungenEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Liste aktualisieren
                RefreshList(True)
        End Select
    End Sub

    ''' <summary>
    ''' Forwards the event and copies the list's hit-count text into whichever filter panels exist,
    ''' so their display matches the list.
    ''' </summary>
    Private Sub Beobachtungen_List_ListLoaded(ByVal Title As String, ByVal BackCommand As String) Handles Beobachtungen_List.ListLoaded
        RaiseEvent ListLoaded(Title, BackCommand)

        If _BirdBase_Filter IsNot Nothing Then _BirdBase_Filter.TrefferText = Beobachtungen_List.TrefferText
        If _Liste_Filter IsNot Nothing Then _Liste_Filter.TrefferText = Beobachtungen_List.TrefferText
    End Sub

    ''' <summary>
    ''' Raised on every selection change. Details are loaded only in Details mode, and not directly:
    ''' the timer restarts, so a quick series of changes such as arrow-key scrolling loads details
    ''' once, 300 ms after the last change.
    ''' </summary>
    Private Sub Beobachtungen_List_SelectionChanged() Handles Beobachtungen_List.SelectionChanged
        RaiseEvent SelectionChanged()

        ' Detail-Modus aktiv?
        If DetailMode <> eDetailMode.Details Then Exit Sub

        With _Timer
            ' Details aktualisieren
            .Stop()
            .Enabled = False
            .Interval = 1000
            .Interval = 300
            .Enabled = True
            .Start()
        End With
    End Sub

    ''' <summary>
    ''' The timer is stopped first so it fires only once per restart. Nothing is loaded if this
    ''' control or the detail panel has been disposed in the meantime.
    ''' </summary>
    Private Sub Timer_Tick() Handles _Timer.Tick
        With _Timer
            .Enabled = False
            .Stop()
        End With

        If IsDisposed OrElse Disposing Then Exit Sub

        If _Daten_Details Is Nothing OrElse _Daten_Details.IsDisposed Then Exit Sub

        FillDetails()
    End Sub

    ''' <summary>
    ''' Stops the timer so no later tick tries to fill the details of a disposed control.
    ''' </summary>
    Private Sub ctlListe_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        With _Timer
            .Stop()
            .Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' Shows the literature links of a species in a modal dialog that is released when the Using
    ''' block ends.
    ''' </summary>
    Private Sub Beobachtungen_List_ShowLiteratur(ByVal ID_Art As Integer) Handles Beobachtungen_List.ShowLiteraturArt
        Using dlg As New frmEditLiteraturMapping
            With dlg
                .Application = _App
                .ID_Art = ID_Art
                .ShowDialog(Me)
                .Dispose()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Same dialog for a single observation. CanEdit passes on the editing permission that the list
    ''' reports.
    ''' </summary>
    Private Sub Beobachtungen_List_ShowLiteraturBeobachtung(ByVal GUID_Daten As String, ByVal CanEditBeobachtung As Boolean) Handles Beobachtungen_List.ShowLiteraturBeobachtung
        Using dlg As New frmEditLiteraturMapping
            With dlg
                .Application = _App
                .GUID_Daten = GUID_Daten
                .CanEdit = CanEditBeobachtung
                .ShowDialog(Me)
                .Dispose()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Relays of list events to the host, with arguments unchanged.
    ''' </summary>
    Private Sub Beobachtungen_List_ShowAddIn(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer) Handles Beobachtungen_List.ShowAddIn
        RaiseEvent ShowAddIn(GUID_Daten, ID_AddIn)
    End Sub

    Private Sub Beobachtungen_List_ShowEingabe(ByVal GUID_Daten As String) Handles Beobachtungen_List.ShowEingabe
        RaiseEvent ShowEingabe(GUID_Daten)
    End Sub

    Private Sub Beobachtungen_List_ShowGroup(ByVal GUID_Group As String) Handles Beobachtungen_List.ShowGroup
        RaiseEvent ShowGroup(GUID_Group)
    End Sub

    Private Sub Beobachtungen_List_ShowInMap(ByVal GUID_Daten As String, ByVal GUID_Ort As String) Handles Beobachtungen_List.ShowInMap
        RaiseEvent ShowInMap(GUID_Daten, GUID_Ort)
    End Sub

    Private Sub Beobachtungen_List_ShowInOverViewMap(ByVal Beobachtungen As List(Of clsBeobachtungData)) Handles Beobachtungen_List.ShowInOverViewMap
        RaiseEvent ShowInOverViewMap(Beobachtungen)
    End Sub

    ''' <summary>
    ''' Lets the user pick a saved SQL statement of this table type from tblUserSQL and puts it into
    ''' the list's filter text.
    ''' </summary>
    Private Sub Beobachtungen_List_SQLStatement_Load() Handles Beobachtungen_List.SQLStatement_Load
        Dim Statement As String
        Dim VisibleColumns As New Collection

        VisibleColumns.Add("Bezeichnung")
        VisibleColumns.Add("SQL-Statement")
        VisibleColumns.Add("Bemerkung")

        ' The quoted aliases become column captions. VisibleColumns lists only those three
        ' captions, and ShowIndexColumn is False, so ID_SQL and ID_User are not shown.
        Statement = "SELECT ID_SQL,SQLName AS 'Bezeichnung',SQLStatement AS 'SQL-Statement',Description AS 'Bemerkung',ID_User AS 'ID_User' FROM tblUserSQL WHERE ID_TableType=" & CInt(clsEnums.eUserSQLTableType.BirdBaseBeobachtung)

        ' Standardfelder ersetzen
        Statement = _App.NetObjects.Access.ReplaceFieldAlias(Statement, _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection))

        Using dlg As New frmListSearchSQL()
            With dlg
                ' Anwendungsobjekt
                .Application = _App

                ' ID_User des angemeldeten Benutzers
                .IDUser = _App.User.ID_User

                ' Aufruf aus einem Menü?
                .IsShowAppendItem = True

                ' ID_User Master-Benutzers
                Select Case _App.Database.DBMS
                    ' The admin login is matched case-insensitively with UPPER on SQLite and
                    ' PostgreSQL, and by plain equality on other databases. The ID found is passed
                    ' to the dialog as IDUserOffizell.
                    Case clsEnums.eDBMS.SQLite, clsEnums.eDBMS.PostgreSQL
                        .IDUserOffizell = CInt(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_User FROM tblUser WHERE UPPER(Login)=UPPER('Admin')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction))

                    Case Else
                        .IDUserOffizell = CInt(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_User FROM tblUser WHERE Login='Admin'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction))

                End Select

                ' Abfrageergebnisse aus der Datenbank abrufen
                .Datatable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Statement, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0)

                ' Index-Spalte der Abfrageergebnisse
                .IndexColumn = "ID_SQL"

                ' Überschrift im Formular-Header der Liste
                .HeaderTitle = "SQL-Statement laden"

                ' Titel des Dialogfensters
                .Text = Application.Version.AppTitle

                ' Index-Spalte ausblenden
                .ShowIndexColumn = False

                ' Sichtbare Spalten
                .VisibleColumns = VisibleColumns

                ' Mehrfachauswahl deaktivieren
                .MultiSelect = False
            End With

            ' Mit einem Mauskick auf OK-Button SQL-Statement laden.
            If dlg.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub

            ' SelectedValue holds ID_SQL, the index column, and clsUserSQL loads the full
            ' statement for that ID.
            Dim IDUserSQL As Integer = CInt(dlg.SelectedValue)
            Dim objUserSQL As clsUserSQL = New clsUserSQL(_App, IDUserSQL)

            ' With AppendItem, the statement is appended after the existing text, with its
            ' trailing blanks trimmed and one space added; otherwise it replaces the text.
            ' Example: "A=1  " plus "B=2" becomes "A=1 B=2".
            If dlg.AppendItem Then
                Beobachtungen_List.FilterText = Beobachtungen_List.FilterText.TrimEnd & " " & objUserSQL.SQLStatement
            Else
                Beobachtungen_List.FilterText = objUserSQL.SQLStatement
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Saves the given statement as a user SQL for the current user, with the same table type the
    ''' load dialog filters on. A confirmation appears only when the dialog ends with OK.
    ''' </summary>
    Private Sub Beobachtungen_List_SQLStatement_Save(ByVal SQLStatement As String) Handles Beobachtungen_List.SQLStatement_Save
        Using dlg As New Assistents.DevEx.frmAssiSaveSQL(_App)
            With dlg
                .SQLStatement = SQLStatement
                .TabellenTyp = clsEnums.eUserSQLTableType.BirdBaseBeobachtung
                .ID_User = _App.User.ID_User

                If .ShowDialog(Me) = DialogResult.OK Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "SQL-Ausdruck gespeichert", "Das SQL-Statement wurde gespeichert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                .Dispose()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' The list's request is passed to the host as ShowMasterDataSQL.
    ''' </summary>
    Private Sub Beobachtungen_List_SQLStatement_Show() Handles Beobachtungen_List.SQLStatement_Show
        RaiseEvent ShowMasterDataSQL()
    End Sub

    Public Sub LesezeichenAktualisieren()
        Beobachtungen_List.LesezeichenAktualisieren()
    End Sub
#End Region

#Region "Methode"

    ''' <summary>
    ''' Refreshes the list's colours and bookmarks, then shows the side panel for the current
    ''' DetailMode. Panels are created on first use, docked into Panel2 and kept; later calls only
    ''' switch Visible, so no more than one of them is visible at a time.
    ''' </summary>
    Public Sub RefreshDesign()
        ' Pairs the wait bar: CloseWaitBar is raised only if ShowWaitBar was, which happens only
        ' when a panel has to be created.
        Dim WaitBarIsShown As Boolean

        ' Farben neu zuweisen
        Beobachtungen_List.RefreshDesign()

        ' Lesezeichen aktualisieren
        Beobachtungen_List.LesezeichenAktualisieren()

        ' Initialisierungsdaten hinzufügen
        Select Case DetailMode
            Case eDetailMode.None
                ' Kein Detailbereich sichtbar
                SplitterMain.Panel2Zeigen(False)

            Case eDetailMode.Details

                ' Detail_Objekt erzeugen!
                If _Daten_Details Is Nothing Then
                    ' Waitbar-Anzeige
                    RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")
                    WaitBarIsShown = True

                    ' Steuerelement erzeugen
                    _Daten_Details = New Daten_Details
                    ' The detail panel receives RegistryType and Application before it is added
                    ' and docked, and builds its design afterwards.
                    _Daten_Details.RegistryType = "Liste"
                    _Daten_Details.Application = Application

                    SplitterMain.Panel2.Controls.Add(_Daten_Details)
                    _Daten_Details.Dock = DockStyle.Fill

                    _Daten_Details.RefreshDesign()
                End If

                If _Daten_Details IsNot Nothing Then _Daten_Details.Visible = True
                If _BirdBase_Filter IsNot Nothing Then _BirdBase_Filter.Visible = False
                If _Liste_Filter IsNot Nothing Then _Liste_Filter.Visible = False

                ' Shows Panel2 and restores the saved splitter position. Details mode also loads
                ' the current selection right away rather than waiting for the timer.
                SplitterMain.Panel2Zeigen(True)

                ' Teilerposition festlegen.
                TeilerEinstellen()

                FillDetails()

            Case eDetailMode.BirdBaseFilter
                ' Filter_Objekt erzeugen!
                If _BirdBase_Filter Is Nothing Then
                    ' Waitbar-Anzeige
                    RaiseEvent ShowWaitBar("Filterbereich wird geladen...")
                    WaitBarIsShown = True

                    ' Steuerelement erzeugen
                    _BirdBase_Filter = New BirdBase.DevEx.ctlBirdBaseFilter
                    ' Application is set before Init, so the filter already has it while building
                    ' its elements. The list filter below follows the same order.
                    _BirdBase_Filter.Application = Application

                    SplitterMain.Panel2.Controls.Add(_BirdBase_Filter)
                    _BirdBase_Filter.Dock = DockStyle.Fill

                    ' Filterelemente initialisieren
                    _BirdBase_Filter.Init()
                End If

                If _BirdBase_Filter IsNot Nothing Then _BirdBase_Filter.Visible = True
                If _Daten_Details IsNot Nothing Then _Daten_Details.Visible = False
                If _Liste_Filter IsNot Nothing Then _Liste_Filter.Visible = False

                SplitterMain.Panel2Zeigen(True)

                ' Teilerposition festlegen.
                TeilerEinstellen()

            Case eDetailMode.ListeFilter
                ' Filter_Objekt erzeugen!
                If _Liste_Filter Is Nothing Then
                    ' Waitbar-Anzeige
                    RaiseEvent ShowWaitBar("Filterbereich wird geladen...")
                    WaitBarIsShown = True

                    ' Steuerelement erzeugen
                    _Liste_Filter = New ctlListeFilter
                    _Liste_Filter.Application = Application

                    SplitterMain.Panel2.Controls.Add(_Liste_Filter)
                    _Liste_Filter.Dock = DockStyle.Fill

                    ' Filterelemente initialisieren
                    _Liste_Filter.Init()
                End If

                If _Liste_Filter IsNot Nothing Then _Liste_Filter.Visible = True
                If _Daten_Details IsNot Nothing Then _Daten_Details.Visible = False
                If _BirdBase_Filter IsNot Nothing Then _BirdBase_Filter.Visible = False

                SplitterMain.Panel2Zeigen(True)

                ' Teilerposition festlegen.
                TeilerEinstellen()

        End Select

        If WaitBarIsShown Then RaiseEvent CloseWaitBar()
    End Sub

    ''' <summary>
    ''' Lets the host refresh the detail panel's design; it has no effect before the panel exists.
    ''' </summary>
    Public Sub Daten_Details_RefreshDesign()
        If _Daten_Details IsNot Nothing Then _Daten_Details.RefreshDesign()
    End Sub

    ''' <summary>
    ''' Exactly one selected row loads that row's GUID_Daten. Zero or several selected rows load
    ''' with an empty GUID. RefreshGrid runs only when LoadBeobachtung reports success.
    ''' </summary>
    Private Sub FillDetails()
        If _Daten_Details Is Nothing Then Exit Sub

        If Beobachtungen_List.NumSelected = 1 Then
            ' Neue Daten eingeben
            If _Daten_Details.LoadBeobachtung(Beobachtungen_List.SelectedValues("GUID_Daten"), True) Then
                _Daten_Details.RefreshGrid(True, True, True, True, True, True, True, True)
            End If
        Else
            ' Neue Daten eingeben
            If _Daten_Details.LoadBeobachtung("", True) Then
                _Daten_Details.RefreshGrid(True, True, True, True, True, True, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True without storing anything when there is no detail panel or no loaded
    ''' observation, so callers can treat "nothing to save" as success.
    ''' </summary>
    Public Function AdditionalFields_Store() As Boolean
        If _Daten_Details Is Nothing Then Return True
        If _Daten_Details.Beobachtung Is Nothing Then Return True
        Return _Daten_Details.AdditionalFields_Store(True, "")
    End Function

    ''' <summary>
    ''' Handles a click on a filter syntax entry. Tag is either a filter type or a filter field,
    ''' whose type and caption are used; any other Tag leaves FilterType at its default and Caption
    ''' empty. The resulting query is then put into, or added to, the list's filter text.
    ''' </summary>
    Private Sub Beobachtungen_List_SQLStatement_SyntaxClicked(ByVal ShortText As String, ByVal Tag As Object) Handles Beobachtungen_List.SQLStatement_SyntaxClicked
        Dim FilterType As clsFilterFields.eFilterType
        Dim FilterField As clsFilterField
        Dim AdditionalQueryString As String = ""
        Dim Caption As String = ""

        If TypeOf (Tag) Is clsFilterFields.eFilterType Then
            FilterType = CType(Tag, clsFilterFields.eFilterType)
            FilterField = Nothing
            Caption = ""
        ElseIf TypeOf (Tag) Is clsFilterField Then
            FilterField = TryCast(Tag, clsFilterField)
            FilterType = FilterField.FilterType
            Caption = FilterField.Caption
        End If

        Select Case FilterType
            Case clsFilterFields.eFilterType.Query
                ' Grafischen Abfrage-Editor anzeigen!
                Using dlg As New frmQueryBuilder
                    With dlg
                        .Application = _App

                        ' The entity the query builder works on depends on the edition and,
                        ' outside BirdBase, on whether the BatBase module is shown.
                        Select Case _App.Version.AppEdition
                            Case clsEnums.eAppEdition.BirdBase
                                .FilterEntity = clsEnums.eFilterEntity.Beobachtungen

                            Case Else
                                If _App.Optionen.AddInSettings.IsShowModul_BatBase Then
                                    .FilterEntity = clsEnums.eFilterEntity.BatBaseBeobachtungen
                                Else
                                    .FilterEntity = clsEnums.eFilterEntity.MastodataBeobachtungen
                                End If

                        End Select

                        If .ShowDialog(Me) = DialogResult.OK Then
                            ' The filter counts as empty when only the word "where" and blanks
                            ' remain; for example, "WHERE " is replaced without asking. Otherwise
                            ' Yes replaces the filter, No appends with AddFilterText, and Cancel
                            ' changes nothing.
                            If Beobachtungen_List.FilterText.ToLower.Replace("where", "").Trim <> "" Then
                                Select Case clsTaskDialog.ZeigeMeldung(Nothing, "SQL-Ausdruck ersetzen?", "Der benutzerdefinierte Filter enthält bereits einen SQL-Ausdruck." & vbCrLf & vbCrLf & "Möchten Sie den vorhandenen SQL-Ausdruck durch den neuen ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                    Case DialogResult.Yes
                                        Beobachtungen_List.FilterText = .ResultQuery

                                    Case DialogResult.No
                                        Beobachtungen_List.AddFilterText(.ResultQuery)
                                End Select
                            Else
                                Beobachtungen_List.FilterText = .ResultQuery
                            End If
                        End If
                    End With
                End Using

            Case clsFilterFields.eFilterType.Koordinate
                ' Bereich in der Karte auswählen
                Using Karte As New UserControls.clsMap
                    With Karte
                        .Application = Application
                        .Result_RasterValueLength = 5
                        .MapControlModus = UserControls.clsMap.eMapControlModus.UserDraw
                        .AllowUserDrawPolygons = False
                        .AllowUserDrawRects = True
                        .AllowUserDrawOnlyOne = True

                        ' Exit Select leaves the Select Case when the map is cancelled or nothing
                        ' is drawn, so the filter text is left untouched.
                        If Not .ShowDialog(Me) Then Exit Select
                        If .UserGeometries.Count = 0 Then Exit Select

                        ' Builds an open box on the WGS84 columns of tblDaten from the rectangle's
                        ' envelope. Each bound is rounded to 6 decimals and widened by 0.000001,
                        ' and Replace(",", ".") keeps a decimal point under comma locales.
                        ' Example: MinX 8.1234567 rounds to 8.123457 and gives roughly
                        ' "tblDaten.xWGS84 > 8.123456".
                        AdditionalQueryString = "tblDaten.xWGS84 > " & (Math.Round(.UserGeometries(0).EnvelopeInternal.MinX, 6) - 0.000001).ToString.Replace(",", ".") &
                            " AND tblDaten.xWGS84 < " & (Math.Round(.UserGeometries(0).EnvelopeInternal.MaxX, 6) + 0.000001).ToString.Replace(",", ".") &
                            " AND tblDaten.yWGS84 > " & (Math.Round(.UserGeometries(0).EnvelopeInternal.MinY, 6) - 0.000001).ToString.Replace(",", ".") &
                            " AND tblDaten.yWGS84 < " & (Math.Round(.UserGeometries(0).EnvelopeInternal.MaxY, 6) + 0.000001).ToString.Replace(",", ".")
                    End With
                End Using

                ' Same replace, append or cancel question as for the query builder, now for the
                ' coordinate condition.
                If Beobachtungen_List.FilterText.ToLower.Replace("where", "").Trim <> "" Then
                    Select Case clsTaskDialog.ZeigeMeldung(Nothing, "SQL-Ausdruck ersetzen?", "Der benutzerdefinierte Filter enthält bereits einen SQL-Ausdruck." & vbCrLf & vbCrLf & "Möchten Sie den vorhandenen SQL-Ausdruck durch den neuen ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        Case DialogResult.Yes
                            Beobachtungen_List.FilterText = AdditionalQueryString

                        Case DialogResult.No
                            Beobachtungen_List.AddFilterText(AdditionalQueryString)
                    End Select
                Else
                    Beobachtungen_List.FilterText = AdditionalQueryString
                End If

            Case Else
                ' Other filter types use the simple query editor. Here an existing filter is
                ' extended with AddFilterText without asking.
                Using dlg As New frmEditQuery(_App, clsEnums.eFilterEntity.MastodataBeobachtungen)
                    dlg.InitForm(FilterType, Nothing, Caption)
                    If dlg.ShowDialog(Me) = DialogResult.OK Then
                        If Beobachtungen_List.FilterText.ToLower.Replace("where", "").Trim <> "" Then
                            Beobachtungen_List.AddFilterText(dlg.Query)
                        Else
                            Beobachtungen_List.FilterText = dlg.Query
                        End If
                    End If
                End Using
        End Select
    End Sub

    Public Sub AdditionalFields_RefreshDesign()
        If _Daten_Details IsNot Nothing Then _Daten_Details.AdditionalFields_RefreshDesign()
    End Sub

#End Region

#Region "ctlListe (Delegate)"

    ''' <summary>
    ''' Passes the GUIDs chosen for label printing on to the host.
    ''' </summary>
    Private Sub Beobachtungen_List_AddToEtikettendruck(ByVal GUIDs_Daten As List(Of String)) Handles Beobachtungen_List.AddToEtikettendruck
        RaiseEvent AddToEtikettendruck(GUIDs_Daten)
    End Sub

#End Region

#Region "Splitter"

    ''' <summary>
    ''' Saves every splitter move once initialisation has finished; TeilerEinstellen reads the value
    ''' back.
    ''' </summary>
    Private Sub SplitterMain_SplitterPositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SplitterMain.SplitterPositionChanged
        If _IsInit Then _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(SplitterMain.SplitterPosition))
    End Sub

    ''' <summary>
    ''' Keeps DetailMode in step with the splitter: collapsing sets None and expanding restores
    ''' DetailModeZumAufklappen. The comparisons avoid setting a mode that is already active, since
    ''' each assignment saves to the registry and runs RefreshDesign.
    ''' </summary>
    Private Sub SplitterMain_SplitGroupPanelCollapsed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.SplitGroupPanelCollapsedEventArgs) Handles SplitterMain.SplitGroupPanelCollapsed
        If Not _IsInit Then Exit Sub

        If SplitterMain.Collapsed Then
            If DetailMode <> eDetailMode.None Then DetailMode = eDetailMode.None
        Else
            If DetailMode = eDetailMode.None Then DetailMode = DetailModeZumAufklappen
        End If
    End Sub

    ''' <summary>
    ''' Uses the saved SplitterDistance if it is numeric, otherwise 350 logical units scaled to the
    ''' control's DPI, for example 525 pixels at 150 % scaling.
    ''' </summary>
    Private Sub TeilerEinstellen()
        Dim Temp As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", "")

        If IsNumber(Temp) Then
            SplitterMain.SplitterPosition = CInt(Temp)
        Else
            SplitterMain.SplitterPosition = LogicalToDeviceUnits(350)
        End If
    End Sub

    ''' <summary>
    ''' Filter panels hand their query over here. The filter mode tells the list which panel
    ''' produced the filter.
    ''' </summary>
    Private Sub BirdBase_Filter_SetFilter(ByVal QueryText As String) Handles _BirdBase_Filter.SetFilter
        SetFilter(clsBeobachtungenList.eFilterModus.FilterText_BirdBase, QueryText)
    End Sub

    Private Sub Liste_Filter_SetFilter(ByVal QueryText As String) Handles _Liste_Filter.SetFilter
        SetFilter(clsBeobachtungenList.eFilterModus.FilterText_Liste, QueryText)
    End Sub

    Private Sub Beobachtungen_List_EditBirdBaseItem(ByVal GUID_Daten As String) Handles Beobachtungen_List.EditBirdBaseItem
        EditBirdBaseItem(GUID_Daten)
    End Sub

    ''' <summary>
    ''' Opens the BirdBase edit dialog for one observation. The ring data (Zentrale, Ringserie,
    ''' Ringnummer) are read from tblDaten first. Without a Zentrale or Ringnummer the method
    ''' returns without a message, while an empty Ringserie is allowed.
    ''' </summary>
    Private Sub EditBirdBaseItem(ByVal GUID_Daten As String)
        Dim dsData As DataSet
        Dim objBeobachtung As clsBirdBaseBeobachtung

        ' Exit, wenn es sich um keine BirdBase-Beobachtung handelt bzw. keine Ringnummer vorhanden ist!
        If GUID_Empty(GUID_Daten) Then Exit Sub

        ' Dialog vorbereiten
        If _frmEditBirdBaseBeobachtung Is Nothing Then _frmEditBirdBaseBeobachtung = New BirdBase.DevEx.frmEditBeobachtung(_App)

        ' BirdBase-Klasse
        If _BirdBaseBeobachtungen Is Nothing Then _BirdBaseBeobachtungen = New clsBirdBaseBeobachtungen(_App)

        ' Daten auslesen
        dsData = _App.Database.GetDataset("SELECT Zentrale AS Zentrale,Ringserie AS Ringserie,Ringnummer AS Ringnummer FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection))
        If dsData Is Nothing Then Exit Sub
        If dsData.Tables(0).Rows.Count = 0 Then Exit Sub
        If NZ(dsData.Tables(0).Rows(0)("Zentrale"), "").ToString.Trim = "" Then Exit Sub
        If NZ(dsData.Tables(0).Rows(0)("Ringnummer"), "").ToString.Trim = "" Then Exit Sub

        ' Neue Ringnummer einstellen
        _BirdBaseBeobachtungen.SetNewRingnummer(NZ(dsData.Tables(0).Rows(0)("Zentrale"), ""), NZ(dsData.Tables(0).Rows(0)("Ringserie"), ""), NZ(dsData.Tables(0).Rows(0)("Ringnummer"), ""), False)

        ' SetNewRingnummer prepares the ring in _BirdBaseBeobachtungen, and GetBeobachtung then
        ' fetches the observation from it. Its Beringung goes to the dialog together with the
        ' observation.
        objBeobachtung = _BirdBaseBeobachtungen.GetBeobachtung(GUID_Daten)
        If objBeobachtung Is Nothing Then Exit Sub

        With _frmEditBirdBaseBeobachtung
            .Beringung = _BirdBaseBeobachtungen.Beringung

            .UseWaitCursor = True
            .Cursor = Cursors.WaitCursor

            ' Beobachtung zuweisen
            .Beobachtung = objBeobachtung

            ' Schreibschutz aufheben!
            .IsWriteProtected = False

            ' The dialog is cached, so it is refilled with RefreshForm before each showing. The
            ' list reloads when ShowDialog's result evaluates to True.
            .RefreshForm(False)

            ' Daten-Dialog anzeigen!
            If .ShowDialog(Me) Then
                ' Liste aktualisieren!
                Beobachtungen_List.RefreshList(True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the editor that fits the selection. For one row, a numeric ID_AddIn goes to ShowAddIn,
    ''' a non-empty GUID_Group to ShowGroup, and anything else to ShowEingabe. For several rows the
    ''' bulk assistant opens through the ChangeSystemDSMultiple path, rights check included.
    ''' </summary>
    Public Sub EditItems()
        Dim GUID_Items As List(Of String)
        Dim ID_AddIn As String
        Dim Id_AssiBeoGroup As String

        ' Does nothing on an empty list or an empty selection.
        If Beobachtungen_List.NumRows = 0 Then Exit Sub
        If Beobachtungen_List.SelectedListItems.Count = 0 Then Exit Sub

        GUID_Items = Beobachtungen_List.SelectedListItems_List

        If GUID_Items.Count = 1 Then
            ' nur 1 Element lässt sich bearbeiten
            ID_AddIn = CStr(NZ(Beobachtungen_List.SelectedValues("ID_AddIn"), ""))
            If IsNumber(ID_AddIn.Trim) Then
                RaiseEvent ShowAddIn(GUID_Items(0), CInt(ID_AddIn.Trim))
            Else
                Id_AssiBeoGroup = CStr(NZ(Beobachtungen_List.SelectedValues("GUID_Group"), ""))
                If GUID_Empty(Id_AssiBeoGroup.Trim) = False Then
                    RaiseEvent ShowGroup(Id_AssiBeoGroup.Trim)
                Else
                    RaiseEvent ShowEingabe(GUID_Items(0))
                End If
            End If
        Else
            Beobachtungen_List_EditItems(GUID_Items, clsEnums.eEditDataMode.ChangeSystemDSMultiple, "", 0, False)
        End If
    End Sub

    Private Sub Beobachtungen_List_SetDescription(ByVal Description As String) Handles Beobachtungen_List.SetDescription
        RaiseEvent SetDescription(Description)
    End Sub

    Private Sub Beobachtungen_List_DBFFileLoaded() Handles Beobachtungen_List.DBFFileLoaded
        RaiseEvent DBFFileLoaded()
    End Sub

    Private Sub Beobachtungen_List_ShowWaitBar(ByVal InfoText As String) Handles Beobachtungen_List.ShowWaitBar
        RaiseEvent ShowWaitBar(InfoText)
    End Sub

    Private Sub Beobachtungen_List_CloseWaitBar() Handles Beobachtungen_List.CloseWaitBar
        RaiseEvent CloseWaitBar()
    End Sub

    ''' <summary>
    ''' Shared by the bulk assistant and the detail and count dialogs. After any of them edits
    ''' observations, the detail panel is loaded with an empty GUID and the list is reloaded.
    ''' </summary>
    Private Sub _frmAssiBeobachtungenEdit_BeobachtungenEdited() Handles _frmAssiBeobachtungenEdit.BeobachtungenEdited, _frmEditDetails.BeobachtungenEdited, _frmEditAnzahl.BeobachtungenEdited
        ' Detailanzeige aktualisieren
        If _Daten_Details IsNot Nothing Then _Daten_Details.LoadBeobachtung("", False)

        ' Liste neu laden
        RefreshList(True)
    End Sub

#End Region

#Region "Dock-Zustand des Controls überwachen"
    ''' <summary>
    ''' When the control is docked to fill its parent, the detail panel applies its design again.
    ''' </summary>
    Private Sub ctlListe_DockChanged(sender As Object, e As EventArgs) Handles Me.DockChanged
        Select Case Dock
            Case DockStyle.Fill
                If _Daten_Details IsNot Nothing Then _Daten_Details.RefreshDesign()
        End Select
    End Sub
#End Region

#Region "Delegate"

    ''' <summary>
    ''' Detail panel events re-raised to the host unchanged.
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

    Private Sub Beobachtungen_List_RunUserCode(ByVal Prozedur As String) Handles Beobachtungen_List.RunUserCode
        RaiseEvent RunUserCode(Prozedur)
    End Sub

    ''' <summary>
    ''' Moves the given observations to the trash after dropping those that CanDelete rejects.
    ''' BusyStart and BusyEnd use the same key and are paired on every exit, including cancel and
    ''' the case where nothing may be deleted, and the wait cursor is reset on each of those paths.
    ''' </summary>
    Private Sub Beobachtungen_List_MoveItemsToBasket(ByVal GUIDs_Daten As System.Collections.Generic.List(Of String)) Handles Beobachtungen_List.MoveItemsToBasket
        Dim prgObject As IProgressTask = Nothing

        Dim _GUIDs_Daten As New List(Of String)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Anzeige Hauptfenster von denen abknipsen
        _App.BusyStart("DeleteBeobachtungen")

        ' A cancellable progress window appears only for more than 500 items: 501 items show it,
        ' 500 do not.
        If GUIDs_Daten.Count > 500 Then
            prgObject = ProgressService.Start(New clsProgressInfo() With {
                                              .AllowCancel = True,
                                              .Title = _App.Version.AppTitle,
                                              .MinValue = 0,
                                              .MaxValue = GUIDs_Daten.Count,
                                              .Value = 0,
                                              .Increment = 1,
                                              .InfoText = "Berechtigung wird geprüft... Bitte warten...",
                                              .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})
        End If

        ' Cancelling during the permission check returns before anything is moved to the trash.
        For Each GUID_Daten As String In GUIDs_Daten

            ' Muss der Vorgang abgebrochen werden?
            If prgObject IsNot Nothing AndAlso prgObject.IsCancelRequested Then
                ' Hauptfenster freigeben
                If prgObject IsNot Nothing Then prgObject.Finish()
                Me.Cursor = Cursors.Default
                Me.UseWaitCursor = False
                ' Anzeige Hauptfenser wieder freigeben
                _App.BusyEnd("DeleteBeobachtungen")
                Exit Sub
            End If

            ' Prüfung der Löschberechtigung
            If Beobachtungen_List.CanDelete(GUID_Daten) Then _GUIDs_Daten.Add(GUID_Daten)

            ' Manuellen Step durchführen
            If prgObject IsNot Nothing Then prgObject.PerformStep()

        Next

        ' Hauptfenser wieder freigeben
        If prgObject IsNot Nothing Then prgObject.Finish()
        prgObject = Nothing

        ' Falls keine Beobachtungen einsortiert werden dürfen!
        If _GUIDs_Daten.Count = 0 Then
            ' If no observation may be deleted, the method ends without a message.
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            ' Anzeige Hauptfenser wieder freigeben
            _App.BusyEnd("DeleteBeobachtungen")
            Exit Sub
        End If

        ' Beobachtungen löschen
        DeleteBeobachtungen(_GUIDs_Daten)

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        ' Anzeige Hauptfenser wieder freigeben
        _App.BusyEnd("DeleteBeobachtungen")
    End Sub

    ''' <summary>
    ''' Deletes after confirmation. The dialog decides whether the filtered or the selected
    ''' observations are checked; then the same permission filter and 500-item progress rule as in
    ''' MoveItemsToBasket apply, followed by DeleteBeobachtungen and a reload.
    ''' </summary>
    Private Sub Beobachtungen_List_DeleteItems() Handles Beobachtungen_List.DeleteItems
        Dim Items As List(Of clsBeobachtungData)
        Dim _GUIDs_Daten As New List(Of String)
        Dim prgObject As IProgressTask = Nothing

        Using dlg As New Assistents.DevEx.frmAssiDeleteBeobachtungen(_App)
            ' Bestätigungsdialog anzeigen!
            If dlg.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub

            ' BusyStart runs only after confirmation, so cancelling the dialog leaves no busy
            ' state to end.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' Anzeige Hauptfenster von denen abknipsen
            _App.BusyStart("DeleteBeobachtungen")

            ' Items für die Prüfung der Löschberechtigung
            Select Case dlg.DataSourceModus
                Case clsEnums.eDataSourceMode.GefiltereEinträge
                    Items = FilterItems
                Case Else
                    Items = SelectedListItems
            End Select
        End Using

        If Items.Count > 500 Then
            prgObject = ProgressService.Start(New clsProgressInfo() With {
                                          .AllowCancel = True,
                                          .Title = _App.Version.AppTitle,
                                          .MinValue = 0,
                                          .MaxValue = Items.Count,
                                          .Value = 0,
                                          .Increment = 1,
                                          .InfoText = "Berechtigung wird geprüft... Bitte warten...",
                                          .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})
        End If

        For Each Item As clsBeobachtungData In Items
            ' Muss der Vorgang abgebrochen werden?
            If prgObject IsNot Nothing AndAlso prgObject.IsCancelRequested Then
                ' Hauptfenster freigeben
                If prgObject IsNot Nothing Then prgObject.Finish()
                Me.Cursor = Cursors.Default
                Me.UseWaitCursor = False
                ' Anzeige Hauptfenser wieder freigeben
                _App.BusyEnd("DeleteBeobachtungen")

                Exit Sub
            End If

            ' Prüfung der Löschberechtigung
            If Beobachtungen_List.CanDelete(Item.GUID_Daten) Then _GUIDs_Daten.Add(Item.GUID_Daten)

            ' Manuellen Step durchführen
            If prgObject IsNot Nothing Then prgObject.PerformStep()
        Next

        ' Hauptfenser wieder freigeben
        If prgObject IsNot Nothing Then prgObject.Finish()
        prgObject = Nothing

        ' Falls keine Beobachtungen einsortiert werden dürfen!
        If _GUIDs_Daten.Count = 0 Then
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            ' Anzeige Hauptfenser wieder freigeben
            _App.BusyEnd("DeleteBeobachtungen")

            Exit Sub
        End If

        DeleteBeobachtungen(_GUIDs_Daten)

        ' Liste neu laden
        RefreshList(True)

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        ' Anzeige Hauptfenster wieder freigeben
        _App.BusyEnd("DeleteBeobachtungen")

    End Sub

    ''' <summary>
    ''' Moves each observation to the trash by setting Flag_Trash and storing it individually, with
    ''' a progress window for any number of items. Failed stores are counted and reported at the
    ''' end. Cancelling returns at once without a report, and observations already stored stay in
    ''' the trash.
    ''' </summary>
    Private Sub DeleteBeobachtungen(ByVal sGUIDs_Daten As List(Of String))
        Dim Beobachtung As clsBeobachtung
        Dim FailCounter As Integer = 0
        Dim prgObject As IProgressTask

        prgObject = ProgressService.Start(New clsProgressInfo() With {
                                          .AllowCancel = True,
                                          .Title = _App.Version.AppTitle,
                                          .MinValue = 0,
                                          .MaxValue = sGUIDs_Daten.Count,
                                          .Value = 0,
                                          .Increment = 1,
                                          .InfoText = "Beobachtungen werden in den Papierkorb verschoben... Bitte warten...",
                                          .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})

        For Each GUID_Daten As String In sGUIDs_Daten
            ' Muss der Vorgang abgebrochen werden?
            If prgObject.IsCancelRequested Then
                If prgObject IsNot Nothing Then prgObject.Finish()
                Exit Sub
            End If

            Beobachtung = New clsBeobachtung(_App, GUID_Daten)
            Beobachtung.Flag_Trash = True
            If Not Beobachtung.Store(True) Then FailCounter = FailCounter + 1

            ' Manuellen Step durchführen
            If prgObject IsNot Nothing Then prgObject.PerformStep()
        Next

        ' Hauptfenser wieder freigeben
        If prgObject IsNot Nothing Then prgObject.Finish()
        prgObject = Nothing

        ' The message wording follows the count: 1 gives the singular text, while 3 gives "3
        ' Beobachtungen konnten nicht gelöscht werden.".
        Select Case FailCounter
            Case 0
                ' Keine Änderung
            Case 1
                clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gelöscht", "1 Beobachtung konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen nicht gelöscht", CStr(FailCounter) & " Beobachtungen konnten nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    Private Sub Beobachtungen_List_ShowOrt(ByVal GUID_Ort As String) Handles Beobachtungen_List.ShowOrt
        RaiseEvent ShowOrt(GUID_Ort)
    End Sub

    ''' <summary>
    ''' An empty place GUID is ignored. The edit dialog is created once and afterwards only pointed
    ''' at the new GUID_Ort; the list reloads only on OK.
    ''' </summary>
    Private Sub Beobachtungen_List_EditOrt(ByVal GUID_Ort As String) Handles Beobachtungen_List.EditOrt
        If GUID_Ort.Trim = "" Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, GUID_Ort)
        Else
            _EditOrt.GUID_Ort = GUID_Ort
        End If

        With _EditOrt
            ' Falls der Ort bearbeitet wird, Liste aktualisieren!
            If .ShowDialog(Me) = DialogResult.OK Then Beobachtungen_List.RefreshList(True)
        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Beobachtungen_List_ShowInGmapMap(ByVal ItemsKey As String) Handles Beobachtungen_List.ShowInGmapMap
        RaiseEvent ShowInMapView(ItemsKey)
    End Sub

    ''' <summary>
    ''' Joins the place GUIDs with "|" for the host, so a, b, c gives "a|b|c". The separator is
    ''' added only once the builder holds text, so an empty first entry means the next one gets no
    ''' separator.
    ''' </summary>
    Private Sub Beobachtungen_List_SearchBeobachtungen(ByVal GUIDs_Ort As List(Of String)) Handles Beobachtungen_List.SearchBeobachtungen
        Dim Items As New Text.StringBuilder

        For Each GUID_Ort As String In GUIDs_Ort
            If Items.ToString = "" Then
                Items.Append(GUID_Ort)
            Else
                Items.Append("|" & GUID_Ort)
            End If
        Next

        RaiseEvent SearchBeobachtungen(Items.ToString)
    End Sub

    ' Alle Dialoge schließen, wenn Liste geschlossen wird!
    Private Sub ZwischengespeicherteDialogeFreigeben(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' Disposes each cached dialog that has been created. The place search dialog is not among
        ' them; it is held in Application.Objects instead.
        If _frmEditBirdBaseBeobachtung IsNot Nothing Then _frmEditBirdBaseBeobachtung.Dispose()
        If _EditOrt IsNot Nothing Then _EditOrt.Dispose()
        If _frmEditDetails IsNot Nothing Then _frmEditDetails.Dispose()
        If _frmEditAnzahl IsNot Nothing Then _frmEditAnzahl.Dispose()
        If _frmEditReferenzort IsNot Nothing Then _frmEditReferenzort.Dispose()
        If _frmAssiBeobachtungenEdit IsNot Nothing Then _frmAssiBeobachtungenEdit.Dispose()
    End Sub
#End Region

End Class
End Namespace

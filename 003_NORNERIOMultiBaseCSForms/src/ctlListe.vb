' Wraps an observation list (Beobachtungen_List) and a collapsible right-hand panel in one
' control. Most properties and methods pass straight through to the list, and many list events are
' raised again unchanged for the host. The panel holds one of three child controls, each built on
' first use: a details view, a BirdBase filter or a list filter. Which one shows depends on
' DetailMode, which is read from the stored settings under cRegistryName and limited by the
' application edition. The Application setter must run first, because Init and nearly every
' handler dereference _App. Edit requests from the list pass a rights check, then open a dialog or
' run clsBeobachtungenEdit.SaveData on GUID lists, and the list is then reloaded with
' RefreshList(True).
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard.BaseClasses

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.UserControls

''' <summary>
''' Hosts Beobachtungen_List in Panel1 of KryptonSplitContainerMain and the chosen side control in
''' Panel2. Panel2 stays collapsed until RefreshDesign picks a mode other than None.
''' </summary>
Public Class ctlListe
    ''' <summary>
    ''' Numbering starts at 1, so a stored value of 0 or any unknown number matches no Case in
    ''' RefreshDesign and leaves the panel as it was. The DetailMode getter falls back to None when
    ''' nothing is stored.
    ''' </summary>
    Public Enum eDetailMode
        None = 1
        Details = 2
        BirdBaseFilter = 3
        ListeFilter = 4
    End Enum

    ''' <summary>
    ''' Section name under which DetailMode and SplitterDistance are stored. It is also handed to
    ''' the shared place-search form as ParentRegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlListe"

#Region "Eigene Eventhandler Deklarationen"

    ''' <summary>
    ''' The Show* events below carry the list's request out to the host unchanged, and this control
    ''' opens nothing for them itself.
    ''' </summary>
    Public Event ShowEingabe(ByVal GUID_Daten As String)
    Public Event ShowGroup(ByVal GUID_Group As String)
    Public Event ShowAddIn(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer)
    Public Event ShowInMap(ByVal GUID_Daten As String, ByVal GUID_Ort As String)
    ''' <summary>
    ''' ItemsKey is forwarded as received from the list, without being read or checked here.
    ''' </summary>
    Public Event ShowInGMapMap(ByVal ItemsKey As String)
    Public Event ShowInOverViewMap(ByVal Beobachtungen As List(Of clsBeobachtungData))
    Public Event ShowOrt(ByVal GUID_Ort As String)
    Public Event ShowMasterDataSQL()

    ''' <summary>
    ''' Raised before the filter panels get the new TrefferText, so a host handler that reads the
    ''' panels still sees the previous count.
    ''' </summary>
    Public Event ListLoaded(ByVal Title As String, ByVal BackCommand As String)
    Public Event SetDescription(ByVal Description As String)
    Public Event SelectionChanged()
    Public Event AddToEtikettendruck(ByVal GUIDs_Daten As List(Of String))
    Public Event DBFFileLoaded()
    ''' <summary>
    ''' ShowWaitBar and CloseWaitBar come in pairs: the list raises both, and RefreshDesign raises
    ''' both only when it has to build a panel control.
    ''' </summary>
    Public Event ShowWaitBar(ByVal InfoText As String)
    Public Event CloseWaitBar()
    Public Event SplitterMoved()
    Public Event IsShowPropertiesChanged()
    Public Event VisibleFieldsChanged()
    Public Event RunUserCode(ByVal Prozedur As String)

    ''' <summary>
    ''' The argument is one string of place GUIDs joined with "|", built in
    ''' Beobachtungen_List_SearchBeobachtungen.
    ''' </summary>
    Public Event SearchBeobachtungen(ByVal GUID_Orte As String)

#End Region

#Region "Private Member Variablen"

    ' Access 
    Private _App As clsApplication

    ''' <summary>
    ''' Kept False while Init sets the splitter position, so the SplitterMoved handler does not
    ''' store the distance that Init set in code as if the user had dragged it.
    ''' </summary>
    Private _IsInit As Boolean = False

    ' Fenster
    Private _frmSearchOrte As UserControls.frmSearchOrte = Nothing

    ''' <summary>
    ''' Built on the first call to EditBirdBaseItem and reused afterwards, together with
    ''' _BirdBaseBeobachtungen below.
    ''' </summary>
    Private _frmEditBirdBaseBeobachtung As BirdBase.frmEditBeobachtung = Nothing
    Private _BirdBaseBeobachtungen As clsBirdBaseBeobachtungen = Nothing

#End Region

    ''' <summary>
    ''' Holds back detail loading in Details mode: each selection change restarts it, so FillDetails
    ''' runs only after the selection has been still for the whole interval.
    ''' </summary>
    Private WithEvents _Timer As New Timer

    ''' <summary>
    ''' Stays Nothing until RefreshDesign first enters Details mode. That is why every IsShow*
    ''' property and detail helper checks it for Nothing first.
    ''' </summary>
    Private WithEvents _Daten_Details As NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Details = Nothing

    ''' <summary>
    ''' Both filter controls are built in RefreshDesign. Their SetFilter events reach the list's
    ''' SetFilter with different filter modes (BirdBase and FilterForm).
    ''' </summary>
    Private WithEvents _BirdBase_Filter As BirdBase.ctlBirdBaseFilter = Nothing
    Private WithEvents _Liste_Filter As ctlListeFilter = Nothing

#Region "Member für Detailfeld"
    ''' <summary>
    ''' Created with the first GUID_Ort that is edited. Later edits reuse the same form and only
    ''' reassign GUID_Ort.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing
#End Region

#Region "Member für Details bearbeiten"
    ''' <summary>
    ''' Declared WithEvents so that the BeobachtungenEdited events of this form, frmEditAnzahl and
    ''' the wizard all reach one shared handler, which reloads details and the list.
    ''' </summary>
    Private WithEvents _frmEditDetails As frmEditDetail = Nothing
    Private WithEvents _frmEditAnzahl As frmEditAnzahl = Nothing
    Private WithEvents _frmEditReferenzort As BirdBase.frmEditReferenzort = Nothing
    Private WithEvents _frmAssiBeobachtungenEdit As Assistents.DevEx.frmAssiBeobachtungenEdit = Nothing

    ''' <summary>
    ''' Creates the wizard on first access and hands it _App only through the constructor. The other
    ''' lazy form properties instead set Application again on every access.
    ''' </summary>
    Private ReadOnly Property frmAssiBeobachtungenEdit() As Assistents.DevEx.frmAssiBeobachtungenEdit
        Get
            If _frmAssiBeobachtungenEdit Is Nothing Then
                _frmAssiBeobachtungenEdit = New Assistents.DevEx.frmAssiBeobachtungenEdit(_App)
            End If

            Return _frmAssiBeobachtungenEdit
        End Get
    End Property

#End Region

#Region "Properties für Details-Panel"
    ''' <summary>
    ''' While the details panel does not exist, the getter returns False and the setter drops the
    ''' value. A value set before the first switch to Details mode is therefore lost.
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

    ''' <summary>
    ''' Same Nothing guard as IsShowAdditionalFields: the value only takes effect once
    ''' _Daten_Details has been created.
    ''' </summary>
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

    ''' <summary>
    ''' Passes through to the details panel with the same guard; without a panel it reads as False.
    ''' </summary>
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

    ''' <summary>
    ''' Guarded pass-through like the other IsShow* properties in this region.
    ''' </summary>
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

    ''' <summary>
    ''' Guarded pass-through; a set before the panel exists has no effect.
    ''' </summary>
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

    ''' <summary>
    ''' Guarded pass-through; the last of the six panel switches, all of which follow the same rule.
    ''' </summary>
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

    ''' <summary>
    ''' Builds the form once and sets Application on every access, so the form always uses the
    ''' current _App even if Application was assigned again.
    ''' </summary>
    Private ReadOnly Property frmEditReferenzort() As BirdBase.frmEditReferenzort
        Get
            If _frmEditReferenzort Is Nothing Then _frmEditReferenzort = New BirdBase.frmEditReferenzort

            With _frmEditReferenzort
                .Application = _App
            End With

            Return _frmEditReferenzort
        End Get
    End Property

    ''' <summary>
    ''' Formular zur vollständigen Bearbeitung von Details
    ''' </summary>
    Private ReadOnly Property frmEditDetails() As frmEditDetail
        Get
            ' Reused form; the caller clears its previous GUIDs with Clear_GUID_Daten before
            ' loading new ones.
            If _frmEditDetails Is Nothing Then _frmEditDetails = New frmEditDetail

            With _frmEditDetails 
                .Application = _App
            End With

            Return _frmEditDetails
        End Get
    End Property

    Private ReadOnly Property frmEditAnzahl() As frmEditAnzahl
        Get
            ' Same lazy creation and Application refresh as frmEditDetails.
            If _frmEditAnzahl Is Nothing Then _frmEditAnzahl = New frmEditAnzahl

            With _frmEditAnzahl 
                .Application = _App
            End With

            Return _frmEditAnzahl
        End Get
    End Property

    ''' <summary>
    ''' One place-search form is shared through Application.Objects under the SearchOrt key. Because
    ''' other code can fetch the same instance, the With block resets its options on every access.
    ''' </summary>
    Private ReadOnly Property SearchOrte() As frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                ' Creates and registers the form only if no object is stored under that key yet.
                ' Any later code that asks for SearchOrt then gets this instance.
                If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) = False Then
                    Dim frm As New frmSearchOrte(Application, "", "")
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, frm)
                End If

                ' Cached after the first lookup, so later accesses skip the Objects lookup but
                ' still run the option reset below.
                _frmSearchOrte = Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt)
            End If

            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False

                .Include_ID_Ortstypen_Set(0)

                .Filter_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True

                ' Single selection fits the edit handlers, which accept a result only when exactly
                ' one place is selected.
                .MultiSelect = False
                .ParentRegistryName = cRegistryName

                .IsShowVerknuepfungsmodus = False
            End With

            Return _frmSearchOrte
        End Get
    End Property

#Region "Properties Beobachtungen_List"

    ''' <summary>
    ''' The members in this region are thin pass-throughs to Beobachtungen_List and hold no state of
    ''' their own.
    ''' </summary>
    Public ReadOnly Property TrefferText() As String
        Get
            Return Beobachtungen_List.TrefferText
        End Get
    End Property

    ''' <summary>
    ''' Passed to the list unchanged; this control never reads it itself.
    ''' </summary>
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

    ''' <summary>
    ''' Liefert eine Kopie der Gelisteten Elemente
    ''' </summary>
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

    ''' <summary>
    ''' GUID strings of the selected rows. Most edit branches use this list as the set of records to
    ''' change.
    ''' </summary>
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

    ''' <summary>
    ''' GUID strings of the filtered rows. The wizard gets this list only while a filter mode other
    ''' than KeinFilter is active.
    ''' </summary>
    Public ReadOnly Property FilterItems_List() As List(Of String)
        Get
            Return Beobachtungen_List.FilterItems_List
        End Get
    End Property

#End Region

    ''' <summary>
    ''' A Nothing value is ignored and the current application stays. Every other assignment, even
    ''' of the same object, runs Init again.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property

            _App = value
            Call Init()
        End Set
    End Property

    ''' <summary>
    ''' Passed through; the list enforces the limit itself.
    ''' </summary>
    Public Property MaxListCount() As Integer
        Get
            Return Beobachtungen_List.MaxListCount
        End Get
        Set(ByVal value As Integer)
            Beobachtungen_List.MaxListCount = value
        End Set
    End Property

    ''' <summary>
    ''' The setter trims the value, so the value must not be Nothing.
    ''' </summary>
    Public Property FilterText() As String
        Get
            Return Beobachtungen_List.FilterText
        End Get
        Set(ByVal value As String)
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

    ' Punkt funktion für Spalte, welche angezeigt wird
    Public Property DetailMode() As eDetailMode
        Get
            ' Without an application the mode is always None. Otherwise the stored value is read
            ' on every access, with no caching, and then limited by edition. Example: a stored
            ' Details under the BirdBase edition returns None, and a stored BirdBaseFilter under
            ' any other edition returns None as well.
            If _App Is Nothing Then Return eDetailMode.None

            ' Reads the setting on every call, and RefreshDesign and each selection change both
            ' call this getter.
            Dim DetailMode_Current As eDetailMode = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailMode", eDetailMode.None)

            Select Case DetailMode_Current
                Case eDetailMode.BirdBaseFilter
                    If _App.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then
                        DetailMode_Current = eDetailMode.None
                    End If

                Case eDetailMode.ListeFilter
                    If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                        DetailMode_Current = eDetailMode.None
                    End If

                Case eDetailMode.Details
                    If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                        DetailMode_Current = eDetailMode.None
                    End If
            End Select

            Return DetailMode_Current
        End Get
        Set(ByVal value As eDetailMode)
            ' Stores the value as given, without the edition limit, so that limit applies only
            ' when the value is read back. Nothing is stored while _App is Nothing.
            If _App Is Nothing Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailMode", value)
            ' Runs the selection handler first, which raises SelectionChanged and restarts the
            ' detail timer when the new mode is Details. RefreshDesign then swaps the visible
            ' panel.
            Call Beobachtungen_List_SelectionChanged()
            Call Me.RefreshDesign()
        End Set
    End Property

#Region "Indexer"

    ''' <summary>
    ''' Default indexer, so ctl("FieldName") gives the list's value of that field for the selection.
    ''' </summary>
    Default Public ReadOnly Property SelectedValues(ByVal FieldName As String) As String
        Get
            Return Beobachtungen_List.SelectedValues(FieldName)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' True when the list's filter bar holds values; computed by the list.
    ''' </summary>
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

    ''' <summary>
    ''' Passed through from the list; how it counts is up to the list.
    ''' </summary>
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

    ''' <summary>
    ''' Compared against KeinFilter in EditItems to decide whether the wizard gets the filtered
    ''' GUIDs.
    ''' </summary>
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

    ' Where-Klausel des Filters, falls FilterText festgelegt wurde
    Public ReadOnly Property WhereClause() As String
        Get
            Return Beobachtungen_List.WhereClause
        End Get
    End Property

#Region "Erstellung"

    ''' <summary>
    ''' The panel starts collapsed, so no side area shows before Application is set and
    ''' RefreshDesign decides.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        KryptonSplitContainerMain.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Order matters: collapse the panel, give the list the application, build the panel via
    ''' RefreshDesign, then place the splitter. _IsInit stays False meanwhile, so the moves are not
    ''' stored.
    ''' </summary>
    Private Sub Init()
        _IsInit = False

        KryptonSplitContainerMain.Panel2Collapsed = True

        ' Spaltenschema für die Beobachtungen_List_List laden
        Beobachtungen_List.Application = Application

        Me.RefreshDesign()

        ' The stored value is the width of the right panel, not the splitter position. Example:
        ' with a width of 1200 and the default 350, SplitterDistance becomes 850.
        Me.KryptonSplitContainerMain.SplitterDistance = Me.KryptonSplitContainerMain.Width - _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350)

        ' From here on, user splitter moves are stored.
        _IsInit = True
    End Sub
#End Region

#Region "Methoden Beobachtungen_List"

    ''' <summary>
    ''' Column-schema and table members below delegate to the list unchanged.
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
    ''' Filter setzen über Filter-Klausel für SQLString/WHERE-Klausel, 
    ''' (das Wort "WHERE" muss in dem String nicht vorhanden, ist aber auch zulässig)
    ''' </summary>
    ''' <param name="FilterText">Text mit Sortierung der Abfrage</param>
    Public Function SetFilter(ByVal FilterModus As clsBeobachtungenList.eFilterModus, ByVal FilterText As String,
                      Optional ByVal FilterOrderClause As String = "",
                      Optional ByVal FilterTextOriginal As String = "",
                      Optional ByVal NoMessage As Boolean = False) As Boolean

        ' Returns whatever the list's SetFilter returns. Both filter panels call this with an
        ' empty order clause.
        Return Beobachtungen_List.SetFilter(FilterModus, FilterText, FilterOrderClause, FilterTextOriginal, NoMessage)
    End Function

    ''' <summary>
    ''' With OnlyVisibleRows, only rows from TopRowIndex to BottomRowIndex are measured. Otherwise
    ''' the list's overload without a row range is used.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)
        If OnlyVisibleRows Then
            Beobachtungen_List.SetColumnWidthsResizeToFit(MaxColumnWidth, Beobachtungen_List.TopRowIndex, Beobachtungen_List.BottomRowIndex)
        Else
            Beobachtungen_List.SetColumnWidthsResizeToFit(MaxColumnWidth)
        End If
    End Sub


    ''' <summary>
    ''' Edit handlers call this with True to reload the dataset after saving. The other defaults are
    ''' passed through unchanged.
    ''' </summary>
    Public Sub RefreshList(Optional ByVal ReloadDataset As Boolean = False,
                           Optional ByVal TimeOut4RecordCount As Integer = 5,
                           Optional ByVal bCountAllRecords As Boolean = False)

        Beobachtungen_List.RefreshList(ReloadDataset, TimeOut4RecordCount, bCountAllRecords)
    End Sub

    Public Sub RefreshWindow()
        Beobachtungen_List.RefreshWindow()
    End Sub

    Public Sub ShowColumnSelector()
        Beobachtungen_List.ShowColumnSelector()
    End Sub

#End Region

#Region "Interne Methoden"

    ''' <summary>
    ''' Builds a warning text: ErrorMsg first, then, when errors exist, a blank line and one error
    ''' per line. With an empty list only ErrorMsg is shown. Errors must not be Nothing, because
    ''' Count is read.
    ''' </summary>
    Private Sub ShowBeobachtungenEditErrorMsg(ByVal ErrorMsg As String, ByVal Errors As List(Of String))
        Dim strMessage As New StringBuilder

        strMessage.Append(ErrorMsg)

        If Errors.Count > 0 Then
            strMessage.Append(vbCrLf + vbCrLf)

            For Each _Error As String In Errors
                strMessage.Append(_Error + vbCrLf)
            Next
        End If

        MessageBox.Show(strMessage.ToString,
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
    End Sub


    ''' <summary>
    ''' Runs in two phases: a rights check that depends on EditMode, then a dispatch on EditMode.
    ''' The public EditItems also calls it directly for multiple selections. Most branches change
    ''' SelectedListItems_List. Only Bemerkung, the Ortszuordnung modes, the switch group and
    ''' OrteSpeichern use the GUIDs_Daten argument.
    ''' </summary>
    Private Sub Beobachtungen_List_EditItems(ByVal GUIDs_Daten As System.Collections.Generic.List(Of String), ByVal EditMode As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataMode, ByVal NewValue As String, ByVal InitDataField As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataField, ByVal DisableFieldSelection As Boolean) Handles Beobachtungen_List.EditItems
        Dim _IDOrte As String = ""
        Dim BeobEdit As clsBeobachtungenEdit
        Dim ErrorText As String = ""

        ' Rechte prüfen, ob Benutzer die Beobachtungsdaten bearbeiten darf
        Select Case EditMode
            ' LockStatus needs the eEditLockStatus right. For PostgreSQL and SQLite the empty Case
            ' skips the check entirely.
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataMode.LockStatus
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eSQLite
                    Case Else
                        If _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", ErrorText, "") = False Then
                            ' A blank ErrorText from HasRights is replaced by a generic message,
                            ' so the warning is never empty.
                            If ErrorText.Trim = "" Then
                                ErrorText = "Sie besitzen keine Berechtigung für diese Aktion."
                            End If

                            MessageBox.Show(ErrorText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                End Select

            ' Edit_Genauigkeit and Edit_Vorkommen pass without any rights check, whatever the
            ' DBMS.
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataMode.Edit_Genauigkeit, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataMode.Edit_Vorkommen

            ' Every other mode needs the eEdit right, again only outside PostgreSQL and SQLite.
            Case Else
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eSQLite
                    Case Else
                        If _App.User.HasRights(clsEnums.eUserRights.eEdit, "", ErrorText, "") = False Then
                            If ErrorText.Trim = "" Then
                                ErrorText = "Sie besitzen keine Berechtigung für diese Aktion."
                            End If

                            MessageBox.Show(ErrorText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                End Select
        End Select

        Select Case EditMode

            ' Opens the edit wizard with no preset field and free field choice. The filter GUIDs
            ' are passed only when a filter is active; otherwise Nothing.
            Case clsEnums.eEditDataMode.Edit_WithAssi

                ' Assistent anzeigen und bearbeiten
                With frmAssiBeobachtungenEdit
                    If Beobachtungen_List.FilterModus <> clsBeobachtungenList.eFilterModus.KeinFilter Then
                        ' Filter-Beobachtungen
                        .GUID_Daten_Filter = Beobachtungen_List.FilterItems_List
                    Else
                        ' KEINE Filter-Beobachtungen
                        .GUID_Daten_Filter = Nothing
                    End If

                    .GUID_Daten_SelectedEntrys = Me.SelectedListItems_List

                    .IsGroupModus = False

                    .EditDataField_Init = clsEnums.eEditDataField.None
                    .EditDataField_Locked = False

                    ' Changes made in the wizard come back through BeobachtungenEdited, which
                    ' refreshes the list, so nothing is refreshed here.
                    .ShowDialog(_App.System.MainWindow)
                End With

            ' Sets GUID_Ort_Start for the selection. _IDOrte stays "" if the dialog is cancelled
            ' or not exactly one place is chosen, so IsGUID fails and neither a save nor a refresh
            ' happens.
            Case clsEnums.eEditDataMode.Edit_NeuerOrt_Ankunft
                With SearchOrte
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        If .Selected_GUIDs_Ort.Count = 1 Then
                            _IDOrte = .Selected_GUIDs_Ort(0).ToString
                        End If
                    End If
                End With
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(_IDOrte.Trim) = False Then Exit Sub

                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = Me.SelectedListItems_List
                ' Failure lists BeobEdit.Errors. On success a non-blank ResultMessage is still
                ' shown as a warning.
                If BeobEdit.SaveData(clsEnums.eEditDataField.GUID_Ort_Start, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_IDOrte), clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktialisieren
                Call RefreshList(True)

            ' Same flow as Edit_NeuerOrt_Ankunft, but the chosen place goes to GUID_Ort instead of
            ' GUID_Ort_Start.
            Case clsEnums.eEditDataMode.Edit_NeuerOrt_Ankunft_Topo
                With SearchOrte
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        If .Selected_GUIDs_Ort.Count = 1 Then
                            _IDOrte = .Selected_GUIDs_Ort(0).ToString
                        End If
                    End If
                End With
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(_IDOrte.Trim) = False Then Exit Sub

                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = Me.SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.GUID_Ort, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_IDOrte), clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktialisieren
                Call RefreshList(True)

            ' The reused form is cleared before the new GUIDs are set, so IDs from an earlier call
            ' do not remain. RefreshForm loads them before the modal dialog opens.
            Case clsEnums.eEditDataMode.Edit_StammdatenKomplett, clsEnums.eEditDataMode.Details
                With frmEditDetails
                    ' Vorherige GUID_Daten löschen
                    .Clear_GUID_Daten()

                    .GUID_Daten = SelectedListItems_List
                    .RefreshForm()

                    .ShowDialog()
                End With

            ' Same pattern as the details form; the list refresh comes from the form's
            ' BeobachtungenEdited event.
            Case clsEnums.eEditDataMode.Edit_Ortanzahl, clsEnums.eEditDataMode.Anzahlen
                With frmEditAnzahl
                    ' Vorherige GUID_Daten löschen
                    .Clear_GUID_Daten()

                    .GUID_Daten = SelectedListItems_List
                    .RefreshForm()

                    .ShowDialog()
                End With

            ' Opens the wizard with ID_Situation preset and locked, so the user can edit only that
            ' field.
            Case clsEnums.eEditDataMode.GruppierenUngruppieren
                With frmAssiBeobachtungenEdit
                    If Beobachtungen_List.FilterModus <> clsBeobachtungenList.eFilterModus.KeinFilter Then
                        ' Filter-Beobachtungen
                        .GUID_Daten_Filter = Beobachtungen_List.FilterItems_List
                    Else
                        ' KEINE Filter-Beobachtungen
                        .GUID_Daten_Filter = Nothing
                    End If

                    .GUID_Daten_SelectedEntrys = Me.SelectedListItems_List

                    .IsGroupModus = False

                    .EditDataField_Init = clsEnums.eEditDataField.ID_Situation
                    .EditDataField_Locked = True

                    .ShowDialog(_App.System.MainWindow)
                End With

            Case clsEnums.eEditDataMode.EditSplitt
                ' set aside: clsDataFunctions has no Split work mode (no splitting logic in this version)
                ' Dim objBeobachtungenSplitt As New clsDataFunctions

                ' With objBeobachtungenSplitt
                    ' .Application = _App
                    ' .UseTransaction = True
                    ' .WorkMode = clsDataFunctions.eWorkMode.Split

                    ' ' Beobachtungen selektieren und splitten
                    ' .GUID_Daten = SelectedListItems_List

                    ' ' Bearbeitung durchführen
                    ' If .DoWork Then
                        ' ' Anzeige Treffer und Filter aktualisieren
                        ' Call RefreshList(True)

                    ' End If
                ' End With

            Case clsEnums.eEditDataMode.KeinFalsch
                ' KeinFalsch writes an empty value to GUID_Ort_Start for the selected rows, then
                ' reloads the list whether or not the save worked.
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.GUID_Ort_Start, "", clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            ' Checken writes "1" to Flag_Fraglich; KeinFraglich below writes "0" to the same
            ' field.
            Case clsEnums.eEditDataMode.Checken
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Flag_Fraglich, "1", clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            Case clsEnums.eEditDataMode.KeinFraglich
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Flag_Fraglich, "0", clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            ' Konvertieren, IstGeschuetztAufheben and IstGeschuetzt each write "1", to
            ' Flag_Datenschutz, Flag_DatenschutzAufhebung and Flag_IstGeschuetzt respectively, and
            ' share the "Konvertierung" failure text.
            Case clsEnums.eEditDataMode.Konvertieren
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Flag_Datenschutz, "1", clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            Case clsEnums.eEditDataMode.IstGeschuetztAufheben
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Flag_DatenschutzAufhebung, "1", clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            Case clsEnums.eEditDataMode.IstGeschuetzt
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Flag_IstGeschuetzt, "1", clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            ' Redaktion passes an empty value to Flag_Redaktion, as
            ' Edit_Beobachtungsdatum_Geschaetzt does for Flag_Exakt_Beob.
            Case clsEnums.eEditDataMode.Redaktion
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Flag_Redaktion, "", clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            Case clsEnums.eEditDataMode.Edit_Beobachtungsdatum_Geschaetzt
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Flag_Exakt_Beob, "", clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Konvertierung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            ' NewValue is trimmed and lower-cased before saving, so " ABC " is stored as "abc".
            ' NewValue must not be Nothing. The three branches that follow treat their fields the
            ' same way.
            Case clsEnums.eEditDataMode.Edit_Verhalten
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.VerhaltenZustand, NewValue.Trim.ToLower, clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            Case clsEnums.eEditDataMode.Edit_Zaehlerart
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.ID_Zaehlart, NewValue.Trim.ToLower, clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            Case clsEnums.eEditDataMode.Edit_Vollstaendigkeit
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Vollstaendigkeit, NewValue.Trim.ToLower, clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            Case clsEnums.eEditDataMode.Edit_Bestimmmungsgrad
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Bestaetigung, NewValue.Trim.ToLower, clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            ' Cancelling the dialog or leaving GUID_Ort empty aborts. Otherwise clsDataFunctions
            ' applies UpdateData to the selection in a transaction, and the list reloads only when
            ' DoWork returns True.
            Case clsEnums.eEditDataMode.BirdBaseReferenzort
                With frmEditReferenzort
                    If .ShowDialog(_App.System.MainWindow) <> Windows.Forms.DialogResult.OK Then Exit Sub

                    If GUID_Empty(.UpdateData.GUID_Ort) = True Then Exit Sub

                    Dim DataFunctions As New clsDataFunctions
                    With DataFunctions
                        .Application = _App

                        .UseTransaction = True
                        .WorkMode = clsDataFunctions.eWorkMode.Update_BirdBase_ReferencePlaces

                        ' Beobachtungen selektieren und bearbeiten
                        .GUID_Daten = Me.SelectedListItems_List
                        ' Reads the form again through the property, which returns the same
                        ' instance and only sets Application once more.
                        .UpdateDataBirdBaseReferecePlaces = frmEditReferenzort.UpdateData

                        ' Bearbeitung durchführen
                        If .DoWork = True Then
                            ' Anzeige Treffer und Filter aktualisieren
                            Call RefreshList(True)
                        End If
                    End With
                End With

            ' Unlike Edit_WithAssi, the wizard gets the GUIDs from the event. The preset field and
            ' its lock come from the caller's InitDataField and DisableFieldSelection.
            Case clsEnums.eEditDataMode.Bemerkung
                ' Der Wert kommt vom Benutzer: Assistent mit vorbelegtem Feld
                With frmAssiBeobachtungenEdit
                    If Beobachtungen_List.FilterModus <> clsBeobachtungenList.eFilterModus.KeinFilter Then
                        .GUID_Daten_Filter = Beobachtungen_List.FilterItems_List
                    Else
                        .GUID_Daten_Filter = Nothing
                    End If

                    .GUID_Daten_SelectedEntrys = GUIDs_Daten

                    .IsGroupModus = False

                    .EditDataField_Init = InitDataField
                    .EditDataField_Locked = DisableFieldSelection

                    .ShowDialog(_App.System.MainWindow)
                End With

            ' InitDataField chooses which place field gets the picked GUID. Here ResultMessage is
            ' not shown, and the list reloads even after a failed save.
            Case clsEnums.eEditDataMode.OrtszuordnungFest, clsEnums.eEditDataMode.OrtszuordnungBasisort
                With SearchOrte
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        If .Selected_GUIDs_Ort.Count = 1 Then
                            _IDOrte = .Selected_GUIDs_Ort(0).ToString
                        End If
                    End If
                End With
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(_IDOrte.Trim) = False Then Exit Sub

                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = GUIDs_Daten
                If BeobEdit.SaveData(InitDataField, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_IDOrte), clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            ' Switch modes: NewValue is saved unchanged, without trimming, into the field named by
            ' InitDataField, for the GUIDs from the event.
            Case clsEnums.eEditDataMode.Exportmarkierung, clsEnums.eEditDataMode.Filtermarkierung, clsEnums.eEditDataMode.SynchronisationOn, clsEnums.eEditDataMode.SynchronisationOff,
                 clsEnums.eEditDataMode.Beobachtungstyp_Positiv, clsEnums.eEditDataMode.Beobachtungstyp_Negativ, clsEnums.eEditDataMode.Beobachtungstyp_NichtKartiert,
                 clsEnums.eEditDataMode.DataValid, clsEnums.eEditDataMode.KorrekturDataValid, clsEnums.eEditDataMode.DruckstatusValid, clsEnums.eEditDataMode.AllValid,
                 clsEnums.eEditDataMode.Gruppenbeobachtung_Gruppe, clsEnums.eEditDataMode.Gruppenbeobachtung_Einzelbeobachtungen, clsEnums.eEditDataMode.OrtszuordnungLoeschen
                ' Schalter: das Feld des Eintrags bekommt den Wert des Eintrags
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = GUIDs_Daten
                If BeobEdit.SaveData(InitDataField, NewValue, clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            ' Runs the Convert_Single_Places_To_Geometries work mode over the event GUIDs in a
            ' transaction and reloads only on success.
            Case clsEnums.eEditDataMode.OrteSpeichern
                Dim DataFunctions As New clsDataFunctions
                With DataFunctions
                    .Application = _App

                    .UseTransaction = True
                    .WorkMode = clsDataFunctions.eWorkMode.Convert_Single_Places_To_Geometries

                    .GUID_Daten = GUIDs_Daten

                    If .DoWork = True Then
                        ' Anzeige Treffer und Filter aktualisieren
                        Call RefreshList(True)
                    End If
                End With

            ' After trimming and lower-casing, only "1" locks through the frmEditLockStatus
            ' dialog. Any other value, including "", removes locks at once. Unlocking always
            ' reloads; locking reloads only when the dialog returns OK.
            Case clsEnums.eEditDataMode.LockStatus
                Select Case NewValue.Trim.ToLower
                    Case "1"
                        ' Beobachtungen sperren
                        With _App.NetObjects.LockItems
                            ' LockItems lives on _App.NetObjects, so it is cleared first to drop
                            ' GUIDs left from earlier lock actions before the current selection is
                            ' added.
                            .Clear_GUID_Items(clsEnums.eLockEntity.Beobachtungen)
                            .Add_GUIDs_Item(clsEnums.eLockEntity.Beobachtungen, Me.SelectedListItems_List)
                        End With

                        With New frmEditLockStatus
                            .Application = _App

                            If .ShowDialog() = DialogResult.OK Then
                                ' Anzeige Treffer und Filter aktualisieren
                                Call RefreshList(True)
                            End If
                        End With

                    Case Else
                        With _App.NetObjects.LockItems
                            .Clear_GUID_Items(clsEnums.eLockEntity.Beobachtungen)
                            .Add_GUIDs_Item(clsEnums.eLockEntity.Beobachtungen, Me.SelectedListItems_List)
                            .Items_Delete_Lock(clsEnums.eLockEntity.Beobachtungen)
                        End With

                        ' Anzeige Treffer und Filter aktualisieren
                        Call RefreshList(True)
                End Select

            ' NewValue is saved without trimming or case change, unlike the Verhalten group.
            Case clsEnums.eEditDataMode.Edit_Genauigkeit
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.Genauigkeit, NewValue, clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

            ' Edit_Vorkommen writes to the IstSicherkeit field, with the same untouched NewValue.
            Case clsEnums.eEditDataMode.Edit_Vorkommen
                BeobEdit = New clsBeobachtungenEdit(_App)
                BeobEdit.GUID_Daten = SelectedListItems_List
                If BeobEdit.SaveData(clsEnums.eEditDataField.IstSicherkeit, NewValue, clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                    Call ShowBeobachtungenEditErrorMsg("Die Bearbeitung war nicht erfolgreich.", BeobEdit.Errors)
                Else
                    If BeobEdit.ResultMessage.Trim <> "" Then
                        MessageBox.Show(BeobEdit.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' Anzeige Treffer und Filter aktualisieren
                Call RefreshList(True)

        End Select
    End Sub

    ''' <summary>
    ''' Raises the event to the host first, then copies the list's TrefferText into whichever filter
    ''' panels already exist.
    ''' </summary>
    Private Sub Beobachtungen_List_ListLoaded(ByVal Title As String, ByVal BackCommand As String) Handles Beobachtungen_List.ListLoaded
        RaiseEvent ListLoaded(Title, BackCommand)

        ' Anzahl Objekte, bei der Beobachtungsgruppierung
        If _BirdBase_Filter Is Nothing = False Then _
            _BirdBase_Filter.TrefferText = Beobachtungen_List.TrefferText

        ' Anzahl Objekte, bei der Beobachtungsgruppierung
        If _Liste_Filter Is Nothing = False Then _
            _Liste_Filter.TrefferText = Beobachtungen_List.TrefferText
    End Sub

    ''' <summary>
    ''' Always raises SelectionChanged, but restarts the timer only in Details mode. Example: three
    ''' clicks 100 ms apart give one FillDetails, 300 ms after the last click.
    ''' </summary>
    Private Sub Beobachtungen_List_SelectionChanged() Handles Beobachtungen_List.SelectionChanged
        RaiseEvent SelectionChanged()

        If DetailMode = eDetailMode.Details Then
            With _Timer
                .Stop()
                ' (0 = 1) evaluates to False and (0 = 0) to True. Stopping before starting resets
                ' the countdown, and the second Interval assignment wins, so 300 ms is the
                ' interval that runs.
                .Enabled = (0 = 1)
                .Interval = 1000
                .Interval = 300
                .Enabled = (0 = 0)
                .Start()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Stops the timer before loading, so each restart leads to exactly one FillDetails.
    ''' </summary>
    Private Sub Timer_Tick() Handles _Timer.Tick
        With _Timer
            .Enabled = (0 = 1)
            .Stop()
        End With

        '' Produktiv
        Call FillDetails()
    End Sub

    ''' <summary>
    ''' A new mapping form per request, set up by species ID, shown modally and disposed once it
    ''' closes.
    ''' </summary>
    Private Sub Beobachtungen_List_ShowLiteratur(ByVal ID_Art As Integer) Handles Beobachtungen_List.ShowLiteraturArt
        Dim frm As New frmEditLiteraturMapping

        With frm
            .Application = _App
            .ID_Art = ID_Art

            .ShowDialog()

            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Same form type, but keyed by one observation GUID, with CanEdit taken from the list's flag.
    ''' </summary>
    Private Sub Beobachtungen_List_ShowLiteraturBeobachtung(ByVal GUID_Daten As String, ByVal CanEditBeobachtung As Boolean) Handles Beobachtungen_List.ShowLiteraturBeobachtung
        Dim frm As New frmEditLiteraturMapping

        With frm
            .Application = _App
            .GUID_Daten = GUID_Daten
            .CanEdit = CanEditBeobachtung

            .ShowDialog()

            .Dispose()
        End With
    End Sub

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

    Private Sub Beobachtungen_List_ShowInOverViewMap(ByVal Beobachtungen As System.Collections.Generic.List(Of clsBeobachtungData)) Handles Beobachtungen_List.ShowInOverViewMap
        RaiseEvent ShowInOverViewMap(Beobachtungen)
    End Sub

    ''' <summary>
    ''' Lists the saved SQL statements for the tblDaten table type. The chosen statement either
    ''' replaces the list filter or is appended to it.
    ''' </summary>
    Private Sub Beobachtungen_List_SQLStatement_Load() Handles Beobachtungen_List.SQLStatement_Load
        Dim frm As frmListSearchSQL
        Dim DisplayColumns As New Collection
        Dim SQLString As String

        DisplayColumns.Add("Bezeichnung", Nothing, Nothing, Nothing)
        DisplayColumns.Add("SQL-Statement", Nothing, Nothing, Nothing)
        DisplayColumns.Add("Bemerkung", Nothing, Nothing, Nothing)

        ' The column aliases must match the DisplayColumns names above, and ID_SQL is the hidden
        ' index column. ReplaceFieldAlias adjusts the quoted aliases for the current DBMS.
        SQLString = "SELECT ID_SQL,SQLName AS 'Bezeichnung',SQLStatement AS 'SQL-Statement',Description AS 'Bemerkung',ID_User AS 'ID_User' FROM tblUserSQL WHERE ID_TableType=" & clsEnums.eUserSQLTableType.tblDaten
        SQLString = _App.NetObjects.Access.ReplaceFieldAlias(SQLString, _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection))

        frm = New frmListSearchSQL("", "")
        With frm
            .Application = _App

            .IDUser = _App.User.ID_User
            .IsShowAppendItem = True

            ' UserID der AdminMultiBase ermitteln, um Demo-SQL-Statements zu filtern
            Select Case _App.Database.DBMS
                ' On SQL Server both sides are upper-cased for a case-insensitive login match;
                ' other DBMS compare the literal as written.
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                    .IDUserOffizell = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_User FROM tblUser WHERE UPPER(Login)=UPPER('Admin')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                Case Else
                    .IDUserOffizell = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_User FROM tblUser WHERE Login='Admin'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End Select

            ' Only the first table of the returned DataSet feeds the picker.
            .Datatable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                           SQLString,
                                                           _App.Database.CommandTimeOut,
                                                           False,
                                                           _App.Database.OLEDBTransaction,
                                                           True,
                                                           0).Tables(0)

            .IndexColumn = "ID_SQL"
            .HeaderTitle = "SQL-Statement laden"
            .Text = Application.Version.AppTitle

            .ShowIndexColumn = False
            ' The visible columns follow the order in which they were added: Bezeichnung,
            ' SQL-Statement, Bemerkung.
            .VisibleColumns = DisplayColumns.Cast(Of String).ToList
            .MultiSelect = False
        End With

        If frm.ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
            Dim ID_SQL As Integer
            Dim SQL As clsUserSQL

            ' SelectedValue comes from the ID_SQL index column and is used to load the full
            ' statement.
            ID_SQL = frm.SelectedValue

            SQL = New clsUserSQL(_App, ID_SQL)

            If frm.AppendItem = True Then
                ' Appending trims trailing spaces from the current filter and adds one space.
                ' Example: "WHERE a=1 " plus "AND b=2" gives "WHERE a=1 AND b=2".
                Beobachtungen_List.FilterText = Beobachtungen_List.FilterText.TrimEnd() & " " & SQL.SQLStatement
            Else
                Beobachtungen_List.FilterText = SQL.SQLStatement
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dialog collects name, statement and comment, and the entry is stored for the current
    ''' user under the tblDaten type. A failed store with no reported errors shows no message at
    ''' all.
    ''' </summary>
    Private Sub Beobachtungen_List_SQLStatement_Save(ByVal SQLStatement As String) Handles Beobachtungen_List.SQLStatement_Save
        Dim frm As New Assistents.frmAssiSaveSQL(_App)

        frm.SQLStatement = SQLStatement

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim SQL As New clsUserSQL(_App, frm.Bezeichnung, frm.SQLStatement, frm.Bemerkung, _App.User.ID_User, clsEnums.eUserSQLTableType.tblDaten)

            If SQL.Store = True Then
                MessageBox.Show("Das SQL-Statement wurde gespeichert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim sErrors As List(Of String) = SQL.LastCanStoreErrors

                If sErrors.Count > 0 Then
                    MessageBox.Show(NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(sErrors, "Das SQL-Statement konnte nicht gespeichert werden:", "", True, "", vbCrLf),
                                    Application.Version.AppTitle,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)
                End If
            End If
        End If

        ' The dialog is disposed after any outcome, OK or not.
        If frm Is Nothing = False Then frm.Dispose()
        frm = Nothing
    End Sub

    Private Sub Beobachtungen_List_SQLStatement_Show() Handles Beobachtungen_List.SQLStatement_Show
        RaiseEvent ShowMasterDataSQL()
    End Sub

    ''' <summary>
    ''' Refreshes the list layout, then sets Panel2 up for the current DetailMode. Each panel
    ''' control is built once, added to Panel2 and docked to fill. Panels that are not needed are
    ''' hidden, not disposed, so switching back reuses them.
    ''' </summary>
    Public Sub RefreshDesign()
        Beobachtungen_List.RefreshDesign()

        Dim ShowWait As Boolean

        ' DetailMode is read from the stored settings here, once per call.
        Select Case DetailMode
            ' None only collapses the panel and leaves the children's Visible flags as they were.
            Case eDetailMode.None
                KryptonSplitContainerMain.Panel2Collapsed = True

            Case eDetailMode.Details
                If _Daten_Details Is Nothing Then
                    RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")
                    ' ShowWait marks that ShowWaitBar was raised, so CloseWaitBar at the end is
                    ' raised only in that case.
                    ShowWait = True

                    _Daten_Details = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Details
                    _Daten_Details.RegistryType = "Liste"
                    _Daten_Details.Application = Application
                    KryptonSplitContainerMain.Panel2.Controls.Add(_Daten_Details)
                    _Daten_Details.Dock = DockStyle.Fill

                    _Daten_Details.RefreshDesign()
                End If

                If _Daten_Details Is Nothing = False Then _Daten_Details.Visible = True
                If _BirdBase_Filter Is Nothing = False Then _BirdBase_Filter.Visible = False
                If _Liste_Filter Is Nothing = False Then _Liste_Filter.Visible = False

                KryptonSplitContainerMain.Panel2Collapsed = False
                ' The splitter is placed again from the stored right-panel width on every switch,
                ' as in Init.
                KryptonSplitContainerMain.SplitterDistance = KryptonSplitContainerMain.Width - _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350)

                ' Fills the details right away rather than waiting for the selection timer.
                Call FillDetails()

            Case eDetailMode.BirdBaseFilter
                If _BirdBase_Filter Is Nothing Then
                    RaiseEvent ShowWaitBar("Filterbereich wird geladen...")
                    ShowWait = True

                    _BirdBase_Filter = New BirdBase.ctlBirdBaseFilter
                    _BirdBase_Filter.Application = Application
                    KryptonSplitContainerMain.Panel2.Controls.Add(_BirdBase_Filter)
                    _BirdBase_Filter.Dock = DockStyle.Fill

                    ' Init runs after the control is added and docked, so it starts with its final
                    ' parent and size.
                    _BirdBase_Filter.Init()

                End If
                If _BirdBase_Filter Is Nothing = False Then _BirdBase_Filter.Visible = True
                If _Daten_Details Is Nothing = False Then _Daten_Details.Visible = False
                If _Liste_Filter Is Nothing = False Then _Liste_Filter.Visible = False

                KryptonSplitContainerMain.Panel2Collapsed = False
                KryptonSplitContainerMain.SplitterDistance = KryptonSplitContainerMain.Width - _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350)

            Case eDetailMode.ListeFilter
                If _Liste_Filter Is Nothing Then
                    RaiseEvent ShowWaitBar("Filterbereich wird geladen...")
                    ShowWait = True

                    _Liste_Filter = New ctlListeFilter
                    _Liste_Filter.Application = Application
                    Me.KryptonSplitContainerMain.Panel2.Controls.Add(_Liste_Filter)
                    _Liste_Filter.Dock = DockStyle.Fill

                    ' Same order as the BirdBase filter: add, dock, then Init.
                    _Liste_Filter.Init()

                End If
                If _Liste_Filter Is Nothing = False Then _Liste_Filter.Visible = True
                If _Daten_Details Is Nothing = False Then _Daten_Details.Visible = False
                If _BirdBase_Filter Is Nothing = False Then _BirdBase_Filter.Visible = False

                KryptonSplitContainerMain.Panel2Collapsed = False
                KryptonSplitContainerMain.SplitterDistance = KryptonSplitContainerMain.Width - _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350)

        End Select

        ' Closes the wait bar only if this call opened it.
        If ShowWait Then RaiseEvent CloseWaitBar()
    End Sub

    ''' <summary>
    ''' Does nothing until the details panel exists.
    ''' </summary>
    Public Sub Daten_Details_RefreshDesign()
        If _Daten_Details Is Nothing Then Exit Sub

        _Daten_Details.RefreshDesign()
    End Sub

    ''' <summary>
    ''' With exactly one selected row, that row's GUID_Daten is loaded. With none or several,
    ''' LoadBeobachtung gets "" instead. The grid is refreshed only when loading returns True.
    ''' </summary>
    Private Sub FillDetails()
        If _Daten_Details Is Nothing Then Exit Sub

        If Beobachtungen_List.NumSelected = 1 Then
            If _Daten_Details.LoadBeobachtung(Beobachtungen_List.SelectedValue("GUID_Daten"), True) Then
                _Daten_Details.RefreshGrid(True, True, True, True, True, True, True)
            End If
        Else
            If _Daten_Details.LoadBeobachtung("", True) Then
                _Daten_Details.RefreshGrid(True, True, True, True, True, True, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to store, meaning no panel or no loaded observation, so
    ''' callers can treat that as success.
    ''' </summary>
    Public Function AdditionalFields_Store() As Boolean
        If _Daten_Details Is Nothing Then Return True
        If _Daten_Details.Beobachtung Is Nothing Then Return True

        Return _Daten_Details.AdditionalFields_Store(True, "")
    End Function

    ''' <summary>
    ''' Tag is either an eFilterType or a clsFilterField. For any other Tag, FilterType keeps its
    ''' default zero value and Caption stays empty.
    ''' </summary>
    Private Sub Beobachtungen_List_SQLStatement_SyntaxClicked(ShortText As String, Tag As Object) Handles Beobachtungen_List.SQLStatement_SyntaxClicked
        Dim FilterType As clsFilterFields.eFilterType
        Dim frmSearchQuery As frmEditQuery
        Dim frmQueryBuilder As DevEx.frmQueryBuilder
        Dim Map As clsMap
        Dim FilterField As clsFilterField
        Dim GeoWhereClause As String = ""
        Dim Caption As String = ""

        If TypeOf Tag Is clsFilterFields.eFilterType Then
            FilterType = Tag
            FilterField = Nothing
            Caption = ""
        ElseIf TypeOf Tag Is clsFilterField Then
            FilterField = Tag
            FilterType = FilterField.FilterType
            Caption = FilterField.Caption
        End If

        Select Case FilterType
            ' The query builder's entity is BirdBase in the BirdBase edition. Otherwise it is
            ' BatBase when that module option is on, else Beobachtungen.
            Case clsFilterFields.eFilterType.Beobachtungen_Query_Builder
                frmQueryBuilder = New DevEx.frmQueryBuilder

                With frmQueryBuilder
                    .Application = _App

                    Select Case _App.Version.AppEdition
                        Case clsEnums.eAppEdition.BirdBase
                            .FilterEntity = clsEnums.eFilterEntity.BirdBase
                        Case Else
                            If _App.Optionen.AddInSettings.IsShowModul_BatBase = True Then
                                .FilterEntity = clsEnums.eFilterEntity.BatBase
                            Else
                                .FilterEntity = clsEnums.eFilterEntity.Beobachtungen
                            End If
                    End Select

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' A filter counts as present only if something remains after lower-casing,
                        ' removing "where" and trimming, so a filter of just " WHERE " is
                        ' overwritten silently. Yes replaces, No appends through AddFilterText,
                        ' and Cancel changes nothing.
                        If Beobachtungen_List.FilterText.ToLower.Replace("where", "").Trim <> "" Then
                            Select Case MessageBox.Show("Der benutzerdefinierte Filter enthält bereits einen SQL-Ausdruck." & vbCrLf & vbCrLf &
                                                        "Möchten Sie den vorhandenen SQL-Ausdruck durch den neuen ersetzen?",
                                                        _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                Case Windows.Forms.DialogResult.Yes
                                    Beobachtungen_List.FilterText = .ResultQuery
                                Case Windows.Forms.DialogResult.No
                                    Beobachtungen_List.AddFilterText(.ResultQuery)
                                Case Else
                                    ' Abbrechen durch Anwender, nichts tun
                            End Select
                        Else
                            ' noch kein SQL-Statement eingegeben => entsprechend fortfahren
                            Beobachtungen_List.FilterText = .ResultQuery
                        End If
                    End If
                End With

            ' Opens the map for one user-drawn rectangle only. Cancelling or drawing nothing ends
            ' the handler without touching the filter.
            Case clsFilterFields.eFilterType.Beobachtungen_Spatial_Rect
                Map = New clsMap
                With Map
                    .Application = Application

                    .Result_RasterValueLength = 5
                    .MapControlModus = clsMap.eMapControlModus.Digitalisierung
                    .AllowUserDrawPolygons = False
                    .AllowUserDrawRects = True
                    .AllowUserDrawOnlyOne = True

                    If .ShowDialog(Nothing) = False Then
                        Exit Sub
                    Else
                        If .UserGeometries.Count = 0 Then
                            Exit Sub
                        Else
                            ' Uses the envelope of the first drawn geometry. Each bound is rounded
                            ' to 6 decimals, widened outward by 0.000001, and given a dot as
                            ' decimal separator. Example: MinX 8.1234567 rounds to 8.123457 and
                            ' yields roughly "xWGS84 > 8.123456".
                            GeoWhereClause = "tblDaten.xWGS84 > " & (Math.Round(.UserGeometries.Item(0).Envelope.EnvelopeInternal.MinX, 6) - 0.000001).ToString.Replace(",", ".") & " AND tblDaten.xWGS84 < " & (Math.Round(.UserGeometries.Item(0).Envelope.EnvelopeInternal.MaxX, 6) + 0.000001).ToString.Replace(",", ".") & " AND " & "tblDaten.yWGS84 > " & (Math.Round(.UserGeometries.Item(0).Envelope.EnvelopeInternal.MinY, 6) - 0.000001).ToString.Replace(",", ".") & " AND tblDaten.yWGS84 < " & (Math.Round(.UserGeometries.Item(0).Envelope.EnvelopeInternal.MaxY, 6) + 0.000001).ToString.Replace(",", ".")

                            If Beobachtungen_List.FilterText.ToLower.Replace("where", "").Trim <> "" Then
                                Select Case MessageBox.Show("Der benutzerdefinierte Filter enthält bereits einen SQL-Ausdruck." & vbCrLf & vbCrLf & "Möchten Sie den vorhandenen SQL-Ausdruck durch den neuen ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                    Case Windows.Forms.DialogResult.Yes
                                        Beobachtungen_List.FilterText = GeoWhereClause
                                    Case Windows.Forms.DialogResult.No
                                        Beobachtungen_List.AddFilterText(GeoWhereClause)
                                    Case Else
                                        ' Abbrechen durch Anwender, nichts tun
                                End Select
                            Else
                                ' noch kein SQL-Statement eingegeben => entsprechend fortfahren
                                Beobachtungen_List.FilterText = GeoWhereClause
                            End If
                        End If
                    End If
                End With

            ' For every other filter type a non-empty filter is always extended, with no prompt as
            ' in the two branches above.
            Case Else
                frmSearchQuery = New frmEditQuery(_App, clsEnums.eFilterEntity.Beobachtungen)
                frmSearchQuery.InitForm(FilterType, Nothing, Caption)
                If frmSearchQuery.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If Beobachtungen_List.FilterText.ToLower.Replace("where", "").Trim <> "" Then
                        Beobachtungen_List.AddFilterText(frmSearchQuery.Query)
                    Else
                        ' noch kein SQL-Statement eingegeben => entsprechend fortfahren
                        Beobachtungen_List.FilterText = frmSearchQuery.Query
                    End If
                End If
        End Select

    End Sub

    Public Sub AdditionalFields_RefreshDesign()
        If _Daten_Details Is Nothing Then Exit Sub

        _Daten_Details.AdditionalFields_RefreshDesign()
    End Sub

    Private Sub Beobachtungen_List_AddToEtikettendruck(ByVal GUIDs_Daten As List(Of String)) Handles Beobachtungen_List.AddToEtikettendruck
        RaiseEvent AddToEtikettendruck(GUIDs_Daten)
    End Sub

    ''' <summary>
    ''' Stores the width of the right panel, not the splitter position, and only after Init.
    ''' Example: width 1200 and SplitterDistance 900 store 300.
    ''' </summary>
    Private Sub KryptonSplitContainerMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles KryptonSplitContainerMain.SplitterMoved
        If _IsInit = True Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", Me.KryptonSplitContainerMain.Width - Me.KryptonSplitContainerMain.SplitterDistance)
        End If
    End Sub

    ''' <summary>
    ''' The BirdBase filter panel filters the list in BirdBase mode with an empty order clause.
    ''' </summary>
    Private Sub BirdBase_Filter_SetFilter(ByVal QueryText As String) Handles _BirdBase_Filter.SetFilter
        SetFilter(clsBeobachtungenList.eFilterModus.BirdBase, QueryText, "")
    End Sub

    ''' <summary>
    ''' The list-filter panel uses the FilterForm mode instead.
    ''' </summary>
    Private Sub Liste_Filter_SetFilter(ByVal QueryText As String) Handles _Liste_Filter.SetFilter
        SetFilter(clsBeobachtungenList.eFilterModus.FilterForm, QueryText, "")
    End Sub

    Private Sub Beobachtungen_List_EditBirdBaseItem(ByVal GUID_Daten As String) Handles Beobachtungen_List.EditBirdBaseItem
        Call EditBirdBaseItem(GUID_Daten)
    End Sub

    ''' <summary>
    ''' Aborts on an empty GUID, a missing dataset, no matching row, or a blank Zentrale or
    ''' Ringnummer; Ringserie may be blank. The ring is set on _BirdBaseBeobachtungen before
    ''' GetBeobachtung is asked for the observation.
    ''' </summary>
    Private Sub EditBirdBaseItem(ByVal GUID_Daten As String)
        If GUID_Empty(GUID_Daten) = True Then Exit Sub

        If _frmEditBirdBaseBeobachtung Is Nothing Then _frmEditBirdBaseBeobachtung = New BirdBase.frmEditBeobachtung(_App)

        If _BirdBaseBeobachtungen Is Nothing Then _BirdBaseBeobachtungen = New clsBirdBaseBeobachtungen(_App)

        ' BeobachtungsDaten aus der Datenbank laden
        Dim DS As DataSet
        ' FormatGUID builds the GUID literal for the current connection, so the WHERE clause
        ' matches the DBMS.
        DS = _App.Database.GetDataset("SELECT Zentrale AS Zentrale," &
                                            "Ringserie AS Ringserie," &
                                            "Ringnummer AS Ringnummer" &
                                             " FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))
        If DS Is Nothing Then Exit Sub

        ' Daten einlesen
        If DS.Tables(0).Rows.Count = 0 Then Exit Sub

        With DS.Tables(0)
            If NZ(.Rows(0).Item("Zentrale"), "").ToString.Trim = "" Then Exit Sub
            If NZ(.Rows(0).Item("Ringnummer"), "").ToString.Trim = "" Then Exit Sub

            _BirdBaseBeobachtungen.SetNewRingnummer(NZ(.Rows(0).Item("Zentrale"), ""), NZ(.Rows(0).Item("Ringserie"), ""), NZ(.Rows(0).Item("Ringnummer"), ""), False)
        End With

        Dim BirdBeob As clsBirdBaseBeobachtung

        BirdBeob = _BirdBaseBeobachtungen.GetBeobachtung(GUID_Daten)
        If BirdBeob Is Nothing Then Exit Sub

        With _frmEditBirdBaseBeobachtung
            .Beringung = _BirdBaseBeobachtungen.Beringung
            ' The wait cursor is set on the edit form before its data is loaded.
            .UseWaitCursor = True
            .Cursor = Windows.Forms.Cursors.WaitCursor

            .Beobachtung = BirdBeob
            .IsWriteProtected = False
            .RefreshForm(False)

            ' Any dialog result other than None, Cancel included, reloads the list.
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.None Then
                ' Anzeige Treffer und Filter aktualisieren
                Call Beobachtungen_List.RefreshList(True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Does nothing without rows or a selection. One selected row opens its add-in when ID_AddIn is
    ''' a number above 0, else its group when GUID_Group is set, else the input mask. Several rows
    ''' go to the wizard through the edit handler.
    ''' </summary>
    Public Sub EditItems()
        If Beobachtungen_List.NumRows = 0 Then Exit Sub
        If Beobachtungen_List.SelectedListItems.Count = 0 Then Exit Sub

        Dim GUIDs_Daten As List(Of String) = Beobachtungen_List.SelectedListItems_List

        If GUIDs_Daten.Count = 1 Then
            Dim IDAddIn As String = NZ(Beobachtungen_List.SelectedValue("ID_AddIn"), "")

            ' AndAlso means CInt runs only on numeric text. Example: "0" fails the > 0 test and
            ' falls through to the group check.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(IDAddIn.Trim) AndAlso CInt(IDAddIn.Trim) > 0 Then
                RaiseEvent ShowAddIn(GUIDs_Daten(0), CInt(IDAddIn.Trim))
            Else
                Dim GUID_Group As String

                GUID_Group = NZ(Beobachtungen_List.SelectedValue("GUID_Group"), "")

                If Not GUID_Empty(GUID_Group.Trim) Then
                    RaiseEvent ShowGroup(GUID_Group.Trim)
                Else
                    ' Beobachtung bearbeiten (lt. Masken-Layout)
                    RaiseEvent ShowEingabe(GUIDs_Daten(0))
                End If
            End If
        Else
            ' Sammel- oder Splitt-Bearbeitung für die markierten Zeilen
            Call Beobachtungen_List_EditItems(GUIDs_Daten, clsEnums.eEditDataMode.Edit_WithAssi, "", clsEnums.eEditDataField.None, False)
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
    ''' Shared by three forms. It reloads the details panel with an empty GUID, then reloads the
    ''' list so that marked rows display correctly after filtering again.
    ''' </summary>
    Private Sub _frmAssiBeobachtungenEdit_BeobachtungenEdited() Handles _frmAssiBeobachtungenEdit.BeobachtungenEdited, _frmEditAnzahl.BeobachtungenEdited, _frmEditDetails.BeobachtungenEdited
        ' Zusatzfelder neu laden, wegen geänderter Inhalte der Zusatzfelder
        If Not _Daten_Details Is Nothing Then
            ' Zusatzfelder laden
            Call _Daten_Details.LoadBeobachtung("", False)
        End If

        ' Liste (Beobachtungen_List) aktualisieren, damit markierte Elemente in der Liste richtig angezeigt werden - auch beim erneuten Filtern!
        Call RefreshList(True)
    End Sub

    ''' <summary>
    ''' Only docking to Fill triggers a redesign of the details panel; other dock styles change
    ''' nothing.
    ''' </summary>
    Private Sub ctlListe_DockChanged(sender As Object, e As EventArgs) Handles MyBase.DockChanged
        Select Case Me.Dock
            Case DockStyle.Fill
                If Not _Daten_Details Is Nothing Then _Daten_Details.RefreshDesign()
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

    Private Sub _Daten_Details_AdditionalFields_Stored() Handles _Daten_Details.AdditionalFields_Stored
    End Sub

    Private Sub Beobachtungen_List_RunUserCode(ByVal Prozedur As String) Handles Beobachtungen_List.RunUserCode
        RaiseEvent RunUserCode(Prozedur)
    End Sub

    ''' <summary>
    ''' Sets the wait cursor and busy key, checks CanDelete for each GUID, then moves the allowed
    ''' ones to the trash. Every exit path resets the cursor and calls BusyEnd with the same
    ''' "DeleteBeobachtungen" key that BusyStart used.
    ''' </summary>
    Private Sub Beobachtungen_List_MoveItemsToBasket(ByVal GUIDs_Daten As List(Of String)) Handles Beobachtungen_List.MoveItemsToBasket
        Dim frm As frmProgress = Nothing
        Dim CanDeleteGUID As New List(Of String)

        ' Mauszeiger umstellen
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        _App.BusyStart("DeleteBeobachtungen")

        ' Progress anzeigen
        If GUIDs_Daten.Count > 500 Then
            frm = New frmProgress(False)
            With frm
                .AllowCancel = True

                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = GUIDs_Daten.Count
                .Value = 0
                .Increment = 1

                .InfoText = "Berechtigung wird geprüft... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With

        End If

        For Each GUID_Daten As String In GUIDs_Daten
            ' Progress anzeigen
            If frm Is Nothing = False Then
                ' Cancel asks for confirmation. Answering No clears IsCancelClicked, so the loop
                ' goes on without asking again on the next item.
                If frm.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' Abbruch
                        If frm Is Nothing = False Then frm.CloseProgress()
                        '___________________________________________________________
                        Me.Cursor = Cursors.Default
                        Me.UseWaitCursor = False
                        _App.BusyEnd("DeleteBeobachtungen")
                        Exit Sub
                    Else
                        ' weitermachen
                        frm.IsCancelClicked = False
                    End If
                End If
            End If
            ' Only GUIDs that the list reports as deletable are collected; the rest are skipped
            ' silently.
            If Beobachtungen_List.CanDelete(GUID_Daten, False) = True Then
                CanDeleteGUID.Add(GUID_Daten)
            End If
            If frm Is Nothing = False Then frm.PerformStep()
        Next

        If frm Is Nothing = False Then frm.CloseProgress()
        frm = Nothing

        ' If nothing is deletable, busy state and cursor are restored and no trash pass starts.
        If CanDeleteGUID.Count = 0 Then
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            _App.BusyEnd("DeleteBeobachtungen")

            Exit Sub

        End If

        Call DeleteBeobachtungen(CanDeleteGUID)

        '___________________________________________________________
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        _App.BusyEnd("DeleteBeobachtungen")
    End Sub

    ''' <summary>
    ''' The wizard chooses the source: ActiveFilter deletes all filtered rows, any other choice the
    ''' selected rows. After the same CanDelete pass as MoveItemsToBasket, the list is reloaded. The
    ''' Using block disposes the wizard on every exit.
    ''' </summary>
    Private Sub Beobachtungen_List_DeleteItems() Handles Beobachtungen_List.DeleteItems
        Using frmAssi As New Assistents.frmAssiDeleteBeobachtungen(_App)
        Dim GUIDs_Daten As List(Of clsBeobachtungData)
        Dim CanDeleteGUID As New List(Of String)
        Dim frm As frmProgress = Nothing

        ' Exits before the busy state and wait cursor are set, so this early return needs no
        ' cleanup.
        If frmAssi.ShowDialog(_App.System.MainWindow) <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' Mauszeiger umstellen
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        _App.BusyStart("DeleteBeobachtungen")

        Select Case frmAssi.DataSourceModus
            Case clsEnums.eDataSourceMode.ActiveFilter
                GUIDs_Daten = FilterItems
            Case Else
                GUIDs_Daten = SelectedListItems()
        End Select

        ' Progress anzeigen
        If GUIDs_Daten.Count > 500 Then
            frm = New frmProgress(False)
            With frm
                .AllowCancel = True

                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = GUIDs_Daten.Count
                .Value = 0
                .Increment = 1

                .InfoText = "Berechtigung wird geprüft... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With

        End If

        ' Each entry is a clsBeobachtungData; only its GUID_Daten goes into the CanDelete check
        ' and the result list.
        For Each GUID_Data As clsBeobachtungData In GUIDs_Daten
            ' Progress anzeigen
            If frm Is Nothing = False Then
                If frm.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' Abbruch
                        If frm Is Nothing = False Then frm.CloseProgress()
                        '___________________________________________________________
                        Me.Cursor = Cursors.Default
                        Me.UseWaitCursor = False
                        _App.BusyEnd("DeleteBeobachtungen")
                        Exit Sub
                    Else
                        ' weitermachen
                        frm.IsCancelClicked = False
                    End If
                End If
            End If
            If Beobachtungen_List.CanDelete(GUID_Data.GUID_Daten, False) = True Then
                CanDeleteGUID.Add(GUID_Data.GUID_Daten)
            End If
            If frm Is Nothing = False Then frm.PerformStep()
        Next

        If frm Is Nothing = False Then frm.CloseProgress()
        frm = Nothing

        If CanDeleteGUID.Count = 0 Then
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            _App.BusyEnd("DeleteBeobachtungen")
            Exit Sub
        End If

        Call DeleteBeobachtungen(CanDeleteGUID)

        ' Anzeige Treffer und Filter aktualisieren
        Call RefreshList(True)

        '___________________________________________________________
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        _App.BusyEnd("DeleteBeobachtungen")
        End Using
    End Sub

    ''' <summary>
    ''' Always shows progress, whatever the count. Each GUID is loaded, flagged Flag_Trash and
    ''' stored; failed stores are counted. Example: 3 failures give "3 Beobachtungen konnten nicht
    ''' gelöscht werden."
    ''' </summary>
    Private Sub DeleteBeobachtungen(ByVal sGUIDs_Daten As List(Of String))
        Dim _Beobachtung As clsBeobachtung
        Dim FehlerCount As Integer = 0
        Dim frm As New frmProgress(False)

        With frm
            .AllowCancel = True

            .Title = _App.Version.AppTitle
            .MinValue = 0
            .MaxValue = sGUIDs_Daten.Count
            .Value = 0
            .Increment = 1

            .InfoText = "Beobachtungen werden in den Papierkorb verschoben... Bitte warten..."
            .Show(_App.System.MainWindow)
            .Refresh()
        End With

        For Each GUID_Daten As String In sGUIDs_Daten
            ' Progress anzeigen
            If frm.IsCancelClicked = True Then
                ' Confirming the cancel stops the loop, so records already processed stay in the
                ' trash, and no failure count is shown.
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Abbruch
                    If frm Is Nothing = False Then frm.CloseProgress()
                    '___________________________________________________________
                    Exit Sub
                Else
                    ' weitermachen
                    frm.IsCancelClicked = False
                End If
            End If
            _Beobachtung = New clsBeobachtung(_App, GUID_Daten)
            ' Papierkorb
            _Beobachtung.Flag_Trash = True

            ' A False result from Store only raises the counter; processing continues with the
            ' next GUID.
            If _Beobachtung.Store(True) = False Then
                FehlerCount += 1
            End If

            If frm Is Nothing = False Then frm.PerformStep()
        Next

        If frm Is Nothing = False Then frm.CloseProgress()
        frm = Nothing

        Select Case FehlerCount
            Case 0
                ' kein Fehler aufgetreten
            Case 1
                MessageBox.Show("1 Beobachtung konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show(FehlerCount & " Beobachtungen konnten nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    ''' <summary>
    ''' Any drag over the control gets the Copy effect; the dragged data is not checked here.
    ''' </summary>
    Private Sub frmMain_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub Beobachtungen_List_ShowOrt(ByVal GUID_Ort As String) Handles Beobachtungen_List.ShowOrt
        RaiseEvent ShowOrt(GUID_Ort)
    End Sub

    ''' <summary>
    ''' A blank GUID is ignored. The wait cursor stays on while the modal dialog is open, and the
    ''' list reloads only when the dialog returns OK.
    ''' </summary>
    Private Sub Beobachtungen_List_EditOrt(ByVal GUID_Ort As String) Handles Beobachtungen_List.EditOrt
        If GUID_Ort.Trim = "" Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        If _EditOrt Is Nothing Then
            ' The first call builds the form with the GUID; later calls only set GUID_Ort on the
            ' same instance.
            _EditOrt = New frmEditOrt(_App, GUID_Ort)
        Else
            _EditOrt.GUID_Ort = GUID_Ort
        End If

        With _EditOrt
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Anzeige Treffer und Filter aktualisieren
                Call Beobachtungen_List.RefreshList(True)
            End If
        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Beobachtungen_List_ShowInGmapMap(ByVal ItemsKey As String) Handles Beobachtungen_List.ShowInGmapMap
        RaiseEvent ShowInGMapMap(ItemsKey)
    End Sub

    ''' <summary>
    ''' Joins the place GUIDs with "|": [a, b, c] gives "a|b|c", and an empty list gives "". If the
    ''' first entry is an empty string, the builder stays empty, so the next GUID gets no leading
    ''' separator.
    ''' </summary>
    Private Sub Beobachtungen_List_SearchBeobachtungen(ByVal GUIDs_Ort As List(Of String)) Handles Beobachtungen_List.SearchBeobachtungen
        Dim OrteString As New StringBuilder

        ' Alle markierten Beobachtungs-Orte ermitteln, um die dazugehörigen
        ' Beobachtungen anzuzeigen.
        For Each GUID_Ort As String In GUIDs_Ort
            If OrteString.ToString = "" Then
                OrteString.Append(GUID_Ort)
            Else
                OrteString.Append("|" & GUID_Ort)
            End If
        Next

        ' Ereignis feuern und alle Beobachtungen anzeigen, bei deren Orte sich in
        ' einem bestimmten Umkreis vom ausgewählte Orte befinden.
        RaiseEvent SearchBeobachtungen(OrteString.ToString)
    End Sub
#End Region
End Class

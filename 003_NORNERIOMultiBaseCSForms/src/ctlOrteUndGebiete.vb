' Hosts a list view (Gebiete_List) and a tree view (Gebiete_Tree) of Orte, one visible at a time
' according to DisplayType, plus a details panel (Gebiete_Details) in the second splitter panel
' that IsShowZusatzfelder shows or collapses. DisplayType, details visibility, splitter position
' and last file paths are kept as form settings under cRegistryName. Assigning Application runs
' Init, which resets the lazy-init flags so that RefreshDesign initialises only the visible view.
' Commands raised by either view are carried out here on clsOrt objects, and the affected items
' and the details panel are then refreshed; other view events are re-raised as this control's own
' events.
#Region "Imports"
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NetTopologySuite.Geometries
Imports System.IO
Imports System.Text
#End Region ' Imports

Public Class ctlOrteUndGebiete
    ''' <summary>
    ''' Settings key shared by every registry read and write in this control, always paired with the
    ''' application title. Values stored under it include DisplayType, IsShowDetails,
    ''' SplitterDistance and the last used import and export paths.
    ''' </summary>
    Private Const cRegistryName As String = "Forms." & "ctlOrteUndGebiete"

#Region "Declarations"
    ''' <summary>
    ''' Assigned only through the Application property. Init, Init_List and Init_Tree return early
    ''' while it is Nothing, but members such as CanEdit, DeleteOrtIntern and the import handlers
    ''' dereference it directly, so Application must be set before they run.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Created lazily by ShowInMapIntern and by the digitising handler and then reused by both, so
    ''' each caller clears the geometries it does not want before showing the map. Dispose releases
    ''' it.
    ''' </summary>
    Private _Map As clsMap = Nothing
    ''' <summary>
    ''' Cached because Gebiete_List may not be initialised yet when the property is set; Init_List
    ''' copies this value into the list.
    ''' </summary>
    Private _IsShowFilterBar As Boolean = False
    ''' <summary>
    ''' Cached for the same reason as _IsShowFilterBar. The setter forwards it to the list only
    ''' after _ListInit is True, and Init_List applies it on first initialisation.
    ''' </summary>
    Private _IsShowSQLFilter As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so that its ShowWaitBar and CloseWaitBar events are re-raised by this
    ''' control and a progress-form cancel can set its WorkState. A new instance replaces it on each
    ''' shape or Excel import.
    ''' </summary>
    Private WithEvents _Import As Interfaces.clsImport
    ''' <summary>
    ''' Created on first export and then reused for later GeoPackage, shape and file exports.
    ''' WithEvents relays its wait-bar events and lets _Progress_CancelClicked set its WorkState.
    ''' </summary>
    Private WithEvents _Export As Interfaces.clsExport
    ''' <summary>
    ''' Lock dialog created on the first lock request in SetLockStatus and reused afterwards; its
    ''' GUID list is cleared before each use.
    ''' </summary>
    Private _EditLockStatus As frmEditLockStatus = Nothing
    ''' <summary>
    ''' Set by the _EditOrt event handlers to the GUID of the Ort they last processed.
    ''' </summary>
    Private _GUID_Ort_Last_Edited As String = ""
    ''' <summary>
    ''' Last selected GUID forwarded from either view. Both OrtSelected handlers compare against it
    ''' to suppress repeated selection events for the same Ort.
    ''' </summary>
    Private _GUID_Ort_Selected As String = ""
    ''' <summary>
    ''' Local cache of the application-wide search form, filled by the SearchOrte property.
    ''' </summary>
    Private _frmSearchOrte As frmSearchOrte = Nothing

    ''' <summary>
    ''' False while Init runs, so the SplitterMoved event caused by setting SplitterDistance in Init
    ''' does not write the value straight back to the registry.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Lazy-init flags for the two views: RefreshDesign calls Init_List or Init_Tree, which do
    ''' their work only while the matching flag is False unless Force is passed. Init resets both.
    ''' </summary>
    Private _TreeInit As Boolean = False
    Private _ListInit As Boolean = False
    ''' <summary>
    ''' Progress form for the KML and GPX imports. Declared WithEvents so a cancel click reaches
    ''' _Progress_CancelClicked.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    ''' <summary>
    ''' Single edit form reused for editing and adding Orte. Its WithEvents handlers refresh the
    ''' views after the dialog saves, so reusing the instance keeps those handlers attached.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing
#End Region ' Declarations

#Region "Events"
    ''' <summary>
    ''' Raised by the OrtSelected handlers only when the selected GUID differs from
    ''' _GUID_Ort_Selected.
    ''' </summary>
    Public Event OrtSelected(ByVal GUID_Ort As String)
    ''' <summary>
    ''' Carries the chosen Ort GUIDs as one string joined by the pipe character.
    ''' </summary>
    Public Event SearchBeobachtungen(ByVal GUID_Orte As String)
    Public Event SelectionChanged()
    Public Event DatasetChanged()
    Public Event DisplayTypeChanged()
    Public Event ClearForMBCSExport()
    Public Event ShowMasterDataSQL()
    ''' <summary>
    ''' Raised with the key of the items to display and the map layer key; list requests supply a
    ''' fixed layer key.
    ''' </summary>
    Public Event ShowInGMapMap(ByVal ItemsKey As String, ByVal LayerKey As String)
    Public Event ShowWaitBar(ByVal Caption As String)
    Public Event CloseWaitBar()
    Public Event RefreshButtons()
#End Region ' Events

#Region "Construktor"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub
#End Region ' Construktor

#Region "Properties"
    ''' <summary>
    ''' Returns False at once when the file database cannot be edited. Otherwise
    ''' clsGlobalFunctions.CanEditOrt decides, given the owning user read from tblGeometrie for this
    ''' GUID, or an empty user for an empty GUID. Unless ShowMessage is False, a denial shows
    ''' CanEditOrt's message or, when that is empty, a generic permission message.
    ''' </summary>
    Private ReadOnly Property CanEdit(ByVal GUID_Ort As String,
                                      Optional ByVal ShowMessage As Boolean = True) As Boolean
        Get
            Dim Message As String = ""

            If Not _App.CanEditFileDataBase Then
                CanEdit = False
                Exit Property
            End If

            If GUID_Ort.Trim() = "" Then
                CanEdit = BaseClasses.clsGlobalFunctions.CanEditOrt(_App, GUID_Ort, "", Message)
            Else
                CanEdit = BaseClasses.clsGlobalFunctions.CanEditOrt(_App,
                    GUID_Ort,
                    _App.NetObjects.Functions.GetGUID_User(
                        "tblGeometrie",
                        "GUID_Ort=" &
                        FormatGUID(GUID_Ort,
                        _App.Database.OLEDBConnection),
                        _App), Message)
            End If

            If Not CanEdit And ShowMessage Then
                If Message.Trim() <> "" Then
                    MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Get
    End Property

    ' Property Liste
    Public Property FilterText() As String
        Get
            ' Filter text belongs to the list view only; the tree view has no filter.
            FilterText = Gebiete_List.FilterText
        End Get
        Set(Value As String)
            Gebiete_List.FilterText = Value
        End Set
    End Property

    Public ReadOnly Property CanShowBiberrevierkarte() As Boolean
        Get
            ' True when tblGeometrieOrtstypen holds at least one row linking the currently
            ' selected Ort (of the visible view) to ID_Ortstyp 3. The count runs inside the
            ' application's open transaction and command timeout.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_SelectedOrt, _App.Database.OLEDBConnection) & " AND ID_Ortstyp=3", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                CanShowBiberrevierkarte = True
            Else
                CanShowBiberrevierkarte = False
            End If
        End Get
    End Property

    Public ReadOnly Property LastServerResponseTime As Double
        Get
            LastServerResponseTime = Gebiete_List.LastServerResponseTime
        End Get
    End Property

    ''' <summary>
    ''' Gets the region search form from the application-wide object store, creating and registering
    ''' it on first use, so all callers share one instance.
    ''' </summary>
    Private ReadOnly Property SearchRegionen() As frmSearchRegion
        Get
            Dim Objekt As clsApplication_Objects.eObjects = clsApplication_Objects.eObjects.SearchRegion
            Dim FRegion As frmSearchRegion

            If Not _App.Objects.Exists(Objekt) Then
                FRegion = New frmSearchRegion(_App)
                _App.Objects.AddObject(Objekt, FRegion)
            End If
            SearchRegionen = CType(_App.Objects.GetObject(Objekt), frmSearchRegion)
        End Get
    End Property

    ''' <summary>
    ''' Because the form lives in the application-wide object store and may be shared, its options
    ''' are reapplied on every access: single selection, Gliederung, Regionen and Ortstypen
    ''' included, type filter enabled and reset to 0, and the settings key of this control as
    ''' parent.
    ''' </summary>
    Private ReadOnly Property SearchOrte As frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) Then
                    Dim FOrte As New frmSearchOrte(_App, "", "")
                    _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, FOrte)
                End If
                _frmSearchOrte = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt), frmSearchOrte)
            End If

            With _frmSearchOrte
                .Include_Gliederung = True
                .Include_Regionen = True
                .Include_Ortstypen = True
                .Include_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .IsShowVerknuepfungsmodus = False
                .ParentRegistryName = cRegistryName
            End With

            SearchOrte = _frmSearchOrte
        End Get
    End Property

    ''' <summary>
    ''' Pass-through to the list view's row limit.
    ''' </summary>
    Public Property MaxListCount() As Integer
        Get
            MaxListCount = Gebiete_List.MaxListCount
        End Get
        Set(ByVal Value As Integer)
            Gebiete_List.MaxListCount = Value
        End Set
    End Property
#End Region ' Properties

#Region "Properties for List"
    ''' <summary>
    ''' Stored locally first so the value survives until Init_List runs; the list is updated
    ''' directly only once _ListInit is True.
    ''' </summary>
    Public Property IsShowSQLFilter() As Boolean
        Get
            IsShowSQLFilter = _IsShowSQLFilter
        End Get
        Set(ByVal Value As Boolean)
            _IsShowSQLFilter = Value
            If _ListInit Then Gebiete_List.IsShowSQLFilter = Value
        End Set
    End Property

    ''' <summary>
    ''' This and the following show-properties pass straight through to Gebiete_Details and are not
    ''' stored by this control.
    ''' </summary>
    Public Property IsShowFiles() As Boolean
        Get
            IsShowFiles = Gebiete_Details.IsShowFiles
        End Get
        Set(ByVal Value As Boolean)
            Gebiete_Details.IsShowFiles = Value
        End Set
    End Property

    Public Property IsShowGeographischeElemente() As Boolean
        Get
            IsShowGeographischeElemente = Gebiete_Details.IsShowGeographischeElemente
        End Get
        Set(ByVal Value As Boolean)
            Gebiete_Details.IsShowGeographischeElemente = Value
        End Set
    End Property

    Public Property IsShowOrtsdatenOrDetails() As Boolean
        Get
            IsShowOrtsdatenOrDetails = Gebiete_Details.IsShowOrtsdatenOrDetails
        End Get
        Set(ByVal Value As Boolean)
            Gebiete_Details.IsShowOrtsdatenOrDetails = Value
        End Set
    End Property

    Public Property IsShowMap() As Boolean
        Get
            IsShowMap = Gebiete_Details.IsShowMap
        End Get
        Set(ByVal Value As Boolean)
            Gebiete_Details.IsShowMap = Value
        End Set
    End Property

    Public Property IsShowKorrekturElemente() As Boolean
        Get
            IsShowKorrekturElemente = Gebiete_Details.IsShowKorrekturElemente
        End Get
        Set(ByVal Value As Boolean)
            Gebiete_Details.IsShowKorrekturElemente = Value
        End Set
    End Property
#End Region ' Properties for List

#Region "Properties not for List"
    ''' <summary>
    ''' Persisted as "1" or "0" under the key IsShowDetails and read back with CBool, default "0".
    ''' The setter saves first, because RefreshDesign reads this property to collapse or expand the
    ''' details panel. When switched on, the details are loaded for the current selection, since
    ''' RefreshDetails skips all updates while the panel is hidden.
    ''' </summary>
    Public Property IsShowZusatzfelder() As Boolean
        Get
            IsShowZusatzfelder = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", CStr(0)))
        End Get
        Set(ByVal Value As Boolean)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", CStr(IIf(Value, "1", "0")))
            RefreshDesign()

            If Value Then
                Gebiete_Details.GMap_StatusBarVisible = False
                Gebiete_Details.GMap_ToolBarVisible = True
                Gebiete_Details.RegistryType = "OrteUndGebiete"
                Gebiete_Details.LoadOrt(GUID_SelectedOrt)
                Gebiete_Details.RefreshGrid(True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored locally and forwarded to the list only after it has been initialised; Init_List
    ''' applies the stored value.
    ''' </summary>
    Public Property IsShowFilterBar() As Boolean
        Get
            IsShowFilterBar = _IsShowFilterBar
        End Get
        Set(ByVal Value As Boolean)
            _IsShowFilterBar = Value
            If _ListInit Then Gebiete_List.IsShowFilterBar = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the selection of the visible view only; a selection made in the hidden view
    ''' is not reflected here.
    ''' </summary>
    Public Property GUID_SelectedOrt() As String
        Get
            If DisplayType = eOrteDisplayType.List Then
                GUID_SelectedOrt = Gebiete_List.GUID_Ort_Selected
            Else
                GUID_SelectedOrt = Gebiete_Tree.GUID_Ort_Selected
            End If
        End Get
        Set(ByVal Value As String)
            If DisplayType = eOrteDisplayType.List Then
                Gebiete_List.GUID_Ort_Selected = Value
            Else
                Gebiete_Tree.GUID_Ort_Selected = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read from the registry on every access with "1" as default, and Tree when no application is
    ''' set yet. The setter ignores unchanged values and saves before calling RefreshDesign, because
    ''' RefreshDesign reads DisplayType back from the registry to decide which view to show.
    ''' </summary>
    Public Property DisplayType() As eOrteDisplayType
        Get
            If _App Is Nothing Then
                DisplayType = eOrteDisplayType.Tree
            Else
                DisplayType = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayType", CStr(1)), eOrteDisplayType)
            End If
        End Get
        Set(ByVal Value As eOrteDisplayType)
            If Value = DisplayType Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayType", CStr(Value))
            RefreshDesign()
            RefreshDetails()
            RaiseEvent DisplayTypeChanged()
        End Set
    End Property

    ''' <summary>
    ''' Nothing is ignored. Any other value, including the same object again, runs a full Init,
    ''' which reinitialises the visible view.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            If Value Is Nothing Then Exit Property

            _App = Value
            Init()
        End Set
    End Property

    ''' <summary>
    ''' Window handle of the control converted to Integer.
    ''' </summary>
    Public ReadOnly Property hWnd() As Integer
        Get
            hWnd = CInt(Me.Handle)
        End Get
    End Property

    ''' <summary>
    ''' The tree view has no filter, so in tree mode its total row count is returned.
    ''' </summary>
    Public ReadOnly Property List_NumFilteredRows() As Integer
        Get
            List_NumFilteredRows = 0
            Select Case DisplayType
                Case eOrteDisplayType.List
                    List_NumFilteredRows = Gebiete_List.NumFilteredRows
                Case eOrteDisplayType.Tree
                    List_NumFilteredRows = Gebiete_Tree.NumRows
            End Select
        End Get
    End Property

    Public Property List_Filter_ID_Geometrietyp() As Integer
        Get
            List_Filter_ID_Geometrietyp = Gebiete_List.Filter_ID_Geometrietyp
        End Get
        Set(ByVal Value As Integer)
            Gebiete_List.Filter_ID_Geometrietyp = Value
        End Set
    End Property

    Public Property List_Filter_ID_Ortstyp() As Integer
        Get
            List_Filter_ID_Ortstyp = Gebiete_List.Filter_ID_Ortstyp
        End Get
        Set(ByVal Value As Integer)
            Gebiete_List.Filter_ID_Ortstyp = Value
        End Set
    End Property

    Public ReadOnly Property List_NumRows() As Integer
        Get
            List_NumRows = 0
            Select Case DisplayType
                Case eOrteDisplayType.List
                    List_NumRows = Gebiete_List.NumRows
                Case eOrteDisplayType.Tree
                    List_NumRows = Gebiete_Tree.NumRows
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In tree mode a fixed value of 2 is returned; only the list view reports its own column
    ''' count.
    ''' </summary>
    Public ReadOnly Property List_NumColumns() As Integer
        Get
            Select Case DisplayType
                Case eOrteDisplayType.List
                    List_NumColumns = Gebiete_List.NumColumns
                Case Else
                    List_NumColumns = 2
            End Select
        End Get
    End Property

    Public ReadOnly Property List_NumSelected() As Integer
        Get
            List_NumSelected = 0
            Select Case DisplayType
                Case eOrteDisplayType.List
                    List_NumSelected = Gebiete_List.NumSelected
                Case eOrteDisplayType.Tree
                    List_NumSelected = Gebiete_Tree.NumSelected
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads from the list view regardless of DisplayType.
    ''' </summary>
    Public ReadOnly Property List_Values(ByVal FieldName As String) As String
        Get
            List_Values = Gebiete_List.Values(FieldName)
        End Get
    End Property

    Public ReadOnly Property List_SelectedValues(ByVal FieldName As String) As String
        Get
            List_SelectedValues = Gebiete_List.SelectedValues(FieldName)
        End Get
    End Property

    Public ReadOnly Property HasFilterBarFilters() As Boolean
        Get
            HasFilterBarFilters = Gebiete_List.HasFilterBarFilters
        End Get
    End Property

    Public ReadOnly Property HasFilter() As Boolean
        Get
            HasFilter = Gebiete_List.HasFilter
        End Get
    End Property

    Public Property Tree_IsListShowFoldersTop() As Boolean
        Get
            Tree_IsListShowFoldersTop = Gebiete_Tree.IsListShowFoldersTop
        End Get
        Set(ByVal Value As Boolean)
            Gebiete_Tree.IsListShowFoldersTop = Value
        End Set
    End Property

#End Region ' Properties not for List

#Region "Member for List and Tree"
    ''' <summary>
    ''' Joins the GUIDs selected in the tree's list pane with commas, e.g. {A} and {B} give
    ''' "{A},{B}". The comma is added only once the builder holds non-blank text, so no leading
    ''' separator appears.
    ''' </summary>
    Public ReadOnly Property Tree_SelectedValues_List_GUID_Ort() As String
        Get
            Dim ValueList As New StringBuilder
            Dim GUIDs_Ort As List(Of String) = Gebiete_Tree.ListView_SelectedGUID_Ort(True)

            For Each GUID_Ort As String In GUIDs_Ort
                If ValueList.ToString().Trim() = "" Then
                    ValueList.Append(GUID_Ort)
                Else
                    ValueList.Append("," & GUID_Ort)
                End If
            Next

            Tree_SelectedValues_List_GUID_Ort = ValueList.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Selection of the tree pane itself, as returned by Gebiete_Tree.
    ''' </summary>
    Public ReadOnly Property Tree_SelectedValues_Tree_GUID_Ort() As String
        Get
            Tree_SelectedValues_Tree_GUID_Ort = Gebiete_Tree.TreeView_SelectedGUID_Ort(True)
        End Get
    End Property
#End Region ' Member for List and Tree

#Region "Methods"
    ''' <summary>
    ''' Resizes list columns up to MaxColumnWidth; OnlyVisibleRows limits the measurement to
    ''' displayed rows.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer,
                                          ByVal OnlyVisibleRows As Boolean)
        Gebiete_List.SetColumnWidthsResizeToFit(MaxColumnWidth, OnlyVisibleRows)
    End Sub

    Public Sub ClearFilter()
        Gebiete_List.ClearFilter()
    End Sub

    Public Sub ClearFilterBarFilters()
        Gebiete_List.ClearFilterBarFilters()
    End Sub

    ''' <summary>
    ''' Empties both views, not just the visible one.
    ''' </summary>
    Public Sub Clear()
        Gebiete_Tree.Clear()
        Gebiete_List.ClearGrid()
    End Sub

    Public Sub RefreshTreeList()
        Gebiete_Tree.UpdateList()
    End Sub

    ''' <summary>
    ''' Only views that were already initialised are refreshed. The list reloads in place; the tree
    ''' is rebuilt by clearing _TreeInit and calling Init_Tree, which clears it, so its selection is
    ''' saved beforehand and restored afterwards.
    ''' </summary>
    Public Sub RefreshData()
        Dim GUID_Ort As String = ""

        If _ListInit Then Gebiete_List.RefreshList()

        If _TreeInit Then
            GUID_Ort = Gebiete_Tree.GUID_Ort_Selected
            _TreeInit = False
            Init_Tree()
            Gebiete_Tree.GUID_Ort_Selected = GUID_Ort
        End If
    End Sub

    ''' <summary>
    ''' Shows the view chosen by DisplayType and lazily initialises it; the tree additionally
    ''' reloads its list pane on every call. The details panel is collapsed or shown according to
    ''' IsShowZusatzfelder.
    ''' </summary>
    Private Sub RefreshDesign()
        Select Case DisplayType
            Case eOrteDisplayType.List
                Gebiete_List.Visible = True
                Gebiete_Tree.Visible = False
                Init_List()
            Case eOrteDisplayType.Tree
                Gebiete_List.Visible = False
                Gebiete_Tree.Visible = True
                Init_Tree()
                Gebiete_Tree.UpdateList()
        End Select

        SplitterMain.Panel2Collapsed = Not IsShowZusatzfelder
    End Sub

    ' Öffentliche Methoden/Shadowing Methods
    Public Sub Init()
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        _IsInit = False

        Gebiete_Details.Application = _App
        Gebiete_Details.RegistryType = "OrteUndGebiete"
        Gebiete_Details.GMap_StatusBarVisible = False

        SplitterMain.Panel2Collapsed = Not IsShowZusatzfelder
        SplitterMain.SplitterDistance = CInt(SplitterMain.Width - CDbl(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(350))))

        _EditOrt = Nothing
        _ListInit = False
        _TreeInit = False

        RefreshDesign()

        _IsInit = True
    End Sub

    ''' <summary>
    ''' Reloads the list view data even when the tree is visible.
    ''' </summary>
    Public Sub RefreshList()
        Gebiete_List.RefreshList()
    End Sub

    ''' <summary>
    ''' Skipped when already initialised unless Force is True. The tree is cleared before
    ''' TreeView_Init so a rebuild starts from an empty tree; RefreshData relies on this.
    ''' </summary>
    Public Sub Init_Tree(Optional ByVal Force As Boolean = False)
        If _TreeInit And Not Force Then Exit Sub
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Gebiete_Tree.Application = _App
        With Gebiete_Tree
            .Clear()
            .TreeView_Init()
        End With

        _TreeInit = True
    End Sub

    ''' <summary>
    ''' With no specific edition the list includes Ortstypen and Regionen, otherwise both are
    ''' excluded. The cached filter-bar and SQL-filter flags are applied, then grid and filter are
    ''' cleared, so a forced reinitialisation discards any active filter.
    ''' </summary>
    Public Sub Init_List(Optional ByVal Force As Boolean = False)
        If _ListInit And Not Force Then Exit Sub
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Gebiete_List.Application = _App
        Select Case _App.Version.AppEdition
            Case eAppEdition.NoSpecificEdition
                Gebiete_List.Include_Ortstypen = True
                Gebiete_List.Include_Regionen = True
            Case Else
                Gebiete_List.Include_Ortstypen = False
                Gebiete_List.Include_Regionen = False
        End Select
        With Gebiete_List
            .IsToolTipVisible = True
            .IsShowFilterBar = _IsShowFilterBar
            .IsShowSQLFilter = _IsShowSQLFilter
            .ClearGrid()
            .ClearFilter()
        End With
        _ListInit = True
    End Sub

    ''' <summary>
    ''' Only a result with exactly one chosen GUID is accepted; a cancelled dialog or any other
    ''' count leaves the selection unchanged.
    ''' </summary>
    Public Sub SearchOrt()
        Dim GUID_Ort As String = ""

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        With SearchOrte
            If .ShowDialog() = DialogResult.OK Then
                If .Selected_GUIDs_Ort.Count = 1 Then
                    GUID_Ort = .Selected_GUIDs_Ort(0).ToString()
                End If
            End If
        End With 'SearchOrte

        If GUID_Ort.Trim() <> "" Then SelectOrt(GUID_Ort)

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Selects all rows in the visible view.
    ''' </summary>
    Public Sub SelectAll()
        Select Case DisplayType
            Case eOrteDisplayType.List
                Gebiete_List.SelectAll()
            Case eOrteDisplayType.Tree
                Gebiete_Tree.SelectAll()
        End Select
    End Sub

    ''' <summary>
    ''' Sets the selection on the visible view only, through the same property the view uses for
    ''' user selection.
    ''' </summary>
    Public Sub SelectOrt(ByVal GUID_Ort As String)
        Select Case DisplayType
            Case eOrteDisplayType.List
                Gebiete_List.GUID_Ort_Selected = GUID_Ort
            Case eOrteDisplayType.Tree
                Gebiete_Tree.GUID_Ort_Selected = GUID_Ort
        End Select
    End Sub

    ''' <summary>
    ''' An empty GUID returns before anything else, although the wizard and clsOrt are already
    ''' constructed. CanDelete failures are shown and abort. An Ort with UseStatus.Sum of 0 is
    ''' deleted directly with no replacement and no force; otherwise the wizard asks for a
    ''' replacement Ort or forced deletion. After a successful delete the item leaves both views,
    ''' the replacement node is refreshed in the tree, and details showing the deleted Ort are
    ''' cleared.
    ''' </summary>
    Private Sub DeleteOrtIntern(ByVal GUID_Ort As String)
        Dim Assi As New frmAssiDeleteOrt(_App)
        Dim Ort As New clsOrt(_App, GUID_Ort)
        Dim ErrorMsg As String = ""

        If GUID_Ort.Trim() = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        If Not Ort.CanDelete(ErrorMsg) Then
            MessageBox.Show(ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Exit Sub
        End If

        If Ort.UseStatus.Sum = 0 Then
            If Ort.Delete("", False) Then
                Gebiete_Tree.DeleteItem(GUID_Ort)
                Gebiete_List.DeleteItem(GUID_Ort)

                If GUID_Equal(Gebiete_Details.GUID_Ort, GUID_Ort) And IsShowZusatzfelder Then Gebiete_Details.Clear()
            End If
        Else
            With Assi
                .Ort = Ort
                If .ShowDialog() = DialogResult.OK Then
                    If Ort.Delete(Assi.GUID_Ort_Replace, Assi.IsForceDelete) Then
                        Gebiete_Tree.DeleteItem(GUID_Ort)
                        Gebiete_List.DeleteItem(GUID_Ort)

                        If Assi.GUID_Ort_Replace.Trim() <> "" Then Gebiete_Tree.UpdateItem(Assi.GUID_Ort_Replace)
                        If GUID_Equal(Gebiete_Details.GUID_Ort, GUID_Ort) And IsShowZusatzfelder Then Gebiete_Details.Clear()
                    End If
                End If
            End With 'Assi
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Releases the map, lock dialog, edit form and both views; the fields are set to Nothing so
    ''' the lazy creators would build new instances.
    ''' </summary>
    Public Overloads Sub Dispose()
        If Not _Map Is Nothing Then _Map.Dispose()
        _Map = Nothing

        If Not _EditLockStatus Is Nothing Then _EditLockStatus.Dispose()
        _EditLockStatus = Nothing

        _EditOrt?.Dispose() : _EditOrt = Nothing
        Gebiete_Tree?.Dispose()
        Gebiete_List?.Dispose()
    End Sub
#End Region ' Methods

#Region "Private Methods"
    ''' <summary>
    ''' Delete requests from the tree and the list share one path.
    ''' </summary>
    Private Sub Gebiete_Tree_DeleteOrt(ByVal GUID_Ort As String) Handles Gebiete_Tree.DeleteOrt,
                                                                         Gebiete_List.DeleteOrt
        DeleteOrtIntern(GUID_Ort)
    End Sub

    ''' <summary>
    ''' Shows a message and stops when editing is not allowed. Only the first shape item chosen in
    ''' the dialog is used, and its geometry is treated as EPSG 4326 (WGS84). After a successful
    ''' Store both views refresh the item, and the details panel reloads when it shows this Ort and
    ''' is visible.
    ''' </summary>
    Private Sub Gebiete_Tree_SetNewGeometrieByShape(ByVal GUID_Ort As String) Handles Gebiete_Tree.SetNewGeometrieByShape,
                                                                                      Gebiete_List.SetNewGeometrieByShape
        Dim MyFrm As frmSearchShapeItem
        Dim Ort As clsOrt
        Dim SearchShapeItems As List(Of frmSearchShapeItem.udtSearchShapeItem)

        If Not CanEdit(GUID_Ort) Then Exit Sub

        MyFrm = New frmSearchShapeItem(_App)
        If MyFrm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        SearchShapeItems = MyFrm.SearchShapeItems
        If SearchShapeItems.Count <= 0 Then Exit Sub

        Ort = New clsOrt(_App, GUID_Ort)
        Ort.SetNewGeometry(SearchShapeItems(0).Geometry, 4326)

        If Ort.Store() Then
            Gebiete_Tree.UpdateItem(GUID_Ort, Ort)
            Gebiete_List.UpdateItem(GUID_Ort)

            If GUID_Equal(Gebiete_Details.GUID_Ort, GUID_Ort) And IsShowZusatzfelder Then
                Gebiete_Details.GMap_StatusBarVisible = False
                Gebiete_Details.GMap_ToolBarVisible = True
                Gebiete_Details.RegistryType = "OrteUndGebiete"
                Gebiete_Details.LoadOrt(Ort)
                Gebiete_Details.RefreshGrid(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the GPX picker; the chosen geometry is stored in the EPSG system reported by the
    ''' dialog. When no geometry was chosen nothing is stored, but the wait cursor is still reset.
    ''' </summary>
    Private Sub Gebiete_Tree_SetNewGeometrieByGPX(ByVal GUID_Ort As String) Handles Gebiete_Tree.SetNewGeometrieByGPX,
                                                                                     Gebiete_List.SetNewGeometrieByGPX
        Dim MyFrm As Assistents.DevEx.frmAssiSelectGPXObject
        Dim Ort As clsOrt

        If Not CanEdit(GUID_Ort) Then Exit Sub

        MyFrm = New Assistents.DevEx.frmAssiSelectGPXObject(_App)
        MyFrm.Modus = Assistents.DevEx.frmAssiSelectGPXObject.eModus.GPX

        If MyFrm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        If Not MyFrm.Selected_Geometry Is Nothing Then
            Ort = New clsOrt(_App, GUID_Ort)
            Ort.SetNewGeometry(MyFrm.Selected_Geometry, CInt(MyFrm.EPSG))

            If Ort.Store() Then
                Gebiete_Tree.UpdateItem(GUID_Ort, Ort)
                Gebiete_List.UpdateItem(GUID_Ort)

                If GUID_Equal(Gebiete_Details.GUID_Ort, GUID_Ort) And IsShowZusatzfelder Then
                    Gebiete_Details.GMap_StatusBarVisible = False
                    Gebiete_Details.GMap_ToolBarVisible = True
                    Gebiete_Details.RegistryType = "OrteUndGebiete"
                    Gebiete_Details.LoadOrt(Ort)
                    Gebiete_Details.RefreshGrid(True)
                End If
            End If
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Same flow as the GPX handler, with the picker in KML mode.
    ''' </summary>
    Private Sub Gebiete_Tree_SetNewGeometrieByKML(ByVal GUID_Ort As String) Handles Gebiete_Tree.SetNewGeometrieByKML,
                                                                                    Gebiete_List.SetNewGeometrieByKML
        Dim MyFrm As Assistents.DevEx.frmAssiSelectGPXObject
        Dim Ort As clsOrt

        If Not CanEdit(GUID_Ort) Then Exit Sub

        MyFrm = New Assistents.DevEx.frmAssiSelectGPXObject(_App)
        MyFrm.Modus = Assistents.DevEx.frmAssiSelectGPXObject.eModus.KML

        If MyFrm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        If Not MyFrm.Selected_Geometry Is Nothing Then
            Ort = New clsOrt(_App, GUID_Ort)
            Ort.SetNewGeometry(MyFrm.Selected_Geometry, CInt(MyFrm.EPSG))

            If Ort.Store() Then
                Gebiete_Tree.UpdateItem(GUID_Ort, Ort)
                Gebiete_List.UpdateItem(GUID_Ort)

                If GUID_Equal(Gebiete_Details.GUID_Ort, GUID_Ort) And IsShowZusatzfelder Then
                    Gebiete_Details.GMap_StatusBarVisible = False
                    Gebiete_Details.GMap_ToolBarVisible = True
                    Gebiete_Details.RegistryType = "OrteUndGebiete"
                    Gebiete_Details.LoadOrt(Ort)
                    Gebiete_Details.RefreshGrid(True)
                End If
            End If
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' The user needs the right to add new Orte, checked against the owner of the parent GUID_Ort.
    ''' Every imported item becomes a new child Ort of GUID_Ort owned by the current user; blank
    ''' names become "Unbekannter Ort", and geometries are stored in EPSG 4326. An empty item list
    ''' returns before the progress form is created. The tree list is reloaded once after the loop.
    ''' </summary>
    Private Sub Gebiete_Tree_ImportKMLFile(ByVal GUID_Ort As String) Handles Gebiete_Tree.ImportKMLFile
        Dim Items As List(Of clsXMLGeometryItem)
        Dim Ort As clsOrt
        Dim Msg As String = ""

        If Not _App.User.HasRights(eUserRights.eAddNewOrt, _App.User.GetGUID_User(GUID_Ort, clsUser.eTableType.Orte), Msg) Then
            MessageBox.Show(Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim MyFrm As New Assistents.DevEx.frmAssiImportGPX(_App)
        MyFrm.Modus = Assistents.DevEx.frmAssiImportGPX.eModus.KML

        If MyFrm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Items = MyFrm.GeometryItems
        If Items.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        _Progress = New frmProgress

        With _Progress
            .MinValue = 0
            .MaxValue = Items.Count
            .Value = 0
            .Increment = 1
            .Title = "GPX-Datei wird importiert... Bitte warten..."
            .Show(_App.System.MainWindow)
        End With

        ' The progress value advances per item whether or not Store succeeded.
        For i As Integer = 0 To Items.Count - 1
            Ort = New clsOrt(_App, "", False)

            With Ort
                .Ortsbezeichnung = Items(i).Name
                If .Ortsbezeichnung.Trim() = "" Then .Ortsbezeichnung = "Unbekannter Ort"

                .Hoehe = Items(i).Elevation
                .GUID_Parent = GUID_Ort
                .GUID_User = _App.User.GUID_User
                .SetNewGeometry(Items(i).Geometry, 4326)
                .Store()
            End With

            _Progress.Value += 1
        Next

        Gebiete_Tree.UpdateList()
        Me.Cursor = Cursors.Default

        _Progress?.CloseProgress()
        _Progress?.Dispose()
        _Progress = Nothing
    End Sub

    ''' <summary>
    ''' Same as the KML import with the dialog in GPX mode: new child Orte under GUID_Ort, blank
    ''' names replaced, geometry in EPSG 4326.
    ''' </summary>
    Private Sub Gebiete_Tree_ImportGPXFile(ByVal GUID_Ort As String) Handles Gebiete_Tree.ImportGPXFile
        Dim Items As List(Of clsXMLGeometryItem)
        Dim Ort As clsOrt
        Dim Msg As String = ""

        If Not _App.User.HasRights(eUserRights.eAddNewOrt, _App.User.GetGUID_User(GUID_Ort, clsUser.eTableType.Orte), Msg) Then
            MessageBox.Show(Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim MyFrm As New Assistents.DevEx.frmAssiImportGPX(_App)
        MyFrm.Modus = Assistents.DevEx.frmAssiImportGPX.eModus.GPX

        If MyFrm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Items = MyFrm.GeometryItems
        If Items.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        _Progress = New frmProgress

        With _Progress
            .MinValue = 0
            .MaxValue = Items.Count
            .Value = 0
            .Increment = 1
            .Title = "GPX-Datei wird importiert... Bitte warten..."
            .Show(_App.System.MainWindow)
        End With

        For i As Integer = 0 To Items.Count - 1
            Ort = New clsOrt(_App, "", False)

            With Ort
                .Ortsbezeichnung = Items(i).Name
                If .Ortsbezeichnung.Trim() = "" Then .Ortsbezeichnung = "Unbekannter Ort"
                .Hoehe = Items(i).Elevation
                .GUID_Parent = GUID_Ort
                .GUID_User = _App.User.GUID_User
                .SetNewGeometry(Items(i).Geometry, 4326)
                .Store()
            End With

            _Progress.Value += 1
        Next

        Gebiete_Tree.UpdateList()
        Me.Cursor = Cursors.Default

        _Progress?.CloseProgress()
        _Progress?.Dispose()
        _Progress = Nothing
    End Sub

    ''' <summary>
    ''' Matches features of a shapefile or GeoPackage layer to existing child Orte and updates their
    ''' geometry and/or WGS84 point. Match criteria and options come from the wizard. Each matched
    ''' Ort is stored only if something was set, and the lists of Orte with changed geometry,
    ''' changed coordinates or missing rights drive the summary message at the end.
    ''' </summary>
    Private Sub Gebiete_Tree_UpdateGeomtriesFromShapeFile(ByVal GUID_Ort As String,
                                                          ByVal UseGeopackage As Boolean) Handles Gebiete_Tree.UpdateGeomtriesFromShapeFile
        Dim Assi As frmAssiUpdateGeometriesFromShape
        Dim ShpSet As DotSpatial.Data.FeatureSet
        Dim GeoPackage As clsGeoPackage
        Dim Feature As DotSpatial.Data.Feature

        Dim SB As New System.Text.StringBuilder
        Dim InString As New StringBuilder
        Dim Query As New StringBuilder
        Dim DS As DataSet
        Dim Ort As clsOrt

        Dim GUID_Ort_Upd As String
        Dim Flag_IsUpdated As Boolean = False

        Dim GUID_Ort_Feature As String
        Dim Nummer As String
        Dim Synonyme As String
        Dim ID_Ort_FFH_BfN As String
        Dim Ortsbezeichnung As String
        Dim X As Double
        Dim Y As Double

        Dim GUIDs_Ort As List(Of String)

        Dim Orte_GeometrieUpdated As New List(Of String)
        Dim Orte_CoordinatesUpdated As New List(Of String)
        Dim Orte_NoRights As New List(Of String)

        Assi = New frmAssiUpdateGeometriesFromShape(_App)
        Assi.UseGeopackage = UseGeopackage

        If Assi.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' A missing file ends the handler silently after the wizard closed with OK.
        If Not File.Exists(Assi.ShapeFile) Then Exit Sub

        ' A known reference system is required, because feature geometries and X/Y fields are
        ' interpreted in Assi.EPSG.
        If Assi.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then
            _App.ShowMsgBox_Error("Es wurde kein Referenzsystem für die Daten angegeben.")
            Exit Sub
        End If

        ' Shapefiles open through DotSpatial directly; GeoPackages go through clsGeoPackage with
        ' the layer chosen in the wizard.
        If Not UseGeopackage Then
            ShpSet = CType(DotSpatial.Data.FeatureSet.Open(Assi.ShapeFile), DotSpatial.Data.FeatureSet)
        Else
            GeoPackage = New clsGeoPackage(Assi.ShapeFile)
            ShpSet = GeoPackage.GetFeatureSet(Assi.FeatureSetName, True)
        End If

        If ShpSet Is Nothing Then
            _App.ShowMsgBox_Error("Die Importdatei konnte nicht geöffnet werden.")
            Exit Sub
        End If

        ' An empty feature set is closed and disposed before returning, just like the normal end
        ' of the handler.
        If ShpSet.NumRows = 0 Then
            _App.ShowMsgBox_Error("Die Importdatei enthält keine Elemente.")
            ShpSet.Close()
            ShpSet.Dispose()
            Exit Sub
        End If

        ' This local variable hides the _Progress field, so its cancel click does not reach
        ' _Progress_CancelClicked; the loop polls IsCancelClicked instead.
        Dim _Progress As New frmProgress

        With _Progress
            .AllowCancel = True
            .Title = Application.Version.AppTitle
            .MinValue = 0
            .MaxValue = ShpSet.NumRows
            .Value = 0
            .Increment = 1
            .InfoText = "Orte werden gesucht und aktualisiert... Bitte warten..."
            .Show(Application.System.MainWindow)
            .Refresh()
        End With

        ' Candidate Orte must have GUID_Parent in this list. Without sub-folder search only direct
        ' children of GUID_Ort qualify; with it the list from GetChildParentsOrteList is used and
        ' GUID_Ort is added back if missing.
        GUIDs_Ort = New List(Of String)
        GUIDs_Ort.Add(GUID_Ort)
        If Assi.IsSearchInSubFolders Then
            GUIDs_Ort = _App.NetObjects.Functions.GetChildParentsOrteList(GUIDs_Ort, _App)
            If Not GUIDs_Ort.Contains(GUID_Ort) Then GUIDs_Ort.Add(GUID_Ort)
        End If

        For i As Integer = 0 To ShpSet.NumRows - 1
            ' A cancel click asks for confirmation; answering No clears the flag so processing
            ' continues with this feature.
            If _Progress.IsCancelClicked Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Exit For
                Else
                    _Progress.IsCancelClicked = False
                End If
            End If

            Feature = CType(ShpSet.GetFeature(i), DotSpatial.Data.Feature)

            ' Features without coordinates are skipped but still advance the progress bar.
            If Feature.Geometry.Coordinates.Length = 0 Then
                _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            ' Reset per feature so values from the previous feature cannot leak into this match.
            GUID_Ort_Feature = ""
            Nummer = ""
            Synonyme = ""
            ID_Ort_FFH_BfN = ""
            Ortsbezeichnung = ""
            X = 0
            Y = 0

            With Feature
                ' A field is read only when it is configured in the wizard and exists in the
                ' attribute table; NZ turns DBNull into an empty string.
                If Assi.ShapeField_GUID_Ort.Trim() <> "" Then
                    If .DataRow.Table.Columns.Contains(Assi.ShapeField_GUID_Ort) Then
                        GUID_Ort_Feature = NZ(.DataRow(Assi.ShapeField_GUID_Ort), "")
                    End If
                End If

                If Assi.ShapeField_Nummer.Trim() <> "" Then
                    If .DataRow.Table.Columns.Contains(Assi.ShapeField_Nummer) Then
                        Nummer = NZ(.DataRow(Assi.ShapeField_Nummer), "")
                    End If
                End If

                If Assi.ShapeField_Synonyme.Trim() <> "" Then
                    If .DataRow.Table.Columns.Contains(Assi.ShapeField_Synonyme) Then
                        Synonyme = NZ(.DataRow(Assi.ShapeField_Synonyme), "")
                    End If
                End If

                If Assi.ShapeField_IDOrtFFHBFN.Trim() <> "" Then
                    If .DataRow.Table.Columns.Contains(Assi.ShapeField_IDOrtFFHBFN) Then
                        ID_Ort_FFH_BfN = NZ(.DataRow(Assi.ShapeField_IDOrtFFHBFN), "")
                        ' The raw FFH value is normalised through GetFFHIDOrtBfN before it is
                        ' compared.
                        ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(ID_Ort_FFH_BfN)
                    End If
                End If

                If Assi.ShapeField_Ortsbezeichnung.Trim() <> "" Then
                    If .DataRow.Table.Columns.Contains(Assi.ShapeField_Ortsbezeichnung) Then
                        Ortsbezeichnung = NZ(.DataRow(Assi.ShapeField_Ortsbezeichnung), "")
                    End If
                End If

                ' X and Y are read only for point updates from data fields. When the source system
                ' is not 4326 and at least one value is non-zero, they are projected to WGS84; a
                ' failed projection resets both to 0, which later means no point update.
                If Assi.IsUpdatePointFromDataFields Then
                    If Assi.ShapeField_X.Trim() <> "" Then
                        If .DataRow.Table.Columns.Contains(Assi.ShapeField_X) Then
                            X = CDbl_DE(NZ(.DataRow(Assi.ShapeField_X), 0))
                        End If
                    End If

                    If Assi.ShapeField_Y.Trim() <> "" Then
                        If .DataRow.Table.Columns.Contains(Assi.ShapeField_Y) Then
                            Y = CDbl_DE(NZ(.DataRow(Assi.ShapeField_Y), 0))
                        End If
                    End If

                    If CInt(Assi.EPSG) <> 4326 AndAlso (X <> 0 OrElse Y <> 0) Then
                        If Not _App.NetObjects.Projection.ProjectPoint(X, Y, CInt(Assi.EPSG), 4326) Then
                            X = 0
                            Y = 0
                        End If
                    End If
                End If
            End With 'Feature

            ' A GUID field value alone decides the match. Otherwise the remaining fields are ORed
            ' as exact comparisons; on SQL Server and SQL Server Compact both sides are
            ' upper-cased, elsewhere the text is compared as given. Quotes are doubled, e.g.
            ' Nummer A'1 and name Teich on SQL Server give UPPER(Nummer)='A''1' OR
            ' UPPER(Ortsbezeichnung)='TEICH'.
            InString.Clear()

            If GUID_Ort_Feature.Trim() <> "" Then
                InString.Append("GUID_Ort=" & FormatGUID(GUID_Ort_Feature, _App.Database.OLEDBConnection))
            Else
                If Nummer.Trim() <> "" Then
                    Select Case DBMS(_App.Database.DBMS)
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                            If InString.Length > 0 Then InString.Append(" OR ")
                            InString.Append("UPPER(Nummer)='" & Nummer.Trim().ToUpper().Replace("'", "''") & "'")
                        Case Else
                            If InString.Length > 0 Then InString.Append(" OR ")
                            InString.Append("Nummer='" & Nummer.Trim().Replace("'", "''") & "'")
                    End Select
                End If

                If Synonyme.Trim() <> "" Then
                    Select Case DBMS(_App.Database.DBMS)
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                            If InString.Length > 0 Then InString.Append(" OR ")
                            InString.Append("UPPER(Synonyme)='" & Synonyme.Trim().ToUpper().Replace("'", "''") & "'")
                        Case Else
                            If InString.Length > 0 Then InString.Append(" OR ")
                            InString.Append("Synonyme='" & Synonyme.Trim().Replace("'", "''") & "'")
                    End Select
                End If

                If ID_Ort_FFH_BfN.Trim() <> "" Then
                    Select Case DBMS(_App.Database.DBMS)
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                            If InString.Length > 0 Then InString.Append(" OR ")
                            InString.Append("UPPER(ID_Ort_FFH_BfN)='" & ID_Ort_FFH_BfN.Trim().ToUpper().Replace("'", "''") & "'")
                        Case Else
                            If InString.Length > 0 Then InString.Append(" OR ")
                            InString.Append("ID_Ort_FFH_BfN='" & ID_Ort_FFH_BfN.Trim().Replace("'", "''") & "'")
                    End Select
                End If

                If Ortsbezeichnung.Trim() <> "" Then
                    Select Case DBMS(_App.Database.DBMS)
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                            If InString.Length > 0 Then InString.Append(" OR ")
                            InString.Append("UPPER(Ortsbezeichnung)='" & Ortsbezeichnung.Trim().ToUpper().Replace("'", "''") & "'")
                        Case Else
                            If InString.Length > 0 Then InString.Append(" OR ")
                            InString.Append("Ortsbezeichnung='" & Ortsbezeichnung.Trim().Replace("'", "''") & "'")
                    End Select
                End If
            End If

            ' A feature with no usable match value cannot identify an Ort and is skipped.
            If InString.ToString().Trim().Length = 0 Then
                _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            ' Parent GUIDs are sent in batches: a query runs once the list exceeds MaxQueryLength
            ' or the last GUID is reached, then the list restarts. The GUID that crosses the limit
            ' is still part of that batch, so a batch can exceed the limit by one GUID.
            SB.Clear()
            For m As Integer = 0 To GUIDs_Ort.Count - 1
                If SB.Length > 0 Then SB.Append(",")
                SB.Append(FormatGUID(GUIDs_Ort(m), _App.Database.OLEDBConnection))

                If SB.Length > _App.Database.MaxQueryLength OrElse m = GUIDs_Ort.Count - 1 Then
                    Query.Clear()
                    Query.Append("SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE ")
                    Query.Append("Flag_Deleted=0 AND GUID_Parent IN (" & SB.ToString() & ") AND (" & InString.ToString().Trim() & ")")

                    DS = _App.Database.GetDataset(Query.ToString().Trim())
                    SB.Clear()

                    ' An Ort matched by several features, or by several batches, is processed each
                    ' time; the result lists use Contains so each Ort is counted once.
                    For Each Row As DataRow In DS.Tables(0).Rows
                        Flag_IsUpdated = False
                        GUID_Ort_Upd = NZ(Row.Item("GUID_Ort"), "").ToString()

                        ' Rows returning an empty GUID are skipped. The GUID is then normalised so
                        ' Contains comparisons against the result lists match regardless of input
                        ' format.
                        If GUID_Empty(GUID_Ort_Upd) Then Continue For
                        ' Wichtig, da in MBData Aufruf GeoPackage NULL als GUID_Empty zurück gegeben wird
                        GUID_Ort_Upd = FormatGUID_Std(GUID_Ort_Upd)
                        ' Orte already refused are remembered so CanEdit is not evaluated again
                        ' for them.
                        If Orte_NoRights.Contains(GUID_Ort_Upd) Then Continue For

                        Ort = New clsOrt(_App, GUID_Ort_Upd)

                        With Ort
                            If Not .CanEdit("") Then
                                Orte_NoRights.Add(GUID_Ort_Upd)
                                Continue For
                            End If

                            ' The geometry is replaced whenever geometry update is chosen, but
                            ' counted as updated only when IsGeometryEqual reports a difference.
                            ' With IsUpdatePointFromGeometrie the point is recomputed, and a
                            ' change counts when either WGS84 coordinate differs after rounding to
                            ' 8 decimals.
                            If Assi.IsUpdateGeometrie Then
                                If Not .IsGeometryEqual(Feature.Geometry, CInt(Assi.EPSG)) Then
                                    If Not Orte_GeometrieUpdated.Contains(GUID_Ort_Upd) Then
                                        Orte_GeometrieUpdated.Add(GUID_Ort_Upd)
                                    End If
                                End If

                                Dim OldX As Double = .xWGS84
                                Dim OldY As Double = .yWGS84

                                .SetNewGeometry(Feature.Geometry, CInt(Assi.EPSG), Assi.IsUpdatePointFromGeometrie)
                                Flag_IsUpdated = True

                                If Assi.IsUpdatePointFromGeometrie Then
                                    If Math.Round(OldX, 8) <> Math.Round(.xWGS84, 8) OrElse Math.Round(OldY, 8) <> Math.Round(.yWGS84, 8) Then
                                        If Not Orte_CoordinatesUpdated.Contains(GUID_Ort_Upd) Then
                                            Orte_CoordinatesUpdated.Add(GUID_Ort_Upd)
                                        End If
                                    End If
                                End If
                            End If

                            ' Points from data fields are applied only when X or Y is non-zero and
                            ' differs from the stored WGS84 point at 8 decimals.
                            If Assi.IsUpdatePointFromDataFields AndAlso (X <> 0 OrElse Y <> 0) Then
                                If Math.Round(X, 8) <> Math.Round(.xWGS84, 8) OrElse Math.Round(Y, 8) <> Math.Round(.yWGS84, 8) Then
                                    .SetNewOrtWGS84(X, Y)
                                    Flag_IsUpdated = True

                                    If Not Orte_CoordinatesUpdated.Contains(GUID_Ort_Upd) Then
                                        Orte_CoordinatesUpdated.Add(GUID_Ort_Upd)
                                    End If
                                End If
                            End If

                            If Flag_IsUpdated Then .Store()
                        End With 'Ort
                    Next 'Row
                End If
            Next 'm

            ' Advanced once per feature after all batches for it have run.
            _Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()
        Next 'i = 0 To ShpSet.NumRows - 1

        ' The progress form and the feature set are released before the summary is built.
        _Progress.Close()
        _Progress.Dispose()
        _Progress = Nothing

        ShpSet.Close()
        ShpSet.Dispose()
        ShpSet = Nothing

        SB.Clear()

        ' The summary picks singular or plural wording per count; the no-rights line is left out
        ' entirely when no Ort was refused.
        Select Case Orte_GeometrieUpdated.Count
            Case 0
                SB.Append("Es wurden keine Ortsgeometrien aktualisiert.")
            Case 1
                SB.Append("Es wurde 1 Ortsgeometrie aktualisiert.")
            Case Else
                SB.Append("Es wurden " & CStr(Orte_GeometrieUpdated.Count) & " Ortsgeometrien aktualisiert.")
        End Select

        Select Case Orte_CoordinatesUpdated.Count
            Case 0
                If SB.Length > 0 Then SB.Append(vbNewLine)
                SB.Append("Es wurden keine Ortskoordinaten aktualisiert.")
            Case 1
                If SB.Length > 0 Then SB.Append(vbNewLine)
                SB.Append("Es wurde 1 Ortskoordinate aktualisiert.")
            Case Else
                If SB.Length > 0 Then SB.Append(vbNewLine)
                SB.Append("Es wurden " & CStr(Orte_CoordinatesUpdated.Count) & " Ortskoordinaten aktualisiert.")
        End Select

        Select Case Orte_NoRights.Count
            Case 0
            Case 1
                If SB.Length > 0 Then SB.Append(vbNewLine)
                SB.Append("Die Daten für 1 Ort konnten nicht aktualisiert werden, da sie keine Rechte besitzen diesen Ort zu bearbeiten.")
            Case Else
                If SB.Length > 0 Then SB.Append(vbNewLine)
                SB.Append("Die Daten für " & CStr(Orte_NoRights.Count) & " Orte konnten nicht aktualisiert werden, da sie keine Rechte besitzen diese Orte zu bearbeiten.")
        End Select

        _App.ShowMsgBox_Info(SB.ToString())
    End Sub

    ''' <summary>
    ''' Requires the right to add Orte under GUID_Ort. The wizard type follows UseGeopackage. A new
    ''' clsImport overwrites existing data, shows its own errors and statistics, and gets field
    ''' mapping, target parent, Ortstyp, EPSG and layer name from the wizard.
    ''' </summary>
    Private Sub Gebiete_Tree_ImportShapeFile(ByVal GUID_Ort As String,
                                             ByVal UseGeopackage As Boolean) Handles Gebiete_Tree.ImportShapeFile
        Dim Assi As frmAssiImportShape
        Dim Result As Interfaces.clsEnums.eImportResult
        Dim Msg As String = ""

        If Not _App.User.HasRights(eUserRights.eAddNewOrt, _App.User.GetGUID_User(GUID_Ort, clsUser.eTableType.Orte), Msg) Then
            MessageBox.Show(Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Assi = New frmAssiImportShape(_App)
        If UseGeopackage Then Assi.Type = frmAssiImportShape.eImportAssiType.Geopackage_Orte Else Assi.Type = frmAssiImportShape.eImportAssiType.Shape_Orte

        If Assi.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        If Not File.Exists(Assi.ShapeFile) Then Exit Sub

        _Import = New Interfaces.clsImport

        With _Import
            .Application = _App
            .FileName = Assi.ShapeFile
            .OverwriteData = True
            .ShowImportErrors = True
            .ShowImportStat = True
            With .Properties_Import_Shape_Orte
                .FieldName_Bemerkung = Assi.ShapeField_Bemerkung
                .FieldName_Bezeichnung = Assi.ShapeField_Bezeichnung
                .FieldName_Nummer = Assi.ShapeField_Nummer
                .FieldName_Synonyme = Assi.ShapeField_Synonyme
                .FieldName_GUID_Ort = Assi.ShapeField_GUID_Ort
                .FieldName_IDOrtFFHBFN = Assi.ShapeField_IDOrtFFHBFN
                .GUID_Parent = GUID_Ort
                .IsImportShapeData = Assi.IsImportShapeData
                .IsImportAsGroups = Assi.IsImportAsGroups
                .IsImportAsBeobachtungsort = Assi.IsImportAsBeobachtungsort
                .ID_Ortstyp = Assi.ID_Ortstyp
                .Shape_EPSG = CInt(Assi.EPSG)
                .FeatureSetName = Assi.FeatureSetName
            End With 'Properties_Import_Shape_Orte
            .Type = eImportTypes.Shape_Orte

            Result = .StartImport()

            ' The parent is selected and the tree list reloaded after the import, whatever its
            ' result.
            Gebiete_Tree.SelectItem(GUID_Ort)
            Gebiete_Tree.UpdateList()
        End With 'Import
    End Sub

    ''' <summary>
    ''' Requires the right to add Orte under GUID_Ort. The file dialog opens in the directory of the
    ''' last imported file, and the full path of the new choice is saved for next time.
    ''' </summary>
    Private Sub Gebiete_Tree_ImportExcelFile(ByVal GUID_Ort As String) Handles Gebiete_Tree.ImportExcelFile
        Dim clsReg As New clsRegistry
        Dim OpenFileDialog As New OpenFileDialog
        Dim FileInfo As FileInfo
        Dim FileName As String = ""
        Dim Result As Interfaces.clsEnums.eImportResult
        Dim Msg As String = ""

        If Not _App.User.HasRights(eUserRights.eAddNewOrt, _App.User.GetGUID_User(GUID_Ort, clsUser.eTableType.Orte), Msg) Then
            MessageBox.Show(Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        With OpenFileDialog
            .Filter = "Microsoft Excel-Dateien (*.xls)|*.xls|" & "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|" & "OpenDocument Spreadsheet (*.ods)|*.ods|" & "Alle unterstützten Formate|*.xls;*.xlsx;*.ods"
            ' Index 4 is the combined "Alle unterstützten Formate" entry, the fourth filter in the
            ' string above.
            .FilterIndex = 4
            FileName = clsReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenImportExcelFile", "")
            If FileName <> "" Then
                FileInfo = New FileInfo(FileName)
                FileName = FileInfo.DirectoryName
            End If
            .InitialDirectory = FileName
            .Title = "Excel-Datei importieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.*"
            .CheckFileExists = True
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            FileName = .FileName
            If FileName = "" Then Exit Sub
            clsReg.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenImportExcelFile", FileName)
        End With 'OpenFileDialog

        If Not File.Exists(FileName) Then Exit Sub

        _Import = New Interfaces.clsImport

        ' FailOnError is set for this import, and an ImportError result is reported to the user;
        ' new rows get GUID_Ort as parent.
        With _Import
            .Application = _App
            .FileName = FileName
            .OverwriteData = True
            .FailOnError = True
            .ShowImportErrors = True
            .ShowImportStat = True
            .Type = eImportTypes.Excel_Orte
            .Properties_Import_Excel_Orte.GUID_Parent = GUID_Ort
            Result = .StartImport()

            If Result = Interfaces.clsEnums.eImportResult.ImportError Then
                MessageBox.Show("Beim Import der Shape-Datei ist ein Fehler aufgetreten.",
                                _App.Version.AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If

            Gebiete_Tree.SelectItem(GUID_Ort)
            Gebiete_Tree.UpdateList()
        End With 'Import
    End Sub

    ''' <summary>
    ''' Both views write _GUID_Ort_Selected, so a selection already reported by either view is not
    ''' reported again; details are refreshed before OrtSelected is raised.
    ''' </summary>
    Private Sub Gebiete_List_OrtSelected(ByVal GUID_Ort As String) Handles Gebiete_List.OrtSelected
        If GUID_Equal(_GUID_Ort_Selected, GUID_Ort) Then Exit Sub

        _GUID_Ort_Selected = GUID_Ort
        RefreshDetails()
        RaiseEvent OrtSelected(GUID_Ort)
    End Sub

    ''' <summary>
    ''' The tree event carries no GUID, so the selection is read from the tree itself.
    ''' </summary>
    Private Sub Gebiete_Tree_OrtSelected() Handles Gebiete_Tree.OrtSelected
        If GUID_Equal(_GUID_Ort_Selected, Gebiete_Tree.GUID_Ort_Selected) Then Exit Sub

        _GUID_Ort_Selected = Gebiete_Tree.GUID_Ort_Selected
        RefreshDetails()
        RaiseEvent OrtSelected(Gebiete_Tree.GUID_Ort_Selected)
    End Sub

    ''' <summary>
    ''' Does nothing while the details panel is hidden. Otherwise the map options and registry type
    ''' are set before LoadOrt so the details show the visible view's selection with toolbar and
    ''' without status bar.
    ''' </summary>
    Public Sub RefreshDetails()
        If Not IsShowZusatzfelder Then Exit Sub

        Gebiete_Details.GMap_StatusBarVisible = False
        Gebiete_Details.GMap_ToolBarVisible = True
        Gebiete_Details.RegistryType = "OrteUndGebiete"
        Gebiete_Details.LoadOrt(GUID_SelectedOrt)
        Gebiete_Details.RefreshGrid(True)
    End Sub

    ''' <summary>
    ''' Works only in tree mode; the new Ort gets the Ort currently loaded in the tree's list pane
    ''' as parent.
    ''' </summary>
    Public Sub AddNewOrt()
        If DisplayType <> eOrteDisplayType.Tree Then Exit Sub
        AddNewOrtIntern(Gebiete_Tree.ListView_LoadedGUID)
    End Sub

    ''' <summary>
    ''' Requires exactly one selected, non-empty GUID. The six GUIDs below are excluded from editing
    ''' and compared exactly as written, including braces.
    ''' </summary>
    Public Sub EditOrt()
        If GUID_Empty(GUID_SelectedOrt) Then Exit Sub
        If (List_NumSelected > 1) Then Exit Sub

        Select Case GUID_SelectedOrt
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                Exit Sub
            Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
                Exit Sub
            Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"
                Exit Sub
            Case "{83F70756-78E4-478B-BCB7-15B37E126527}"
                Exit Sub
            Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"
                Exit Sub
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Exit Sub
            Case Else
                EditOrtIntern(GUID_SelectedOrt)
        End Select
    End Sub

    ''' <summary>
    ''' Same guards and the same six excluded GUIDs as EditOrt; the user must confirm with Yes
    ''' before DeleteOrtIntern runs.
    ''' </summary>
    Public Sub DeleteOrt()
        If GUID_Empty(GUID_SelectedOrt) Then Exit Sub
        If (List_NumSelected > 1) Then Exit Sub

        Select Case GUID_SelectedOrt
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                Exit Sub
            Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
                Exit Sub
            Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"
                Exit Sub
            Case "{83F70756-78E4-478B-BCB7-15B37E126527}"
                Exit Sub
            Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"
                Exit Sub
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Exit Sub
            Case Else
                If MessageBox.Show("Möchten Sie den ausgewählen Ort wirklich löschen?",
                                _App.Version.AppTitle,
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                DeleteOrtIntern(GUID_SelectedOrt)
        End Select
    End Sub

    ''' <summary>
    ''' Reassigning the cursor position makes the wait cursor appear at once before the modal dialog
    ''' opens. The edit form is created once and afterwards only switched to the new GUID, keeping
    ''' its event handlers attached.
    ''' </summary>
    Private Sub EditOrtIntern(ByVal sGUID_Ort As String)
        If sGUID_Ort.Trim() = "" Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Cursor.Position = Cursor.Position

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, sGUID_Ort)
        Else
            _EditOrt.GUID_Ort = sGUID_Ort
        End If

        _EditOrt.ShowDialog(_App.System.MainWindow)
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Orte without geometry are not shown. Because _Map is reused, polygons, points, Fundpunkt and
    ''' lines from a previous call are cleared first. A Fundpunkt is set at the WGS84 point when
    ''' either coordinate is non-zero, and the map opens read-only.
    ''' </summary>
    Private Sub ShowInMapIntern(ByVal GUID_Ort As String)
        If GUID_Ort.Trim() = "" Then Exit Sub

        Dim Ort As clsOrt

        If _Map Is Nothing Then _Map = New clsMap

        Me.Cursor = Cursors.WaitCursor

        Ort = New clsOrt(_App, GUID_Ort)
        If Ort.Geometry Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        With _Map
            .Application = Application
            .Result_RasterValueLength = 5
            .AllowEdit = False
            .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(clsMap.eGeometrieTypes.Points)
            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(clsMap.eGeometrieTypes.Lines)

            If Ort.xWGS84 <> 0 Or Ort.yWGS84 <> 0 Then
                .SetFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)
            End If

            If Not Ort.Geometry Is Nothing Then
                .AddGeometrie(Ort.Geometry, 30, True)
            End If

            .ShowDialog()
        End With 'Map

        Me.Cursor = Cursors.Default
    End Sub

    Public Sub ShowInMap()
        ShowInMapIntern(GUID_SelectedOrt)
    End Sub

    Private Sub Gebiete_Tree_ShowInMap(ByVal GUID_Ort As String) Handles Gebiete_Tree.ShowInMap,
                                                                        Gebiete_List.ShowInMap
        ShowInMapIntern(GUID_Ort)
    End Sub

    Private Sub Gebiete_Tree_EditOrt(ByVal GUID_Ort As String) Handles Gebiete_Tree.EditOrt,
                                                                       Gebiete_List.EditOrt
        EditOrtIntern(GUID_Ort)
    End Sub

    Private Sub Gebiete_Tree_NewOrt(ByVal GUID_Parent As String) Handles Gebiete_Tree.NewOrt
        AddNewOrtIntern(GUID_Parent)
    End Sub

    ''' <summary>
    ''' Shows a message and stops when editing is not allowed; otherwise opens the Ortstypen wizard
    ''' for this Ort and disposes it afterwards.
    ''' </summary>
    Private Sub Gebiete_Tree_EditOrtstypen(ByVal GUID_Ort As String) Handles Gebiete_Tree.EditOrtstypen,
                                                                            Gebiete_List.EditOrtstypen
        If Not CanEdit(GUID_Ort) Then Exit Sub

        Dim Ort As New clsOrt(_App, GUID_Ort)
        Dim Assi As New frmAssiOrtstypenOrt(Ort)
        Assi?.ShowDialog()
        Assi?.Dispose()
    End Sub

    ''' <summary>
    ''' A reused edit form is switched to new-record mode by clearing GUID_Ort and setting parent
    ''' and owner to the current user; the Ort_AddNew handler then refreshes the tree.
    ''' </summary>
    Private Sub AddNewOrtIntern(ByVal GUID_Parent As String)
        If GUID_Parent.Trim() = "" Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, GUID_Parent, _App.User.GUID_User)
        Else
            _EditOrt.GUID_Ort = ""
            _EditOrt.GUID_Parent = GUID_Parent
            _EditOrt.Ort.GUID_User = _App.User.GUID_User
        End If

        _EditOrt.ShowDialog()
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only the list view has a context menu here; the tree case does nothing.
    ''' </summary>
    Public Sub ShowContextMenu(ByVal X As Integer, ByVal Y As Integer)
        Select Case DisplayType
            Case eOrteDisplayType.List
                Gebiete_List.ShowContextMenu(X, Y)
            Case eOrteDisplayType.Tree
        End Select
    End Sub

    ''' <summary>
    ''' Setting DisplayType runs RefreshDesign first, so the tree is initialised before the Ort is
    ''' selected in it.
    ''' </summary>
    Private Sub Gebiete_List_ShowInTree(ByVal GUID_Ort As String) Handles Gebiete_List.ShowInTree
        DisplayType = eOrteDisplayType.Tree
        Gebiete_Tree.SelectItem(GUID_Ort)
    End Sub

    Private Sub Gebiete_List_SQLStatement_Load() Handles Gebiete_List.SQLStatement_Load
        ' set aside: frmListSearchSQL (saved-statement list with append option) exists in no part
'        Dim Fields As New Collection
'        Dim SQL As String
'        Dim FListSearchTXT As frmListSearchSQL
'        Dim ID_SQL As Integer
'        Dim UserSQL As clsUserSQL
'
'        Fields.Add("Bezeichnung")
'        Fields.Add("SQL-Statement")
'        Fields.Add("Bemerkung")
'        SQL = "SELECT ID_SQL,SQLName AS 'Bezeichnung',SQLStatement AS 'SQL-Statement',Description AS 'Bemerkung',ID_User AS 'ID_User' FROM tblUserSQL WHERE ID_TableType=3"
'        SQL = _App.NetObjects.Access.ReplaceFieldAlias(SQL, _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection))
'
'        FListSearchTXT = New frmListSearchSQL("", "")
'
'        With FListSearchTXT
'            .Application = _App
'            .IDUser = CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_User", "tblUser", "GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction))
'
'            .IsShowAppendItem = True
'
'            Select Case _App.Database.DBMS
'                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
'                    ' The 'Admin' login is looked up case-insensitively on SQL Server and SSCE,
'                    ' and by exact text elsewhere.
'                    .IDUserOffizell = CInt(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_User FROM tblUser WHERE UPPER(Login)=UPPER('Admin')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction))
'                Case Else
'                    .IDUserOffizell = CInt(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_User FROM tblUser WHERE Login='Admin'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction))
'            End Select
'
'            .Datatable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, , _App.Database.OLEDBTransaction).Tables(0)
'            .IndexColumn = "ID_SQL"
'            .HeaderTitle = "SQL-Statement laden"
'            .Text = Application.Version.AppTitle
'            .ShowIndexColumn = False
'            .VisibleColumns = Fields
'            .MultiSelect = False
'        End With 'FListSearchTXT
'
'        If FListSearchTXT.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub
'        ID_SQL = CInt(FListSearchTXT.SelectedValue)
'        UserSQL = New clsUserSQL(_App, ID_SQL)
'
'        If FListSearchTXT.AppendItem Then
'            Gebiete_List.SetFilterText(Gebiete_List.FilterText.TrimEnd() & " " & UserSQL.SQLStatement)
'        Else
'            Gebiete_List.SetFilterText(UserSQL.SQLStatement)
'        End If
    End Sub

    ''' <summary>
    ''' The SQL statement is stored for the Orte table under the current user's ID_User, looked up
    ''' from tblUser by GUID_User. Errors are shown only when LastCanStoreErrors is non-empty; a
    ''' cancelled wizard stores nothing.
    ''' </summary>
    Private Sub Gebiete_List_SQLStatement_Save(ByVal SQLStatement As String) Handles Gebiete_List.SQLStatement_Save
        Dim Assi As New frmAssiSaveSQL(_App)
        Dim UserSQL As clsUserSQL
        Dim Errors As List(Of String)

        With Assi
            .SQLStatement = SQLStatement

            If .ShowDialog() = DialogResult.OK Then
                UserSQL = New clsUserSQL(_App,
                    Assi.Bezeichnung, Assi.SQLStatement, Assi.Bemerkung, CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_User", "tblUser", "GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)), eUserSQLTableType.tblOrte)

                If UserSQL.Store() Then
                    MessageBox.Show("Das SQL-Statement wurde gespeichert.",
                                Application.Version.AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                Else
                    Errors = UserSQL.LastCanStoreErrors

                    If Errors.Count > 0 Then
                        MessageBox.Show(StringListToString(Errors, "Das SQL-Statement konnte nicht gespeichert werden:"),
                                        Application.Version.AppTitle,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning)
                    End If
                End If
            End If

            Assi?.Dispose()
        End With 'Assi
    End Sub

    ''' <summary>
    ''' Uses the filter-syntax handler with the query-builder type and no caption.
    ''' </summary>
    Public Sub ShowFilterAssistent()
        Gebiete_List_SQLStatement_SyntaxClicked("", clsFilterFields.eFilterType.Orte_Query_Builder)
    End Sub

    Public Sub SetFilter(ByVal sFilterText As String)
        Gebiete_List.SetFilter(sFilterText)
    End Sub

    ''' <summary>
    ''' Tag carries either a filter type directly or a clsFilterField supplying type and caption.
    ''' The query builder, spatial filters, region filter and the generic query editor are handled
    ''' in separate branches.
    ''' </summary>
    Private Sub Gebiete_List_SQLStatement_SyntaxClicked(ByVal ShortText As String, ByVal Tag As Object) Handles Gebiete_List.SQLStatement_SyntaxClicked
        Dim EditQry As frmEditQuery
        Dim EQry As DevEx.frmQueryBuilder
        Dim SelectMap As clsMap
        Dim SpatialQuery As clsSpatialQuery_Orte
        Dim Filter As clsFilterField = Nothing
        Dim FilterType As clsFilterFields.eFilterType
        Dim Caption As String = ""
        Dim GUID_Region As String = ""
        Dim Region As clsRegion = Nothing
        Dim GUIDs As String
        Dim GUIDList As List(Of String)
        Dim EditData As New clsEditDataOrt

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If TypeOf Tag Is clsFilterFields.eFilterType Then
            FilterType = CType(Tag, clsFilterFields.eFilterType)
            Filter = Nothing
            Caption = ""
        ElseIf TypeOf (Tag) Is clsFilterField Then
            Filter = TryCast(Tag, clsFilterField)
            FilterType = Filter.FilterType
            Caption = Filter.Caption
        End If

        Select Case FilterType
            Case clsFilterFields.eFilterType.Orte_Query_Builder
                EQry = New DevEx.frmQueryBuilder
                With EQry
                    .Application = _App
                    .FilterEntity = eFilterEntity.OrteUndGebiete
                    If .ShowDialog() = DialogResult.OK Then
                        'Wenn Filtertext nur aus Leerzeichen besteht:
                        If Gebiete_List.FilterText.ToLower().Replace("where", "").Trim() <> "" Then
                            If MessageBox.Show("Der benutzerdefinierte Filter enthält bereits einen SQL-Ausdruck." & vbNewLine & vbNewLine & "Möchten Sie den vorhandenen SQL-Ausdruck ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Gebiete_List.SetFilterText(.ResultQuery) Else Gebiete_List.AddFilterText(.ResultQuery)
                        Else
                            Gebiete_List.SetFilterText(.ResultQuery)
                        End If
                    End If
                End With 'EQry

            Case clsFilterFields.eFilterType.Orte_Spatial_Geometry,
                 clsFilterFields.eFilterType.Orte_Spatial_Rect
                ' Polygon mode allows drawing polygons; rectangle mode allows exactly one
                ' rectangle. A cancelled map or no drawn geometry ends this branch without
                ' changing the filter.
                SelectMap = New clsMap
                SpatialQuery = New clsSpatialQuery_Orte(_App)

                With SelectMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                    .MapControlModus = clsMap.eMapControlModus.Digitalisierung
                    .AllowUserDrawPolygons = (FilterType = clsFilterFields.eFilterType.Orte_Spatial_Geometry)
                    .AllowUserDrawRects = (FilterType = clsFilterFields.eFilterType.Orte_Spatial_Rect)
                    .AllowUserDrawOnlyOne = (FilterType = clsFilterFields.eFilterType.Orte_Spatial_Rect)
                    If Not .ShowDialog() Then Exit Select
                    If SelectMap.UserGeometries.Count = 0 Then Exit Select

                    For i As Integer = 0 To SelectMap.UserGeometries.Count - 1
                        SpatialQuery.AddGeometry(SelectMap.UserGeometries(i), 4326, 0)
                    Next
                End With 'SelectMap
                ' The filter table is cleared and filling enabled before Filter_All marks matching
                ' Orte; the list filter then joins on the flag column.
                SpatialQuery.ClearFilterTable()
                SpatialQuery.InsertToFilterTable = True

                If SpatialQuery.Filter_All Then Gebiete_List.AddFilterText("tblFilterOrte.Flag_Filter=1")

            ' A region is chosen and all Orte of it and its child regions are flagged in the
            ' filter table through clsEditDataOrt in FilterOn mode; the list condition is added
            ' only when EditData succeeds.
            Case clsFilterFields.eFilterType.Orte_Regionen
                With SearchRegionen
                    If .ShowDialog() = DialogResult.OK Then GUID_Region = .Selected_GUID_Region
                End With

                If GUID_Empty(GUID_Region) Then Exit Select
                Region = New clsRegion(_App, GUID_Region)
                GUIDs = Region.AllOrteAllChildRegionen
                GUIDList = StringToStringList(GUIDs, ",")

                SpatialQuery = New clsSpatialQuery_Orte(_App)
                SpatialQuery.ClearFilterTable()

                With EditData
                    .Application = _App
                    .GUIDs_Ort = GUIDList
                    .EditMode = eEditDataModeOrte.FilterOn
                    If .EditData Then Gebiete_List.AddFilterText("tblFilterOrte.Flag_Filter=1")
                End With 'EditData

            Case Else
                EditQry = New frmEditQuery(_App, eFilterEntity.OrteUndGebiete)
                EditQry.InitForm(FilterType, Nothing, Caption)

                If EditQry.ShowDialog() = DialogResult.OK Then
                    'Wenn Filtertext nur aus Leerzeichen besteht:
                    If Gebiete_List.FilterText.ToLower().Replace("where", "").Trim() <> "" Then
                        If MessageBox.Show("Der benutzerdefinierte Filter enthält bereits einen SQL-Ausdruck." & vbNewLine & vbNewLine & "Möchten Sie den vorhandenen SQL-Ausdruck ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Gebiete_List.FilterText = EditQry.Query Else Gebiete_List.AddFilterText(EditQry.Query)
                    Else
                        Gebiete_List.FilterText = EditQry.Query
                    End If
                End If
        End Select

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Joins the GUIDs with the pipe character, e.g. {A} and {B} give "{A}|{B}", and passes them on
    ''' in SearchBeobachtungen.
    ''' </summary>
    Private Sub Gebiete_List_SearchBeobachtungen(ByVal GUIDs_Ort As List(Of String)) Handles Gebiete_List.SearchBeobachtungen,
                                                                                           Gebiete_Tree.SearchBeobachtungen
        Dim SB As New StringBuilder

        For Each GUID_Ort As String In GUIDs_Ort
            If SB.ToString() = "" Then
                SB.Append(GUID_Ort)
            Else
                SB.Append("|" & GUID_Ort)
            End If
        Next

        RaiseEvent SearchBeobachtungen(SB.ToString())
    End Sub

    ''' <summary>
    ''' The wizard supplies file, layer name, EPSG and the field list. The shared _Export gets the
    ''' GeoPackage type and every requested Ort through AddPlace; a non-empty message from
    ''' StartExport is shown as an error.
    ''' </summary>
    Private Sub Gebiete_Tree_ExportGeoPackage(ByVal GUIDs_Ort As List(Of String),
                                        ByVal ShapeFieldList As clsShapeFieldList) Handles Gebiete_Tree.ExportGeoPackage,
                                                                                           Gebiete_List.ExportGeoPackage
        Dim Msg As String = ""
        Dim Result As Boolean = False
        Dim Assi As New Assistents.DevEx.frmAssiExportShape(_App)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        With Assi
            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.GeoPackage_Orte
            .ShapeFieldList = ShapeFieldList
            If .ShowDialog() <> DialogResult.OK Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If
        End With 'Assi

        If _Export Is Nothing Then
            _Export = New Interfaces.clsExport
        End If

        With _Export
            .ShowProgress = True
            .Type = eExportTypes.GeoPackage_Orte
            .Properties_Export_Shape_Orte.IsUseVerwendung = False
            .Properties_Export_Shape_Orte.ShapeFieldList = Assi.ShapeFieldList
            .Properties_Export_Shape_Orte.Geopackage_LayerName = Assi.Layername
            .Application = _App
            For Each MyPlace As String In GUIDs_Ort
                .AddPlace(MyPlace)
            Next
            .EPSG = CInt(Assi.EPSG)
            .FileName = Assi.ShapeFile
            Result = .StartExport(Msg)
            If Not Msg = "" Then
                MessageBox.Show("Beim Export der Daten ist ein Fehler aufgetreten." & vbNewLine & vbNewLine & Msg,
                                "MultiBaseCS",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End With '_Export

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same flow as the GeoPackage export with the shape type and without a layer name.
    ''' </summary>
    Private Sub Gebiete_Tree_ExportShapeFile(ByVal GUIDs_Ort As List(Of String),
                                             ByVal ShapeFieldList As clsShapeFieldList) Handles Gebiete_Tree.ExportShapeFile,
                                                                                                Gebiete_List.ExportShapeFile
        Dim Msg As String = ""
        Dim Result As Boolean = False
        Dim Assi As New Assistents.DevEx.frmAssiExportShape(_App)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        With Assi
            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.Shape_Orte
            .ShapeFieldList = ShapeFieldList
            If .ShowDialog() <> DialogResult.OK Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If
        End With 'Assi

        If _Export Is Nothing Then
            _Export = New Interfaces.clsExport
        End If

        With _Export
            .ShowProgress = True
            .Type = eExportTypes.Shape_Orte
            .Properties_Export_Shape_Orte.IsUseVerwendung = False
            .Properties_Export_Shape_Orte.ShapeFieldList = Assi.ShapeFieldList
            .Application = _App
            For Each MyPlace As String In GUIDs_Ort
                .AddPlace(MyPlace)
            Next
            .EPSG = CInt(Assi.EPSG)
            .FileName = Assi.ShapeFile
            Result = .StartExport(Msg)
            If Not Msg = "" Then
                MessageBox.Show("Beim Export der Daten ist ein Fehler aufgetreten." & vbNewLine & vbNewLine & Msg,
                                "MultiBaseCS",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End With '_Export

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A cancel click on the progress form is forwarded as a cancel request to whichever of import
    ''' and export exist.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If Not _Import Is Nothing Then _Import.WorkState = Interfaces.clsEnums.eImportState.CancelQuestioned
        If Not _Export Is Nothing Then _Export.WorkState = Interfaces.clsEnums.eExportState.CancelQuestioned
    End Sub

    Private Sub Gebiete_List_SelectionChanged() Handles Gebiete_List.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Stops silently when the Ort cannot be edited. The parent's geometry is shown as a reference
    ''' layer, and an existing geometry is loaded as the editable user geometry when Geometrietyp is
    ''' greater than 0. Exactly one drawn geometry is accepted; it is stored in EPSG 4326 on a
    ''' freshly loaded Ort, and visible details are re-gridded.
    ''' </summary>
    Private Sub Gebiete_List_SetNewGeometrieByDigitalisieren(ByVal GUID_Ort As String) Handles Gebiete_List.SetNewGeometrieByDigitalisieren,
                                                                                               Gebiete_Tree.SetNewGeometrieByDigitalisieren
        Dim Ort As New clsOrt(_App, GUID_Ort)
        Dim Geometry As Geometry
        Dim Geometry_Parent As Geometry = Nothing

        With Ort
            If Not .CanEdit("") Then Exit Sub
        End With

        If _Map Is Nothing Then _Map = New clsMap

        With _Map
            .Application = Application
            .Result_RasterValueLength = 5
            .MapControlModus = clsMap.eMapControlModus.Digitalisierung
            .AllowUserDrawPolygons = True
            .AllowUserDrawLines = True
            .AllowUserDrawPoints = True
            .AllowUserDrawOnlyOne = True

            .ClearGeometries(clsMap.eGeometrieTypes.UserGeometries)

            If Not GUID_Empty(Ort.GUID_Parent) Then
                Geometry_Parent = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, Ort.GUID_Parent)
            End If

            If Not Geometry_Parent Is Nothing Then
                .AddGeometrie(Geometry_Parent, 30, True, True)
            End If

            If Ort.Geometrietyp > 0 Then .AddUserGeometrie(Ort.Geometry)

            If .ShowDialog() Then
                If .UserGeometries.Count = 1 Then
                    Me.Cursor = Cursors.WaitCursor
                    Geometry = _Map.UserGeometries(0)
                    Ort = New clsOrt(_App, GUID_Ort)
                    Ort.SetNewGeometry(Geometry, 4326)

                    If Ort.Store() Then
                        Gebiete_Tree.UpdateItem(GUID_Ort)
                        Gebiete_List.UpdateItem(GUID_Ort)

                        If GUID_Equal(Gebiete_Details.GUID_Ort, GUID_Ort) And IsShowZusatzfelder Then Gebiete_Details.RefreshGrid(True)
                    End If
                End If
            End If
        End With 'Map

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Requires a connection, an ID_Owner other than 0 in the user rights and the right to edit
    ''' Orte. One UPDATE sets ID_Owner to the user's owner on rows with owner 0 or NULL, or resets
    ''' to 0 only rows owned by that owner, and stamps Date_Changed. Locked items listed in
    ''' tblLockStatus are left untouched.
    ''' </summary>
    Private Sub Gebiete_List_SetOffiziellStatus(ByVal GUIDs_Ort As List(Of String),
                                                ByVal NewOffiziellStatus As Boolean) Handles Gebiete_List.SetOffiziellStatus,
                                                                                             Gebiete_Tree.SetOffiziellStatus
        Dim Query As New StringBuilder
        Dim Query_GUIDs As New StringBuilder
        Dim GUID_Ort As String

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _App.UserRights.ID_Owner = 0 Then Exit Sub

        ' Es muss das Recht Ortsdaten bearbeiten vorliegen:
        With _App.User
            If Not .HasRights(eUserRights.eEditOrt) Then Exit Sub
        End With 'User

        Me.UseWaitCursor = True
        Gebiete_List.UseWaitCursor = True
        Gebiete_Tree.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Gebiete_Tree.Cursor = Cursors.WaitCursor
        Gebiete_List.Cursor = Cursors.WaitCursor

        For Each GUID_Ort In GUIDs_Ort
            If Query_GUIDs.Length > 0 Then Query_GUIDs.Append(",")
            Query_GUIDs.Append(FormatGUID(GUID_Ort, _App.Database.OLEDBConnection))
        Next

        If Query_GUIDs.Length = 0 Then Exit Sub

        Query.Append("UPDATE tblGeometrie SET ")
        If NewOffiziellStatus Then
            Query.Append("ID_Owner=" & CStr(_App.UserRights.ID_Owner) & ",")
        Else
            Query.Append("ID_Owner=0,")
        End If
        Query.Append("Date_Changed=" & FormatDate(Now(), _App.Database.OLEDBConnection))
        If NewOffiziellStatus Then
            Query.Append(" WHERE Flag_Deleted=0 AND (ID_Owner=0 OR ID_Owner IS NULL) AND GUID_Ort IN (" & Query_GUIDs.ToString() & ")")
        Else
            Query.Append(" WHERE Flag_Deleted=0 AND ID_Owner=" & CStr(_App.UserRights.ID_Owner) & " AND GUID_Ort IN (" & Query_GUIDs.ToString() & ")")
        End If
        Query.Append(" AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")

        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, Query.ToString(), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

        ' The list updates all GUIDs in one call; the tree is updated item by item.
        If DisplayType = eOrteDisplayType.List Then
            Gebiete_List.UpdateItem("", GUIDs_Ort)
        Else
            For Each GUID_Ort In GUIDs_Ort
                Gebiete_Tree.UpdateItem(GUID_Ort)
            Next
        End If

        Me.UseWaitCursor = False
        Gebiete_List.UseWaitCursor = False
        Gebiete_Tree.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Gebiete_Tree.Cursor = Cursors.Default
        Gebiete_List.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Locking goes through the lock dialog, and a cancelled dialog changes nothing. Unlocking
    ''' deletes the locks directly through LockItems; the shared GUID collection is cleared before
    ''' and after so no GUIDs carry over to another caller. The visible view then refreshes the
    ''' affected items.
    ''' </summary>
    Private Sub SetLockStatus(ByVal GUIDs_Ort As List(Of String),
                              ByVal NewLockStatus As Boolean) Handles Gebiete_List.SetLockStatus,
                                                                      Gebiete_Tree.SetLockStatus
        Dim GUID_Ort As String

        Me.UseWaitCursor = True
        Gebiete_List.UseWaitCursor = True
        Gebiete_Tree.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Gebiete_Tree.Cursor = Cursors.WaitCursor
        Gebiete_List.Cursor = Cursors.WaitCursor

        If NewLockStatus Then
            If _EditLockStatus Is Nothing Then
                _EditLockStatus = New frmEditLockStatus
                _EditLockStatus.Application = _App
                _EditLockStatus.ID_Entity = eLockEntity.OrteUndGebiete
            End If

            _EditLockStatus.GUIDs_Clear()
            For Each GUID_Ort In GUIDs_Ort
                _EditLockStatus.GUID_Add(GUID_Ort)
            Next

            If Not _EditLockStatus.ShowDialog() = DialogResult.OK Then
                Me.UseWaitCursor = False
                Gebiete_List.UseWaitCursor = False
                Gebiete_Tree.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Gebiete_Tree.Cursor = Cursors.Default
                Gebiete_List.Cursor = Cursors.Default
                Exit Sub
            End If
        Else
            _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.OrteUndGebiete)
            For Each GUID_Ort In GUIDs_Ort
                _App.NetObjects.LockItems.Add_GUID_Item(eLockEntity.OrteUndGebiete, GUID_Ort)
            Next
            _App.NetObjects.LockItems.Items_Delete_Lock(eLockEntity.OrteUndGebiete)
            _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.OrteUndGebiete)
        End If

        If DisplayType = eOrteDisplayType.List Then
            Gebiete_List.UpdateItem("", GUIDs_Ort)
        Else
            For Each GUID_Ort In GUIDs_Ort
                Gebiete_Tree.UpdateItem(GUID_Ort)
            Next
        End If

        Me.UseWaitCursor = False
        Gebiete_List.UseWaitCursor = False
        Gebiete_Tree.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Gebiete_Tree.Cursor = Cursors.Default
        Gebiete_List.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles both lock and Offiziell changes from the edit form; only the visible view is
    ''' updated, followed by the details panel when it shows this Ort.
    ''' </summary>
    Private Sub _EditOrt_LockStatusChanged(ByVal Ort As clsOrt) Handles _EditOrt.LockStatusChanged,
                                                                         _EditOrt.OffiziellStatusChanged
        If DisplayType = eOrteDisplayType.List Then
            Gebiete_List.UpdateItem(Ort.GUID_Ort)
        Else
            Gebiete_Tree.UpdateItem(Ort.GUID_Ort)
        End If

        _GUID_Ort_Last_Edited = Ort.GUID_Ort

        If GUID_Equal(Gebiete_Details.GUID_Ort, Ort.GUID_Ort) And IsShowZusatzfelder Then
            Gebiete_Details.GMap_StatusBarVisible = False
            Gebiete_Details.GMap_ToolBarVisible = True
            Gebiete_Details.RegistryType = "OrteUndGebiete"
            Gebiete_Details.LoadOrt(Ort)
            Gebiete_Details.RefreshGrid(True)
        End If
    End Sub

    ''' <summary>
    ''' Both the parent node and the new node are updated, and the tree's list pane is reloaded only
    ''' when it currently shows the parent's children.
    ''' </summary>
    Private Sub _EditOrt_Ort_AddNew(ByVal Ort As clsOrt) Handles _EditOrt.Ort_AddNew
        Gebiete_Tree.UpdateItem(Ort.GUID_Parent)
        Gebiete_Tree.UpdateItem(Ort.GUID_Ort)
        If GUID_Equal(Gebiete_Tree.ListView_LoadedGUID, Ort.GUID_Parent) Then Gebiete_Tree.UpdateList()
        _GUID_Ort_Last_Edited = Ort.GUID_Ort

        If GUID_Equal(Gebiete_Details.GUID_Ort, Ort.GUID_Ort) And IsShowZusatzfelder Then
            Gebiete_Details.GMap_StatusBarVisible = False
            Gebiete_Details.GMap_ToolBarVisible = True
            Gebiete_Details.RegistryType = "OrteUndGebiete"
            Gebiete_Details.LoadOrt(Ort)
            Gebiete_Details.RefreshGrid(True)
        End If
    End Sub

    ''' <summary>
    ''' Updates the item in both views, then reloads visible details showing it.
    ''' </summary>
    Private Sub _EditOrt_Ort_Edit(ByVal Ort As clsOrt) Handles _EditOrt.Ort_Edit
        Gebiete_Tree.UpdateItem(Ort.GUID_Ort)
        Gebiete_List.UpdateItem(Ort.GUID_Ort)
        _GUID_Ort_Last_Edited = Ort.GUID_Ort

        If GUID_Equal(Gebiete_Details.GUID_Ort, Ort.GUID_Ort) And IsShowZusatzfelder Then
            Gebiete_Details.GMap_StatusBarVisible = False
            Gebiete_Details.GMap_ToolBarVisible = True
            Gebiete_Details.RegistryType = "OrteUndGebiete"
            Gebiete_Details.LoadOrt(Ort)
            Gebiete_Details.RefreshGrid(True)
        End If
    End Sub

    Private Sub Gebiete_List_SQLStatement_Show() Handles Gebiete_List.SQLStatement_Show
        RaiseEvent ShowMasterDataSQL()
    End Sub

    Public Sub ShowColumnSelector()
        Gebiete_List.ShowColumnSelector()
    End Sub

    Private Sub Gebiete_Tree_SelectionChanged() Handles Gebiete_Tree.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Places are cleared before the parents are added; a cancelled assistant ends the export
    ''' before it starts.
    ''' </summary>
    Private Sub Gebiete_List_ExportFiles(ByVal GUIDs_Ort As List(Of String)) Handles Gebiete_List.ExportFiles,
                                                                                   Gebiete_Tree.ExportFiles
        If _Export Is Nothing Then _Export = New Interfaces.clsExport
        With _Export
            .ShowProgress = True
            .Type = eExportTypes.MBFiles
            .Properties_Export_MBFiles.ExportType = clsExport_MBFiles_Properties.eExportType.OrteUndGebiete
            .Application = _App
            .ClearPlaces()
            For Each GUID_Ort As String In GUIDs_Ort
                .AddParent(GUID_Ort)
            Next 'GUID_Ort
            If Not .ShowAssistent Then Exit Sub
            .StartExport()
        End With '_Export
    End Sub

    ''' <summary>
    ''' The dialog opens in the folder of the last export, and the chosen path is saved. An existing
    ''' file is deleted first and the export aborts if the file is still there. Orte without
    ''' geometry are skipped, elevation is written only when Hoehe has a value, and no file is
    ''' written when no Ort had a geometry.
    ''' </summary>
    Private Sub Gebiete_Tree_ExportGPXFile(ByVal GUIDs_Ort As List(Of String)) Handles Gebiete_Tree.ExportGPXFile,
                                                                                     Gebiete_List.ExportGPXFile
        Dim SaveGPXFileDialog As New SaveFileDialog
        Dim Ort As clsOrt
        Dim Item As clsXMLGeometryItem
        Dim XMLGeometry As New clsXMLGeometry
        Dim FileName As String = ""

        With SaveGPXFileDialog
            .Filter = "GXP-Dateien|*.gpx"
            .FilterIndex = 1
            FileName = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSaveGPXFile", "")

            If FileName.Trim() <> "" Then
                Dim DirInfo As New System.IO.FileInfo(FileName)
                FileName = DirInfo.DirectoryName
            End If
            .InitialDirectory = FileName
            .FileName = ""
            .Title = "Orte als GPX-Datei exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            FileName = .FileName
            If FileName.Trim() = "" Then Exit Sub
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSaveGPXFile", FileName)
        End With 'SaveGPXFileDialog

        If File.Exists(FileName) Then
            File.Delete(FileName)
        End If

        If File.Exists(FileName) Then
            MessageBox.Show("Die GPX-Datei konnte nicht exportiert werden.",
                            _App.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        For Each GUID_Ort As String In GUIDs_Ort
            Ort = New clsOrt(_App, FormatGUID_Std(GUID_Ort))

            If Not Ort.Geometry Is Nothing Then
                Item = New clsXMLGeometryItem

                With Item
                    .Geometry = Ort.Geometry
                    If Ort.Hoehe.HasValue Then .Elevation = Ort.Hoehe.Value
                    .Name = Ort.Ortsbezeichnung
                End With 'Item

                XMLGeometry.AddItem(Item)
            End If
        Next

        If XMLGeometry.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If XMLGeometry.SaveGPXFile(FileName) Then
            MessageBox.Show("Die GPX-Datei wurde erfolgreich exportiert.",
                            _App.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        Else
            MessageBox.Show("Die GPX-Datei konnte nicht exportiert werden.",
                            _App.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same flow as the GPX export with KML file type, settings key and writer.
    ''' </summary>
    Private Sub Gebiete_List_ExportKMLFile(ByVal GUIDs_Ort As List(Of String)) Handles Gebiete_List.ExportKMLFile,
                                                                                     Gebiete_Tree.ExportKMLFile
        Dim SaveKMLFileDialog As New SaveFileDialog
        Dim Ort As clsOrt
        Dim Item As clsXMLGeometryItem
        Dim XMLGeometry As New clsXMLGeometry
        Dim FileName As String = ""

        With SaveKMLFileDialog
            .Filter = "KML-Dateien|*.kml"
            .FilterIndex = 1
            FileName = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSaveKMLFile", "")

            If FileName.Trim() <> "" Then
                Dim DirInfo As New System.IO.FileInfo(FileName)
                FileName = DirInfo.DirectoryName
            End If
            .InitialDirectory = FileName
            .FileName = ""
            .Title = "Orte als KML-Datei exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            FileName = .FileName
            If FileName.Trim() = "" Then Exit Sub
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSaveKMLFile", FileName)
        End With 'SaveKMLFileDialog

        If File.Exists(FileName) Then File.Delete(FileName)

        If File.Exists(FileName) Then
            MessageBox.Show("Die KML-Datei konnte nicht exportiert werden.",
                            _App.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        For Each GUID_Ort As String In GUIDs_Ort
            Ort = New clsOrt(_App, FormatGUID_Std(GUID_Ort))

            If Not Ort.Geometry Is Nothing Then
                Item = New clsXMLGeometryItem

                With Item
                    .Geometry = Ort.Geometry
                    If Ort.Hoehe.HasValue Then .Elevation = Ort.Hoehe.Value
                    .Name = Ort.Ortsbezeichnung
                End With 'Item

                XMLGeometry.AddItem(Item)
            End If
        Next

        If XMLGeometry.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If XMLGeometry.SaveKMLFile(FileName) Then
            MessageBox.Show("Die KML-Datei wurde erfolgreich exportiert.",
                            _App.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        Else
            MessageBox.Show("Die KML-Datei konnte nicht exportiert werden.",
                            _App.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Tree requests pass their own layer key through.
    ''' </summary>
    Private Sub Gebiete_List_ShowInGmapMap(ByVal ItemsKey As String,
                                           ByVal LayerKey As String) Handles Gebiete_Tree.ShowInGmapMap
        RaiseEvent ShowInGMapMap(ItemsKey, LayerKey)
    End Sub

    ''' <summary>
    ''' List requests always use the fixed layer key "Orte und Gebiete".
    ''' </summary>
    Private Sub Gebiete_List_ShowInGmapMap(ByVal ItemsKey As String) Handles Gebiete_List.ShowInGmapMap
        RaiseEvent ShowInGMapMap(ItemsKey, "Orte und Gebiete")
    End Sub

    Private Sub Gebiete_List_ListLoaded() Handles Gebiete_List.ListLoaded
        RaiseEvent DatasetChanged()
    End Sub

    ''' <summary>
    ''' Relays wait-bar requests from both views and from import and export.
    ''' </summary>
    Private Sub Gebiete_List_ShowWaitBar(ByVal Caption As String) Handles Gebiete_List.ShowWaitBar,
                                                                          Gebiete_Tree.ShowWaitBar,
                                                                          _Import.ShowWaitBar,
                                                                          _Export.ShowWaitBar
        RaiseEvent ShowWaitBar(Caption)
    End Sub

    Private Sub Gebiete_List_CloseWaitBar() Handles Gebiete_List.CloseWaitBar,
                                                    Gebiete_Tree.CloseWaitBar,
                                                    _Import.CloseWaitBar,
                                                    _Export.CloseWaitBar
        RaiseEvent CloseWaitBar()
    End Sub

    ''' <summary>
    ''' Opens the bulk-edit data for the given Orte with the requested mode, value and preset field.
    ''' After a save the visible view is reloaded: the whole list or the tree's list pane.
    ''' </summary>
    Private Sub Gebiete_List_EditItems(ByVal GUIDs_Ort As List(Of String),
                                       ByVal EditMode As eEditDataModeOrte,
                                       ByVal NewValue As String,
                                       ByVal InitDataField As eEditDataFieldOrte,
                                       ByVal DisableFieldSelection As Boolean) Handles Gebiete_List.EditItems,
                                                                                       Gebiete_Tree.EditItems

        Dim EditData As New clsEditDataOrt

        With EditData
            .Application = _App
            .GUIDs_Ort = GUIDs_Ort
            .EditMode = EditMode
            .NewValue = NewValue

            .Init_EditDataField = InitDataField
            .EditDataFieldLocked = DisableFieldSelection

            .EditData()

            If .HasSaved Then
                Select Case DisplayType
                    Case eOrteDisplayType.List
                        RefreshList()
                    Case eOrteDisplayType.Tree
                        Gebiete_Tree.UpdateList()
                End Select
            End If
        End With 'EditData
    End Sub

    ''' <summary>
    ''' Stored as distance from the right edge, matching the calculation in Init, and only after
    ''' Init has finished.
    ''' </summary>
    Private Sub SplitterMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterMain.SplitterMoved
        If _IsInit Then _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(SplitterMain.Width - SplitterMain.SplitterDistance))
    End Sub

    ''' <summary>
    ''' Change and rename events from either view update the list item and reload the details panel.
    ''' </summary>
    Private Sub Gebiete_Tree_OrtChanged(ByVal GUID_Ort As String) Handles Gebiete_Tree.OrtChanged,
                                                                          Gebiete_Tree.OrtRenamed,
                                                                          Gebiete_List.OrtChanged,
                                                                          Gebiete_List.OrtRenamed
        Gebiete_List.UpdateItem(GUID_Ort)

        RefreshDetails()
    End Sub

    ''' <summary>
    ''' When no matching Orte are found the user sees a mode-specific message and the dialog is not
    ''' shown. The tree list is reloaded only when the result dialog closes with OK.
    ''' </summary>
    Public Sub SearchSpatialOrte(ByVal Modus As eSearchSpatialOrte, ByVal GUIDs_Ort As List(Of String))
        Dim FButchSearchIdentOrtsgebiete As New frmSearchIdenticalOrte(Application)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        FButchSearchIdentOrtsgebiete.GUIDs_Ort = GUIDs_Ort

        If Not FButchSearchIdentOrtsgebiete.SearchOrte(Modus) Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

            Select Case Modus

                Case eSearchSpatialOrte.Near
                    Application.ShowMsgBox_Info("Es wurden keine räumlich nahen Orte gefunden.")
                Case eSearchSpatialOrte.Identical
                    Application.ShowMsgBox_Info("Es wurden keine räumlich identischen Orte gefunden.")
                Case eSearchSpatialOrte.Contains
                    Application.ShowMsgBox_Info("Es wurden keine enthaltenen Orte gefunden.")
                Case eSearchSpatialOrte.Intersects
                    Application.ShowMsgBox_Info("Es wurden keine geschnittenen Orte gefunden.")
            End Select

            Exit Sub
        End If

        If Not FButchSearchIdentOrtsgebiete.ShowDialog(Application.System.MainWindow) = DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        RefreshTreeList()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows the edit-denial message and returns False when the Ort cannot be edited, and returns
    ''' False when the wizard is cancelled. The wizard learns the current name and whether the Ort
    ''' has children.
    ''' </summary>
    Public Function ArchiveOrt(ByVal GUID_Ort As String) As Boolean
        Dim Msg As String = ""
        Dim Assi As Assistents.DevEx.frmAssiArchiveOrt
        Dim ParentOrt As clsOrt = New clsOrt(_App, GUID_Ort)

        If Not ParentOrt.CanEdit(Msg) Then
            MessageBox.Show(Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Assi = New Assistents.DevEx.frmAssiArchiveOrt(_App)
        Assi.Ortsbezeichnung = ParentOrt.Ortsbezeichnung
        If ParentOrt.Childs > 0 Then
            Assi.HasChilds = True
        Else
            Assi.HasChilds = False
        End If

        If Not Assi.ShowDialog() = DialogResult.OK Then Return False

        ' set aside: clsFunctions.ArchiveOrt has no implementation in any part
'        _App.NetObjects.Functions.ArchiveOrt(ParentOrt,
'                                        Assi.Ortsbezeichnung,
'                                        "",
'                                        Assi.IsMoveObjectsToArchive,
'                                        Assi.IsArchiveChilds,
'                                        Assi.DatumArchivierungAb,
'                                        Assi.GrundArchivierung)

        Gebiete_Tree.UpdateItem(ParentOrt.GUID_Parent)
        ' The parent node and the tree list are refreshed before returning True.
        Gebiete_Tree.UpdateList()
        Return True
    End Function

    Private Sub Gebiete_Tree_ArchiveOrt(ByVal GUID_Ort As String) Handles Gebiete_Tree.ArchiveOrt
        ArchiveOrt(GUID_Ort)
    End Sub

    Private Sub Gebiete_Tree_SearchSpatialOrte(ByVal Modus As eSearchSpatialOrte, ByVal GUIDs_Ort As List(Of String)) Handles Gebiete_Tree.SearchSpatialOrte
        SearchSpatialOrte(Modus, GUIDs_Ort)
    End Sub

    ''' <summary>
    ''' Adds every given Ort to the FFH monitoring map form and opens it modally.
    ''' </summary>
    Private Sub Gebiete_Tree_ExportWorkMapsFFH(ByVal GUIDs_Ort As List(Of String)) Handles Gebiete_Tree.ExportWorkMapsFFH
        Dim Formular As DevEx.frmCreateFFHMonitoringMap

        Formular = New DevEx.frmCreateFFHMonitoringMap(_App)
        For Each GUID_Ort As String In GUIDs_Ort
            Formular.GUID_Ort_Add(GUID_Ort)
        Next
        Formular.ShowDialog()
    End Sub

    ''' <summary>
    ''' Relays the tree's request to refresh button states.
    ''' </summary>
    Private Sub Gebiete_Tree_RefreshButtons() Handles Gebiete_Tree.RefreshButtons
        RaiseEvent RefreshButtons()
    End Sub
#End Region ' Private Methods
End Class

' Shows correction-information records in a read-only grid, with an optional simple filter bar and
' a context menu that raises events for the one selected row. Assigning Application drops the
' cached list and runs InitControl once, which sets up the grid, the filter bar and the menu.
' RefreshData and FillGrid pass MaxItems and the combined where clause to the lazily created list.
' They then give its first table to the filter bar and the grid, appending each remark to the
' correction type. Filter changes rerun FillGrid, and both filling and selection changes raise
' RefreshStatusBar.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports DevExpress.Utils.Menu
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx

Namespace DevEx
Public Class KorrekturInformationen_List : Inherits ctlBase

#Region "Member"
    ''' <summary>
    ''' Handed to the grid as RegistryName in InitControl, next to RegistryType.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.KorrekturInformationen_List"
#End Region

#Region "Membervariablen"
    Private _App As clsApplication = Nothing
    Private _KorrekturInformationenList As clsKorrekturInformationenList = Nothing
    ''' <summary>
    ''' Guards InitControl so the grid setup and the context menu are built only once per assigned
    ''' application; the Application setter clears it.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _RegistryType As String = ""
    ''' <summary>
    ''' Mirrors SimpleFilterBar.Visible; the constructor seeds it from the designer value so the
    ''' property and the control agree from the start.
    ''' </summary>
    Private _IsShowSimpleFilterBar As Boolean = True
#End Region

#Region "Kontextmenü"
    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private _ContextMenu As DXPopupMenu = Nothing
#End Region

#Region "Events"
    Public Event RefreshStatusBar()
    Public Event ShowEingabe(GUID_Daten As String)
    Public Event ShowAddIn(GUID_Daten As String, ID_AddIn As Integer)
#End Region

#Region "Konstanten für Kontextmenü"
    ''' <summary>
    ''' These values identify the two menu entries; Menu_Clicked reads the clicked item's Tag and
    ''' dispatches on them, and the open handler looks entries up by them.
    ''' </summary>
    Public Const cCMenu_ShowEingabe As Integer = 10001
    Public Const cCMenu_ShowAddIn As Integer = 10002
#End Region

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _IsShowSimpleFilterBar = SimpleFilterBar.Visible
    End Sub

#Region "Properties"
    Public Property ContextMenuEnabled As Boolean = True
    Public Property MaxItems As Integer = 0
    Public Property WhereClause As String = ""

    Public Property RegistryType As String
        Get
            Return _RegistryType
        End Get
        Set(value As String)
            _RegistryType = value
            ' Forwarded at once so a change made after initialisation still reaches the grid;
            ' InitControl copies the same value again.
            GridGroupingControl.RegistryType = _RegistryType
        End Set
    End Property

    Public Property IsShowSimpleFilterBar As Boolean
        Get
            Return _IsShowSimpleFilterBar
        End Get
        Set(value As Boolean)
            _IsShowSimpleFilterBar = value
            SimpleFilterBar.Visible = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Created on first access with whatever _App holds then; the Application setter and Dispose
    ''' set the field to Nothing so the next access builds a fresh list.
    ''' </summary>
    Private ReadOnly Property KorrekturInformationenList As clsKorrekturInformationenList
        Get
            If _KorrekturInformationenList Is Nothing Then _KorrekturInformationenList = New clsKorrekturInformationenList(_App)
            Return _KorrekturInformationenList
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored, keeping the previous application, list and grid setup.
            If value Is Nothing Then Return

            _App = value
            ' Order matters: the cached list is dropped and the flag cleared before InitControl,
            ' otherwise InitControl would return early and the old list would stay bound to the
            ' old application.
            _KorrekturInformationenList = Nothing
            _IsInit = False
            InitControl()
        End Set
    End Property

    Public ReadOnly Property NumRows As Integer
        Get
            Return GridGroupingControl.AnzahlZeilen
        End Get
    End Property

    Public ReadOnly Property NumSelected As Integer
        Get
            Return GridGroupingControl.AnzahlAusgewaehlt
        End Get
    End Property

    Public Sub InitControl()
        ' Without an application there is nothing to configure, and a second call after success
        ' does nothing.
        If _App Is Nothing Then Return
        If _IsInit Then Return

        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .RegistryType = _RegistryType
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Nie
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = CType(_App.Optionen.ViewSettings.ListItemSize, GridEx.eListItemSize)
            .ListItemFont = CType(_App.Optionen.ViewSettings.ListItemFont, GridEx.eListItemFont)

            ' The grid and the filter bar exclude the same columns, so the filter offers only what
            ' the grid shows; Menu_Clicked still asks the selection for GUID_Daten and ID_AddIn by
            ' name.
            .ExcludeColumns.Clear()
            .ExcludeColumns.Add("GUID_KorrekturInformationen")
            .ExcludeColumns.Add("GUID_Daten")
            .ExcludeColumns.Add("ID_Korrekturtyp")
            .ExcludeColumns.Add("ID_AddIn")
            .ExcludeColumns.Add("AddIn")
            .ExcludeColumns.Add("Bemerkung")
            .ExcludeColumns.Add("Datum")

            .ColumnCaptions_Set("KorrekturTyp", "Korrektur-Typ")
        End With

        With SimpleFilterBar
            .NumericFields.Clear()
            .ExcludeColumns.Clear()
            .FieldCaptions.Clear()

            .ExcludeColumns.Add("GUID_KorrekturInformationen")
            .ExcludeColumns.Add("GUID_Daten")
            .ExcludeColumns.Add("ID_Korrekturtyp")
            .ExcludeColumns.Add("ID_AddIn")
            .ExcludeColumns.Add("AddIn")
            .ExcludeColumns.Add("Bemerkung")
            .ExcludeColumns.Add("Datum")

            .FieldCaptions.Add("KorrekturTyp", "Korrektur-Typ")

            .HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Fehlerprotokoll16)
        End With

        ContextMenu_Init()

        _IsInit = True
    End Sub

#Region "Kontextmenü"
    Private Sub ContextMenu_Init()
        ' Both entries share Menu_Clicked as handler and are told apart only by their numeric IDs.
        _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingControl)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ShowEingabe, "In der Eingabeansicht anzeigen", Nothing, "In der Eingabeansicht anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ShowAddIn, "In Erweiterung anzeigen", Nothing, "In Erweiterung anzeigen", AddressOf Menu_Clicked)

        GridGroupingControl.ContextMenuDev = _ContextMenu
    End Sub

    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim RefMenuItemTag As Object = Nothing
        Dim menuItem = TryCast(sender, DXMenuItem)
        If menuItem IsNot Nothing Then RefMenuItemTag = menuItem.Tag
        ' A sender that is not a DXMenuItem, or a Tag that is not numeric, ends the handler
        ' silently.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(RefMenuItemTag) = False Then Return

        Dim GUID_Daten As String
        Dim ID_AddIn As String

        Select Case CInt(RefMenuItemTag)
            Case cCMenu_ShowEingabe
                ' The open handler already disables the entry unless exactly one row is selected;
                ' this check repeats that rule for the click itself.
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return

                ' With exactly one selected row, the "|" separator never appears and the single
                ' GUID comes back; an empty GUID raises no event.
                GUID_Daten = GridGroupingControl.SelectedValues("GUID_Daten", "|", False)
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return

                RaiseEvent ShowEingabe(GUID_Daten)

            Case cCMenu_ShowAddIn
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return

                GUID_Daten = GridGroupingControl.SelectedValues("GUID_Daten", "|", False)
                ' ID_AddIn arrives as text and is checked to be numeric before CInt, so a missing
                ' value stops here instead of throwing.
                ID_AddIn = GridGroupingControl.SelectedValues("ID_AddIn", "|", False)
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID_AddIn) Then Return

                RaiseEvent ShowAddIn(GUID_Daten, CInt(ID_AddIn))
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Detaches the grid's data source before disposing the list's dataset, then drops the list;
    ''' _IsInit stays set, so a later refresh reuses the grid setup with a new list.
    ''' </summary>
    Public Overloads Sub Dispose()
        GridGroupingControl.DataSource = Nothing
        If _KorrekturInformationenList IsNot Nothing Then
            If _KorrekturInformationenList.Dataset IsNot Nothing Then _KorrekturInformationenList.Dataset.Dispose()
        End If
        _KorrekturInformationenList = Nothing
    End Sub

    ''' <summary>
    ''' Joins the fixed WhereClause and the filter bar's clause, each in parentheses. For example,
    ''' "A=1" plus an active filter "B LIKE 'x%'" gives "(A=1) AND (B LIKE 'x%')", and both empty
    ''' gives "". The filter is tested by its FilterText but contributes its WhereClause, and it is
    ''' ignored while the bar is hidden.
    ''' </summary>
    Private Function GetWhereClause() As String
        Dim strWhere As New System.Text.StringBuilder

        If WhereClause.Trim() <> "" Then
            strWhere.Append("(" & WhereClause & ")")
        End If

        If IsShowSimpleFilterBar Then
            If SimpleFilterBar.FilterText.Trim() <> "" Then
                If strWhere.Length > 0 Then strWhere.Append(" AND ")
                strWhere.Append("(" & SimpleFilterBar.WhereClause.Trim() & ")")
            End If
        End If

        Return strWhere.ToString
    End Function

    Private Sub SetGridOptions()
        With GridGroupingControl
            ' Reapplied on every fill so changed application options take effect without rerunning
            ' InitControl.
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = CType(_App.Optionen.ViewSettings.ListItemSize, GridEx.eListItemSize)
            .ListItemFont = CType(_App.Optionen.ViewSettings.ListItemFont, GridEx.eListItemFont)
        End With
    End Sub

    ''' <summary>
    ''' Only resets the list and does not redraw; RefreshData(True) resets and then fills the grid.
    ''' </summary>
    Public Sub ReloadData()
        KorrekturInformationenList.Reset()
    End Sub

    Public Sub RefreshData(Optional ReloadData As Boolean = False)
        If ReloadData Then KorrekturInformationenList.Reset()
        FillGrid()
    End Sub

    Private Sub FillGrid()
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

#Region "Filter setzen"
        With KorrekturInformationenList
            ' Limit and filter are set on the list before its Dataset is read below.
            .MaxItems = Me.MaxItems
            .WhereClause = GetWhereClause()
        End With

        ' With this false, the FilterChanged handler calls FillGrid on every filter change.
        SimpleFilterBar.ReturnBindingSource = False
        SetGridOptions()
        If IsShowSimpleFilterBar Then
            ' The filter bar receives the same table instance that the loop below modifies and the
            ' grid then binds.
            SimpleFilterBar.SetDataTable(KorrekturInformationenList.Dataset.Tables(0), False)
            SimpleFilterBar.SetFocusToFilterText()
        End If

        Dim datenTabelle As DataTable = KorrekturInformationenList.Dataset.Tables(0)
        ' Wenn eine Bemerkung vorhanden: KorrekturTyp um Bemerkung ergänzen
        For Each dr As DataRow In datenTabelle.Rows
            ' Appends the remark only when it is non-empty and not already contained in the type,
            ' compared trimmed and case-insensitively. "Summe" with remark "Zeile 3" becomes
            ' "Summe (Zeile 3)". A later FillGrid on the same rows leaves it unchanged, which
            ' stops the remark from being added twice.
            If CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Bemerkung"), "")) <> "" And dr("KorrekturTyp").ToString().ToLower.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Bemerkung"), "").ToString().Trim.ToLower) = False Then
                dr("KorrekturTyp") = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("KorrekturTyp"), "")) & " (" & CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Bemerkung"), "")) & ")"
            End If
        Next
#End Region

#Region "Grid füllen"
        With GridGroupingControl
            ' RefreshStatusBar is raised between BeginUpdate and EndUpdate, after the new source
            ' is set, so subscribers reading NumRows or NumSelected see the new data.
            .BeginUpdate()
            .SetDataSource(datenTabelle, False, True)
        End With
        ' Ereignis auslösen zur Aktualisierung der Statusbar
        RaiseEvent RefreshStatusBar()
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()
#End Region

        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub

#Region "Ereignisse am Grid"
    Private Sub GridGroupingControl_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        Select Case e.Spaltenname
            Case "Datum" : e.Format = "dd/MM/yyyy"
        End Select
        ' Word wrap is switched off for every cell, not just for the date column.
        e.Umbrechen = False
    End Sub

    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
        ' Cancelling still lets the lines below update the entries' enabled state; both entries
        ' are enabled only when exactly one row is selected.
        If ContextMenuEnabled = False Then e.Cancel = True

        _MenuHelfer.Eintrag(cCMenu_ShowAddIn).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cCMenu_ShowEingabe).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
    End Sub
#End Region

    Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
        ' Refills the grid on every filter change, which also rebuilds the where clause from the
        ' current filter.
        If Not SimpleFilterBar.ReturnBindingSource Then FillGrid()
    End Sub

    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent RefreshStatusBar()
    End Sub

End Class
End Namespace

' A DevExpress user control that shows a read-only grid of hazards, conflicts or measures for one
' location, chosen by ID_JournalTyp. The host sets Application first, which builds the context
' menu and configures the grid, then sets Ort or GUID_Ort and the journal type, each of which
' drops the cached table. FillGrid binds the lazily loaded DataTable property to the grid. Menu
' clicks and double clicks change no data themselves; they raise Ort_Edit, Ort_Show or Edit_Item
' with GUIDs read from the single selected row.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports System.ComponentModel

Namespace DevEx
Public Class Zusatzmodule_Journal
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Set on the grid as RegistryName, next to the RegistryType that the journal type setter fills
    ''' in.
    ''' </summary>
    Private Const cRegistryName = "UserControls.Zusatzmodule_Journal"

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Nothing here is the enum's zero value, so assigning that same value first returns early and
    ''' leaves RegistryType unset.
    ''' </summary>
    Private _ID_JournalTyp As clsEnums.eOrtJournalType = Nothing

    Private ReadOnly _MenuHelfer As New NORNERIO.Standard.DevEx.clsContextMenu
    Private _ContextMenu_DataGridView As DXPopupMenu = Nothing

    Public Event Ort_Edit(GUID_Ort As String)
    Public Event Ort_Show(GUID_Ort As String)
    Public Event Edit_Item(GUID_GeometrieJournal As String, ID_JournalType As clsEnums.eOrtJournalType)

    ''' <summary>
    ''' These IDs are the menu item tags that Menu_Clicked dispatches on and that the
    ''' ContextMenuOeffnet handler looks items up by.
    ''' </summary>
    Private Const cMenu_DataGrid_Ort_Show = 200001
    Private Const cMenu_DataGrid_Ort_Edit = 200002
    Private Const cMenu_DataGrid_EditItem = 200003
    Private Const cMenu_DataGrid_AddItem = 200004

    Public Property IsWriteProtected As Boolean
    ''' <summary>
    ''' Passed to each loader in the DataTable getter, but changing it does not reset the cache, so
    ''' it only takes effect after another setter or FillGrid(True) clears the table.
    ''' </summary>
    Public Property AddChildOrte As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Loads on first access and caches the table until ResetDatatable. A journal type outside the
    ''' three cases leaves the cache Nothing, so every access returns Nothing and tries again.
    ''' </summary>
    Private ReadOnly Property DataTable As DataTable
        Get
            If _Ort Is Nothing Then Return Nothing

            If _DataTable Is Nothing Then
                Select Case ID_JournalTyp
                    Case eOrtJournalType.Gefaehrung
                        ' Only the first table of the returned data set is shown.
                        _DataTable = _Ort.Gefaehrdungen(AddChildOrte).Tables(0)
                    Case eOrtJournalType.Konflikt
                        _DataTable = _Ort.Konflikte(AddChildOrte).Tables(0)
                    Case eOrtJournalType.Massnahme
                        _DataTable = _Ort.Massnahmen(AddChildOrte).Tables(0)
                End Select
            End If

            Return _DataTable
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored and the previous application stays; a new application clears the
            ' location, so Ort or GUID_Ort must be set again after it.
            If value Is Nothing Then Return
            _App = value

            _Ort = Nothing

            InitControl()
        End Set
    End Property

    Public Property ID_JournalTyp As clsEnums.eOrtJournalType
        Get
            Return _ID_JournalTyp
        End Get
        Set(value As clsEnums.eOrtJournalType)
            If _ID_JournalTyp = value Then Return
            _ID_JournalTyp = value

            ' The grid gets the enum's integer as text, so a value of 2 becomes "2".
            GridGroupingControl.RegistryType = CInt(_ID_JournalTyp).ToString()

            ResetDatatable()
        End Set
    End Property

    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            ' There is no equality check, so assigning even the same location discards the cached
            ' table.
            _Ort = value

            ResetDatatable()
        End Set
    End Property
    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(value As String)
            ' Ignored until Application is set, because a new clsOrt needs the application.
            If _App Is Nothing Then Return

            If _Ort Is Nothing Then
                ' The first GUID creates a location object; later GUIDs are written into that same
                ' object, which also changes an object the host passed in through Ort.
                _Ort = New clsOrt(_App, value, False)

                ResetDatatable()
            ElseIf GUID_Equal(_Ort.GUID_Ort, value) = False Then
                _Ort.GUID_Ort = value

                ResetDatatable()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dereferences _App without a check; it is only called from the Application setter after its
    ''' Nothing test.
    ''' </summary>
    Private Sub InitControl()
        CreateContextMenu()

        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle

            .RegistryName = cRegistryName

            ' The grid stays read-only; editing is left to the host through Edit_Item.
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True

            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .AllowUserEditColumnPositions = True

            ' Hidden key columns stay in the table, so AusgewaehlterWert can still read them in
            ' Menu_Clicked and the double-click handler.
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("GUID_GeometrieJournal")
            .ExcludeColumns.Add("ID_DetailTyp")
            .ExcludeColumns.Add("ID_Status_Massnahme")

            .ColumnCaptions_Set("Detail-Typ", "Detail-Typ")
            .ColumnCaptions_Set("Status_Massnahme", "Status der Maßnahme")
            .ColumnCaptions_Set("Kosten_Massnahme", "Kosten der Maßnahme")
            .ColumnCaptions_Set("Datum", "Datum")
            .ColumnCaptions_Set("Datum_Ende", "Datum (bis)")

        End With

        ' Clears any table loaded under the previous application, so the next FillGrid reloads.
        ResetDatatable()
    End Sub
    Private Sub CreateContextMenu()
        If _App Is Nothing Then Return

        _ContextMenu_DataGridView = _MenuHelfer.MenueAnlegen(GridGroupingControl)

        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem, "Eintrag hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.List_add_16000), "Eintrag hinzufügen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_EditItem, "Eintrag bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ApplicationNewWindow_16000), "Eintrag bearbeiten", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Show, "Ort in Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Marker_16000), "Ort in Karte anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Edit, "Ort bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.LetterCaseTitle_16000), "Öffnet den Dialog zum Bearbeiten des Ortes.", AddressOf Menu_Clicked)

        ' Attaching the menu to the grid lets the grid's ContextMenuOeffnet event fire for it.
        GridGroupingControl.ContextMenuDev = _ContextMenu_DataGridView
    End Sub
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim Tag As Object = Nothing

        Dim i = TryCast(sender, DXMenuItem)

        If Not i Is Nothing Then
            Tag = i.Tag
        End If

        ' A sender that is not a DXMenuItem, or a missing or non-numeric tag, ends here.
        If IsNumber(Tag) = False Then Return

        Select Case CInt(Tag)
            Case cMenu_DataGrid_Ort_Edit
                ' Exactly one selected row is required; AusgewaehlterWert(0, ...) then reads that
                ' row.
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return

                ' NZ turns a null cell into "", and GUID_Empty then stops before an empty GUID is
                ' raised.
                Dim GUID_Ort As String = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)

                If GUID_Empty(GUID_Ort) = True Then Return

                RaiseEvent Ort_Edit(GUID_Ort)

            Case cMenu_DataGrid_Ort_Show
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return

                Dim GUID_Ort As String = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)

                If GUID_Empty(GUID_Ort) = True Then Return

                RaiseEvent Ort_Show(GUID_Ort)

            Case cMenu_DataGrid_EditItem
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return

                Dim GUID_GeometrieJournal As String = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_GeometrieJournal"), "").ToString)

                If GUID_Empty(GUID_GeometrieJournal) = True Then Return

                RaiseEvent Edit_Item(GUID_GeometrieJournal, ID_JournalTyp)

            Case cMenu_DataGrid_AddItem
                ' An empty GUID tells the host to create a new entry. Write protection is not
                ' checked here, only through the menu item's Enabled state.
                RaiseEvent Edit_Item("", ID_JournalTyp)

        End Select
    End Sub
    Private Sub ResetDatatable()
        ' The cached table is disposed before the reference is dropped; ?. covers the case where
        ' nothing is cached.
        _DataTable?.Dispose()
        _DataTable = Nothing
    End Sub
    ''' <summary>
    ''' Options are read again on every fill, so changed settings apply on the next refresh.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

    End Sub

    Public Sub FillGrid(Optional ReloadDataset As Boolean = False)
        ' Without an application or an open database connection the grid is left unchanged.
        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the load blocks the UI thread.
        Windows.Forms.Application.DoEvents()

        If ReloadDataset = True Then
            ResetDatatable()
        End If

        SetGridOptions()

        With GridGroupingControl
            .BeginUpdate()

            ' Reading DataTable here triggers the lazy load; without a location it yields Nothing.
            .SetDataSource(DataTable, False, True)

        End With
        GridGroupingControl.EndUpdate(True)

        ' Columns are fitted to their content, with 400 as the width limit.
        GridGroupingControl.SpaltenbreitenAutomatischAnpassen(400)
        GridGroupingControl.Refresh()

        Cursor = Cursors.Default
        UseWaitCursor = False
        ' The cursor is reset only at the end, so an exception in between leaves the wait cursor
        ' shown.
        Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer)
        GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
    End Sub

    Private Sub GridGroupingControl_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        If e.Spaltentyp Is GetType(Date) Then
            ' Date columns show day, month and year, with the time part dropped.
            e.Format = "dd/MM/yyyy"
        End If
    End Sub

    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet

        ' Enabled states are set each time the menu opens, from the current selection count and
        ' IsWriteProtected.
        _MenuHelfer.Eintrag(cMenu_DataGrid_Ort_Edit).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cMenu_DataGrid_Ort_Show).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cMenu_DataGrid_EditItem).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1 AndAlso IsWriteProtected = False
        _MenuHelfer.Eintrag(cMenu_DataGrid_AddItem).Enabled = IsWriteProtected = False

    End Sub

    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        ' A refresh from the grid forces a reload from the location, not just a redraw.
        FillGrid(True)
    End Sub

    Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
        GridGroupingControl.RemoveColumnIntern(ColumnName)
    End Sub

    Private Sub GridGroupingControl_ZelltextFormatieren(e As ZelltextEventArgs) Handles GridGroupingControl.ZelltextFormatieren
        Dim v As Double
        ' The name is trimmed and lowercased, so the case labels match whatever casing the column
        ' has.
        Dim Spalte As String = e.Spaltenname.Trim.ToLower

        Select Case Spalte
            Case "Kosten_Massnahme".ToLower
                ' A null value becomes 0 before CDbl_DE converts it.
                v = CDbl_DE(NZ(e.Wert(e.Spaltenname), 0))

                If v > 0 Then
                    ' Positive costs get two decimals in German culture and no thousands
                    ' separator, so 1234.5 shows as "1234,50 €"; zero or negative costs show
                    ' blank.
                    e.Anzeigetext = v.ToString("0.00", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " €"
                Else
                    e.Anzeigetext = ""
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Uses the current selection rather than the clicked cell, and does nothing while
    ''' write-protected, matching the edit menu item.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        If IsWriteProtected = True Then Return
        If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return

        Dim GUID_GeometrieJournal As String = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_GeometrieJournal"), "").ToString)

        If GUID_Empty(GUID_GeometrieJournal) = True Then Return

        RaiseEvent Edit_Item(GUID_GeometrieJournal, ID_JournalTyp)
    End Sub

End Class
End Namespace

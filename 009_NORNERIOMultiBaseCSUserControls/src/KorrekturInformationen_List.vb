' A read-only grid control that lists correction records from a list object bound to the
' application. Assigning Application runs InitControl, which sets up the grid, the simple filter
' bar and the context menu once. RefreshData and FillGrid merge the fixed WhereClause with the
' filter bar's condition and hand it, together with MaxItems, to the list. They then fold each
' Bemerkung into its KorrekturTyp text and bind the first table to the grid. Changing the filter
' refills the grid. The context menu raises ShowEingabe or ShowAddIn with the GUID_Daten of
' exactly one selected row.
Option Explicit On

Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Text
Imports System.Windows.Forms


Public Class KorrekturInformationen_List
    ''' <summary>
    ''' Storage key for the grid layout, combined with RegistryType so that several instances can
    ''' keep separate settings.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.KorrekturInformationen_List"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Created on first use by the KorrekturInformationenList property and cleared when Application
    ''' changes, so the next access builds it against the new application.
    ''' </summary>
    Private _KorrekturInformationenList As clsKorrekturInformationenList = Nothing

    ''' <summary>
    ''' Stops InitControl from running twice, which would add the captions again and replace the
    ''' menu; it is reset whenever Application is assigned.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _RegistryType As String = ""
    ' Kept apart from SimpleFilterBar.Visible, which reads False while the list sits on a hidden
    ' page or an unshown form.
    Private _IsShowSimpleFilterBar As Boolean = True
    ''' <summary>
    ''' Declared WithEvents so that the Opening handler stays attached to whichever strip
    ''' ContextMenu_Init creates.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

    Public Event RefreshStatusBar()
    Public Event ShowEingabe(ByVal GUID_Daten As String)
    Public Event ShowAddIn(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer)

    ''' <summary>
    ''' Each id serves as both the menu item's Tag and, through ToString, its name; Menu_Clicked
    ''' reads the Tag and the Opening handler looks items up by name.
    ''' </summary>
    Public Const cCMenu_ShowEingabe As Integer = &H2711
    Public Const cCMenu_ShowAddIn As Integer = &H2712

    Public Property ContextMenuEnabled As Boolean = True
    ''' <summary>
    ''' MaxItems and WhereClause are copied into the list only inside FillGrid, so a change shows up
    ''' on the next RefreshData.
    ''' </summary>
    Public Property MaxItems As Integer = 0
    Public Property WhereClause As String = ""

    Public Property RegistryType As String
        Get
            Return _RegistryType
        End Get

        Set(value As String)
            _RegistryType = value
            ' Also forwarded to the grid, so setting it after initialisation still switches the
            ' stored layout key.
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

    Private ReadOnly Property KorrekturInformationenList As clsKorrekturInformationenList
        Get
            ' If _App is still Nothing, the list is constructed with Nothing.
            If _KorrekturInformationenList Is Nothing Then _KorrekturInformationenList = New clsKorrekturInformationenList(_App)
            Return _KorrekturInformationenList
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get

        Set(value As clsApplication)
            ' A Nothing assignment is ignored, and the previous application and its data stay in
            ' place.
            If value Is Nothing Then Return
            _App = value
            ' Order matters: drop the old list, clear the flag, then initialise again. The grid is
            ' not refilled here, so callers still need to call RefreshData.
            _KorrekturInformationenList = Nothing
            _IsInit = False
            InitControl()
        End Set
    End Property

    Public ReadOnly Property NumRows As Integer
        Get
            Return GridGroupingControl.Table.Records.Count
        End Get
    End Property

    Public ReadOnly Property NumSelected As Integer
        Get
            Return GridGroupingControl.Table.SelectedRecords.Count
        End Get
    End Property

    Public Sub InitControl()
        Dim sb As New StringBuilder()
        Dim IconIndex As Integer = 0
        Dim IconName As String = ""

        If _App Is Nothing Then Return
        If _IsInit Then Return

        ' LocalizationProvider.Provider is static, so this localizer applies to every Syncfusion
        ' control in the process.
        Dim Localizer As New Localizer()
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = Localizer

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
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' Hidden columns stay in the data table. Menu_Clicked still reads GUID_Daten and
            ' ID_AddIn from the selection, and FillGrid still merges Bemerkung.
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

            ' The filter bar gets the same exclusions as the grid, so users cannot filter on
            ' columns they cannot see.
            .ExcludeColumns.Add("GUID_KorrekturInformationen")
            .ExcludeColumns.Add("GUID_Daten")
            .ExcludeColumns.Add("ID_Korrekturtyp")
            .ExcludeColumns.Add("ID_AddIn")
            .ExcludeColumns.Add("AddIn")
            .ExcludeColumns.Add("Bemerkung")
            .ExcludeColumns.Add("Datum")

            .FieldCaptions.Add("KorrekturTyp", "Korrektur-Typ")

        End With

        SimpleFilterBar.HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.app_picture_1_icon_icons_com_53075)

        ContextMenu_Init()

        _IsInit = True
    End Sub

    Private Sub ContextMenu_Init()
        ' A new strip is built on each initialisation and replaces the one the grid held before.
        _ContextMenu = New ContextMenuStrip

        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The item is named with the id string and tagged with the id, which is what the lookups
        ' in Menu_Clicked and _ContextMenu_Opening rely on.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu,
            cCMenu_ShowEingabe.ToString(),
            "In der Eingabeansicht anzeigen",
            cCMenu_ShowEingabe,
            Nothing,
            "In der Eingabeansicht anzeigen",
            ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu,
                                                      cCMenu_ShowAddIn.ToString(),
                                                      "In Erweiterung anzeigen",
                                                      cCMenu_ShowAddIn,
                                                      Nothing,
                                                      "In Erweiterung anzeigen",
                                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        GridGroupingControl.ContextMenuStrip = _ContextMenu

    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim Tag As Object = Nothing
        Dim s As String
        Dim a As String

        If (sender IsNot Nothing) AndAlso (TypeOf sender Is ToolStripMenuItem) Then
            Tag = CType(sender, ToolStripMenuItem).Tag
        End If

        ' Clicks from items without a numeric Tag are ignored.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Tag) Then Return

        Select Case CInt(Tag)
            Case cCMenu_ShowEingabe
                ' This repeats the single-selection rule that Opening uses to enable the item, so
                ' the event never carries values joined from several rows.
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return

                ' SelectedValues joins the values with "|"; with one record selected it returns
                ' the bare value.
                s = GridGroupingControl.SelectedValues("GUID_Daten", "|", False)
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(s) Then Return
                RaiseEvent ShowEingabe(s)

            Case cCMenu_ShowAddIn
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return

                s = GridGroupingControl.SelectedValues("GUID_Daten", "|", False)
                a = GridGroupingControl.SelectedValues("ID_AddIn", "|", False)
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(s) Then Return
                ' The add-in id must be numeric: "3" raises ShowAddIn with 3, while an empty value
                ' raises nothing.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(a) Then Return
                RaiseEvent ShowAddIn(s, CInt(a))

        End Select
    End Sub

    ''' <summary>
    ''' Unbinds the grid before disposing the dataset so the grid no longer points at it. _App is
    ''' kept, and a new list is created lazily on the next access.
    ''' </summary>
    Public Overloads Sub Dispose()
        GridGroupingControl.DataSource = Nothing
        If _KorrekturInformationenList IsNot Nothing Then
            If _KorrekturInformationenList.Dataset IsNot Nothing Then
                _KorrekturInformationenList.Dataset.Dispose()
            End If
        End If
        _KorrekturInformationenList = Nothing
    End Sub

    ''' <summary>
    ''' Example: with WhereClause "A=1" and a filter giving "X LIKE 'y%'", the result is "(A=1) AND
    ''' (X LIKE 'y%')"; with neither set, it is an empty string.
    ''' </summary>
    Private Function GetWhereClause() As String
        Dim ret As New StringBuilder

        If WhereClause.Trim() <> "" Then
            ret.Append("(" & WhereClause & ")")
        End If

        If IsShowSimpleFilterBar Then
            ' The test uses the typed FilterText, but the appended condition is the bar's
            ' generated WhereClause.
            If SimpleFilterBar.FilterText.Trim() <> "" Then
                If ret.Length > 0 Then ret.Append(" AND ")
                ret.Append("(" & SimpleFilterBar.WhereClause.Trim() & ")")
            End If
        End If

        Return ret.ToString()
    End Function

    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    Public Sub ReloadData()
        ' Only resets the list; nothing reaches the grid until RefreshData or a filter change.
        KorrekturInformationenList.Reset()
    End Sub

    Public Sub RefreshData(Optional ReloadData As Boolean = False)
        If ReloadData Then KorrekturInformationenList.Reset()
        FillGrid()
    End Sub

    Private Sub FillGrid()
        Dim dt As DataTable

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        With KorrekturInformationenList
            .MaxItems = MaxItems
            .WhereClause = GetWhereClause()
        End With

        ' With this left False, the filter bar's changes reach SimpleFilterBar_FilterChanged,
        ' which queries again through FillGrid.
        SimpleFilterBar.ReturnBindingSource = False

        SetGridOptions()

        If IsShowSimpleFilterBar Then
            ' Reading Dataset here uses the MaxItems and WhereClause assigned just above.
            SimpleFilterBar.SetDataTable(KorrekturInformationenList.Dataset.Tables(0), False)
            SimpleFilterBar.SetFocusToFilterText()
        End If

        dt = KorrekturInformationenList.Dataset.Tables(0)

        ' Appends a non-empty Bemerkung in brackets, e.g. "Rundung" with "Cent" becomes "Rundung
        ' (Cent)". It is skipped when KorrekturTyp already contains the trimmed Bemerkung,
        ' ignoring case, so running again on the same table does not add it twice.
        For Each r As DataRow In dt.Rows
            If (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r.Item("Bemerkung"), "") <> "") And Not r.Item("KorrekturTyp").ToString().ToLower.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r.Item("Bemerkung"), "").ToString().Trim.ToLower) Then
                r.Item("KorrekturTyp") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r.Item("KorrekturTyp"), "") & " (" & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(r.Item("Bemerkung"), "") & ")"
            End If
        Next

        With GridGroupingControl
            .BeginUpdate()
            .SetDataSource(dt, False, True)
            ' Raised after SetDataSource, so handlers reading NumRows already see the new records.
            RaiseEvent RefreshStatusBar()
        End With

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub

    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim record As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord

        ' The text color is read and written back unchanged; in effect only Format and WrapText
        ' are adjusted.
        Dim _backColor As Color = e.Style.TextColor
        Dim _Format As String = e.Style.Format

        ' Only record field cells are styled; headers, captions and cells without a parent record
        ' keep their default style.
        If e.TableCellIdentity.Column Is Nothing Then Return

        If (e.TableCellIdentity.TableCellType <> Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell) And (e.TableCellIdentity.TableCellType <> Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell) Then Return

        record = CType(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)
        If record Is Nothing Then Return

        Select Case e.TableCellIdentity.Column.Name

            Case "Datum"
                ' Dates are shown as day/month/year, e.g. 05/03/2024, instead of the default
                ' format.
                _Format = "dd/MM/yyyy"

        End Select

        e.Style.TextColor = _backColor
        e.Style.WrapText = False
        e.Style.Format = _Format
        e.Handled = True

    End Sub

    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening
        ' Opening is cancelled when disabled, yet the item states below are still updated.
        If Not ContextMenuEnabled Then
            e.Cancel = True
        End If

        ' Both commands need exactly one selected row, matching the checks in Menu_Clicked.
        _ContextMenu.Items(cCMenu_ShowAddIn.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items(cCMenu_ShowEingabe.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
    End Sub

    Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
        ' Refills the grid only when the filter bar is not returning its own binding source, which
        ' FillGrid ensures by setting the flag to False.
        If Not SimpleFilterBar.ReturnBindingSource Then FillGrid()
    End Sub

    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        ' Lets the host refresh its status bar after a selection change, for example by reading
        ' NumSelected.
        RaiseEvent RefreshStatusBar()
    End Sub

End Class

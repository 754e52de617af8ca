' Lists document records from a clsBriefeList dataset in a Syncfusion grouping grid, with an
' optional filter bar. Each row is marked with an icon that shows whether its file exists on disk,
' and the selected file can be opened in a PDF viewer form or its folder opened in the shell.
' Setting Application runs InitControl once, which configures the grid and the filter bar and
' builds the context menu. RefreshData and FillGrid then combine the stored display mode, the
' WhereClause property and the filter text into one condition, hand it to the list object and bind
' its first table. Application must be set before any data call, because BriefeList returns
' Nothing without it.
Imports System.Data.Common
Imports System.Linq
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Public Class Briefe_List

    ''' <summary>
    ''' Base registry name under which the grid stores its layout; RegistryType is added as a suffix
    ''' so several instances keep separate settings.
    ''' </summary>
    Private Const cRegistryName = "UserControls.Briefe_List"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Created on first use through BriefeList; cleared by Dispose and by assigning a new
    ''' Application.
    ''' </summary>
    Private _BriefeList As clsBriefeList = Nothing
    ''' <summary>
    ''' Guard that keeps InitControl from configuring the grid, filter bar and menu a second time.
    ''' </summary>
    Private _IsInit As Boolean = False

    ''' <summary>
    ''' Raised after every grid fill and on each selection change so the host can show NumRows and
    ''' NumSelected.
    ''' </summary>
    Public Event RefreshStatusBar()

    ''' <summary>
    ''' Values are persisted through DisplayMode; Alle adds no print-date condition in
    ''' GetWhereClause.
    ''' </summary>
    Public Enum eBriefeDisplayMode
        Alle = 1
        Gedruckt = 2
        NichtGedruckt = 3
    End Enum

    Private _RegistryType As String = ""
    ''' <summary>
    ''' Name of the column that currently carries the print-icon image list; QueryCellStyleInfo
    ''' compares it with FirstVisibleField to notice when the columns have been rearranged.
    ''' </summary>
    Private _DruckIconsField As String = ""
    ' Kept apart from SimpleFilterBar.Visible, which reads False while the list sits on a hidden
    ' page or an unshown form.
    Private _IsShowSimpleFilterBar As Boolean = True

    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing
    ''' <summary>
    ''' Each constant serves both as the menu item's key (its string form) and as its Tag, which
    ''' Menu_Clicked reads back.
    ''' </summary>
    Public Const cCMenu_OpenFile = 10001
    Public Const cCMenu_OpenFolder = 10002

    ''' <summary>
    ''' Assumes the grid has at least one visible column; the icon column follows whichever column
    ''' is currently first.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField() As String
        Get
            Return GridGroupingControl.TableDescriptor.VisibleColumns(0).Name
        End Get
    End Property

    ''' <summary>
    ''' Not cached: every read and write goes to the registry under a key that includes
    ''' RegistryType, defaulting to Alle. Changing it does not refill the grid; call RefreshData
    ''' afterwards.
    ''' </summary>
    Property DisplayMode() As eBriefeDisplayMode
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Briefe_List_" & RegistryType, "DisplayMode", eBriefeDisplayMode.Alle)
        End Get
        Set(ByVal value As eBriefeDisplayMode)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "UserControls.Briefe_List_" & RegistryType, "DisplayMode", value)
        End Set
    End Property

    ''' <summary>
    ''' Also pushes the value to the grid so that its saved layout uses the same suffix.
    ''' </summary>
    Property RegistryType() As String
        Get
            Return _RegistryType
        End Get
        Set(ByVal value As String)
            _RegistryType = value
            GridGroupingControl.RegistryType = _RegistryType
        End Set
    End Property

    ''' <summary>
    ''' Both values are copied to the list object on every FillGrid; WhereClause is wrapped in
    ''' parentheses and ANDed with the other conditions.
    ''' </summary>
    Property MaxItems() As Integer = 0
    Property WhereClause() As String = ""

    ''' <summary>
    ''' Also decides whether the filter text becomes part of the where clause and whether the filter
    ''' bar receives the data table.
    ''' </summary>
    Property IsShowSimpleFilterBar() As Boolean
        Get
            Return _IsShowSimpleFilterBar
        End Get
        Set(ByVal value As Boolean)
            _IsShowSimpleFilterBar = value
            SimpleFilterBar.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until Application is set, so ReloadData, RefreshData and FillGrid need
    ''' Application assigned first.
    ''' </summary>
    Private ReadOnly Property BriefeList() As clsBriefeList
        Get
            If _App Is Nothing Then Return Nothing
            If _BriefeList Is Nothing Then
                _BriefeList = New clsBriefeList(_App)
            End If
            Return _BriefeList
        End Get
    End Property

    ''' <summary>
    ''' A Nothing value is ignored and the current application stays. Any other value drops the
    ''' cached list and clears the init flag so that InitControl runs again.
    ''' </summary>
    Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            _BriefeList = Nothing
            _IsInit = False
            InitControl()
        End Set
    End Property

    ReadOnly Property NumRows() As Integer
        Get
            Return GridGroupingControl.Table.Records.Count
        End Get
    End Property

    ReadOnly Property NumSelected() As Integer
        Get
            Return GridGroupingControl.Table.SelectedRecords.Count
        End Get
    End Property

    Public Sub InitControl()
        Dim sb As New StringBuilder
        Dim selectedOrgNr As Integer = 0
        Dim selectedOrgFullName As String = ""

        ' Returns without doing anything while no application is set or after initialisation is
        ' done, so repeated calls are harmless.
        If _App Is Nothing Then Exit Sub
        If _IsInit Then Exit Sub

        SimpleFilterBar.HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ImportDMS_16)

        Dim lok As New Localizer()
        ' The Syncfusion localization provider is a static setting, so this affects every
        ' Syncfusion control in the process.
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = lok

        With GridGroupingControl
            '------------------------------------------------------------------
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
            ' Maps data column names to German header texts; on the filter bar, Dateipfad and
            ' Brieftyp are excluded from the offered fields.
            .ColumnCaptions.Add("Date_Druck", "Druckdatum")
            .ColumnCaptions.Add("FileName", "Dateiname")
            .ColumnCaptions.Add("FolderName", "Ordner")
            .ColumnCaptions.Add("UserName", "Benutzername")
        End With

        With SimpleFilterBar
            '------------------------------------------------------------------
            .NumericFields.Clear()
            .ExcludeColumns.Add("Dateipfad")
            .ExcludeColumns.Add("Brieftyp")
            .FieldCaptions.Add("FileName", "Dateiname")
            .FieldCaptions.Add("FolderName", "Ordner")
            .FieldCaptions.Add("UserName", "Benutzername")

        End With

        ContextMenu_Init()

        _IsInit = True

    End Sub

    Private Sub ContextMenu_Init()
        '--------------------------------------------------------------------------------------------
        _ContextMenu = New ContextMenuStrip()
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The item name is the constant's string form, which lets _ContextMenu_Opening look the
        ' items up by key.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_OpenFile.ToString, "Datei öffnen", cCMenu_OpenFile, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Page_White_Go_16), "Datei öffnen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_OpenFolder.ToString, "Dateipfad öffnen", cCMenu_OpenFolder, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Folder_Go_16), "Dateipfad öffnen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' The menu is attached to the grid, so it opens only over the list.
        GridGroupingControl.ContextMenuStrip = _ContextMenu


    End Sub

    ''' <summary>
    ''' Reads the clicked item's Tag and ignores anything that is not numeric, such as clicks from
    ''' other senders.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As System.EventArgs)
        '--------------------------------------------------------------------------------------------
        Dim key As Object = Nothing
        Dim top As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If top IsNot Nothing Then
            key = top.Tag
        End If
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(key) = False Then Exit Sub

        Select Case CInt(key)
            Case cCMenu_OpenFile
                OpenSelectedFile()


            Case cCMenu_OpenFolder
                OpenSelectedFolder()

        End Select
    End Sub
    ''' <summary>
    ''' Used by both the menu and a double-click. It reads Dateipfad from the selection and does
    ''' nothing unless the result names an existing file.
    ''' </summary>
    Private Sub OpenSelectedFile()
        '--------------------------------------------------------------------------------------------
        Dim Dateiname As String
        Dim frmA As frmShowPDF = Nothing

        Dateiname = GridGroupingControl.SelectedValues("Dateipfad", "|", False)
        If File.Exists(Dateiname) = False Then Exit Sub

        ' Opens a new, modeless viewer window on each call.
        frmA = New frmShowPDF(_App.Version.AppTitle)
        With frmA
            .Text = _App.Version.AppTitle
            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Page_White_General_16)
            .ShowIcon = True
            .LoadDocument(Dateiname)
            .Show()
        End With
    End Sub
    ''' <summary>
    ''' Checks for an empty value before Path.GetDirectoryName and opens only a directory that
    ''' exists; Process.Start on a folder path opens it in the shell.
    ''' </summary>
    Private Sub OpenSelectedFolder()
        '--------------------------------------------------------------------------------------------
        Dim Dateiname As String

        Dateiname = GridGroupingControl.SelectedValues("Dateipfad", "|", False)
        If Dateiname.Trim = "" Then Exit Sub

        If Directory.Exists(Path.GetDirectoryName(Dateiname)) = False Then Exit Sub
        Process.Start(Path.GetDirectoryName(Dateiname))

    End Sub
    ''' <summary>
    ''' Detaches the grid from the table before disposing the dataset, so the grid does not keep a
    ''' disposed source. Clearing the field makes the next BriefeList access build a new list.
    ''' </summary>
    Public Overloads Sub Dispose()
        '------------------------------------------------------------------------
        GridGroupingControl.DataSource = Nothing
        If _BriefeList Is Nothing = False Then
            If _BriefeList.Dataset Is Nothing = False Then
                _BriefeList.Dataset.Dispose()
            End If
        End If

        _BriefeList = Nothing

    End Sub

    ''' <summary>
    ''' Joins up to three parenthesised parts with AND. For example, Gedruckt with WhereClause
    ''' "UserName='x'" and empty filter text gives "(NOT Date_Druck IS NULL) AND (UserName='x')".
    ''' With Alle and nothing else set, the result is an empty string.
    ''' </summary>
    Private Function GetWhereClause() As String
        '------------------------------------------------------------------------

        Dim sWhere As New StringBuilder

        Select Case DisplayMode
            Case eBriefeDisplayMode.Gedruckt
                sWhere.Append("(NOT Date_Druck IS NULL)")
            Case eBriefeDisplayMode.NichtGedruckt
                sWhere.Append("(Date_Druck IS NULL)")
        End Select

        If WhereClause.Trim <> "" Then
            If sWhere.Length > 0 Then
                sWhere.Append(" AND ")
            End If
            sWhere.Append("(" & WhereClause & ")")
        End If

        If IsShowSimpleFilterBar Then
            ' The filter text only decides whether a condition is added; the condition itself
            ' comes from the filter bar's own WhereClause.
            If SimpleFilterBar.FilterText.Trim <> "" Then
                If sWhere.Length > 0 Then
                    sWhere.Append(" AND ")
                End If
                sWhere.Append("(" & SimpleFilterBar.WhereClause.Trim & ")")
            End If
        End If


        Return sWhere.ToString


    End Function
    ''' <summary>
    ''' Only resets the list object; unlike RefreshData(True), it does not refill the grid.
    ''' </summary>
    Public Sub ReloadData()
        '------------------------------------------------------------------------
        BriefeList.Reset()
    End Sub

    Public Sub RefreshData(Optional ByVal ReloadData As Boolean = False)
        '------------------------------------------------------------------------
        If ReloadData = True Then
            BriefeList.Reset()
        End If
        FillGrid()

    End Sub

    ''' <summary>
    ''' Sets MaxItems and the where clause on the list object before its Dataset is read, binds the
    ''' first table to the filter bar and the grid, and restores the cursors when done.
    ''' </summary>
    Private Sub FillGrid()
        '------------------------------------------------------------------------
        UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        With BriefeList
            .MaxItems = MaxItems
            .WhereClause = GetWhereClause()
        End With

        ' SimpleFilterBar_FilterChanged refills the grid only while this stays False.
        SimpleFilterBar.ReturnBindingSource = False

        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
        End With

        If IsShowSimpleFilterBar Then
            SimpleFilterBar.SetDataTable(BriefeList.Dataset.Tables(0), False)
            SimpleFilterBar.SetFocusToFilterText()
        End If

        With GridGroupingControl
            ' BeginUpdate is matched by EndUpdate(True) below. RefreshStatusBar is raised in
            ' between, when the new records are already bound, so NumRows reports the new count.
            .BeginUpdate()
            .SetDataSource(BriefeList.Dataset.Tables(0), False, True)
        End With

        '---------------------------------------------------------------------------
        _DruckIconsField = FirstVisibleField
        If GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField) Then
            GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = ImageListDruckIcons
        End If

        RaiseEvent RefreshStatusBar()
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()
        Me.Cursor = Cursors.Default
        UseWaitCursor = False


    End Sub

    ''' <summary>
    ''' Styles only record cells, which skips headers and the filter row. When the columns have been
    ''' rearranged, it moves the image list to the new first column. That column shows image 1 when
    ''' the row's Dateipfad exists as a file and image 0 otherwise, so the disk is checked each time
    ''' such a cell is styled.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        '--------------------------------------------------------------------------------------
        Dim DruckIcon As Boolean

        Dim Record As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord

        Dim TextColor As Color = e.Style.TextColor
        Dim Format As String = e.Style.Format


        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        If e.TableCellIdentity.TableCellType <> Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell And e.TableCellIdentity.TableCellType <> Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then Exit Sub

        Record = e.TableCellIdentity.DisplayElement.ParentRecord
        If Record Is Nothing Then Exit Sub '(Auto-filtre row)

        If FirstVisibleField <> _DruckIconsField Then
            If GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField) Then
                GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = ImageListDruckIcons
            End If

            _DruckIconsField = FirstVisibleField
        End If

        Select Case e.TableCellIdentity.Column.Name
            Case FirstVisibleField
                ' A null Dateipfad becomes an empty string, which gives the "missing" icon.
                DruckIcon = File.Exists(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record("Dateipfad"), ""))
                If DruckIcon Then
                    e.Style.ImageIndex = 1
                Else
                    e.Style.ImageIndex = 0
                End If
        End Select

        Select Case e.TableCellIdentity.Column.Name
            Case "Date_Druck"
                ' Print dates are shown as day/month/year with 24-hour time.
                Format = "dd/MM/yyyy HH:mm"

        End Select

        e.Style.TextColor = TextColor
        e.Style.WrapText = False
        e.Style.Format = Format
        ' Marks the style as final for this cell.
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Runs each time the menu opens. Both items are enabled only when exactly one record is
    ''' selected and its Dateipfad exists as a file.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening
        '--------------------------------------------------------------------------------------------
        _ContextMenu.Items(cCMenu_OpenFile.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1 And File.Exists(GridGroupingControl.SelectedValues("Dateipfad", "|", False)))
        _ContextMenu.Items(cCMenu_OpenFolder.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1 And File.Exists(GridGroupingControl.SelectedValues("Dateipfad", "|", False)))

    End Sub

    ''' <summary>
    ''' FillGrid sets ReturnBindingSource to False on every run, so each filter change rebuilds the
    ''' where clause and refills the grid.
    ''' </summary>
    Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
        '--------------------------------------------------------------------------------------------
        If SimpleFilterBar.ReturnBindingSource = False Then FillGrid()
    End Sub

    ''' <summary>
    ''' A double-click on any cell opens the selected record's file; the button and cell arguments
    ''' are not used.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        '----------------------------------------------------------------------------------------------------
        OpenSelectedFile()

    End Sub

    ''' <summary>
    ''' Lets the host update its selection count.
    ''' </summary>
    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        '-----------------------------------------------------------------------------------------------
        RaiseEvent RefreshStatusBar()
    End Sub

End Class

' Shows a read-only grid of letter records loaded through clsBriefeList, with a filter bar, an
' icon column and a context menu for opening a row's file or its folder. A host sets Application,
' which runs InitControl once to set up the grid, the filter bar and the menu, and then calls
' RefreshData. FillGrid builds a WHERE clause from DisplayMode, WhereClause and the filter bar
' text, hands it and MaxItems to the list, and binds the list's first table to the grid. Cell
' formatting puts a two-state icon in whatever column is first visible, depending on whether the
' row's Dateipfad exists on disk. RefreshStatusBar is raised after each fill and on every
' selection change, so the host can read NumRows and NumSelected.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms

Namespace DevEx
Public Class Briefe_List
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


    ''' <summary>
    ''' Fixed registry name for the grid's settings; InitControl and the RegistryType setter pass
    ''' the per-instance RegistryType next to it.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Briefe_List"
    Private _App As clsApplication = Nothing
    Private _BriefeList As clsBriefeList = Nothing
    Private _IsInit As Boolean = False
    Private _RegistryType As String = ""
    ''' <summary>
    ''' Name of the column that last received the icon image list; ZelleFormatieren compares it with
    ''' the current first visible column to move the images when columns change.
    ''' </summary>
    Private _DruckIconsField As String = ""

    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private _ContextMenu As DXPopupMenu = Nothing
    ''' <summary>
    ''' Command ids stored in the menu item tags; Menu_Clicked dispatches on them and
    ''' ContextMenuOeffnet looks the entries up by them.
    ''' </summary>
    Public Const cCMenu_OpenFile As Integer = 10001
    Public Const cCMenu_OpenFolder As Integer = 10002


    ''' <summary>
    ''' The values double as positions in the two-image list from Druckbilder: 0 is the first image
    ''' and 1 the second.
    ''' </summary>
    Private Enum eDruckbild
        Fehlt = 0
        Vorhanden = 1
    End Enum

    ''' <summary>
    ''' Shared by all instances and built on first use, so the image list is created once and then
    ''' reused by every instance.
    ''' </summary>
    Private Shared _Druckbilder As ImageList = Nothing

    Public Event RefreshStatusBar()


    Public Enum eBriefeDisplayMode
        Alle = 1
        Gedruckt = 2
        NichtGedruckt = 3
    End Enum

    Private ReadOnly Property FirstVisibleField() As String
        Get
            Return GridGroupingControl.SpaltenNamen(0)
        End Get
    End Property


    Public Property DisplayMode() As eBriefeDisplayMode
        Get
            ' Not cached: every get reads the stored setting under a key built from RegistryType,
            ' with Alle passed as the default. For example, RegistryType "X" reads the key
            ' "UserControls.Briefe_List_X".
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Briefe_List_" & RegistryType, "DisplayMode", eBriefeDisplayMode.Alle)
        End Get
        Set(ByVal value As eBriefeDisplayMode)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "UserControls.Briefe_List_" & RegistryType, "DisplayMode", value)
        End Set
    End Property


    Public Property RegistryType() As String
        Get
            Return _RegistryType
        End Get
        Set(ByVal value As String)
            _RegistryType = value
            ' Keeps the grid's registry type in step when the type changes after InitControl.
            GridGroupingControl.RegistryType = _RegistryType
        End Set
    End Property


    Public Property MaxItems() As Integer = 0
    ''' <summary>
    ''' Extra condition that GetWhereClause joins with AND; it is wrapped in parentheses there, so
    ''' an OR inside it stays grouped.
    ''' </summary>
    Public Property WhereClause() As String = ""

    Public Property IsShowSimpleFilterBar() As Boolean
        Get
            Return SimpleFilterBar.Visible
        End Get
        Set(value As Boolean)
            SimpleFilterBar.Visible = value
        End Set
    End Property


    Private ReadOnly Property BriefeList() As clsBriefeList
        Get
            If _App Is Nothing Then Return Nothing
            ' Created lazily and dropped whenever Application changes, so it belongs to the
            ' current _App; returns Nothing until an application is set.
            If _BriefeList Is Nothing Then _BriefeList = New clsBriefeList(_App)
            Return _BriefeList
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, so the previous application and list stay in place.
            If value Is Nothing Then Exit Property

            _App = value
            ' Clearing the list and the init flag forces a new list and a full InitControl for the
            ' new application.
            _BriefeList = Nothing
            _IsInit = False
            InitControl()
        End Set
    End Property

    Public ReadOnly Property NumRows() As Integer
        Get
            Return GridGroupingControl.AnzahlZeilen
        End Get
    End Property

    Public ReadOnly Property NumSelected() As Integer
        Get
            Return GridGroupingControl.AnzahlAusgewaehlt
        End Get
    End Property

    Public Sub InitControl()
        If _App Is Nothing Then Exit Sub
        ' Runs once per application assignment; further calls do nothing until Application is set
        ' again.
        If _IsInit Then Exit Sub


        SimpleFilterBar.HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.zg_Suchen)


        'Controls initialisiseen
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

            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .ColumnCaptions.Add("Date_Druck", "Druckdatum")
            .ColumnCaptions.Add("FileName", "Dateiname")
            .ColumnCaptions.Add("FolderName", "Ordner")
            .ColumnCaptions.Add("UserName", "Benutzername")

        End With

        With SimpleFilterBar
            .NumericFields.Clear()
            .ExcludeColumns.Add("Dateipfad")
            .ExcludeColumns.Add("Brieftyp")

            .FieldCaptions.Add("FileName", "Dateiname")
            .FieldCaptions.Add("FolderName", "Ordner")
            .FieldCaptions.Add("UserName", "Benutzername")
        End With


        ' Comes after the _App check, because the menu icons are taken from the application's
        ' resources.
        ContextMenu_Init()

        _IsInit = True
    End Sub

    Private Shared Function Druckbilder() As ImageList
        'Oeffnen.gif
        'DateMitUser.gif

        If _Druckbilder Is Nothing Then
            Dim Res As New clsRessourcen
            ' Order matters: Oeffnen takes position 0 (Fehlt) and Read_16 takes position 1
            ' (Vorhanden).
            _Druckbilder = Res.GetImageList({eIcons16.Oeffnen, eIcons16.Read_16})
        End If
        Return _Druckbilder
    End Function

    'Fuegt im gesamten Control das Kontextmenu ein
    Private Sub ContextMenu_Init()

        _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingControl)

        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_OpenFile, "Datei öffnen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DateiOeffnen), "Datei öffnen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_OpenFolder, "Dateipfad öffnen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Ordner_offen_klein), "Dateipfad öffnen", AddressOf Menu_Clicked)

        GridGroupingControl.ContextMenuDev = _ContextMenu

    End Sub

    'Reagiert aufs Kontextmenu
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim Command As Object = Nothing

        ' The command id travels in the item's Tag; a sender without a numeric tag is ignored.
        Dim MenuEntry = TryCast(sender, DXMenuItem)
        If MenuEntry IsNot Nothing Then Command = MenuEntry.Tag

        If Not IsNumber(Command) Then Exit Sub

        Select Case CInt(Command)
            Case cCMenu_OpenFile
                OpenSelectedFile()
            Case cCMenu_OpenFolder
                OpenSelectedFolder()
        End Select
    End Sub

    Private Sub OpenSelectedFile()
        Dim Dateiname As String = GridGroupingControl.SelectedValues("Dateipfad", "|", False)
        ' Blank or missing paths stop here, so no viewer opens for them.
        If Not File.Exists(Dateiname) Then Exit Sub

        Dim PDFViewer As New frmShowPDF(_App.Version.AppTitle)
        With PDFViewer
            .Text = "Brief"
            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Brief)
            .ShowIcon = True
            .LoadDocument(Dateiname)
            .Show()
        End With
    End Sub

    Private Sub OpenSelectedFolder()
        Dim DateinameMitOrdner As String = GridGroupingControl.SelectedValues("Dateipfad", "|", False)
        ' A blank path is rejected before Path.GetDirectoryName sees it.
        If DateinameMitOrdner.Trim = "" Then Exit Sub
        If Not Directory.Exists(Path.GetDirectoryName(DateinameMitOrdner)) Then Exit Sub

        clsProzess.Oeffnen(Path.GetDirectoryName(DateinameMitOrdner))
    End Sub

    Public Overloads Sub Dispose()
        ' Unbinds the grid before the data set is disposed, so the grid no longer points at the
        ' table being released.
        GridGroupingControl.DataSource = Nothing
        _BriefeList?.Dataset?.Dispose()
        _BriefeList = Nothing
        MyBase.Dispose()
    End Sub

    Private Sub Briefe_List_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Also runs on disposal through the base class; the null-conditional calls make a second
        ' pass after Dispose harmless.
        _BriefeList?.Dataset?.Dispose()
        _BriefeList = Nothing
    End Sub


    ''' <summary>
    ''' Joins up to three conditions with AND, each in parentheses. Example: DisplayMode
    ''' NichtGedruckt, WhereClause "UserName='A'" and an empty filter text give "(Date_Druck IS
    ''' NULL) AND (UserName='A')". Alle adds no date condition, so with nothing else set the result
    ''' is empty.
    ''' </summary>
    Private Function GetWhereClause() As String
        Dim strWhere As New Text.StringBuilder

        Select Case DisplayMode
            Case eBriefeDisplayMode.Gedruckt
                strWhere.Append("(NOT Date_Druck IS NULL)")
            Case eBriefeDisplayMode.NichtGedruckt
                strWhere.Append("(Date_Druck IS NULL)")
        End Select

        If WhereClause.Trim <> "" Then
            If strWhere.Length > 0 Then strWhere.Append(" AND ")
            strWhere.Append("(" & WhereClause & ")")

        End If

        ' The filter bar's clause is used only while the bar is visible and its text is not blank.
        If IsShowSimpleFilterBar Then
            If SimpleFilterBar.FilterText.Trim <> "" Then
                If strWhere.Length > 0 Then strWhere.Append(" AND ")
                strWhere.Append("(" & SimpleFilterBar.WhereClause.Trim & ")")
            End If


        End If

        Return strWhere.ToString
    End Function


    Public Sub ReloadData()
        ' Resets the list without refilling the grid; the grid changes only on the next FillGrid,
        ' through RefreshData or a filter change.
        BriefeList.Reset()
    End Sub


    Public Sub RefreshData(Optional ReloadData As Boolean = False)
        If ReloadData Then BriefeList.Reset()

        FillGrid()
    End Sub


    Private Sub FillGrid()
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        'Suchbedingung erzeugen
        With BriefeList
            ' MaxItems and the WHERE clause are handed to the list before its Dataset is read.
            .MaxItems = Me.MaxItems
            .WhereClause = GetWhereClause()
        End With

        ' With this False, the FilterChanged handler below calls FillGrid whenever the filter text
        ' changes.
        SimpleFilterBar.ReturnBindingSource = False

        'Controls auffrischen
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
        End With

        ' Without a data set, the cursor is restored and the grid keeps its previous contents.
        If BriefeList.Dataset Is Nothing Then
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Exit Sub
        End If
        If Me.IsShowSimpleFilterBar Then
            SimpleFilterBar.SetDataTable(BriefeList.Dataset.Tables(0), False)
            SimpleFilterBar.SetFocusToFilterText()
        End If

        With GridGroupingControl
            .BeginUpdate()
            .SetDataSource(BriefeList.Dataset.Tables(0), False, True)
        End With

        ' Records which column holds the icons, so ZelleFormatieren can tell when the first
        ' visible column changes.
        _DruckIconsField = FirstVisibleField
        If GridGroupingControl.Column_Contains(FirstVisibleField) Then
            GridGroupingControl.SpalteBildliste(FirstVisibleField) = Druckbilder()
        End If


        ' Raised before EndUpdate, while grid updates are still suspended.
        RaiseEvent RefreshStatusBar()
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    Private Sub GridGroupingControl_ZelleFormatieren(ByVal e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren

        ' If columns were reordered or removed, the image list moves to the new first visible
        ' column.
        If FirstVisibleField <> _DruckIconsField Then
            GridGroupingControl.SpalteBildliste(FirstVisibleField) = Druckbilder()
            _DruckIconsField = FirstVisibleField
        End If

        Select Case e.Spaltenname
            Case FirstVisibleField
                ' Checked each time the cell is formatted, so the icon reflects the file on disk
                ' at that moment; a null Dateipfad becomes an empty string and shows Fehlt.
                If File.Exists(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Dateipfad"), "")) Then
                    e.Bildnummer = eDruckbild.Vorhanden
                Else
                    e.Bildnummer = eDruckbild.Fehlt
                End If

            Case "Date_Druck"
                e.Format = "dd/MM/yyyy HH:mm"

        End Select

        ' Applies to every column, not only the two handled above.
        e.Umbrechen = False
    End Sub

    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
        ' Both entries are enabled only for exactly one selected row whose Dateipfad is an
        ' existing file.
        Dim Aktiv As Boolean = GridGroupingControl.AnzahlAusgewaehlt = 1 AndAlso File.Exists(GridGroupingControl.SelectedValues("Dateipfad", "|", False))

        _MenuHelfer.Eintrag(cCMenu_OpenFile).Enabled = Aktiv
        _MenuHelfer.Eintrag(cCMenu_OpenFolder).Enabled = Aktiv
    End Sub


    Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
        ' Refills only while the bar does not return a binding source, and FillGrid always sets
        ' that flag to False.
        If Not SimpleFilterBar.ReturnBindingSource Then
            FillGrid()
        End If
    End Sub

    Private Sub GridGroupingControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        ' Opens the selection's file whichever cell was double-clicked.
        OpenSelectedFile()
    End Sub

    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        ' Lets the host refresh counts such as NumSelected.
        RaiseEvent RefreshStatusBar()
    End Sub
End Class
End Namespace

' Shows stored file records in a read-only grid with a filter bar, a thumbnail preview and a
' context menu for adding, replacing, opening, saving, deleting, exporting, uploading and
' downloading files. Assigning the Application property runs InitForm, which configures the grid
' and filter bar, sizes the layout and builds the menu. When the database has an OLE DB
' connection, InitForm also binds the filter bar to the list's table. RefreshData builds a WHERE
' clause for a lazily created clsFilesList from the filter bar and from SetFilter, and FillGrid
' marks local file presence and binds the result. Menu clicks are dispatched by the numeric tag of
' the clicked item, most editing actions end by resetting the list and refilling the grid, and
' selection changes update the preview and raise RefreshStatusBar.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraTreeList.Nodes

Namespace DevEx
''' <summary>
''' Nearly all members work through _App, and most public actions read settings from it without
''' checking for Nothing. Host code should therefore assign Application before calling RefreshData,
''' SetFilter or any file action.
''' </summary>
Public Class FileManager
    Inherits ctlBase

    ''' <summary>
    ''' Registry section used for the grid's stored settings and for the remembered dialog paths
    ''' under the keys LastExportXLSXFile, LastOpenFile and SaveSelectedFile.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.FileManager"

    ''' <summary>
    ''' Only set through the Application property, whose setter also runs InitForm.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Created on first use of FilesList. Its WhereClause and Dataset feed the grid, and Reset is
    ''' called after every add, replace or delete so the next read reflects the change.
    ''' </summary>
    Private _FilesList As clsFilesList = Nothing

    ''' <summary>
    ''' Created on first use and only needed to turn raw byte counts into readable sizes in the
    ''' FileSize column.
    ''' </summary>
    Private _FileFunctions As clsFileFunctions = Nothing

    ''' <summary>
    ''' Column that currently carries the MIME-type icon. It starts empty and is replaced with the
    ''' first visible column in the cell-format handler, so the icon moves with whichever column is
    ''' dragged to the front.
    ''' </summary>
    Private _TypIconsField As String = ""

    Private _ImageList As ImageList = Nothing

    ''' <summary>
    ''' Grid field name of the FileExtension column, captured in FillGrid after binding. The icon
    ''' formatter uses it to read each row's extension.
    ''' </summary>
    Private _FieldName_FileExtension As String = ""

    ''' <summary>
    ''' Local presence of the selected file. It is reset to True when nothing is selected, so an
    ''' empty preview is never treated as a missing file.
    ''' </summary>
    Private _SelectedImageFileExists As Boolean = True

    ''' <summary>
    ''' Multiplier on the font height that gives the fixed preview width; for example, a 15-pixel
    ''' font yields 165 pixels.
    ''' </summary>
    Private Const cZeilenBreiteVorschau As Integer = 11

    ''' <summary>
    ''' External filter from SetFilter. RefreshData ANDs it with the filter bar's own clause.
    ''' </summary>
    Private _WhereClause As String = ""

    ''' <summary>
    ''' Caption belonging to _WhereClause. Both are set by SetFilter and cleared together by
    ''' ClearFilter.
    ''' </summary>
    Private _WhereClauseCaption As String = ""

    ''' <summary>
    ''' Keeps the created entries so the context-menu opening handler can look each one up by its
    ''' numeric ID.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu

    ''' <summary>
    ''' Built once in ContextMenu_Init and handed to the grid as its popup menu.
    ''' </summary>
    Private _ContextMenu As DXPopupMenu = Nothing

    ''' <summary>
    ''' Raised after every cell double-click, whether or not IsOpenFileOnDoubleClick caused the file
    ''' to be opened.
    ''' </summary>
    Public Event FileDoubleClick()

    ''' <summary>
    ''' Raised at the end of each FillGrid and on each selection change, so the host can update row
    ''' and selection counts.
    ''' </summary>
    Public Event RefreshStatusBar()

    ''' <summary>
    ''' Raised from the context menu with the GUIDs of the selected rows, empty GUIDs removed; the
    ''' host performs the actual search.
    ''' </summary>
    Public Event SearchBeobachtungen(GUID_Files As List(Of String))

    Public Event SearchOrte(GUID_Files As List(Of String))

    ''' <summary>
    ''' Raised by EditSelectedFileData instead of the single-file dialog when more than one row is
    ''' selected.
    ''' </summary>
    Public Event EditFiles(GUID_Files As List(Of String))

    ''' <summary>
    ''' Menu IDs are stored on the menu items and compared in Menu_Clicked and in the opening
    ''' handler, so every ID must stay distinct.
    ''' </summary>
    Public Const cCMenu_AddFiles As Integer = 10001

    Public Const cCMenu_RemoveFiles As Integer = 10002

    Public Const cCMenu_ReplaceFile As Integer = 10003

    Public Const cCMenu_EditFileData As Integer = 10004

    Public Const cCMenu_OpenFile As Integer = 10005

    Public Const cCMenu_ExportMBFiles As Integer = 10006

    Public Const cCMenu_ExportZip As Integer = 10007

    Public Const cCMenu_CopyValue As Integer = 10008

    Public Const cCMenu_SaveFile As Integer = 10009

    Public Const cCMenu_UploadFiles As Integer = 10010

    Public Const cCMenu_AddURL As Integer = 10012

    Public Const cCMenu_ShowBeobachtungen As Integer = 10013

    Public Const cCMenu_ShowOrte As Integer = 10014

    Public Const cCMenu_UploadFilesNow As Integer = 10015

    Public Const cCMenu_DownloadFilesNow As Integer = 10016

    ''' <summary>
    ''' Only the designer layout is created here; everything that needs application settings waits
    ''' until Application is assigned.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für Windows Form-Designer der erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Hidden from the designer property grid. Every assignment reruns InitForm, so the value
    ''' should be set once after construction.
    ''' </summary>
    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set
            _App = Value
            ' Configuration depends on the new value, so it runs immediately in the setter.
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' When True, the default, a cell double-click opens the selected file before FileDoubleClick
    ''' is raised.
    ''' </summary>
    Public Property IsOpenFileOnDoubleClick As Boolean = True

    ''' <summary>
    ''' Copied to the grid's MultiSelect only in SetGridOptions, so a change takes effect at the
    ''' next FillGrid.
    ''' </summary>
    Public Property IsAllowMultiSelect As Boolean = False

    Public ReadOnly Property WhereClauseCaption As String
        Get
            Return _WhereClauseCaption
        End Get
    End Property

    Public ReadOnly Property GUID_File As String
        Get
            ' With no selection the result is an empty string, which every single-file action
            ' treats as "do nothing".
            If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Return ""

            ' Takes the first selected row only; a null cell value also yields an empty string.
            Return NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_File"), "").ToString()
        End Get
    End Property

    Public ReadOnly Property GUIDs_File As List(Of String)
        Get
            ' The GUID column is addressed through its database field name, so the lookup still
            ' works if the grid stores the column under a different name.
            Dim aList As List(Of String) = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_File"))

            ' Leere GUID entfernen
            If aList.Contains("") Then aList.Remove("")

            ' List.Remove drops one occurrence of the empty string; the loops that consume this
            ' list still skip empty GUIDs themselves through GUID_Empty.
            Return aList
        End Get
    End Property

    Public ReadOnly Property NumRows As Integer
        Get
            Return GridGroupingControl.AnzahlZeilen
        End Get
    End Property

    Public ReadOnly Property NumFilteredRows As Integer
        Get
            Return GridGroupingControl.AnzahlZeilenGefiltert
        End Get
    End Property

    Public ReadOnly Property IstBegrenzt As Boolean
        Get
            ' Without an application object no list can be built, so the property reports "not
            ' limited" instead of creating a query.
            If _App Is Nothing Then Return False

            Return FilesList.IstBegrenzt
        End Get
    End Property

    Public ReadOnly Property GesamtAnzahl As Integer
        Get
            ' Returns 0 before Application is assigned, for the same reason as IstBegrenzt.
            If _App Is Nothing Then Return 0

            Return FilesList.GesamtAnzahl
        End Get
    End Property

    Public ReadOnly Property NumColumns As Integer
        Get
            Return GridGroupingControl.AllColumns.Count
        End Get
    End Property

    Public ReadOnly Property NumSelected As Integer
        Get
            Return GridGroupingControl.AnzahlAusgewaehlt
        End Get
    End Property

    Private ReadOnly Property FirstVisibleField As String
        Get
            ' Position 0 of SpaltenNamen is taken as the leftmost visible column and decides where
            ' the type icon is drawn.
            Return GridGroupingControl.SpaltenNamen(0)
        End Get
    End Property

    Private ReadOnly Property FileFunctions As clsFileFunctions
        Get
            ' Created only when a file size first needs formatting.
            If _FileFunctions Is Nothing Then _FileFunctions = New clsFileFunctions

            Return _FileFunctions
        End Get
    End Property

    Private ReadOnly Property FilesList As clsFilesList
        Get
            ' Built with the _App value current at first access and then kept. A later Application
            ' assignment does not replace an already created list.
            If _FilesList Is Nothing Then _FilesList = New clsFilesList(_App)

            Return _FilesList
        End Get
    End Property

    ''' <summary>
    ''' Configures grid and filter bar from application settings, sizes the layout, builds the
    ''' context menu and prepares the filter. It is called from the Application setter.
    ''' </summary>
    Private Sub InitForm()
        ' Setting Application to Nothing leaves the control unconfigured.
        If _App Is Nothing Then Exit Sub
        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            ' The grid is display-only; edits go through frmEditFile and the file actions, which
            ' write to the database and then refresh the rows.
            .IsReadOnly = True
            ' Columns the grid shows by default, before any user column choice stored under
            ' cRegistryName is applied.
            .StandardColumns = New List(Of String) From {"FileName", "FileSize", "FileSourcePath", "Bemerkung", "Date_FileChanged", "Date_FileInserted", "Copyright", "Autor", "Titel", "Date_Recording", "AnzahlMappingDaten", "AnzahlMappingGeometrie", "AnzahlMappingGeometrieTimeLine", "AnzahlMappingGeometrieJournal", "FileExists"}
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            ' Thumb and FileExtension are not shown as columns; the extension is represented by
            ' the type icon instead.
            .ExcludeColumns.Add("Thumb")
            .ExcludeColumns.Add("FileExtension")
            ' Captions map database column names to the German headers shown to the user.
            .ColumnCaptions.Add("FileName", "Dateiname")
            .ColumnCaptions.Add("FileSize", "Dateigröße")
            .ColumnCaptions.Add("FileSourcePath", "Quelldatei")
            .ColumnCaptions.Add("AnzahlMappingDaten", "Verweise: Beobachtungen")
            .ColumnCaptions.Add("AnzahlMappingGeometrie", "Verweise: Orte")
            .ColumnCaptions.Add("AnzahlMappingGeometrieTimeLine", "Verweise: Dokumentation")
            .ColumnCaptions.Add("AnzahlMappingGeometrieJournal", "Verweise: Journal")
            .ColumnCaptions.Add("Date_FileInserted", "Datei: Hinzugefügt am")
            .ColumnCaptions.Add("Date_FileChanged", "Datei: Änderungsdatum")
            .ColumnCaptions.Add("Date_Recording", "Aufnahmedatum")
            .ColumnCaptions.Add("FileExists", "Datei vorhanden")
            .ColumnCaptions.Add("MotivInfo", "Motivbeschreibung")
            .ColumnCaptions.Add("AutorOeffentlich", "Autor (Öffentlich)")
        End With

        ' Same caption set for the filter bar, so fields read the same in the filter as in the
        ' grid headers.
        With SimpleFilterBar
            .FieldCaptions.Add("FileExtension", "Dateierweiterung")
            .FieldCaptions.Add("FileName", "Dateiname")
            .FieldCaptions.Add("FileSize", "Dateigröße")
            .FieldCaptions.Add("FileSourcePath", "Quelldatei")
            .FieldCaptions.Add("Date_FileInserted", "Datei: Hinzugefügt am")
            .FieldCaptions.Add("Date_FileChanged", "Datei: Änderungsdatum")
            .FieldCaptions.Add("Date_Recording", "Aufnahmedatum")
            .FieldCaptions.Add("MotivInfo", "Motivbeschreibung")
            .FieldCaptions.Add("AutorOeffentlich", "Autor (Öffentlich)")
            ' Maps display fields to qualified SQL expressions so the filter bar's WHERE clause
            ' works on the joined list query. For example, a filter on MotivInfo is written
            ' against tblFiles.Motiv.
            .DataBaseFieldNames.Add("MotivInfo", "tblFiles.Motiv")
            .DataBaseFieldNames.Add("Motiv", "tabMotiv.ItemValue")
            .DataBaseFieldNames.Add("Freigabe", "tabFreigabe.ItemValue")
            ' Thumbnails, sizes, GUIDs, reference counts and the computed FileExists flag are not
            ' offered as filter fields.
            .ExcludeColumns.Add("Thumb")
            .ExcludeColumns.Add("FileSize")
            .ExcludeColumns.Add("GUID_File")
            .ExcludeColumns.Add("AnzahlMappingDaten")
            .ExcludeColumns.Add("AnzahlMappingGeometrie")
            .ExcludeColumns.Add("AnzahlMappingGeometrieTimeLine")
            .ExcludeColumns.Add("AnzahlMappingGeometrieJournal")
            .ExcludeColumns.Add("FileExists")
            ' Icon resource taken from the application's resource object, which is why this setup
            ' must wait for _App.
            .HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilePlus_7060)
            .SetFocusToFilterText()
            .ReturnBindingSource = False     ' Sorgt dafür, dass sich der Aktualisierungszustand nicht verändert
        End With

        ' First sizing pass; OnLoad and DPI changes repeat it once real font metrics are known.
        UebernehmeMasse()

        ' Built here rather than in the constructor because the item images come from _App's
        ' resources.
        ContextMenu_Init()

        ' Filtern geht nur, wenn die OLEDB-Verbindung da ist. In neueren Versionen von MBCS wird beim Laden
        ' eine globale OLE-DB Verbindung erzeugt, die in dieser Steuerungen genutzt werden kann.
        If _App.Database.OLEDBConnection Is Nothing = False Then PrepareFilter()
    End Sub

    ''' <summary>
    ''' Builds the grid's popup menu in display order with separators between groups. Menu_Clicked
    ''' relies on each item's Tag holding the ID passed to EintragAnlegen.
    ''' </summary>
    Private Sub ContextMenu_Init()
        _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingControl)

        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_CopyValue, "Kopieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Copy), "Kopiert den Wert der Zelle in die Zwischenablage", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_EditFileData, "Eintrag bearbeiten", Nothing, "Eintrag bearbeiten", AddressOf Menu_Clicked)
        Dim aMenu As DXMenuItem = _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_OpenFile, "Datei öffnen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FileOpen), "Datei öffnen", AddressOf Menu_Clicked)
        ' The bold entry marks opening the file, which is also what a double-click does when
        ' IsOpenFileOnDoubleClick is True.
        If aMenu IsNot Nothing Then aMenu.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_SaveFile, "Datei speichern unter", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Save), "Datei speichern unter", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ReplaceFile, "Datei neu zuweisen", Nothing, "Datei neu zuweisen", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ShowBeobachtungen, "Beobachtungen anzeigen", Nothing, "Beobachtungen zu ausgewählten Dateien anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ShowOrte, "Orte und Gebiete anzeigen", Nothing, "Orte zu ausgewählten Dateien anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_AddFiles, "Dateien hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Add_Blue_2019), "Neue Dateien hinzufügen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_AddURL, "URL hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Add_Blue_2019), "Neue Datei aus einer URL hinzufügen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_RemoveFiles, "Dateien löschen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Minus), "Ausgewählte Dateien löschen", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ExportZip, "Dateien exportieren (Zip-Format)", Nothing, "Ausgewählte Dateien als Zip-Datei exportieren", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_ExportMBFiles, "Dateien exportieren (MBFiles-Format)", Nothing, "Ausgewählte Dateien als MBFiles-Datei exportieren", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_UploadFiles, "Dateien zum Hochladen markieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Upload), "Ausgewählte Dateien zum Hochladen auf den melrevik-Webserver markieren (maximal 10 MB pro Datei)", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_UploadFilesNow, "Dateien sofort hochladen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Upload), "Ausgewählte Dateien auf den melrevik-Webserver hochladen (maximal 10 MB pro Datei)", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_DownloadFilesNow, "Dateien sofort herunterladen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Download), "Ausgewählte Dateien vom melrevik-Webserver herunterladen", AddressOf Menu_Clicked)

        ' The grid shows this popup; the enabled state of the entries is recalculated in
        ' GridGroupingControl_ContextMenuOeffnet each time it opens.
        GridGroupingControl.ContextMenuDev = _ContextMenu
    End Sub

    ''' <summary>
    ''' Dispatches a menu click by the numeric Tag of the clicked item. Senders that are not
    ''' DXMenuItem, or tags that are not numeric, are ignored.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim aTag As Object = Nothing

        Dim aMenu As DXMenuItem = TryCast(sender, DXMenuItem)
        If aMenu IsNot Nothing Then aTag = aMenu.Tag
        If IsNumber(aTag) = False Then Exit Sub

        Select Case CInt(aTag)
            Case cCMenu_CopyValue
                ' Copies the value of the cell under the context-menu click; nothing is placed on
                ' the clipboard when that value is empty.
                If GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(NZ(GridGroupingControl.LastContextMenuValue, ""))

            Case cCMenu_AddFiles
                AddNewFiles()

            Case cCMenu_AddURL
                AddNewURL()

            Case cCMenu_RemoveFiles
                RemoveSelectedFiles()

            Case cCMenu_ReplaceFile
                ReplaceSelectedFile()

            Case cCMenu_OpenFile
                OpenSelectedFile()

            Case cCMenu_SaveFile
                SaveSelectedFile()

            Case cCMenu_EditFileData
                EditSelectedFileData()

            Case cCMenu_ExportMBFiles
                SaveSelectedFilesToMBFiles()

            Case cCMenu_ExportZip
                SaveSelectedFilesToZip()

            Case cCMenu_UploadFiles
                UploadSelectedFiles()

            Case cCMenu_UploadFilesNow
                UploadSelectedFilesNow()

            Case cCMenu_DownloadFilesNow
                DownloadSelectedFilesNow()

            Case cCMenu_ShowBeobachtungen
                ' GUIDs_File is evaluated at click time, so the event carries the selection that
                ' is current at that moment.
                RaiseEvent SearchBeobachtungen(GUIDs_File)

            Case cCMenu_ShowOrte
                RaiseEvent SearchOrte(GUIDs_File)
        End Select
    End Sub

    ''' <summary>
    ''' Reads the current display options each time FillGrid runs, so changes to the application
    ''' settings show up at the next refresh.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            ' This is where IsAllowMultiSelect reaches the grid.
            .MultiSelect = IsAllowMultiSelect
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Sets an external filter that RefreshData combines with the filter bar text, then reloads the
    ''' data from the database.
    ''' </summary>
    Public Sub SetFilter(WhereClause As String, WhereClauseCaption As String)
        _WhereClause = WhereClause
        _WhereClauseCaption = WhereClauseCaption
        RefreshData(True)
    End Sub

    ''' <summary>
    ''' Exports the grid's filtered rows to a spreadsheet file. File records and their linked
    ''' observation data are queried in GUID batches that stay under the database's maximum query
    ''' length, the linked values are flattened into comma lists per file, and the merged table is
    ''' passed to the spreadsheet writer.
    ''' </summary>
    Public Sub ExportFileList()
        Dim aBuilder As New Text.StringBuilder
        Dim aDataset As DataSet = Nothing
        Dim aDatasetNektarpflanzen As DataSet = Nothing
        Dim aSortedDT As DataTable = Nothing
        Dim aRows() As DataRow
        Dim aGUID As String = ""
        Dim aColumnValue As String = ""
        Dim aDateityp As String = ""
        Dim aPicturePath As String = ""
        Dim aWert As String = ""
        Dim aWertListe As New SortedSet(Of String)
        Dim aDlg As New SaveFileDialog

        With aDlg
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
            .FilterIndex = 1
            .DefaultExt = "*.xlsx"

            ' Öffne Dialog im letzten Ordner:
            aColumnValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXLSXFile", "")
            ' Only the folder of the remembered file is used, so the dialog opens where the last
            ' export went.
            If IsNothing(aColumnValue) = False AndAlso aColumnValue.Trim = "" = False Then
                Dim aFileInfo = New FileInfo(aColumnValue)
                aColumnValue = aFileInfo.DirectoryName
            End If

            .InitialDirectory = aColumnValue
            .Title = "Dateiliste speichern"
            .CheckPathExists = True
            .RestoreDirectory = True

            ' Cancelling the dialog stops before anything is written or remembered.
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            aColumnValue = .FileName

            If aColumnValue = "" Then Exit Sub
        End With

        ' Merken:
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXLSXFile", aColumnValue)

        ' Datei vorhanden? Dann löschen:
        If IO.File.Exists(aColumnValue) Then IO.File.Delete(aColumnValue)

        ' If the old file could not be removed, the export stops with a warning instead of writing
        ' over it.
        If IO.File.Exists(aColumnValue) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Dateiinformationen nicht exportiert", "Die Dateiinformationen konnte nicht exportiert werden.", _App.Version.AppTitle,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Alle GUIDs abfragen und unteren in Where konvertieren:
        Dim aGUIDs As List(Of String) = GridGroupingControl.FilteredValuesList("GUID_File")
        For i As Integer = 0 To aGUIDs.Count - 1
            If aBuilder.Length > 0 Then aBuilder.Append(",")
            ' GUIDs are formatted as SQL literals for the OLE DB connection and joined with commas
            ' into one IN list.
            aBuilder.Append(FormatGUID(aGUIDs(i), _App.Database.OLEDBConnection, ",", True))

            ' A batch is flushed when the list passes MaxQueryLength minus 500 characters, or at
            ' the last GUID. For example, with a limit of 8000 the list is sent once it passes
            ' 7500 characters. The builder is cleared after each flush, so the next batch starts
            ' empty.
            If aBuilder.Length > _App.Database.MaxQueryLength - 500 OrElse i = aGUIDs.Count - 1 Then
                aWert = aBuilder.ToString
                aBuilder.Clear()

                ' Rohdaten abfragen:
                aBuilder.Append("SELECT tblFiles.GUID_File AS GUID_File, tblFiles.FileName AS Filename, tblFiles.FileExtension AS FileExtension, tblFiles.Bemerkung AS Bemerkung, tblFiles.Copyright AS Copyright, tblFiles.Autor AS Autor, ")
                aBuilder.Append("tblFiles.Titel AS Titel, tblFiles.AutorOeffentlich AS AutorOeffentlich, tblFiles.Auftragnehmer AS Auftragnehmer, tblFiles.Motiv AS MotivInfo, tblFiles.Date_Recording AS Date_Recording, ")
                aBuilder.Append("tabFreigabe.ItemValue AS Freigabe, tabMotiv.ItemValue AS Motiv ")
                aBuilder.Append("FROM tblFiles ")
                aBuilder.Append("LEFT OUTER JOIN tblUserRefList tabFreigabe ON tblFiles.ID_Freigabe = tabFreigabe.ID_URef ")
                aBuilder.Append("LEFT OUTER JOIN tblUserRefList tabMotiv ON tblFiles.ID_Motiv = tabMotiv.ID_URef ")
                aBuilder.Append($"WHERE tblFiles.GUID_File IN ({aWert})")

                ' First query: one row per file, with the release and motif lookups resolved
                ' through two aliases of tblUserRefList.
                aDataset = _App.Database.GetDataset(aBuilder.ToString)
                aBuilder.Clear()

                ' Second query: one row per mapping from a file to an observation, with species,
                ' unit and the detail row whose ID_UF is 2. Outer joins keep mappings that have no
                ' matching observation.
                aBuilder.Append("SELECT tblFilesMapping.GUID_File AS GUID_File, tblDaten.ID_Art AS ID_Art, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, tblEinheiten.Einheit AS Einheit, tblDaten.Ortsbezeichnung AS Ortsbezeichnung, tabNektarpflanze.Wert AS Nektarpflanze ")
                aBuilder.Append("FROM tblFilesMapping ")
                aBuilder.Append("LEFT OUTER JOIN tblDaten ON tblFilesMapping.GUID_Parent = tblDaten.GUID_Daten ")
                aBuilder.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
                aBuilder.Append("LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit = tblEinheiten.ID_Einheit ")
                aBuilder.Append("LEFT OUTER JOIN tblDetails tabNektarpflanze ON tblDaten.GUID_Daten = tabNektarpflanze.GUID_Daten AND tabNektarpflanze.ID_UF = 2 ")
                aBuilder.Append($"WHERE tblFilesMapping.GUID_File IN ({aWert})")

                aDatasetNektarpflanzen = _App.Database.GetDataset(aBuilder.ToString)
                aBuilder.Clear()

                ' Spalten kopieren, um eine Excel-Datei zu erstellen:
                aDataset.Tables(0).Columns.Add("Aufnahmedatum", Type.GetType("System.String"))
                aDataset.Tables(0).Columns.Add("Zielart/Beifang", Type.GetType("System.String"))
                aDataset.Tables(0).Columns.Add("Einheit", Type.GetType("System.String"))
                aDataset.Tables(0).Columns.Add("Nektarpflanze", Type.GetType("System.String"))
                aDataset.Tables(0).Columns.Add("Aufnahmeort/Gebietsname", Type.GetType("System.String"))
                aDataset.Tables(0).Columns("AutorOeffentlich").Caption = "Autor (Öffentlich)"

                ' Daten kopieren:
                For Each aDataRow As DataRow In aDataset.Tables(0).Rows
                    ' Aufnahmedatum:
                    If IsDate(NZ(aDataRow("Date_Recording"), "")) Then
                        aDataRow("Aufnahmedatum") = CDate(NZ(aDataRow("Date_Recording"), "")).ToString("yyyy-MM-dd")
                    End If

                    aGUID = NZ(aDataRow("GUID_File"), "").ToString

                    ' Picks this file's mapping rows; FormatGUID_DataTable formats the GUID for a
                    ' DataTable filter expression on the current DBMS.
                    aRows = aDatasetNektarpflanzen.Tables(0).Select($"GUID_File='{FormatGUID_DataTable(aGUID, _App.Database.DBMS)}'")

                    ' Zielart/Beifang:
                    aWertListe.Clear()
                    For Each aRow As DataRow In aRows
                        ' A species is identified by its display text built from German name,
                        ' scientific name and author, so two rows for the same species count once.
                        aDateityp = _App.NetObjects.Functions.GetArtDisplayText(NZ(aRow("Art_Deutsch"), ""), NZ(aRow("Art_wissenschaftlich"), ""), NZ(aRow("Autor"), ""))

                        If aDateityp.Trim = "" Then Continue For

                        If aWertListe.Contains(aDateityp) = True Then Continue For

                        aWertListe.Add(aDateityp)
                    Next
                    ' Files without linked values keep an empty cell.
                    If aWertListe.Count > 0 Then aDataRow("Zielart/Beifang") = StringListToKommaString(aWertListe)

                    ' Einheit:
                    aWertListe.Clear()
                    For Each aRow As DataRow In aRows
                        aDateityp = NZ(aRow("Einheit"), "")

                        If aDateityp.Trim = "" Then Continue For

                        If aWertListe.Contains(aDateityp) = True Then Continue For

                        aWertListe.Add(aDateityp)
                    Next
                    If aWertListe.Count > 0 Then aDataRow("Einheit") = StringListToKommaString(aWertListe)

                    ' Nektarpflanze:
                    aWertListe.Clear()
                    For Each aRow As DataRow In aRows
                        aDateityp = NZ(aRow("Nektarpflanze"), "")

                        If aDateityp.Trim = "" Then Continue For

                        If aWertListe.Contains(aDateityp) = True Then Continue For

                        aWertListe.Add(aDateityp)
                    Next
                    If aWertListe.Count > 0 Then aDataRow("Nektarpflanze") = StringListToKommaString(aWertListe)

                    ' Ortsbezeichnung:
                    aWertListe.Clear()
                    For Each aRow As DataRow In aRows
                        aDateityp = NZ(aRow("Ortsbezeichnung"), "")

                        If aDateityp.Trim = "" Then Continue For

                        If aWertListe.Contains(aDateityp) = True Then Continue For

                        aWertListe.Add(aDateityp)
                    Next
                    If aWertListe.Count > 0 Then aDataRow("Aufnahmeort/Gebietsname") = StringListToKommaString(aWertListe)
                Next

                ' Verfügbarkeit anpassen:
                If GridGroupingControl.IsFieldVisible("FileExists") Then
                    aDataset.Tables(0).Columns.Add("Datei vorhanden", Type.GetType("System.String"))

                    aPicturePath = Application.Parameter.PicturePath.Value

                    For Each aDataRow As DataRow In aDataset.Tables(0).Rows
                        aGUID = FormatGUID_Std(NZ(aDataRow("GUID_File").ToString, ""))
                        aDateityp = NZ(aDataRow("FileExtension").ToString, "")

                        If IO.File.Exists($"{aPicturePath}\{aGUID}{aDateityp}") Then
                            aDataRow("Datei vorhanden") = "Ja"
                        Else
                            aDataRow("Datei vorhanden") = "Nein"
                        End If
                    Next
                End If

                ' Unnötige Spalten entfernen:
                aDataset.Tables(0).Columns.Remove("Date_Recording")
                aDataset.Tables(0).Columns.Remove("FileExtension")

                ' Unten die Daten anfügen
                If aSortedDT Is Nothing Then
                    aSortedDT = aDataset.Tables(0).Copy
                Else
                    aSortedDT.Merge(aDataset.Tables(0).Copy)
                End If

                aBuilder.Clear()
            End If
        Next

        ' Dateien weitergeben:
        Application.NetObjects.Access.DataTableToExcelFile(aSortedDT, aColumnValue, "Datei-Liste", Nothing)
    End Sub

    ''' <summary>
    ''' Clears both the external filter and the filter bar text, then reloads the list from the
    ''' database.
    ''' </summary>
    Public Sub ClearFilter()
        _WhereClause = ""
        _WhereClauseCaption = ""
        SimpleFilterBar.FilterText = ""
        RefreshData(True)
    End Sub

    ''' <summary>
    ''' Loads the list (re-queried first when ResetDataset is True), computes local presence where
    ''' shown, and binds the table to the grid. It then refits column widths, raises
    ''' RefreshStatusBar and updates the preview.
    ''' </summary>
    Public Sub FillGrid(Optional ResetDataset As Boolean = False)
        Dim aDataset As DataSet = Nothing
        Dim aGUID As String = ""
        Dim aDateityp As String = ""
        Dim aPicturePath As String = ""

        ' Nothing can be loaded before Application is assigned.
        If _App Is Nothing Then Exit Sub

        If ResetDataset = True Then FilesList.Reset()

        SetGridOptions()

        aDataset = FilesList.Dataset

        ' Presence checks touch the disk once per row, so they run only when the FileExists column
        ' is visible.
        If GridGroupingControl.IsFieldVisible("FileExists") Then
            aPicturePath = Application.Parameter.PicturePath.Value

            For Each aDataRow As DataRow In aDataset.Tables(0).Rows
                aGUID = FormatGUID_Std(NZ(aDataRow("GUID_File").ToString, ""))
                aDateityp = NZ(aDataRow("FileExtension").ToString, "")

                ' Stored files are named by GUID plus extension inside PicturePath; for example, a
                ' row whose extension is ".jpg" is checked as that GUID followed by ".jpg".
                If File.Exists($"{aPicturePath}\{aGUID}{aDateityp}") Then
                    aDataRow("FileExists") = True
                Else
                    aDataRow("FileExists") = False
                End If
            Next
        End If

        Dim aGrid = GridGroupingControl
        aGrid.IsReadOnly = True
        ' BeginUpdate and EndUpdate bracket the rebind so the grid redraws once rather than during
        ' each step.
        aGrid.BeginUpdate()
        aGrid.SetDataSource(aDataset.Tables(0), False, True)
        ' Reattaches the MIME icon list to the remembered icon column after rebinding, when that
        ' column still exists.
        If aGrid.Column_Contains(_TypIconsField) Then aGrid.SpalteBildliste(_TypIconsField) = Application.NetObjects.RessourcenFiles.GetMimeTypeImageList()

        ' Captured after binding, because the icon formatter needs the field name the grid
        ' actually uses for FileExtension.
        _FieldName_FileExtension = GridGroupingControl.Column_DataBaseFieldName("FileExtension")
        GridGroupingControl.EndUpdate(True)

        ' Column widths are fitted to their content, capped at 400 pixels each.
        GridGroupingControl.SpaltenbreitenAutomatischAnpassen(400)
        GridGroupingControl.Refresh()

        RaiseEvent RefreshStatusBar()

        ' The selection may have changed with the new data, so the preview is rebuilt.
        ShowSelectedFileThumb()
    End Sub

    ''' <summary>
    ''' Hands the list's table to the filter bar so it knows the available fields, then reapplies
    ''' any filter text already entered. Reading Dataset here loads the list once during setup.
    ''' </summary>
    Private Sub PrepareFilter()
        With SimpleFilterBar
            .SetDataTable(FilesList.Dataset.Tables(0), False)
            .SetFocusToFilterText()
        End With
        If SimpleFilterBar.FilterText.Trim <> "" Then SimpleFilterBar.ApplyFilterText()
    End Sub

    ''' <summary>
    ''' Sets per-cell display options and chooses the type icon.
    ''' </summary>
    Private Sub GridGroupingEx_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        Dim fieldName As String = e.Spaltenname

        Select Case fieldName
            Case "Date_FileInserted"
                ' Both insertion and change dates are shown as day/month/year without a time.
                e.Format = "dd/MM/yyyy"

            Case "Date_FileChanged"
                e.Format = "dd/MM/yyyy"
        End Select

        ' Prüft, ob sich das erste Feld geändert hat (Wenn erstes Feld per drag drop auf eine andere Spalte geschoben wird)
        If FirstVisibleField <> _TypIconsField Then
            _TypIconsField = FirstVisibleField
            GridGroupingControl.SpalteBildliste(_TypIconsField) = Application.NetObjects.RessourcenFiles.GetMimeTypeImageList()
        End If

        ' Column names are compared without regard to case or surrounding spaces. Only cells of
        ' the icon column receive an image index, derived from the row's extension.
        Select Case e.Spaltenname.Trim.ToLower
            Case _TypIconsField.Trim.ToLower
                Dim dateityp As String = NZ(e.Wert(_FieldName_FileExtension), "")

                e.Bildnummer = Application.NetObjects.RessourcenFiles.GetMimeTypeImageListIndex(dateityp)

            Case Else
        End Select

        ' Cell text is shown on one line.
        e.Umbrechen = False
    End Sub

    ''' <summary>
    ''' Recalculated each time the menu opens. Open, save and replace need exactly one selected row,
    ''' other selection-based actions need at least one, and Copy needs a cell value under the
    ''' cursor. Add, URL, upload and download entries are never disabled here.
    ''' </summary>
    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
        _MenuHelfer.Eintrag(cCMenu_CopyValue).Enabled = GridGroupingControl.LastContextMenuValue IsNot Nothing
        _MenuHelfer.Eintrag(cCMenu_RemoveFiles).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(cCMenu_ReplaceFile).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cCMenu_EditFileData).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(cCMenu_OpenFile).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cCMenu_SaveFile).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cCMenu_ExportMBFiles).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(cCMenu_ExportZip).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(cCMenu_ShowBeobachtungen).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(cCMenu_ShowOrte).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
    End Sub

    ''' <summary>
    ''' With several rows selected, EditFiles is raised for the host to handle. With one row,
    ''' frmEditFile opens for it, and on OK only that row is refreshed through UpdateItem rather
    ''' than reloading the list.
    ''' </summary>
    Public Sub EditSelectedFileData()
        If GridGroupingControl.AnzahlAusgewaehlt > 1 Then
            RaiseEvent EditFiles(GUIDs_File)
            Exit Sub
        End If

        If GUID_File = "" Then Exit Sub

        Using aForm As New DevEx.frmEditFile
            With aForm
                .Application = _App
                .GUID_File = GUID_File

                If .ShowDialog(Me) = DialogResult.OK Then UpdateItem(GUID_File)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Linear search over all grid rows that compares GUIDs without regard to case or surrounding
    ''' spaces. It returns -1 when no row matches; for example, " ABC" matches a row holding "abc".
    ''' </summary>
    Public Function GetRowIndex(KeyValue As String) As Integer
        For i As Integer = 0 To GridGroupingControl.AnzahlZeilen - 1
            If NZ(GridGroupingControl.Wert(i, "GUID_File"), "").ToString.Trim.ToLower = KeyValue.Trim.ToLower Then Return i
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Re-queries one file by GUID and writes its values into the existing grid row, keeping
    ''' position and selection unchanged.
    ''' </summary>
    Private Sub UpdateItem(GUID As String)
        If GUID_Empty(GUID) Then Exit Sub

        Dim aRowIndex As Integer = GetRowIndex(GUID)
        ' A file that is not in the current grid is left alone.
        If aRowIndex < 0 Then Exit Sub

        ' GUID: Daten abfragen:
        Dim aNeueFilesList As New clsFilesList(_App)
        Dim aDataset As DataSet
        aNeueFilesList.WhereClause = "tblFiles.GUID_File = " & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True)
        aDataset = aNeueFilesList.Dataset
        If aDataset Is Nothing Then Exit Sub
        ' Anything other than exactly one result row leaves the grid row unchanged.
        If aDataset.Tables(0).Rows.Count <> 1 Then Exit Sub

        ' Zeile in der Tabelle aktualisieren:
        Dim aFieldName As String

        For Each aDataColumn As DataColumn In aDataset.Tables(0).Columns
            ' Each query column is mapped to the grid's field name, and only fields the grid
            ' contains are copied.
            aFieldName = GridGroupingControl.Column_DataBaseFieldName(aDataColumn.ColumnName)

            If GridGroupingControl.Column_Contains(aFieldName) Then
                GridGroupingControl.Wert(aRowIndex, aFieldName) = aDataset.Tables(0).Rows(0).Item(aFieldName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks for a URL, takes its last path segment as the file name, stores a new record with that
    ''' URL and downloads the content. The list is then reloaded. For example, a URL ending in
    ''' "/images/photo.jpg" gives file name photo.jpg and extension .jpg.
    ''' </summary>
    Public Sub AddNewURL()
        Dim aFilesApp As clsFile
        Dim aURL As String = ""
        Dim aFile As String = ""

        Using aForm As New NORNERIO.Standard.Components.Forms.DevEx.frmInputExt(Application.Version.AppTitle, "URL:", "")
            With aForm
                .IsShowHeader = True
                .HeaderText = "Neue URL hinzufügen"
                .Height = 150
                .IsMultiLine = False

                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                ' Blank input ends here without creating a record.
                If aForm.Value.Trim = "" Then Exit Sub

                aURL = aForm.Value.Trim
                aFile = IO.Path.GetFileName(aForm.Value.Trim)

                ' A URL that ends with a slash has no last segment, so no record can be named from
                ' it.
                If aFile.Trim = "" Then
                    _App.ShowMsgBox_Error("Kein Dateiname in der URL", "Aus dieser URL kann kein Dateiname ermittelt werden.")
                    Exit Sub
                End If

                aFilesApp = New clsFile(_App, "")
                If aFilesApp Is Nothing Then Exit Sub

                ' URL speichern:
                aFilesApp.FileURL = aForm.Value.Trim
            End With
        End Using

        ' MBFile:
        aFilesApp.FileName = aFile
        ' The extension is taken from the file name, which also decides the type icon shown in the
        ' grid.
        aFilesApp.FileExtension = IO.Path.GetExtension(aFile)
        ' The record is stored before DownloadFromServer runs.
        aFilesApp.Store()

        aFilesApp.DownloadFromServer()

        FilesList.Reset()
        FillGrid(False)
    End Sub

    ''' <summary>
    ''' Collects the selected GUIDs into a clsFiles set and exports them through its own dialog,
    ''' then reports success or failure. Nothing happens when no file is selected.
    ''' </summary>
    Private Sub SaveSelectedFilesToMBFiles()
        Dim aFilesApp As New clsFiles(_App)
        For Each aGUID As String In GUIDs_File
            aFilesApp.Add_GUID_File(aGUID)
        Next

        If aFilesApp.CountFiles = 0 Then Exit Sub

        If aFilesApp.FilesToMBFiles("", clsFiles.eExportType.MitDialog, Nothing) = True Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Dateien exportiert", "Die Dateien wurden erfolgreich exportiert.", Application.Version.AppTitle,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Dateien nicht exportiert", "Die Dateien konnten nicht exportiert werden.", Application.Version.AppTitle,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Uploads each selected file right away under a cancellable progress display with one step per
    ''' GUID. Empty GUIDs only advance the progress.
    ''' </summary>
    Private Sub UploadSelectedFilesNow()
        Dim aFiles As New List(Of String)

        If GUIDs_File.Count = 0 Then Exit Sub
        Dim aProgress As IProgressTask = ProgressService.Start(New clsProgressInfo With {
            .AllowCancel = True,
            .Title = Application.Version.AppTitle,
            .InfoText = "Dateien werden hochgeladen... Bitte warten...",
            .MinValue = 0,
            .MaxValue = GUIDs_File.Count,
            .Value = 0,
            .IsShowFooterText = True,
            .FooterText = "",
            .Increment = 1,
            .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
        })

        Dim aFile As clsFile
        ' For Each reads GUIDs_File once when the loop starts; cancellation is checked before each
        ' file.
        For Each aGUID As String In GUIDs_File
            If aProgress.IsCancelRequested = True Then Exit For

            If GUID_Empty(aGUID) Then
                aProgress?.PerformStep()
                Continue For
            End If

            aFile = New clsFile(Application, FormatGUID_Std(aGUID))
            aProgress.InfoText = aFile.FileName
            ' DoEvents lets the progress window repaint and accept a cancel click between files.
            System.Windows.Forms.Application.DoEvents()

            aFile.UploadToServer()

            aProgress?.PerformStep()
        Next

        aProgress?.Finish()
    End Sub

    ''' <summary>
    ''' Downloads each selected file under a cancellable progress display. After each successful
    ''' download, the presence columns of the matching selected rows are updated in place instead of
    ''' reloading the list.
    ''' </summary>
    Private Sub DownloadSelectedFilesNow()
        Dim aFiles As New List(Of String)

        If GUIDs_File.Count = 0 Then Exit Sub
        Dim aProgress As IProgressTask = ProgressService.Start(New clsProgressInfo With {
            .AllowCancel = True,
            .Title = Application.Version.AppTitle,
            .InfoText = "Dateien werden heruntergeladen... Bitte warten...",
            .MinValue = 0,
            .MaxValue = GUIDs_File.Count,
            .Value = 0,
            .IsShowFooterText = True,
            .FooterText = "",
            .Increment = 1,
            .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
        })

        Dim aFile As clsFile
        For Each aGUID As String In GUIDs_File
            If aProgress.IsCancelRequested = True Then Exit For

            If GUID_Empty(aGUID) Then
                aProgress?.PerformStep()
                Continue For
            End If

            aFile = New clsFile(Application, FormatGUID_Std(aGUID))
            aProgress.InfoText = aFile.FileName
            System.Windows.Forms.Application.DoEvents()

            If aFile.DownloadFromServer() = True Then
                ' Ausgewählte Zeilen bestimmen:
                For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                    ' Only rows whose GUID equals the downloaded one are changed, as decided by
                    ' GUID_Equal.
                    If GUID_Equal(NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_File"), "").ToString, aGUID) Then
                        ' Neuzeichnen:
                        If aFile.FileExistsIntern = True Then
                            If GridGroupingControl.Column_Contains("FileExists") Then GridGroupingControl.AusgewaehlterWert(i, "FileExists") = True
                            If GridGroupingControl.Column_Contains("Datei vorhanden") Then GridGroupingControl.AusgewaehlterWert(i, "Datei vorhanden") = "Ja"
                        Else
                            If GridGroupingControl.Column_Contains("FileExists") Then GridGroupingControl.AusgewaehlterWert(i, "FileExists") = False
                            If GridGroupingControl.Column_Contains("Datei vorhanden") Then GridGroupingControl.AusgewaehlterWert(i, "Datei vorhanden") = "Nein"
                        End If
                    End If
                Next
            End If

            aProgress?.PerformStep()
        Next

        aProgress?.Finish()

        ' Forces a repaint so the changed cells show, then rebuilds the preview for the current
        ' selection.
        GridGroupingControl.Invalidate()
        GridGroupingControl.Refresh()

        ShowSelectedFileThumb()
    End Sub

    ''' <summary>
    ''' Does not transfer anything itself. It passes the selected GUIDs in standard format to
    ''' FilesWeb.Upload_AddFiles, skipping the call when nothing is selected.
    ''' </summary>
    Private Sub UploadSelectedFiles()
        Dim aFiles As New List(Of String)
        For Each aGUID As String In GUIDs_File
            aFiles.Add(FormatGUID_Std(aGUID))
        Next

        If aFiles.Count = 0 Then Exit Sub

        _App.NetObjects.FilesWeb.Upload_AddFiles(aFiles)
    End Sub

    ''' <summary>
    ''' Same flow as the MBFiles export, but writes a zip archive through FilesToZip with the dialog
    ''' enabled.
    ''' </summary>
    Private Sub SaveSelectedFilesToZip()
        Dim aFilesApp As New clsFiles(_App)
        For Each aGUID As String In GUIDs_File
            aFilesApp.Add_GUID_File(aGUID)
        Next

        If aFilesApp.CountFiles = 0 Then Exit Sub

        If aFilesApp.FilesToZip("", clsFiles.eExportType.MitDialog, False) = True Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Dateien exportiert", "Die Dateien wurden erfolgreich exportiert.", Application.Version.AppTitle,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Dateien nicht exportiert", "Die Dateien konnten nicht exportiert werden.", Application.Version.AppTitle,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Shows the preview of the first selected file, with a search symbol added when the file is
    ''' missing locally, or clears the preview when nothing is selected.
    ''' </summary>
    Private Sub ShowSelectedFileThumb()
        If GUID_File = "" Then
            _SelectedImageFileExists = True
            picVorschau.Image = Nothing
            Exit Sub
        End If

        Dim aFilesApp As New clsFile(_App, GUID_File)
        If aFilesApp Is Nothing Then
            _SelectedImageFileExists = True
            picVorschau.Image = Nothing
            Exit Sub
        End If

        ' Presence is read from the file object, not from the grid's FileExists column.
        _SelectedImageFileExists = aFilesApp.FileExistsIntern
        picVorschau.Image = Vorschaubild(aFilesApp.Thumb, _SelectedImageFileExists)
    End Sub

    ''' <summary>
    ''' Returns the thumbnail unchanged when the file exists. Otherwise it returns the search icon
    ''' alone when there is no thumbnail, or both drawn on a canvas as large as the larger of the
    ''' two, with the icon at the bottom right. For example, a 120x90 thumbnail with a 32x32 icon
    ''' gives a 120x90 image with the icon at (88,58).
    ''' </summary>
    Private Function Vorschaubild(oThumb As Image, bVorhanden As Boolean) As Image
        If bVorhanden = True Then Return oThumb

        Dim aSuchBild As Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.FolderSearch_32)

        If oThumb Is Nothing Then
            Vorschaubild = aSuchBild
        Else
            Dim aCombined As New Bitmap(Math.Max(oThumb.Width, aSuchBild.Width), Math.Max(oThumb.Height, aSuchBild.Height))
            Using aGC As Graphics = Graphics.FromImage(aCombined)
                aGC.DrawImage(oThumb, 0, 0, oThumb.Width, oThumb.Height)
                aGC.DrawImage(aSuchBild, aCombined.Width - aSuchBild.Width, aCombined.Height - aSuchBild.Height, aSuchBild.Width, aSuchBild.Height)
            End Using

            Vorschaubild = aCombined
        End If
    End Function

    ''' <summary>
    ''' Pins the preview column to a width derived from the font height and the filter row to the
    ''' filter bar's minimum height. Recomputing after font or DPI changes keeps both in proportion.
    ''' </summary>
    Private Sub UebernehmeMasse()
        Dim aThumbnailBreite As Integer = Font.Height * cZeilenBreiteVorschau
        Dim aFilterBarHoehe As Integer = SimpleFilterBar.MinimumSize.Height

        LayoutMain.BeginUpdate()

        itemVorschau.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' Equal minimum and maximum widths fix the preview width.
        itemVorschau.MinSize = New Size(aThumbnailBreite, 0)
        itemVorschau.MaxSize = New Size(aThumbnailBreite, 0)

        ' A zero minimum height would pin the filter row to nothing, so the height is constrained
        ' only when a positive value is known.
        If aFilterBarHoehe > 0 Then
            itemFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            itemFilter.MinSize = New Size(0, aFilterBarHoehe)
            itemFilter.MaxSize = New Size(0, aFilterBarHoehe)
        End If

        LayoutMain.EndUpdate()
    End Sub

    ''' <summary>
    ''' Applies the sizes at load and again through BeginInvoke after pending messages, when the
    ''' layout has settled and the final font metrics apply.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        UebernehmeMasse()

        If IsHandleCreated Then BeginInvoke(CType(AddressOf UebernehmeMasse, MethodInvoker))
    End Sub

    ''' <summary>
    ''' A DPI change alters the font height, so the layout sizes are recalculated after the change
    ''' completes.
    ''' </summary>
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)

        If IsHandleCreated Then BeginInvoke(CType(AddressOf UebernehmeMasse, MethodInvoker))
    End Sub

    ''' <summary>
    ''' Opens the local copy when present. Otherwise, if the server has the file, it opens the
    ''' server URL through clsProzess; when neither exists nothing happens.
    ''' </summary>
    Public Sub OpenSelectedFile()
        If GUID_File = "" Then Exit Sub

        Dim aFilesApp As New clsFile(_App, GUID_File)
        If aFilesApp Is Nothing Then Exit Sub

        If aFilesApp.FileExistsIntern = True Then
            aFilesApp.Open()
        Else
            If aFilesApp.Server_FileExists = True Then clsProzess.Oeffnen(aFilesApp.Server_FileURL())
        End If
    End Sub

    ''' <summary>
    ''' Copies the local copy of the selected file to a chosen path. Files without a local copy
    ''' produce a warning instead of a dialog.
    ''' </summary>
    Public Sub SaveSelectedFile()
        If GUID_File = "" Then Exit Sub

        Dim aFilesApp As New clsFile(_App, GUID_File)
        Dim aZielFile As String = ""

        If aFilesApp Is Nothing Then Exit Sub

        If aFilesApp.FileExistsIntern = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Datei nicht im Dokumentenverzeichnis", "Die Datei ist nicht im Dokumentenverzeichnis vorhanden.", _App.Version.AppTitle,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Exit Sub
        End If

        ' The dialog is prefilled with the stored name and extension and remembers its folder
        ' under the SaveSelectedFile key.
        aZielFile = _App.ShowSaveFileDialog("Datei speichern unter", cRegistryName, "SaveSelectedFile", "Alle Dateien (*.*)|*.*",
                                           1, aFilesApp.FileExtension, aFilesApp.FileName)
        If aZielFile.Trim = "" Then Exit Sub

        ' An existing target is deleted first, so a file present afterwards can only have come
        ' from SaveAs; its absence is then reported as failure.
        If File.Exists(aZielFile) = True Then File.Delete(aZielFile)

        aFilesApp.SaveAs(aZielFile, False)
        If File.Exists(aZielFile) = False Then clsTaskDialog.ZeigeMeldung(Nothing, "Datei nicht gespeichert", "Die Datei konnte nicht gespeichert werden.", _App.Version.AppTitle,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Replaces the stored content of the selected record with a newly chosen file while keeping
    ''' the record's GUID, then reloads the list.
    ''' </summary>
    Public Sub ReplaceSelectedFile()
        Dim aDialog As New OpenFileDialog
        Dim aOpenFolder As String

        If GUID_File = "" Then Exit Sub

        With aDialog
            .Filter = "Alle Dateien|*.*;*.*"
            .FilterIndex = 1
            aOpenFolder = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastOpenFile", "")
            If aOpenFolder <> "" Then .InitialDirectory = Path.GetDirectoryName(aOpenFolder)
            .Title = "Datei neu zuweisen"
            .CheckPathExists = True
            .RestoreDirectory = True
            .Multiselect = False

            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            If .FileName = "" Then Exit Sub

            ' Files whose type yields no MIME type are rejected with a message before the record
            ' is touched.
            If GetMimeType(aDialog.FileName).Trim = "" Then
                Application.ShowMsgBox_Info("Dateityp nicht erlaubt", "Dateien mit diesem Dateityp können nicht hinzugefügt werden.")
                Exit Sub
            End If

            Dim aFile = New clsFile(_App, GUID_File)

            With aFile
                .SetNewFile(aDialog.FileName, True, False)
                .Store()
            End With
        End With

        ' Reset forces the next FillGrid to query the changed record again.
        FilesList?.Reset()
        FillGrid()
        aDialog?.Dispose()
        aDialog = Nothing
    End Sub

    ''' <summary>
    ''' Adds one new record for each chosen file that has a known MIME type, then reloads the list
    ''' once. It stops with an error message when the document folder in PicturePath does not exist.
    ''' </summary>
    Public Sub AddNewFiles()
        Dim aFortschrittsbalken As IProgressTask
        Dim aDialog As New OpenFileDialog

        If Directory.Exists(Application.Parameter.PicturePath.Value) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Dokumentenverzeichnis nicht gefunden", $"Das eingestellte Dokumentenverzeichnis ist nicht vorhanden.{vbCrLf}{vbCrLf}Bitte prüfen Sie diese Einstellung in den Optionen.", _App.Version.AppTitle,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Exit Sub
        End If

        With aDialog
            .Filter = "Alle Dateien|*.*;*.*"
            .FilterIndex = 1

            ' Öffne Dialog im letzten Ordner:
            Dim aSaveFolder = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastOpenFile", "")
            If aSaveFolder <> "" Then .InitialDirectory = Path.GetDirectoryName(aSaveFolder)

            .Title = "Neue Dateien hinzufügen"
            .CheckPathExists = True
            .RestoreDirectory = True
            .Multiselect = True

            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            If .FileNames.Length = 0 Then Exit Sub

            Dim aFilesApp As clsFile

            For Each aItem As String In .FileNames
                ' Dateityp prüfen: Dateien ohne bekannten MIME-Typ werden übersprungen
                If GetMimeType(aItem).Trim = "" Then
                    Continue For
                End If

                aFilesApp = New clsFile(_App)

                With aFilesApp
                    .SetNewFile(aItem, True, False)
                    .Store()
                End With

                ' Saved after each added file, so the dialog later reopens in the folder of the
                ' last file added.
                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastOpenFile", aItem)
            Next
        End With

        ' The grid is refilled once after all files are stored rather than per file.
        FilesList?.Reset()
        FillGrid()
        aDialog?.Dispose()
        aDialog = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the selected files after a yes/no question worded for one or for several files, with
    ''' No as the default button.
    ''' </summary>
    Public Sub RemoveSelectedFiles()
        Dim aFilesApp As clsFile

        Dim aGUIDs As List(Of String) = GUIDs_File
        If aGUIDs.Count = 0 Then Exit Sub

        Select Case aGUIDs.Count
            Case 0
                Exit Sub

            Case 1
                ' Aktuellen Eintrag löschen?
                Dim aResult As DialogResult = clsTaskDialog.ZeigeMeldung(Nothing, "Datei löschen?", "Möchten Sie die ausgewählte Datei wirklich löschen?", _App.Version.AppTitle,
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If aResult <> DialogResult.Yes Then Exit Sub

            Case Else
                Dim aResult As DialogResult = clsTaskDialog.ZeigeMeldung(Nothing, "Dateien löschen?", "Möchten Sie die ausgewählten Dateien wirklich löschen?", _App.Version.AppTitle,
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If aResult <> DialogResult.Yes Then Exit Sub
        End Select

        ' The wait cursor is restored in Finally, even when a delete throws.
        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        Try

            For Each aGUID As String In aGUIDs
                aFilesApp = New clsFile(_App, aGUID)
                aFilesApp.Delete()
            Next

            FilesList?.Reset()
            ' The reload runs only after every selected file has been processed.
            FillGrid()
        Finally
            Cursor = Cursors.Default
            UseWaitCursor = False
        End Try
    End Sub

    ''' <summary>
    ''' Combines the filter bar clause with the external clause from SetFilter into the list's
    ''' WhereClause, then refills the grid. For example, "A" from the filter bar and "B" from
    ''' SetFilter become "(A) AND (B)"; when both are blank the filter is cleared.
    ''' </summary>
    Public Sub RefreshData(Optional ReloadData As Boolean = False)
        Dim aWhereClause As String = ""

        aWhereClause = SimpleFilterBar.WhereClause

        If aWhereClause.Trim <> "" AndAlso _WhereClause.Trim <> "" Then
            FilesList.WhereClause = "(" & aWhereClause.Trim & ") AND (" & _WhereClause.Trim & ")"
        ElseIf aWhereClause.Trim <> "" Then
            FilesList.WhereClause = aWhereClause.Trim
        ElseIf _WhereClause.Trim <> "" Then
            FilesList.WhereClause = _WhereClause.Trim
        Else
            FilesList.WhereClause = ""
        End If

        FillGrid(ReloadData)
    End Sub

    Public Sub ShowColumnSelector()
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

    ''' <summary>
    ''' Builds display text. Numeric file sizes are formatted by clsFileFunctions and other values
    ''' shown blank, and recording dates are shown as day.month.year unless the raw value is DBNull.
    ''' </summary>
    Private Sub GridGroupingControl_ZelltextFormatieren(e As ZelltextEventArgs) Handles GridGroupingControl.ZelltextFormatieren
        Dim aFileSize As String

        Select Case e.Spaltenname.Trim.ToLower()
            Case "FileSize".ToLower()
                aFileSize = NZ(e.Wert("FileSize"), "")
                If IsNumber(aFileSize) Then
                    e.Anzeigetext = FileFunctions.GetFileSize(CInt(aFileSize))
                Else
                    e.Anzeigetext = ""
                End If

            Case "Date_Recording".ToLower()
                If e.Rohwert IsNot DBNull.Value Then
                    e.Anzeigetext = CDate(e.Wert("Date_Recording")).ToString("dd.MM.yyyy")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Opens the selected file when IsOpenFileOnDoubleClick is set, then always raises
    ''' FileDoubleClick.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        If IsOpenFileOnDoubleClick Then OpenSelectedFile()

        RaiseEvent FileDoubleClick()
    End Sub

    ''' <summary>
    ''' A selection change updates the host's status bar and the preview.
    ''' </summary>
    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent RefreshStatusBar()

        ShowSelectedFileThumb()
    End Sub

    ''' <summary>
    ''' A refresh requested by the grid reloads from the database with the current filters.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        RefreshData(True)
    End Sub

    ''' <summary>
    ''' With OnlyVisibleRows, only rows between TopRowIndex and BottomRowIndex are measured, which
    ''' keeps fitting quick on long lists.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, OnlyVisibleRows As Boolean)
        If OnlyVisibleRows = True Then
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingControl.TopRowIndex, GridGroupingControl.BottomRowIndex)
        Else
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If
    End Sub

    ''' <summary>
    ''' Any change in the filter bar rebuilds the WHERE clause and reloads from the database.
    ''' </summary>
    Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
        RefreshData(True)
    End Sub
End Class
End Namespace

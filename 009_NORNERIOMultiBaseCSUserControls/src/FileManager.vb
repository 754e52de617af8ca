' A Windows Forms user control that lists stored files in a read-only grouping grid, with a filter
' bar, a thumbnail preview and a context menu for adding, replacing, opening, exporting,
' uploading, downloading and deleting files. Setting Application runs InitForm, which configures
' the grid, the filter bar and the menu and binds the filter bar to the lazily built files list.
' Filter changes, SetFilter, ClearFilter and the grid's RefreshGrid event all go through
' RefreshData, which builds the combined where clause and calls FillGrid to rebind the grid.
' Changes to the selection refresh the thumbnail and raise RefreshStatusBar. Actions that need the
' host form, such as searching observations or places, or editing several files at once, are
' handed out as events that carry the selected file GUIDs.
Imports NORNERIO.MultiBaseCS.BaseClasses

Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid


Public Class FileManager
	''' <summary>
	''' Registry section under which the grid keeps its layout and this control keeps its last
	''' export path, last open path and save-dialog state.
	''' </summary>
	Private Const cRegistryName As String = "UserControls.FileManager"


	'   Property Variables
	Private _App As clsApplication = Nothing
	''' <summary>
	''' Created on first use by the FilesList property with whatever _App holds at that moment, so
	''' Application must be set before anything reads FilesList.
	''' </summary>
	Private _FilesList As clsFilesList = Nothing
	Private _FileFunctions As clsFileFunctions = Nothing
	''' <summary>
	''' Name of the column that shows the MIME-type icon. It starts empty and is set by the
	''' QueryCellStyleInfo handler to the first visible column, so the icons follow that column when
	''' the user reorders or hides columns.
	''' </summary>
	Private _TypIconsField As String = ""
	Private _ImageList As ImageList = Nothing
	''' <summary>
	''' Grid field name of FileExtension. FillGrid resolves it after binding, and it is the key used
	''' to pick the icon index for each row.
	''' </summary>
	Private _FieldName_FileExtension As String = ""
	''' <summary>
	''' Read by the PictureBox Paint handler. When False, a warning icon is drawn over the thumbnail
	''' to show that the file is not in the local document folder.
	''' </summary>
	Private _SelectedImageFileExists As Boolean = False

	''' <summary>
	''' External filter set by SetFilter. RefreshData ANDs it with the filter bar's clause, and the
	''' caption is only exposed for display.
	''' </summary>
	Private _WhereClause As String = ""
	Private _WhereClauseCaption As String = ""

	''' <summary>
	''' Declared WithEvents so that the Opening handler can enable items according to the current
	''' selection every time the menu is shown.
	''' </summary>
	Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

	Public Event FileDoubleClick()
	Public Event RefreshStatusBar()
	Public Event SearchBeobachtungen(ByVal GUID_Files As List(Of String))
	Public Event SearchOrte(ByVal GUID_Files As List(Of String))
	Public Event EditFiles(ByVal GUID_Files As List(Of String))

	''' <summary>
	''' Each constant serves twice: as the numeric Tag that Menu_Clicked dispatches on, and, through
	''' ToString, as the item key that the Opening handler uses to find items, e.g. "10008" for the
	''' copy item.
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


	Public Sub New()

		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()
		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

	End Sub


	''' <summary>
	''' When True, a double click opens the file before FileDoubleClick is raised. The event is
	''' raised in either case.
	''' </summary>
	Property IsOpenFileOnDoubleClick As Boolean = True
	''' <summary>
	''' Applied to the grid only in SetGridOptions, so a change takes effect at the next FillGrid.
	''' </summary>
	Property IsAllowMultiSelect As Boolean = False


	Public ReadOnly Property WhereClauseCaption As String
		Get
			Return _WhereClauseCaption
		End Get
	End Property

	Public ReadOnly Property GUID_File As String
		Get
			' Returns the empty string when nothing is selected. Callers treat "" as "no file", so
			' every single-file action starts by checking for it.
			If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return ""

			' With several rows selected, only the first selected record's GUID is returned.
			Return Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record(GridGroupingControl.Column_DataBaseFieldName("GUID_File")), "").ToString
		End Get
	End Property

	Public ReadOnly Property GUIDs_File As List(Of String)
		Get
			' Collects the GUID column of every selected record. List.Remove drops only one
			' occurrence of the empty string.
			Dim RetVal As List(Of String) = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_File"))

			If RetVal.Contains("") Then RetVal.Remove("")

			Return RetVal
		End Get
	End Property

	Public ReadOnly Property NumRows As Integer
		Get
			Return GridGroupingControl.Table.Records.Count
		End Get
	End Property


	Public ReadOnly Property NumFilteredRows As Integer
		Get
			Return GridGroupingControl.Table.FilteredRecords.Count
		End Get
	End Property

	Public ReadOnly Property NumColumns As Integer
		Get
			Return GridGroupingControl.AllColumns.Count
		End Get
	End Property

	Public ReadOnly Property NumSelected As Integer
		Get
			Return GridGroupingControl.Table.SelectedRecords.Count
		End Get
	End Property

	''' <summary>
	''' Reads index 0, so the grid must have at least one visible column whenever this is called.
	''' </summary>
	Private ReadOnly Property FirstVisibleField As String
		Get
			Return GridGroupingControl.TableDescriptor.VisibleColumns(0).Name
		End Get
	End Property

	Private ReadOnly Property FileFunctions As clsFileFunctions
		Get
			If _FileFunctions Is Nothing Then
				_FileFunctions = New clsFileFunctions
			End If

			Return _FileFunctions
		End Get
	End Property

	Private ReadOnly Property FilesList As clsFilesList
		Get
			If _FilesList Is Nothing Then
				' Passes _App as it is at first access. The instance is then reused and only Reset
				' between loads.
				_FilesList = New clsFilesList(_App)
			End If

			Return _FilesList
		End Get
	End Property

	<System.ComponentModel.Browsable(False)>
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			' Every assignment reruns the whole InitForm setup, including building a new context
			' menu.
			_App = value

			InitForm()
		End Set
	End Property

	Private Sub InitForm()
		' Nothing is configured until an application object is present, and FillGrid checks the
		' same condition.
		If _App Is Nothing Then Return

		With GridGroupingControl
			.AppTitle = _App.Version.AppTitle
			.RegistryName = cRegistryName

			.IsUseInternColumnRemove = True
			.IsUseInternColumnSelection = True

			.InternContextmenuOnHeaders_ShowColumnSelector = True
			.InternContextmenuOnHeaders_ShowRemoveColumn = True
			.InternContextmenuOnHeaders_Enabled = True
			.InternContextmenuOnHeaders_ShowEnableFilterBar = True

			' The grid is kept read-only. Edits go through frmEditFile and are written back row by
			' row in UpdateItem.
			.IsReadOnly = True

			.FixedColumnWidths_Set("Date_FileInserted", 120)
			.FixedColumnWidths_Set("Date_FileChanged", 120)

			.IsUseAutoColumnWidths = True
			.AllowUserResizeRows = False


			.AlternatingRowColor = _App.System.AlternatingRowColor
			.SelectionBackColor = _App.System.SelectionColor

			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont

			'       Die Felder
			.ExcludeColumns.Add("Thumb")
			.ExcludeColumns.Add("FileExtension")

			'       Die Captions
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

		With SimpleFilterBar
			'   Die FeldCaptions
			.FieldCaptions.Add("FileExtension", "Dateierweiterung")
			.FieldCaptions.Add("FileName", "Dateiname")
			.FieldCaptions.Add("FileSize", "Dateigröße")
			.FieldCaptions.Add("FileSourcePath", "Quelldatei")
			.FieldCaptions.Add("Date_FileInserted", "Datei: Hinzugefügt am")
			.FieldCaptions.Add("Date_FileChanged", "Datei: Änderungsdatum")
			.FieldCaptions.Add("Date_Recording", "Aufnahmedatum")
			.FieldCaptions.Add("MotivInfo", "Motivbeschreibung")
			.FieldCaptions.Add("AutorOeffentlich", "Autor (Öffentlich)")

			'   Die Feldnamen der Datenbank
			.DataBaseFieldNames.Add("MotivInfo", "tblFiles.Motiv")
			.DataBaseFieldNames.Add("Motiv", "tabMotiv.ItemValue")
			.DataBaseFieldNames.Add("Freigabe", "tabFreigabe.ItemValue")

			'   Felder die nicht angezeigt werden sollen
			.ExcludeColumns.Add("Thumb")
			.ExcludeColumns.Add("FileSize")
			.ExcludeColumns.Add("GUID_File")
			.ExcludeColumns.Add("AnzahlMappingDaten")
			.ExcludeColumns.Add("AnzahlMappingGeometrie")
			.ExcludeColumns.Add("AnzahlMappingGeometrieTimeLine")
			.ExcludeColumns.Add("AnzahlMappingGeometrieJournal")
			.ExcludeColumns.Add("FileExists")

			.SetFocusToFilterText()
			' The filter bar is asked for a where clause rather than a binding source, which
			' RefreshData then merges into FilesList.WhereClause.
			.ReturnBindingSource = False
		End With


		With SplitContainer
			' Panel2 holds the thumbnail and keeps a fixed width of 150 pixels. For a control 800
			' pixels wide the splitter sits at 650, and resizing only changes the grid panel.
			.FixedPanel = FixedPanel.Panel2
			.SplitterDistance = SplitContainer.Width - 150
			.IsSplitterFixed = True
		End With


		' The menu must be built before PrepareFilter. PrepareFilter may apply a pending filter
		' text, which raises FilterChanged and leads to a FillGrid.
		ContextMenu_Init()
		PrepareFilter()
	End Sub

	Private Sub ContextMenu_Init()
		Dim Menu As ToolStripMenuItem

		' A new strip is created on each InitForm and replaces the grid's ContextMenuStrip at the
		' end of this method.
		_ContextMenu = New ContextMenuStrip

		With _ContextMenu
			.Items.Clear()
			.DropShadowEnabled = True
			.LayoutStyle = ToolStripLayoutStyle.Table
			.ShowImageMargin = True
			.ShowItemToolTips = True
		End With

		With _App.NetObjects.Controls
			' The second argument is the item key that the Opening handler looks up, and the
			' fourth is the numeric tag that Menu_Clicked reads, so both must stay tied to the
			' same constant.
			.AddToolStripMenuItem(_ContextMenu, cCMenu_CopyValue.ToString, "Kopieren", cCMenu_CopyValue, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Copy), "Kopiert den Wert der Zelle in die Zwischenablage", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

			.AddToolStripSeparator(_ContextMenu)

			.AddToolStripMenuItem(_ContextMenu, cCMenu_EditFileData.ToString, "Eintrag bearbeiten", cCMenu_EditFileData, Nothing, "Eintrag bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			Menu = .AddToolStripMenuItem(_ContextMenu, cCMenu_OpenFile.ToString, "Datei öffnen", cCMenu_OpenFile, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Notepad_6286), "Datei öffnen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			' The bold font marks opening the file as the default action, which matches what a
			' double click does.
			If Menu IsNot Nothing Then Menu.Font = New Font(Menu.Font, FontStyle.Bold)

			.AddToolStripMenuItem(_ContextMenu, cCMenu_SaveFile.ToString, "Datei speichern unter", cCMenu_SaveFile, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.media_save_3569), "Datei speichern unter", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu, cCMenu_ReplaceFile.ToString, "Datei neu zuweisen", cCMenu_ReplaceFile, Nothing, "Datei neu zuweisen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			.AddToolStripSeparator(_ContextMenu)

			.AddToolStripMenuItem(_ContextMenu, cCMenu_ShowBeobachtungen.ToString, "Beobachtungen anzeigen", cCMenu_ShowBeobachtungen, Nothing, "Beobachtungen zu ausgewählten Dateien anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu, cCMenu_ShowOrte.ToString, "Orte und Gebiete anzeigen", cCMenu_ShowOrte, Nothing, "Orte zu ausgewählten Dateien anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			.AddToolStripSeparator(_ContextMenu)

			.AddToolStripMenuItem(_ContextMenu, cCMenu_AddFiles.ToString, "Dateien hinzufügen", cCMenu_AddFiles, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Add_Blue_2019), "Neue Dateien hinzufügen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu, cCMenu_AddURL.ToString, "URL hinzufügen", cCMenu_AddURL, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Add_Blue_2019), "Neue Datei aus einer URL hinzufügen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu, cCMenu_RemoveFiles.ToString, "Dateien löschen", cCMenu_RemoveFiles, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Minus), "Ausgewählte Dateien löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

			.AddToolStripSeparator(_ContextMenu)

			.AddToolStripMenuItem(_ContextMenu, cCMenu_ExportZip.ToString, "Dateien exportieren (Zip-Format)", cCMenu_ExportZip, Nothing, "Ausgewählte Dateien als Zip-Datei exportieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu, cCMenu_ExportMBFiles.ToString, "Dateien exportieren (MBFiles-Format)", cCMenu_ExportMBFiles, Nothing, "Ausgewählte Dateien als MBFiles-Datei exportieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			.AddToolStripSeparator(_ContextMenu)

			.AddToolStripMenuItem(_ContextMenu, cCMenu_UploadFiles.ToString, "Dateien zum Hochladen markieren", cCMenu_UploadFiles, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Upload), "Ausgewählte Dateien zum Hochladen auf den melrevik-Webserver markieren (maximal 10 MB pro Datei)", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu, cCMenu_UploadFilesNow.ToString, "Dateien sofort hochladen", cCMenu_UploadFilesNow, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Upload), "Ausgewählte Dateien auf den melrevik-Webserver hochladen (maximal 10 MB pro Datei)", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu, cCMenu_DownloadFilesNow.ToString, "Dateien sofort herunterladen", cCMenu_DownloadFilesNow, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Download), "Ausgewählte Dateien vom melrevik-Webserver herunterladen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
		End With

		Me.GridGroupingControl.ContextMenuStrip = _ContextMenu
	End Sub

	''' <summary>
	''' Routes every context-menu item through one handler by its numeric Tag. Items without a
	''' numeric tag are ignored.
	''' </summary>
	Private Sub Menu_Clicked(sender As Object, e As EventArgs)
		Dim TagValue As Object = Nothing

		Dim Item As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

		If Not Item Is Nothing Then
			TagValue = Item.Tag
		End If

		If Not IsNumber(TagValue) Then Return

		Select Case CInt(TagValue)
			Case cCMenu_CopyValue
				' The Opening handler enables this item on a value that is not Nothing, and this
				' check also skips an empty value, so an empty cell never clears the clipboard.
				If Me.GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(NZ(Me.GridGroupingControl.LastContextMenuValue, ""))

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
				' Searching is left to the host through an event that carries the selected GUIDs.
				RaiseEvent SearchBeobachtungen(Me.GUIDs_File)

			Case cCMenu_ShowOrte
				RaiseEvent SearchOrte(Me.GUIDs_File)

		End Select
	End Sub

	''' <summary>
	''' Re-reads the application's display options on every fill, so option changes show at the next
	''' refresh.
	''' </summary>
	Private Sub SetGridOptions()
		With Me.GridGroupingControl
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
			.MultiSelect = Me.IsAllowMultiSelect

			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
		End With
	End Sub

	''' <summary>
	''' Stores the external filter and reloads at once with ResetDataset True, so the files list is
	''' requeried rather than reused.
	''' </summary>
	Public Sub SetFilter(ByVal WhereClause As String, ByVal WhereClauseCaption As String)
		_WhereClause = WhereClause
		_WhereClauseCaption = WhereClauseCaption

		RefreshData(True)
	End Sub

	''' <summary>
	''' Exports the grid's filtered rows to a spreadsheet. It reloads the file data from the
	''' database in batches of GUIDs, adds columns that join distinct species, units, nectar plants
	''' and places per file, and optionally adds whether the file exists, then writes one table.
	''' </summary>
	Public Sub ExportFileList()
		Dim SortBuilder As New Text.StringBuilder
		Dim Dataset As DataSet = Nothing
		Dim DatasetDetails As DataSet = Nothing
		Dim dtResult As DataTable = Nothing
		Dim rows() As DataRow

		Dim GUID As String = ""
		Dim GUID_Details As String = ""
		Dim FileExtension As String = ""
		Dim ValueText As String = ""
		Dim PicturePath As String = ""
		Dim FileName As String = ""
		Dim HashSetStrings As SortedSet(Of String) = New SortedSet(Of String)

		Dim SaveFileDialog As New SaveFileDialog
		Dim GUIDs As List(Of String)

		With SaveFileDialog
			.Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
			.FilterIndex = 1
			.DefaultExt = "*.xlsx"

			' The registry holds the full path of the last export, and only its directory is used
			' as the starting folder.
			FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXLSXFile", "")
			If FileName <> "" Then
				Dim f As New IO.FileInfo(FileName)
				FileName = f.DirectoryName
			End If

			.InitialDirectory = FileName

			.Title = "Datenreihen speichern"
			.CheckPathExists = True
			.RestoreDirectory = True

			If .ShowDialog = DialogResult.OK Then
				FileName = .FileName
			Else
				Return
			End If

			If FileName = "" Then Return
		End With

		' The path is remembered before the export runs, so it is kept even if the export then
		' fails.
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXLSXFile", FileName)


		' An existing target is deleted first so that leftover content is not mixed with the new
		' export. If the deletion fails, the existence check below stops the export with a
		' warning.
		Try
			If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
		Catch oEx As IO.IOException
			' The file is still in use; the check below reports it.
		End Try

		If IO.File.Exists(FileName) Then
			MessageBox.Show("Die Dateiinformationen konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

			Return
		End If

		' The export covers the rows the grid currently shows after filtering, not just the
		' selected ones. With no such rows the loop never runs, and dtResult is still Nothing when
		' it is handed to the export.
		GUIDs = GridGroupingControl.FilteredValuesList("GUID_File")

		For n As Integer = 0 To GUIDs.Count - 1
			If SortBuilder.Length > 0 Then SortBuilder.Append(",")
			' SortBuilder first accumulates the quoted GUID list for the IN clause. The same
			' builder is then cleared and reused for each SQL statement, so the order of Clear
			' calls below matters.
			SortBuilder.Append(FormatGUID(GUIDs(n), _App.Database.OLEDBConnection, ","))

			' A batch is flushed when the list passes MaxQueryLength minus 500 characters, or at
			' the last GUID. With a limit of 8000, a batch closes once the list exceeds 7500
			' characters, and the remainder goes out with the final GUID.
			If SortBuilder.Length > _App.Database.MaxQueryLength - 500 OrElse n = GUIDs.Count - 1 Then
				' GUID holds the batch's IN list here. It is overwritten further down by each
				' row's GUID only after both queries have used it.
				GUID = SortBuilder.ToString
				SortBuilder.Clear()

				'   Die eigentlichen Informationen laden
				SortBuilder.Append("SELECT tblFiles.GUID_File AS GUID_File, tblFiles.FileName AS Filename, tblFiles.FileExtension AS FileExtension, tblFiles.Bemerkung AS Bemerkung, tblFiles.Copyright AS Copyright, tblFiles.Autor AS Autor, ")
				SortBuilder.Append("tblFiles.Titel AS Titel, tblFiles.AutorOeffentlich AS AutorOeffentlich, tblFiles.Auftragnehmer AS Auftragnehmer, tblFiles.Motiv AS MotivInfo, tblFiles.Date_Recording AS Date_Recording, ")
				SortBuilder.Append("tabFreigabe.ItemValue AS Freigabe, tabMotiv.ItemValue AS Motiv ")

				SortBuilder.Append("FROM tblFiles ")

				SortBuilder.Append("LEFT OUTER JOIN tblUserRefList tabFreigabe ON tblFiles.ID_Freigabe = tabFreigabe.ID_URef ")
				SortBuilder.Append("LEFT OUTER JOIN tblUserRefList tabMotiv ON tblFiles.ID_Motiv = tabMotiv.ID_URef ")

				SortBuilder.Append("WHERE tblFiles.GUID_File IN (" & GUID & ")")
				' One row per file, with the release and motif lookups joined in. Left joins keep
				' files whose lookup ids are empty.
				Dataset = _App.Database.GetDataset(SortBuilder.ToString)

				'   Und die Details
				SortBuilder.Clear()

				' One row per mapping from file to observation. The grouping below folds these
				' into comma-joined text per file.
				SortBuilder.Append("SELECT tblFilesMapping.GUID_File AS GUID_File, tblDaten.ID_Art AS ID_Art, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, tblEinheiten.Einheit AS Einheit, tblDaten.Ortsbezeichnung AS Ortsbezeichnung, tabNektarpflanze.Wert AS Nektarpflanze ")
				SortBuilder.Append("FROM tblFilesMapping ")

				SortBuilder.Append("LEFT OUTER JOIN tblDaten ON tblFilesMapping.GUID_Parent = tblDaten.GUID_Daten ")
				SortBuilder.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
				SortBuilder.Append("LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit = tblEinheiten.ID_Einheit ")
				SortBuilder.Append("LEFT OUTER JOIN tblDetails tabNektarpflanze ON tblDaten.GUID_Daten = tabNektarpflanze.GUID_Daten AND tabNektarpflanze.ID_UF = 2 ")

				SortBuilder.Append("WHERE tblFilesMapping.GUID_File IN (" & GUID & ")")
				DatasetDetails = _App.Database.GetDataset(SortBuilder.ToString)

				' The five text columns are added per batch before filling, so every batch table
				' has the same schema for the merge.
				Dataset.Tables(0).Columns.Add("Aufnahmedatum", System.Type.GetType("System.String"))
				Dataset.Tables(0).Columns.Add("Zielart/Beifang", System.Type.GetType("System.String"))
				Dataset.Tables(0).Columns.Add("Einheit", System.Type.GetType("System.String"))
				Dataset.Tables(0).Columns.Add("Nektarpflanze", System.Type.GetType("System.String"))
				Dataset.Tables(0).Columns.Add("Aufnahmeort/Gebietsname", System.Type.GetType("System.String"))

				Dataset.Tables(0).Columns("AutorOeffentlich").Caption = "Autor (Öffentlich)"

				For Each row As DataRow In Dataset.Tables(0).Rows
					' Aufnahmedatum holds the recording date as yyyy-MM-dd text. Values that are
					' not dates leave the cell empty.
					If IsDate(NZ(row("Date_Recording"), "")) Then
						row("Aufnahmedatum") = CDate(NZ(row("Date_Recording"), "")).ToString("yyyy-MM-dd")
					End If

					GUID_Details = NZ(row("GUID_File"), "").ToString
					' The detail rows are filtered in memory. FormatGUID_DataTable puts the GUID
					' into the form the DataTable filter expression expects for this DBMS.
					rows = DatasetDetails.Tables(0).Select("GUID_File='" & FormatGUID_DataTable(GUID_Details, _App.Database.DBMS) & "'")

					' One sorted set is reused for all four detail columns and cleared before
					' each. For unit values Falter, Ei and Falter, the set holds Ei and Falter,
					' and StringListToKommaString joins them into one cell.
					HashSetStrings.Clear()

					For Each rDetailRow As DataRow In rows
						ValueText = _App.NetObjects.Functions.GetArtDisplayText(NZ(rDetailRow("Art_Deutsch"), ""), NZ(rDetailRow("Art_wissenschaftlich"), ""), NZ(rDetailRow("Autor"), ""))

						' Blank display texts are skipped, so a file with only blank values keeps
						' an empty cell.
						If ValueText.Trim = "" Then Continue For

						If HashSetStrings.Contains(ValueText) Then
							'   Wert nicht erneut hinzufügen
						Else
							HashSetStrings.Add(ValueText)
						End If

					Next

					If HashSetStrings.Count > 0 Then row("Zielart/Beifang") = StringListToKommaString(HashSetStrings)

					HashSetStrings.Clear()

					For Each rDetailRow As DataRow In rows
						ValueText = NZ(rDetailRow("Einheit"), "")

						If ValueText.Trim = "" Then Continue For

						If HashSetStrings.Contains(ValueText) Then
							'   Wert nicht erneut hinzufügen
						Else
							HashSetStrings.Add(ValueText)
						End If
					Next

					If HashSetStrings.Count > 0 Then row("Einheit") = StringListToKommaString(HashSetStrings)

					HashSetStrings.Clear()

					For Each rDetailRow As DataRow In rows
						ValueText = NZ(rDetailRow("Nektarpflanze"), "")

						If ValueText.Trim = "" Then Continue For

						If HashSetStrings.Contains(ValueText) Then
							'   Wert nicht erneut hinzufügen
						Else
							HashSetStrings.Add(ValueText)
						End If
					Next

					If HashSetStrings.Count > 0 Then row("Nektarpflanze") = StringListToKommaString(HashSetStrings)

					HashSetStrings.Clear()

					For Each rDetailRow As DataRow In rows
						ValueText = NZ(rDetailRow("Ortsbezeichnung"), "")

						If ValueText.Trim = "" Then Continue For

						If HashSetStrings.Contains(ValueText) Then
							'   Wert nicht erneut hinzufügen
						Else
							HashSetStrings.Add(ValueText)
						End If
					Next

					If HashSetStrings.Count > 0 Then row("Aufnahmeort/Gebietsname") = StringListToKommaString(HashSetStrings)
				Next


				' The exists column is added only when the grid shows FileExists, which spares a
				' disk check per file otherwise.
				If GridGroupingControl.IsFieldVisible("FileExists") Then
					Dataset.Tables(0).Columns.Add("Datei vorhanden", System.Type.GetType("System.String"))

					PicturePath = Me.Application.Parameter.PicturePath.Value

					For Each Row As DataRow In Dataset.Tables(0).Rows
						GUID = FormatGUID_Std(NZ(Row("GUID_File").ToString, ""))
						FileExtension = NZ(Row("FileExtension").ToString, "")

						' A file counts as present when the document folder holds a file named by
						' its standard-form GUID plus its extension, for example
						' PicturePath\<guid>.jpg.
						If IO.File.Exists(PicturePath & "\" & GUID & FileExtension) Then
							Row("Datei vorhanden") = "Ja"
						Else
							Row("Datei vorhanden") = "Nein"
						End If
					Next
				End If

				' These two columns are dropped only now because the date conversion and the
				' exists check above still read them.
				Dataset.Tables(0).Columns.Remove("Date_Recording")
				Dataset.Tables(0).Columns.Remove("FileExtension")


				' The first batch's table is copied to set the schema, and later batches are
				' merged into it. Copies keep each batch's DataSet independent of the result.
				If dtResult Is Nothing Then
					dtResult = Dataset.Tables(0).Copy
				Else
					dtResult.Merge(Dataset.Tables(0).Copy)
				End If

				' Clearing here makes the next batch start a fresh GUID list.
				SortBuilder.Clear()
			End If
		Next


		_App.NetObjects.Access.DataTableToExcelFile(dtResult, FileName, "Datei-Liste")
	End Sub

	Public Sub ClearFilter()
		_WhereClause = ""
		_WhereClauseCaption = ""

		RefreshData(True)
	End Sub

	''' <summary>
	''' Rebinds the grid to the files list, computes FileExists per row when that column is visible,
	''' then refreshes the status bar and the thumbnail. With ResetDataset True the list is reset
	''' first, which the reload paths use to force a new query.
	''' </summary>
	Public Sub FillGrid(Optional ResetDataset As Boolean = False)
		Dim Dataset As DataSet = Nothing
		Dim GUID As String = ""
		Dim FileExtension As String = ""
		Dim PicturePath As String = ""

		If _App Is Nothing Then Return

		' When ResetDataset is False, the Dataset already held by FilesList is bound without a
		' reset.
		If ResetDataset Then FilesList.Reset()

		SetGridOptions()

		Dataset = FilesList.Dataset


		' FileExists is written into the bound DataTable before binding, so the grid displays the
		' computed flags.
		If GridGroupingControl.IsFieldVisible("FileExists") Then
			PicturePath = Me.Application.Parameter.PicturePath.Value

			For Each Row As DataRow In Dataset.Tables(0).Rows
				GUID = FormatGUID_Std(NZ(Row("GUID_File").ToString, ""))
				FileExtension = NZ(Row("FileExtension").ToString, "")

				If IO.File.Exists(PicturePath & "\" & GUID & FileExtension) Then
					Row("FileExists") = True
				Else
					Row("FileExists") = False
				End If
			Next
		End If

		With GridGroupingControl
			.IsReadOnly = True
			' BeginUpdate here is paired with the single EndUpdate(True) below. Any early exit
			' added between the two would leave the grid suspended.
			.BeginUpdate()
			.SetDataSource(Dataset.Tables(0), False, True)

			' On the first fill _TypIconsField is still empty and this branch is skipped.
			' QueryCellStyleInfo assigns the image list once it picks the first visible column.
			If .TableDescriptor.Columns.Contains(_TypIconsField) Then
				.TableDescriptor.Columns(_TypIconsField).Appearance.AnyRecordFieldCell.ImageList = Me.Application.NetObjects.RessourcenFiles.GetMimeTypeImageList
			End If
		End With

		'   Der ID MimeType, um das Icon zu ermitteln
		_FieldName_FileExtension = GridGroupingControl.Column_DataBaseFieldName("FileExtension")

		'	WICHTIG: nur  EINMAL rausrufen
		Me.GridGroupingControl.EndUpdate(True)

		GridGroupingControl.Refresh()

		RaiseEvent RefreshStatusBar()

		' The selection may have changed with the new data, so the preview is reloaded.
		ShowSelectedFileThumb()
	End Sub


	''' <summary>
	''' Binds the filter bar to the same table as the grid so that it knows the available fields. A
	''' filter text already entered is applied at once.
	''' </summary>
	Private Sub PrepareFilter()
		With SimpleFilterBar
			'	Die Suchbox vorbereiten
			.SetDataTable(Me.FilesList.Dataset.Tables(0), False)
			.SetFocusToFilterText()
		End With

		If SimpleFilterBar.FilterText.Trim <> "" Then
			SimpleFilterBar.ApplyFilterText()
		End If
	End Sub

	''' <summary>
	''' Styles record cells only. It sets date formats, keeps the icon column tied to the first
	''' visible column and picks each row's icon from its file extension.
	''' </summary>
	Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
		Dim PropName As String
		Dim ForeColor As Color = e.Style.TextColor
		' The current format is the default, so columns other than the two date columns keep their
		' format unchanged.
		Dim ValueText As String = e.Style.Format
		Dim ParentRecord As GridRecord

		If e.TableCellIdentity.Column Is Nothing Then Return

		If e.TableCellIdentity.TableCellType <> GridTableCellType.AlternateRecordFieldCell And e.TableCellIdentity.TableCellType <> GridTableCellType.RecordFieldCell Then Return

		ParentRecord = e.TableCellIdentity.DisplayElement.ParentRecord
		If ParentRecord Is Nothing Then Return

		Select Case e.TableCellIdentity.Column.Name
			Case "Date_FileInserted"
				ValueText = "dd/MM/yyyy"

			Case "Date_FileChanged"
				ValueText = "dd/MM/yyyy"

		End Select

		' The check runs on each cell query but assigns the image list only when the first visible
		' column has changed.
		If Me.FirstVisibleField <> _TypIconsField Then
			_TypIconsField = Me.FirstVisibleField

			GridGroupingControl.TableDescriptor.Columns(_TypIconsField).Appearance.AnyRecordFieldCell.ImageList = Me.Application.NetObjects.RessourcenFiles.GetMimeTypeImageList
		End If

		' Check to see if the column is the one to get the icon
		Select Case e.TableCellIdentity.Column.Name.Trim.ToLower
			Case _TypIconsField.Trim.ToLower
				' Uses the row's FileExtension value, resolved through _FieldName_FileExtension,
				' to look up the icon index.
				PropName = CStr(NZ(ParentRecord(_FieldName_FileExtension), ""))

				e.Style.ImageIndex = Me.Application.NetObjects.RessourcenFiles.GetMimeTypeImageListIndex(PropName)
		End Select

		e.Style.TextColor = ForeColor
		e.Style.WrapText = False
		e.Style.Format = ValueText

		'   Wichtig!!! Sonst wird nicht modifiziert!!!
		e.Handled = True
	End Sub

	''' <summary>
	''' Item enablement follows the selection count: replace, open and save need exactly one
	''' selected row, while remove, edit, both exports and both searches need at least one.
	''' </summary>
	Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
		_ContextMenu.Items(cCMenu_CopyValue.ToString).Enabled = Me.GridGroupingControl.LastContextMenuValue IsNot Nothing

		_ContextMenu.Items(cCMenu_RemoveFiles.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count > 0
		_ContextMenu.Items(cCMenu_ReplaceFile.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count = 1
		_ContextMenu.Items(cCMenu_EditFileData.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count > 0
		_ContextMenu.Items(cCMenu_OpenFile.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count = 1
		_ContextMenu.Items(cCMenu_SaveFile.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count = 1

		_ContextMenu.Items(cCMenu_ExportMBFiles.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count > 0
		_ContextMenu.Items(cCMenu_ExportZip.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count > 0

		_ContextMenu.Items(cCMenu_ShowBeobachtungen.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count > 0
		_ContextMenu.Items(cCMenu_ShowOrte.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count > 0
	End Sub

	Public Sub EditSelectedFileData()
		Dim FormEditFile As frmEditFile = Nothing

		' Several selected rows are handed to the host through EditFiles. A single row opens the
		' edit dialog here.
		If Me.GridGroupingControl.Table.SelectedRecords.Count > 1 Then
			RaiseEvent EditFiles(Me.GUIDs_File)
		Else
			If GUID_File = "" Then Return

			FormEditFile = New frmEditFile

			With FormEditFile
				.Application = _App
				.GUID_File = GUID_File

				If .ShowDialog = DialogResult.OK Then
					' After a confirmed edit, only the edited row is reloaded and written into the
					' grid, and the filter and sort stay as they were.
					UpdateItem(GUID_File)
				End If
			End With
		End If

	End Sub

	''' <summary>
	''' Linear search over Table.Records with a trimmed, case-insensitive GUID comparison. Returns
	''' -1 when no record matches, and the returned index is used with Table.Records in UpdateItem.
	''' </summary>
	Public Function GetRowIndex(ByVal KeyValue As String) As Integer
		For n As Integer = 0 To GridGroupingControl.Table.Records.Count - 1
			If GridGroupingControl.Table.Records(n)(GridGroupingControl.Column_DataBaseFieldName("GUID_File")).ToString.Trim.ToLower = KeyValue.Trim.ToLower Then Return n
		Next

		Return -1
	End Function

	''' <summary>
	''' Requeries one file by GUID and copies each returned column into the matching grid record in
	''' place. Nothing changes when the GUID is empty, the row is not shown, or the query does not
	''' return exactly one row.
	''' </summary>
	Private Sub UpdateItem(ByVal GUID As String)
		Dim FilesList As clsFilesList
		Dim Dataset As DataSet = Nothing
		Dim rOldRecord As DataRow = Nothing
		Dim rRecord As Record = Nothing
		Dim RowIndex As Integer = -1
		Dim PropName As String = ""
		Dim RowState As DataRowState = Nothing

		If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID) Then Return

		RowIndex = GetRowIndex(GUID)
		If RowIndex < 0 Then Return

		' A separate list instance is used so that the shared FilesList and its where clause stay
		' untouched.
		FilesList = New clsFilesList(_App)
		FilesList.WhereClause = "tblFiles.GUID_File = " & FormatGUID(GUID, _App.Database.OLEDBConnection, ",")
		Dataset = FilesList.Dataset

		If Dataset Is Nothing Then
			Return
		Else
			If Dataset.Tables(0).Rows.Count <> 1 Then Return

			rRecord = GridGroupingControl.Table.Records(RowIndex)

			If rRecord IsNot Nothing Then
				For Each column As DataColumn In Dataset.Tables(0).Columns
					PropName = GridGroupingControl.Column_DataBaseFieldName(column.ColumnName)

					' Only columns that exist in the grid's descriptor are written. Query columns
					' with no grid column are skipped.
					If GridGroupingControl.TableDescriptor.Columns.Contains(PropName) Then
						rRecord.SetValue(PropName, Dataset.Tables(0).Rows(0)(GridGroupingControl.Column_DataBaseFieldName(column.ColumnName)))
					End If
				Next
			End If
		End If
	End Sub

	Public Sub AddNewURL()
		Dim File As BaseClasses.clsFile
		Dim Form As frmInputExt
		Dim FileName As String = ""
		Dim FilePath As String = ""

		Form = New frmInputExt(_App.Version.AppTitle, "URL:", "")

		With Form
			.IsShowHeader = True
			.HeaderText = "Neue URL hinzufügen"

			.Height = 150

			.IsMultiLine = False
		End With

		If Form.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
		If Form.Value.Trim = "" Then Return

		FilePath = Form.Value.Trim
		' The file name is the last path segment of the URL. A URL ending in /img/b.jpg gives
		' b.jpg with extension .jpg, and a URL ending in a slash gives an empty name and is
		' rejected.
		FileName = IO.Path.GetFileName(Form.Value.Trim)

		If FileName.Trim = "" Then
			_App.ShowMsgBox_Error("Aus dieser URL kann kein Dateiname ermittelt werden.")

			Return
		End If

		File = New BaseClasses.clsFile(_App)

		If File Is Nothing Then Return

		File.FileURL = Form.Value.Trim
		File.FileName = FileName
		File.FileExtension = IO.Path.GetExtension(FileName)

		' The record is stored before the download so that a file entry exists for the downloaded
		' content.
		File.Store()

		File.DownloadFromServer()

		' The reset happens here, so FillGrid(False) below loads fresh data.
		FilesList.Reset()

		FillGrid(False)
	End Sub

	''' <summary>
	''' Collects the selected GUIDs into a clsFiles set and exports them. The Boolean result picks
	''' the success or failure message.
	''' </summary>
	Private Sub SaveSelectedFilesToMBFiles()
		Dim FilesList As New clsFiles(_App)
		' set aside: stcFileSelection is declared nowhere and this variable is never used
		' Dim FileSelection As stcFileSelection

		For Each GUID As String In Me.GUIDs_File
			FilesList.Add_GUID_File(GUID)
		Next

		If FilesList.CountFiles = 0 Then Return

		If FilesList.FilesToMBFiles Then
			MessageBox.Show("Die Dateien wurden erfolgreich exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			MessageBox.Show("Die Dateien konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If


	End Sub

	''' <summary>
	''' Uploads the selected files one by one behind a cancellable progress form. Each read of
	''' GUIDs_File rebuilds the list from the current selection.
	''' </summary>
	Private Sub UploadSelectedFilesNow()
		Dim File As BaseClasses.clsFile
		Dim Files As New List(Of String)

		If Me.GUIDs_File.Count = 0 Then Return

		Dim frm As New frmProgress(False)

		With frm
			.AllowCancel = True
			.Title = _App.Version.AppTitle
			.InfoText = "Dateien werden hochgeladen... Bitte warten..."
			.MinValue = 0
			.MaxValue = Me.GUIDs_File.Count
			.Value = 0
			.IsShowFooterText = True
			.FooterText = ""
			.Increment = 1

			.Show(_App.System.MainWindow)
		End With

		For Each GUID As String In Me.GUIDs_File
			If frm.IsCancelClicked Then
				' Cancelling is confirmed first. Answering No clears the flag so that the loop
				' carries on.
				If MessageBox.Show("Möchten Sie das hochladen wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
					Exit For
				Else
					frm.IsCancelClicked = False
				End If
			End If

			' Empty GUIDs still advance the progress bar, so it ends at MaxValue.
			If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID) Then
				If frm Is Nothing Then Continue For

				frm.PerformStep()

				Continue For
			End If

			File = New BaseClasses.clsFile(Application, FormatGUID_Std(GUID))
			frm.InfoText = File.FileName

			'		anzeigen im ProgressForm
			System.Windows.Forms.Application.DoEvents()

			File.UploadToServer()

			If frm Is Nothing Then Continue For

			frm.PerformStep()
		Next

		If Not frm Is Nothing Then frm.CloseProgress()
		If Not frm Is Nothing Then frm.Dispose()

		frm = Nothing
	End Sub

	''' <summary>
	''' Downloads the selected files behind a progress form. After each successful download it
	''' updates the exists columns of the matching selected rows, so the grid reflects the new state
	''' without a reload.
	''' </summary>
	Private Sub DownloadSelectedFilesNow()
		Dim File As BaseClasses.clsFile
		Dim Files As New List(Of String)

		If Me.GUIDs_File.Count = 0 Then Return

		Dim frm As New frmProgress(False)

		With frm
			.AllowCancel = True
			.Title = _App.Version.AppTitle
			.InfoText = "Dateien werden heruntergeladen... Bitte warten..."
			.MinValue = 0
			.MaxValue = Me.GUIDs_File.Count
			.Value = 0
			.IsShowFooterText = True
			.FooterText = ""
			.Increment = 1

			.Show(_App.System.MainWindow)
		End With

		For Each GUID As String In Me.GUIDs_File
			If frm.IsCancelClicked Then
				If MessageBox.Show("Möchten Sie das herunterladen wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
					Exit For
				Else
					frm.IsCancelClicked = False
				End If
			End If

			If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID) Then
				If frm Is Nothing Then Continue For

				frm.PerformStep()

				Continue For
			End If

			File = New BaseClasses.clsFile(Application, FormatGUID_Std(GUID))
			frm.InfoText = File.FileName

			'		anzeigen im ProgressForm
			System.Windows.Forms.Application.DoEvents()

			If File.DownloadFromServer Then
				' Finds the selected rows whose GUID equals the downloaded file and sets
				' FileExists or "Datei vorhanden" from whether the file is now in the local
				' folder.
				For Each Item As Syncfusion.Grouping.SelectedRecord In GridGroupingControl.Table.SelectedRecords
					If Standard.Components.clsGlobalFunctions.GUID_Equal(NZ(Item.Record.GetValue("GUID_File"), "").ToString, GUID) Then
						If File.FileExistsIntern Then
							If GridGroupingControl.TableDescriptor.Columns.Contains("FileExists") Then Item.Record.SetValue("FileExists", True)
							If GridGroupingControl.TableDescriptor.Columns.Contains("Datei vorhanden") Then Item.Record.SetValue("Datei vorhanden", "Ja")
						Else
							If GridGroupingControl.TableDescriptor.Columns.Contains("FileExists") Then Item.Record.SetValue("FileExists", False)
							If GridGroupingControl.TableDescriptor.Columns.Contains("Datei vorhanden") Then Item.Record.SetValue("Datei vorhanden", "Nein")
						End If
					End If
				Next
			End If

			If frm Is Nothing Then Continue For

			frm.PerformStep()
		Next

		If Not frm Is Nothing Then frm.CloseProgress()
		If Not frm Is Nothing Then frm.Dispose()

		frm = Nothing

		' Cell values were changed in place, so the grid is repainted and the overlay icon is
		' re-evaluated for the current selection.
		GridGroupingControl.Invalidate()
		GridGroupingControl.Refresh()

		ShowSelectedFileThumb()
	End Sub

	''' <summary>
	''' Only queues the selected files for a later upload, in standard GUID form. Nothing is sent
	''' here.
	''' </summary>
	Private Sub UploadSelectedFiles()
		Dim List As New List(Of String)

		For Each GUID As String In Me.GUIDs_File
			List.Add(FormatGUID_Std(GUID))
		Next

		If List.Count = 0 Then Return

		_App.NetObjects.FilesWeb.Upload_AddFiles(List)
	End Sub

	''' <summary>
	''' Same flow as the MBFiles export, written as a zip with IsMBCSExport False.
	''' </summary>
	Private Sub SaveSelectedFilesToZip()
		Dim FilesList As New clsFiles(_App)
		' set aside: stcFileSelection is declared nowhere and this variable is never used
		' Dim FileSelection As stcFileSelection

		For Each GUID As String In Me.GUIDs_File
			FilesList.Add_GUID_File(GUID)
		Next

		If FilesList.CountFiles = 0 Then Return


		If FilesList.FilesToZip(IsMBCSExport:=False) Then
			MessageBox.Show("Die Dateien wurden erfolgreich exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			MessageBox.Show("Die Dateien konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If
	End Sub

	''' <summary>
	''' Loads the thumbnail of the first selected file and records whether the file is present
	''' locally, which the Paint handler reads.
	''' </summary>
	Private Sub ShowSelectedFileThumb()
		Dim File As BaseClasses.clsFile

		If GUID_File = "" Then
			' With no selection the flag is set True so that no warning icon is drawn over the
			' empty box.
			_SelectedImageFileExists = True
			Me.PictureBox.Image = Nothing
			Me.PictureBox.Refresh()

			Return
		End If


		File = New BaseClasses.clsFile(_App, GUID_File)

		If File Is Nothing Then
			Me.PictureBox.Image = Nothing
			Me.PictureBox.Refresh()

			Return
		End If

		_SelectedImageFileExists = File.FileExistsIntern

		Me.PictureBox.Image = File.Thumb
		Me.PictureBox.Refresh()
	End Sub

	''' <summary>
	''' Opens the local copy when there is one, otherwise the server URL when the server has the
	''' file. If neither holds, nothing happens.
	''' </summary>
	Public Sub OpenSelectedFile()
		Dim File As BaseClasses.clsFile

		If GUID_File = "" Then Return

		File = New BaseClasses.clsFile(_App, GUID_File)
		If File Is Nothing Then Return

		If File.FileExistsIntern Then
			File.Open()
		Else
			If File.Server_FileExists Then
				BaseClasses.clsFile.OpenPath(File.Server_FileURL)
			End If
		End If
	End Sub

	Public Sub SaveSelectedFile()
		Dim File As BaseClasses.clsFile
		Dim FilePath As String

		' Requires a selected file that is present in the local document folder, because SaveAs
		' copies from there.
		If GUID_File = "" Then Return

		File = New BaseClasses.clsFile(_App, GUID_File)
		If File Is Nothing Then Return

		'	Prüfen, ob die Datei im Dokumentenverzeichnis angelegt ist
		If File.FileExistsIntern = False Then
			MessageBox.Show("Die Datei ist nicht im Dokumentenverzeichnis vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

			Return
		End If

		FilePath = _App.ShowSaveFileDialog("Datei speichern unter", cRegistryName, "SaveSelectedFile", "Alle Dateien (*.*)|*.*", 1, File.FileExtension, File.FileName)

		If FilePath.Trim = "" Then Return

		' The target is deleted before SaveAs so that the existence check afterwards shows whether
		' this save wrote the file.
		If System.IO.File.Exists(FilePath) Then System.IO.File.Delete(FilePath)

		File.SaveAs(FilePath)

		If Not System.IO.File.Exists(FilePath) Then
			MessageBox.Show("Die Datei konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If

	End Sub

	''' <summary>
	''' Replaces the content of the selected file record with a file chosen on disk. The GUID stays
	''' the same, and the grid is then reloaded.
	''' </summary>
	Public Sub ReplaceSelectedFile()
		Dim OpenFileDiaLoag As New OpenFileDialog
		Dim FilePath As String
		Dim File As BaseClasses.clsFile

		If GUID_File = "" Then Return

		With OpenFileDiaLoag
			.Filter = "Alle Dateien|*.*;*.*"
			.FilterIndex = 1
			FilePath = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", "")
			If FilePath <> "" Then .InitialDirectory = IO.Path.GetDirectoryName(FilePath)
			.Title = "Datei neu zuweisen"
			.CheckPathExists = True
			.RestoreDirectory = True
			.Multiselect = False

			' The dialog is disposed on each early return and again at the end of the method.
			If .ShowDialog(Me) <> DialogResult.OK Then .Dispose() : Return
			If .FileName = "" Then .Dispose() : Return

			' A file type for which GetMimeType returns an empty string is refused with a message.
			If Standard.Components.clsGlobalFunctions.GetMimeType(OpenFileDiaLoag.FileName).Trim = "" Then
				_App.ShowMsgBox_Info("Dateien mit diesem Dateityp können nicht hinzugefügt werden.")
				.Dispose()
				Return
			End If


			File = New BaseClasses.clsFile(_App, GUID_File)

			With File
				' The chosen file is set on the existing record and stored under the same GUID.
				.SetNewFile(OpenFileDiaLoag.FileName)
				.Store()
			End With
		End With

		If Not FilesList Is Nothing Then FilesList.Reset()

		FillGrid(False)

		If Not OpenFileDiaLoag Is Nothing Then OpenFileDiaLoag.Dispose()
		OpenFileDiaLoag = Nothing
	End Sub

	''' <summary>
	''' Adds each chosen file as a new record after checking that the document folder exists. Files
	''' whose MIME type is unknown are skipped without a message.
	''' </summary>
	Public Sub AddNewFiles()
		Dim OpenFileDiaLoag As New OpenFileDialog
		Dim FilePath As String
		Dim File As BaseClasses.clsFile

		If Not IO.Directory.Exists(Me.Application.Parameter.PicturePath.Value) Then
			MessageBox.Show("Das eingestellte Dokumentenverzeichnis ist nicht vorhanden." & vbNewLine & vbNewLine & "Bitte prüfen Sie diese Einstellung in den Optionen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

			Return
		End If

		With OpenFileDiaLoag
			.Filter = "Alle Dateien|*.*;*.*"
			.FilterIndex = 1
			FilePath = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", "")
			If FilePath <> "" Then .InitialDirectory = IO.Path.GetDirectoryName(FilePath)
			.Title = "Neue Dateien hinzufügen"
			.CheckPathExists = True
			.RestoreDirectory = True
			.Multiselect = True

			If .ShowDialog(Me) <> DialogResult.OK Then .Dispose() : Return
			If .FileNames.Length = 0 Then .Dispose() : Return

			For Each FilePath In .FileNames
				If Standard.Components.clsGlobalFunctions.GetMimeType(FilePath).Trim = "" Then
					Continue For
				End If

				File = New BaseClasses.clsFile(_App)

				With File
					.SetNewFile(FilePath)
					.Store()
				End With

				' Saved after each stored file, so the last added path becomes the start folder
				' for the next dialog.
				_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", FilePath)
			Next
		End With

		If Not FilesList Is Nothing Then FilesList.Reset()

		FillGrid(False)

		If Not OpenFileDiaLoag Is Nothing Then OpenFileDiaLoag.Dispose()
		OpenFileDiaLoag = Nothing
	End Sub

	''' <summary>
	''' Deletes the selected files after one confirmation, worded for a single file or for several,
	''' and reloads the grid.
	''' </summary>
	Public Sub RemoveSelectedFiles()
		Dim File As BaseClasses.clsFile
		Dim MyGUIDs As List(Of String)

		' The Finally block restores the cursor on every exit, including the early Returns inside
		' the Try.
		Me.Cursor = Windows.Forms.Cursors.WaitCursor
		Me.UseWaitCursor = True

		Try
			' The GUIDs are captured once before the prompt, so the files deleted are the ones
			' that were selected when the user confirmed.
			MyGUIDs = GUIDs_File

			If MyGUIDs.Count = 0 Then Return

			Select Case MyGUIDs.Count
				Case 0
					Return

				Case 1
					If MessageBox.Show("Möchten Sie die ausgewählte Datei wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

				Case Else
					If MessageBox.Show("Möchten Sie die ausgewählten Dateien wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

			End Select

			For Each GUID As String In MyGUIDs
				File = New BaseClasses.clsFile(_App, GUID)
				If File Is Nothing Then Continue For

				File.Delete()
			Next

			If Not FilesList Is Nothing Then FilesList.Reset()

			FillGrid(False)
		Finally
			Me.Cursor = Windows.Forms.Cursors.Default
			Me.UseWaitCursor = False
		End Try
	End Sub

	''' <summary>
	''' Builds FilesList.WhereClause from the filter bar clause and the external clause. With both
	''' set, "A" and "B" become "(A) AND (B)". Then it fills the grid, reloading the list when
	''' ReloadData is True.
	''' </summary>
	Public Sub RefreshData(Optional ByVal ReloadData As Boolean = False)
		Dim FilterText As String = ""

		FilterText = SimpleFilterBar.WhereClause

		If FilterText.Trim <> "" AndAlso _WhereClause.Trim <> "" Then
			FilesList.WhereClause = "(" & FilterText.Trim & ") AND (" & _WhereClause.Trim & ")"
		ElseIf FilterText.Trim <> "" Then
			FilesList.WhereClause = FilterText.Trim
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
	''' Supplies display text for record cells only: FileSize as text from GetFileSize, and
	''' Date_Recording as dd.MM.yyyy.
	''' </summary>
	Private Sub GridGroupingControl_QueryCellFormattedText(sender As Object, e As GridCellTextEventArgs) Handles GridGroupingControl.QueryCellFormattedText
		Dim Value As String = ""
		Dim cellInfoIdentity As GridTableCellViewStyleInfoIdentity
		Dim recordrow As GridRecordRow
		Dim colName As String = ""

		If e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower Then Return
		If e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower Then Return

		cellInfoIdentity = TryCast(e.Style.CellIdentity, GridTableCellViewStyleInfoIdentity)
		If cellInfoIdentity Is Nothing Then Return

		recordrow = TryCast(cellInfoIdentity.DisplayElement, GridRecordRow)
		If recordrow Is Nothing Then Return

		If Not cellInfoIdentity.Column Is Nothing Then
			colName = cellInfoIdentity.Column.Name.Trim.ToLower
		End If

		Select Case colName
			Case "FileSize".ToLower
				Value = NZ(recordrow.ParentRecord(GridGroupingControl.Column_DataBaseFieldName("FileSize")), "")

				' A non-numeric size shows as an empty cell. The value must fit in Int32 for the
				' CType conversion.
				If IsNumber(Value) Then
					e.Text = FileFunctions.GetFileSize(CType(Value, Int32))
					e.Handled = True
				Else
					e.Text = ""
					e.Handled = True
				End If

			Case "Date_Recording".ToLower
				' DBNull dates are left to the grid's default text.
				If Not e.Value Is DBNull.Value Then
					e.Text = CDate(recordrow.ParentRecord(GridGroupingControl.Column_DataBaseFieldName("Date_Recording"))).ToString("dd.MM.yyyy")

					e.Handled = True
				End If
		End Select
	End Sub

	Private Sub GridGroupingControl_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
		If Me.IsOpenFileOnDoubleClick Then OpenSelectedFile()

		RaiseEvent FileDoubleClick()
	End Sub


	Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
		RaiseEvent RefreshStatusBar()

		ShowSelectedFileThumb()
	End Sub

	''' <summary>
	''' Raised by the grid when it asks for a refresh. The list is reloaded with the current
	''' filters.
	''' </summary>
	Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
		RefreshData(True)
	End Sub

	Private Sub PictureBox_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox.Paint
		If _SelectedImageFileExists = False Then
			' Draws the 32-pixel warning icon 2 pixels in from the bottom-right corner. In a box
			' 150 wide, it starts at x = 116.
			e.Graphics.DrawImage(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.if_2_272356), PictureBox.Width - 34, PictureBox.Height - 34, 32, 32)
		End If
	End Sub


	''' <summary>
	''' With OnlyVisibleRows True, the widths are fitted to the rows from the top visible row
	''' through the visible row count below it, which costs less than measuring every row.
	''' </summary>
	Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)
		If OnlyVisibleRows Then
			GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingControl.TableControl.TopRowIndex, GridGroupingControl.TableControl.TopRowIndex + GridGroupingControl.TableControl.ViewLayout.VisibleRows)
		Else
			GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
		End If
	End Sub

	Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
		RefreshData(True)
	End Sub

End Class

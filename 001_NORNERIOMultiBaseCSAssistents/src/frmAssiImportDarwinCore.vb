' Runs a wizard that loads a Darwin Core archive (a zip with meta.xml, a metadata file and
' tab-separated data files) and prepares its occurrence rows for import. Choosing a file runs
' RefreshData, which reads meta.xml for the occurrence and multimedia files, their ID columns and
' the term of each column, loads the tables and hands over to RefreshFields to build FieldMapping.
' Leaving the field page runs RefreshDistinctValues_ValueMapping, which caches distinct source
' values per target, proposes mappings and fills the grid. FieldMapping, ValueMapping and the
' caches are shared across these steps; Finish stores the choices in the registry.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Xml
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard

''' <summary>
''' Assistent zum Import aus einem Darwin Core-Archiv
''' </summary>
Public Class frmAssiImportDarwinCore
#Region "Member-Variablen"
	''' <summary>
	''' Registry section for this wizard's settings; value mappings go to the same name with
	''' "_ValueMapping" appended, which RefreshDefault_ValueMapping reads back under the literal
	''' section name, so both must change together.
	''' </summary>
	Private Const cRegistryName As String = "Assistents.frmAssiImportDarwinCore"
	Private _App As clsApplication = Nothing         'MultiBaseCS-Programmkern
	Private _Datatable_Occurrence As DataTable = Nothing     'Tabelle mit den Nachweisdaten
	Private _Datatable_MultiMedia As DataTable = Nothing     'Tabelle mit den MultiMedia-Daten
	Private _XML_Meta As String = ""                       'XML-Meta-Daten
	Private _XML_Metadata As String = ""                      'XML-Metadaten (EML)
	''' <summary>
	''' Keyed by column index from meta.xml; the value is the term's last path segment, e.g. a term
	''' ending in /eventDate stores "eventDate". When an index is declared twice, the first
	''' declaration wins.
	''' </summary>
	Private _Datatable_Occurrence_FieldTypes As New Dictionary(Of Integer, String)  'Feldzuordnung in der Occurrence-Datei
	Private _Datatable_Occurrence_Delimiter As New Dictionary(Of Integer, String)   'Delimiter für die einzelnen Felder in der Occurrence-Datei
	''' <summary>
	''' Set by RefreshData: the index comes from the core's id element, the name from the loaded
	''' table's column at that index; -1 and "" mean nothing declared or loaded yet.
	''' </summary>
	Private _Datatable_Occurrence_IDFieldName As String = ""           'Feldname des ID-Feldes in der Occurrence-Tabelle
	Private _Datatable_Occurrence_IDFieldIndex As Integer = -1         'Feldindex des ID-Feldes in der Occurrence-Tabelle
	Private _Datatable_MultiMedia_FieldTypes As New Dictionary(Of Integer, String)  'Feldzuordnung in der MultiMedia-Datei
	''' <summary>
	''' Multimedia counterpart, taken from the extension's coreid element; it stays -1 when the
	''' archive lists no multimedia file.
	''' </summary>
	Private _Datatable_MultiMedia_IDFieldName As String = ""           'Feldname des ID-Feldes in der MultiMedia-Tabelle
	Private _Datatable_MultiMedia_IDFieldIndex As Integer = -1         'Feldindex des ID-Feldes in der MultiMedia-Tabelle
	''' <summary>
	''' Only columns with a declared term are registered; RefreshFields uses it to turn the
	''' remembered upper-case species column back into its real spelling.
	''' </summary>
	Private _AllFields As New Dictionary(Of String, String)                 'Alle Felder: Key=AllUpperCase, Value=YourCase
	''' <summary>
	''' Cache per target field of distinct source values; it survives visits to the mapping page and
	''' is rebuilt only when the contributing columns change, as recorded in _DistinctValuesFields.
	''' </summary>
	Private _DistinctValues As New Dictionary(Of String, SortedList(Of String, String))  'ImportTargetFields.Key, SortedList(ValueUpperCase, YourCase)    
	''' <summary>
	''' Comma-joined upper-case names of the columns that produced each cached value list, e.g.
	''' "SCIENTIFICNAME"; a different list on a later visit discards the cached values.
	''' </summary>
	Private _DistinctValuesFields As New Dictionary(Of String, String)          'ImportTargetFields.Key, Fieldnames
	Private _ImportTargetFields As clsImportTargetFields = Nothing              'Import-Zielfelder
	Private _SearchArt As UserControls.frmSearchArt = Nothing                   'Form zum Auswählen einer Art
	''' <summary>
	''' Backing table of the value grid with columns Key, Caption, Mapping, ID in that order; the
	''' grid handlers address these cells by the indexes 0 to 3.
	''' </summary>
	Private _DataTable_ValueMapping As DataTable = Nothing
	''' <summary>
	''' Set on the grid's first paint so that the initial table build runs only once.
	''' </summary>
	Private _DataGrid_ValueMapping_Painted As Boolean = False

#End Region
#Region "XML-Properties"
	''' <summary>
	''' Upper-case source column name mapped to the import target it feeds; RefreshFields rebuilds
	''' it on each archive load.
	''' </summary>
	Public ReadOnly Property FieldMapping As New Dictionary(Of String, clsImportTargetField)
	''' <summary>
	''' Key is the target key, "|" and the upper-case source value, e.g. "ID_ART|TURDUS MERULA"; the
	''' value is the chosen ID as text, or "0"/"1" for boolean targets. RefreshData does not clear
	''' it, so entries for equal values carry over to the next archive.
	''' </summary>
	Public ReadOnly Property ValueMapping As New Dictionary(Of String, String)
#End Region
#Region "User-Properties"
	''' <summary>
	''' MultiBaseCS-Programmkern
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Application() As clsApplication
		Get
			Application = _App
		End Get
		Set(value As clsApplication)
			' Setting the core reruns RefreshDesign, because the icons and banner are loaded
			' through the core's resources.
			_App = value
			RefreshDesign()
		End Set
	End Property
	Public ReadOnly Property UserFields() As List(Of String)
		Get
			UserFields = New List(Of String)
			' Returns the checked extra columns in list order; StoreDataToRegistry joins them with
			' "|".
			For i As Integer = 0 To lstUserFields.Items.Count - 1
				If lstUserFields.GetItemChecked(i) Then UserFields.Add(lstUserFields.Items(i).ToString)
			Next
		End Get
	End Property
	Public ReadOnly Property FieldName_Art() As String
		Get
			' The placeholder entry that RefreshFields puts first counts as no selection and is
			' compared case-insensitively, so callers get an empty string instead.
			If txt_FieldName_Art.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
				Return ""
			Else
				Return txt_FieldName_Art.Value.Trim
			End If
		End Get
	End Property
#End Region
#Region "ReadOnly Properties"
	Private ReadOnly Property ImportTargetFields() As clsImportTargetFields
		Get
			' Built on first use; the added place-name and WGS84 targets give the locality and
			' decimal coordinate terms in RefreshFields something to map onto.
			If _ImportTargetFields Is Nothing Then
				_ImportTargetFields = New clsImportTargetFields(Application)  'Import-Zielfelder
				_ImportTargetFields.AddTargetField(New clsImportTargetField("Ortsbezeichnung", clsEnums.eImportTargetFieldType.Data_String))
				_ImportTargetFields.AddTargetField(New clsImportTargetField("xWGS84", clsEnums.eImportTargetFieldType.Data_Double))
				_ImportTargetFields.AddTargetField(New clsImportTargetField("yWGS84", clsEnums.eImportTargetFieldType.Data_Double))
			End If
			Return _ImportTargetFields
		End Get
	End Property
	Public ReadOnly Property Datatable_Occurrence_IDFieldName() As String
		Get
			Return Me._Datatable_Occurrence_IDFieldName
		End Get
	End Property
	Public ReadOnly Property FileName() As String
		Get
			Return Me.txtFileName.Value
		End Get
	End Property
	Public ReadOnly Property DataTable_Occurrence() As System.Data.DataTable
		Get
			Return Me._Datatable_Occurrence
		End Get
	End Property
	Public ReadOnly Property Datatable_MultiMedia() As System.Data.DataTable
		Get
			' An archive without a multimedia file hands on an empty table, which the importer skips.
			Return If(Me._Datatable_MultiMedia, New DataTable)
		End Get
	End Property
#End Region
#Region "Objekte und Formulare"
	''' <summary>
	''' Suchdialog zum Auswählen einer Art
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Private ReadOnly Property SearchArt() As UserControls.frmSearchArt
		Get
			' The search form is kept once in the application's object store and shared; this form
			' takes the stored instance even when it has just created it, then applies its own
			' filter settings once per wizard instance.
			If _SearchArt Is Nothing Then
				If Not Application.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
					_SearchArt = New UserControls.frmSearchArt(Application)
					Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, _SearchArt)
				End If
				_SearchArt = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), UserControls.frmSearchArt)
				With _SearchArt
					' These settings suit picking one species for one source value; RefreshForm
					' applies them before the first use.
					.UseFilterArtentyp = False
					.CanSearchChilds = False
					.Kategorie_Locked = False
					.Include_DummyArt = True
					.Include_Negativnachweis = False
					.Include_NichtKartiert = False
					.Root_SystemCode = ""
					.Root_Gruppe = 0
					.MultiSelect = False
					' set aside: eKategorie declares no Biotop: .Kategorie_Init = clsEnums.eKategorie.Biotop
					.RefreshForm()
				End With
			End If
			Return _SearchArt
		End Get
	End Property
#End Region
#Region "Konstruktor"
	''' <summary>
	''' Neue Instanz erstellen und dynamische Komponenten auf dem Formular erzeugen
	''' </summary>
	''' <remarks></remarks>
	Public Sub New(ByVal Application As clsApplication)
		MyBase.New()

		InitializeComponent()
		' _App must be set before RefreshDesign, which loads the icons through it.
		_App = Application
		RefreshDesign()
	End Sub
#End Region
	''' <summary>
	''' Formular aktualisieren
	''' </summary>
	''' <remarks></remarks>
	Private Sub RefreshDesign()
		'Formularbeschriftung
		Me.Text = "Import-Assistent Darwin Core-Archiv"
		'Formularelemente
		With Me.WizardControl
			' The "&" in each caption makes the following letter the keyboard accelerator.
			.CancelButton.Text = "&Abbrechen"
			.FinishButton.Text = "&Fertigstellen"
			.NextButton.Text = "&Weiter"
			.BackButton.Text = "&Zurück"
			.HelpButton.Text = "&Hilfe"
			.HelpButton.Visible = True
			.HelpButton.Enabled = True
		End With
		With Me.Page_Filename
			.Description = "Wählen Sie die Importdatei aus."
			.Title = "Import aus einem Darwin Core-Archiv"
		End With
		With Me.Page_MappingFields
			.Description = "Legen Sie das Feld-Mapping für den Import fest."
			.Title = "Import aus einem Darwin Core-Archiv"
		End With
		With Me.Page_MappingValues
			.Description = "Legen Sie das Werte-Mapping für den Import fest."
			.Title = "Import aus einem Darwin Core-Archiv"
		End With
		With Me.Page_UserFields
			.Description = "Legen Sie fest, ob Zusatzfelder übernommen werden sollen."
			.Title = "Import aus einem Darwin Core-Archiv"
		End With
		' Help is shown and enabled on every page; both help paths end in WizardControl_Help.
		Page_Filename.HelpVisible = True
		Page_MappingFields.HelpVisible = True
		Page_MappingValues.HelpVisible = True
		Page_UserFields.HelpVisible = True
		Page_Filename.HelpEnabled = True
		Page_MappingFields.HelpEnabled = True
		Page_MappingValues.HelpEnabled = True
		Page_UserFields.HelpEnabled = True

		' These assignments run after the With blocks above and replace their Title and
		' Description, so these are the texts the pages show.
		Page_Filename.Title = "Darwin Core-Archiv auswählen"
		Page_Filename.Description = "Wählen Sie ein Darwin Core-Archiv für den Import aus."
		Page_MappingFields.Title = "Feldzuordnung festlegen"
		Page_MappingFields.Description = "Legen Sie die Feldzuordnung für den Import fest."
		Page_MappingValues.Title = "Wertzuordnung festlegen"
		Page_MappingValues.Description = "Legen Sie die Wertzuordnung für den Import fest."
		Page_UserFields.Title = "Import Darwin Core-Archiv"
		Page_UserFields.Description = "Legen Sie fest, welche weiteren Felder übernommen werden sollen."

		cmdExportMapping.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.oIconFileExport)
		cmdImportMapping.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.oIconFileImport)
		cmdExportMappingItems.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.oIconDoc_xls)

		' Rows are fixed to the distinct source values; EditOnEnter opens the mapping combo on the
		' first click instead of a second one.
		With Me.DataGrid_ValueMapping
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False
			.AllowUserToOrderColumns = False
			.AllowUserToResizeColumns = True
			.AllowUserToResizeRows = False
			.RowHeadersVisible = False
			.SelectionMode = DataGridViewSelectionMode.FullRowSelect
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnEnter
			' Taller rows leave room for the combo box cells placed in the Mapping column.
			.RowTemplate.Height = 26
		End With

		'Banner
		With Me.PictureBox
			' Whether the banner has an image also decides the description label width in the
			' Shown handler.
			.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.dcsArchive)
			.BorderStyle = BorderStyle.None
			.SizeMode = PictureBoxSizeMode.CenterImage
			.Visible = True
		End With
	End Sub
	''' <summary>
	''' Einträge in Registry speichern
	''' </summary>
	''' <remarks></remarks>
	Private Sub StoreDataToRegistry()
		Dim sUserFields As StringBuilder = New StringBuilder
		' Runs only on Finish, so a cancelled wizard keeps the earlier settings; the paths of the
		' last archive and XML file are saved earlier, as soon as they are chosen.
		With _App.NetObjects.Registry
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FieldName_Art", FieldName_Art)
			' Each mapping becomes its own entry named by its full key, e.g. "ID_ART|TURDUS
			' MERULA", which RefreshDefault_ValueMapping reads back by the same key. Entries are
			' added or overwritten here, never removed.
			For Each v As KeyValuePair(Of String, String) In ValueMapping
				.Save34uFormSetting(_App.Version.AppTitle, cRegistryName & "_ValueMapping", v.Key, v.Value)
			Next
			For Each s As String In UserFields
				If sUserFields.Length > 0 Then sUserFields.Append("|")
				sUserFields.Append(s)
			Next
			' Example: checked "habitat" and "sex" are stored as "habitat|sex"; RefreshFields
			' splits this again and matches the names case-insensitively.
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserFields", sUserFields.ToString)
		End With
	End Sub
	''' <summary>
	''' Hilfebutton wurde angeklickt
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
		' Without a core there is no help system to call.
		If _App Is Nothing Then Exit Sub
		_App.System.ShowHelp(clsEnums.eHelpContext.Import_Darwin_Core, "")
	End Sub
	''' <summary>
	''' Hilfebutton des Formulars wurde angeklickt
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmAssiImportDarwinCore_HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.HelpButtonClicked
		' The title-bar help button is routed to the wizard's help, and Cancel keeps WinForms from
		' entering its context-help mode.
		WizardControl_Help(Nothing, Nothing)
		e.Cancel = True
	End Sub
	''' <summary>
	''' Abbruch-Button wurde angeklickt
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
		'Dialog abbrechen
		Me.DialogResult = DialogResult.Cancel
		Me.Close()
	End Sub
	''' <summary>
	''' Fertigstellen-Button wurde angeklickt
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
		'Registry-Einträge speichern
		StoreDataToRegistry()
		'Dialog ordnungsgemäß abschließen
		Me.DialogResult = DialogResult.OK
		Me.Close()
	End Sub
	''' <summary>
	''' Vor dem nächsten Schritt
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
		Dim bIsOK As Boolean
		' Validation is per page; setting e.Cancel keeps the wizard on the current page.
		Select Case WizardControl.SelectedPage.Name
			' RefreshData clears txtFileName on every failed load, so an empty name here also
			' stands for an archive that could not be read.
			Case Page_Filename.Name
				'Prüfung, ob eine gültige Importdatei angegeben wurde ***********************************
				If FileName.Trim = "" Then
					Windows.Forms.MessageBox.Show("Es wurde kein gültiges Darwin Core-Archiv ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					e.Cancel = True
				Else
					'OK - alles in Ordnung
				End If
			Case Page_MappingFields.Name
				' Value mapping for the species needs a chosen column, so leaving the page without
				' one is refused before any values are scanned.
				If FieldName_Art.Trim = "" Then
					Windows.Forms.MessageBox.Show("Es wurde kein Feld für die [Art] ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					e.Cancel = True
					Exit Sub
				End If
				'Wertzuordnungen prüfen
				bIsOK = Me.RefreshDistinctValues_ValueMapping()
				' A False result from the value-mapping refresh keeps the user on the field page.
				If Not bIsOK Then e.Cancel = True
		End Select
	End Sub
	''' <summary>
	''' Datei auswählen
	''' </summary>
	Private Sub txtFileName_ButtonClick(ByVal Sender As Object) Handles txtFileName.ButtonClick
		'Dateiauswahl-Dialog anzeigen
		Dim oDialog As OpenFileDialog = New OpenFileDialog
		Dim sFilename As String = ""
		'Dialog konfigurieren
		With oDialog
			.Filter = "Zip-Dateien (*.zip)|*.zip"
			.FilterIndex = 1
			.Title = "Darwin Core-Archiv importieren"
			'Verzeichnis der zuletzt importierten Datei ermitteln
			sFilename = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportFile", "")
			' The registry holds the full path of the last archive; only its folder is used as the
			' start directory.
			If sFilename <> "" Then
				Dim oFileInfo As FileInfo = New FileInfo(sFilename)
				sFilename = oFileInfo.DirectoryName
			End If
			.InitialDirectory = sFilename
			.CheckPathExists = True
			.RestoreDirectory = True
		End With
		'Dialog anzeigen und Ergebnis überprüfen
		If oDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		sFilename = oDialog.FileName
		If sFilename = "" Then Exit Sub
		'Letztes Importverzeichnis speichern
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportFile", sFilename)
		oDialog = Nothing
		'Werte laden
		RefreshData(sFilename)
	End Sub
	''' <summary>
	''' Daten laden
	''' </summary>
	''' <param name="NewFileName">Neuer Dateiname</param>
	''' <remarks></remarks>
	Private Sub RefreshData(ByVal NewFileName As String)
		' Loads the chosen archive in stages, each of which either passes or shows a message,
		' clears txtFileName and returns: open the zip, read meta.xml and the metadata file, read
		' the occurrence and multimedia layouts from meta.xml, load the listed data files, then
		' check that the ID columns exist. Only a full pass sets txtFileName and goes on to
		' RefreshFields.
		Dim oZip As ICSharpCode.SharpZipLib.Zip.ZipFile = Nothing
		Dim oEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry = Nothing
		Dim s As System.IO.Stream = Nothing
		Dim r As StreamReader = Nothing
		Dim objBuffer(4095) As Byte
		Dim sString As String = ""
		Dim oList_Meta As New List(Of String)
		Dim oList_DatafilesOccurrence As New List(Of String)
		Dim oList_DatafilesMultiMedia As New List(Of String)
		Dim sFieldName As String = ""
		Dim iValue As Integer = -1
		Dim oCSV As clsCSV = Nothing
		Dim oXML As XmlDocument = Nothing
		Dim oNodeListCore As XmlNodeList = Nothing
		Dim oNodeListChilds As XmlNodeList = Nothing
		Dim oXMLNode As XmlNode = Nothing
		Dim oNameSpace As XmlNamespaceManager = Nothing
		Dim iFieldIndex As Integer = 0
		Dim iFieldType As Integer = 0
		Dim sFieldType As String = ""
		Dim sImportMessage As String = ""

		If Not File.Exists(NewFileName) Then
			Windows.Forms.MessageBox.Show("Die angegebene Datei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			txtFileName.Value = ""
			Exit Sub
		End If

		'Öffnen der ZIP-Datei prüfen
		Try
			' No password is given; any exception while opening is reported as an invalid zip
			' file.
			oZip = New ICSharpCode.SharpZipLib.Zip.ZipFile(NewFileName, Nothing)
		Catch ex As Exception
			Windows.Forms.MessageBox.Show("Die angegebene Datei ist keine gültige Zip-Datei.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			txtFileName.Value = ""
			Exit Sub
		End Try
		If oZip Is Nothing Then
			Windows.Forms.MessageBox.Show("Die angegebene Datei ist keine gültige Zip-Datei.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			txtFileName.Value = ""
			Exit Sub
		End If

		oCSV = New clsCSV		'CSV-Instanz
		' The Finally below closes the zip on every exit from this block, including each early
		' Exit Sub after a failed check.
		Try
		'Daten entleeren
		If Not (Me._Datatable_MultiMedia Is Nothing) Then
			Me._Datatable_MultiMedia.Dispose()
			Me._Datatable_MultiMedia = Nothing
		End If
		If Not (Me._Datatable_Occurrence Is Nothing) Then
			Me._Datatable_Occurrence.Dispose()
			Me._Datatable_Occurrence = Nothing
		End If
		_XML_Metadata = ""
		_XML_Meta = ""
		_Datatable_Occurrence_Delimiter.Clear()
		_Datatable_Occurrence_FieldTypes.Clear()
		_Datatable_MultiMedia_FieldTypes.Clear()
		Me._Datatable_Occurrence_IDFieldName = ""
		Me._Datatable_Occurrence_IDFieldIndex = -1
		Me._Datatable_MultiMedia_IDFieldName = ""
		Me._Datatable_MultiMedia_IDFieldIndex = -1

		'Prüfung des Inhalts: Sind alle benötigten Dateien enthalten?
		For i As Integer = 0 To oZip.Count - 1
			oEntry = oZip.EntryByIndex(i)
			If oEntry.IsFile Then
				Select Case oEntry.Name.Trim.ToLower
					' Both names fill the same field; if both are present, the one later in the
					' zip replaces the earlier one.
					Case "metadata.xml", "eml.xml"
						s = oZip.GetInputStream(oEntry)
						Using oReader As System.IO.StreamReader = New System.IO.StreamReader(s, System.Text.Encoding.UTF8)
							_XML_Metadata = oReader.ReadToEnd
						End Using
					Case "meta.xml"
						s = oZip.GetInputStream(oEntry)
						Using oReader As System.IO.StreamReader = New System.IO.StreamReader(s, System.Text.Encoding.UTF8)
							_XML_Meta = oReader.ReadToEnd
						End Using
				End Select
			End If
		Next
		'Darwin Core-Datei auswerten
		If _XML_Meta.Trim = "" Then
			Windows.Forms.MessageBox.Show("Die angegebene Datei ist kein gültiges Darwin Core-Archiv." & vbNewLine & vbNewLine & "Die Datei meta.xml bzw. eml.xml fehlt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			txtFileName.Value = ""
			Exit Sub
		End If
		' Both descriptor texts are required; an archive without the metadata file is rejected
		' even when meta.xml is present.
		If _XML_Metadata.Trim = "" Then
			Windows.Forms.MessageBox.Show("Die angegebene Datei ist kein gültiges Darwin Core-Archiv." & vbNewLine & vbNewLine & "Die Datei metadata.xml fehlt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			txtFileName.Value = ""
			Exit Sub
		End If
		oXML = New XmlDocument
		' Clearing the resolver keeps XmlDocument from fetching external DTDs or entities
		' referenced by meta.xml.
		oXML.XmlResolver = Nothing
		Try
			oXML.LoadXml(_XML_Meta)
			oNameSpace = New XmlNamespaceManager(oXML.NameTable)
			' The Darwin Core text elements sit in a default namespace, so XPath needs the "ex"
			' prefix bound to it; unprefixed names would match nothing.
			oNameSpace.AddNamespace("ex", "http://rs.tdwg.org/dwc/text/")
		Catch ex As Exception
			Windows.Forms.MessageBox.Show("Die angegebene Datei ist kein gültiges Darwin Core-Archiv." & vbNewLine & vbNewLine & "Die Datei meta.xml bzw. eml.xml konnte nicht geladen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			txtFileName.Value = ""
			Exit Sub
		End Try
		'Rectype=occurrence untersuchen (Dateiname + Zuordnung Felder/Typ)
		oNodeListCore = oXML.SelectNodes("//ex:core", oNameSpace)
		For Each oXMLNode In oNodeListCore
			If oXMLNode.Attributes.GetNamedItem("rowType") Is Nothing Then Continue For
			If clsGlobalFunctions.NZ((oXMLNode.Attributes.GetNamedItem("rowType").InnerText), "").ToString.Trim.ToLower.Contains("occurrence") Then
				'Dateiname ermitteln
				oNodeListChilds = oXMLNode.SelectNodes("ex:files/ex:location", oNameSpace)
				For Each oNode As XmlNode In oNodeListChilds
					If oNode.InnerText.Trim = "" Then Continue For
					' Locations are stored lower-cased and unique so the second pass can compare
					' them with the lower-cased zip entry names.
					If oList_DatafilesOccurrence.Contains(oNode.InnerText.Trim.ToLower) Then Continue For
					oList_DatafilesOccurrence.Add(oNode.InnerText.Trim.ToLower)
				Next
				'Spalte mit ID untersuchen
				oNodeListChilds = oXMLNode.SelectNodes("ex:id", oNameSpace)
				For Each oNode As XmlNode In oNodeListChilds
					If oNode.Attributes.GetNamedItem("index") Is Nothing Then Continue For
					' Only a numeric index is taken; with several id elements, the last numeric
					' one is kept.
					If Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ((oNode.Attributes.GetNamedItem("index").InnerText), "").ToString.Trim) Then _Datatable_Occurrence_IDFieldIndex = CInt(oNode.Attributes.GetNamedItem("index").InnerText.ToString)
				Next
				'Zuordnung Feldindex/Typ
				oNodeListChilds = oXMLNode.SelectNodes("ex:field", oNameSpace)
				For Each oNode As XmlNode In oNodeListChilds
					If oNode.Attributes.GetNamedItem("index") Is Nothing Then Continue For
					If oNode.Attributes.GetNamedItem("term") Is Nothing Then Continue For
					'Feldindex
					If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ((oNode.Attributes.GetNamedItem("index").InnerText), "").ToString.Trim) Then Continue For
					iFieldIndex = CInt(oNode.Attributes.GetNamedItem("index").InnerText.ToString)
					' A repeated index is skipped, so the first term declared for a column wins.
					If Me._Datatable_Occurrence_FieldTypes.ContainsKey(iFieldIndex) Then Continue For
					'Feldtyp
					sFieldType = clsGlobalFunctions.NZ((oNode.Attributes.GetNamedItem("term").InnerText), "").ToString.Trim
					If sFieldType.Trim = "" Then Continue For
					' Only the part after the last "/" is kept, e.g. a term ending in
					' /decimalLatitude becomes "decimalLatitude", the form RefreshFields matches
					' against; a term without "/" is kept whole.
					iFieldType = sFieldType.LastIndexOf("/")
					If iFieldType > -1 Then sFieldType = sFieldType.Substring(iFieldType + 1)
					_Datatable_Occurrence_FieldTypes.Add(iFieldIndex, sFieldType)
					'Trennzeichen
					If oNode.Attributes.GetNamedItem("delimitedBy") Is Nothing Then Continue For
					sFieldType = clsGlobalFunctions.NZ((oNode.Attributes.GetNamedItem("delimitedBy").InnerText), "").ToString.Trim
					If sFieldType.Trim = "" Then Continue For
					' A delimiter is stored only for fields that declare delimitedBy; fields
					' without a usable index or term never get here.
					If Not _Datatable_Occurrence_Delimiter.ContainsKey(iFieldIndex) Then _Datatable_Occurrence_Delimiter.Add(iFieldIndex, sFieldType)
				Next
			End If
		Next

		' Without an occurrence ID column the archive is rejected; RefreshFields later keeps this
		' column out of the extra fields.
		If _Datatable_Occurrence_IDFieldIndex = -1 Then
			Windows.Forms.MessageBox.Show("Die angegebene Datei ist kein gültiges Darwin Core-Archiv." & vbNewLine & vbNewLine & "In der Occurrence-Datei ist kein Indexfeld definiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			txtFileName.Value = ""
			Exit Sub
		End If

		'Rectype=multimedia untersuchen (Dateiname + Zuordnung Felder/Typ)
		oNodeListCore = oXML.SelectNodes("//ex:extension", oNameSpace)
		For Each oXMLNode In oNodeListCore
			If oXMLNode.Attributes.GetNamedItem("rowType") Is Nothing Then Continue For
			If clsGlobalFunctions.NZ((oXMLNode.Attributes.GetNamedItem("rowType").InnerText), "").ToString.Trim.ToLower.Contains("multimedia") Then
				'Dateiname ermitteln
				oNodeListChilds = oXMLNode.SelectNodes("ex:files/ex:location", oNameSpace)
				For Each oNode As XmlNode In oNodeListChilds
					If oNode.InnerText.Trim = "" Then Continue For
					If oList_DatafilesMultiMedia.Contains(oNode.InnerText.Trim.ToLower) Then Continue For
					oList_DatafilesMultiMedia.Add(oNode.InnerText.Trim.ToLower)
				Next
				'Spalte mit ID untersuchen
				oNodeListChilds = oXMLNode.SelectNodes("ex:coreid", oNameSpace)
				For Each oNode As XmlNode In oNodeListChilds
					If oNode.Attributes.GetNamedItem("index") Is Nothing Then Continue For
					If Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ((oNode.Attributes.GetNamedItem("index").InnerText), "").ToString.Trim) Then _Datatable_MultiMedia_IDFieldIndex = CInt(oNode.Attributes.GetNamedItem("index").InnerText.ToString)
				Next
				'Zuordnung Feldindex/Typ
				oNodeListChilds = oXMLNode.SelectNodes("ex:field", oNameSpace)
				For Each oNode As XmlNode In oNodeListChilds
					If oNode.Attributes.GetNamedItem("index") Is Nothing Then Continue For
					If oNode.Attributes.GetNamedItem("term") Is Nothing Then Continue For
					'Feldindex
					If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ((oNode.Attributes.GetNamedItem("index").InnerText), "").ToString.Trim) Then Continue For
					iFieldIndex = CInt(oNode.Attributes.GetNamedItem("index").InnerText.ToString)
					If Me._Datatable_MultiMedia_FieldTypes.ContainsKey(iFieldIndex) Then Continue For
					'Feldtyp
					sFieldType = clsGlobalFunctions.NZ((oNode.Attributes.GetNamedItem("term").InnerText), "").ToString.Trim
					If sFieldType.Trim = "" Then Continue For
					iFieldType = sFieldType.LastIndexOf("/")
					If iFieldType > -1 Then sFieldType = sFieldType.Substring(iFieldType + 1)
					_Datatable_MultiMedia_FieldTypes.Add(iFieldIndex, sFieldType)
				Next
			End If
		Next
		oXML = Nothing

		' An ID column is demanded only when a multimedia file is listed; archives without one
		' pass with the index left at -1.
		If oList_DatafilesMultiMedia.Count > 0 Then
			If _Datatable_MultiMedia_IDFieldIndex = -1 Then
				Windows.Forms.MessageBox.Show("Die angegebene Datei ist kein gültiges Darwin Core-Archiv." & vbNewLine & vbNewLine & "In der MultiMedia-Datei ist kein Indexfeld definiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				txtFileName.Value = ""
				Exit Sub
			End If
		End If

		'Dateien durchlaufen
		For i As Integer = 0 To oZip.Count - 1
			oEntry = oZip.EntryByIndex(i)
			If oEntry.IsFile Then
				If oList_DatafilesOccurrence.Contains(oEntry.Name.Trim.ToLower) Then
					s = oZip.GetInputStream(oEntry)
					Using oReader As System.IO.StreamReader = New System.IO.StreamReader(s, System.Text.Encoding.UTF8)
						' Lines are read as UTF-8 and collected whole, then handed to clsCSV as
						' one array.
						sString = oReader.ReadLine
						Do While Not sString Is Nothing
							oList_Meta.Add(sString)
							sString = oReader.ReadLine
						Loop
					End Using
					' Parsed with a header row, tab as separator and "." as decimal mark; a
					' non-empty sImportMessage from the parser stops the load. With several
					' occurrence files, each load replaces the table, so the one last in zip order
					' remains.
					_Datatable_Occurrence = oCSV.CSVToDatatable(oList_Meta.ToArray, True, vbTab, Nothing, Nothing, Nothing, ".", Nothing, sImportMessage)
					' The shared line buffer must be emptied here, or the next file's lines would
					' be appended to this file's lines.
					oList_Meta.Clear()
					If sImportMessage.Trim <> "" Then
						Windows.Forms.MessageBox.Show("Die Datei [" & oEntry.Name.Trim & "] konnte nicht geladen werden:" & vbNewLine & vbNewLine & sImportMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						txtFileName.Value = ""
						Exit Sub
					End If
				End If
				If oList_DatafilesMultiMedia.Contains(oEntry.Name.Trim.ToLower) Then
					s = oZip.GetInputStream(oEntry)
					Using oReader As System.IO.StreamReader = New System.IO.StreamReader(s, System.Text.Encoding.UTF8)
						sString = oReader.ReadLine
						Do While Not sString Is Nothing
							oList_Meta.Add(sString)
							sString = oReader.ReadLine
						Loop
					End Using
					' Same parser settings as the occurrence file, and the buffer is emptied
					' afterwards for the same reason.
					_Datatable_MultiMedia = oCSV.CSVToDatatable(oList_Meta.ToArray, True, vbTab, Nothing, Nothing, Nothing, ".", Nothing, sImportMessage)
					oList_Meta.Clear()
					If sImportMessage.Trim <> "" Then
						Windows.Forms.MessageBox.Show("Die Datei [" & oEntry.Name.Trim & "] konnte nicht geladen werden:" & vbNewLine & vbNewLine & sImportMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						txtFileName.Value = ""
						Exit Sub
					End If
				End If
			End If
		Next

		Finally
			' Runs after success and after every Exit Sub above, releasing the archive's file
			' handle.
			oZip.Close()
		End Try

		'Prüfung, ob Occurrence-Daten vorhanden sind
		If Me._Datatable_Occurrence Is Nothing OrElse Me._Datatable_Occurrence.Rows.Count = 0 Then
			Windows.Forms.MessageBox.Show("Das angegebene Darwin Core-Archiv enthält keine Daten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			txtFileName.Value = ""
			Exit Sub
		End If

		'Prüfung, ob das Indexfeld der Occurrence-Datei in der Datenquelle vorhanden ist
		If _Datatable_Occurrence_IDFieldIndex > -1 Then
			' The index from meta.xml must fall inside the loaded columns, e.g. index 3 needs at
			' least 4 columns.
			If Me._Datatable_Occurrence.Columns.Count <= _Datatable_Occurrence_IDFieldIndex Then
				Windows.Forms.MessageBox.Show("Die angegebene Datei ist kein gültiges Darwin Core-Archiv." & vbNewLine & vbNewLine & "Das Indexfeld ist in der Occurrence-Datei nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				txtFileName.Value = ""
				Exit Sub
			End If
		End If
		'Prüfung, ob das Indexfeld der MultiMedia-Datei in der Datenquelle vorhanden ist
		If _Datatable_MultiMedia_IDFieldIndex > -1 Then
			' A declared multimedia ID also needs the table, which catches a listed multimedia
			' file that was not found in the zip.
			If Me._Datatable_MultiMedia Is Nothing OrElse Me._Datatable_MultiMedia.Columns.Count <= _Datatable_MultiMedia_IDFieldIndex Then
				Windows.Forms.MessageBox.Show("Die angegebene Datei ist kein gültiges Darwin Core-Archiv." & vbNewLine & vbNewLine & "Das Indexfeld ist in der MultiMedia-Datei nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				txtFileName.Value = ""
				Exit Sub
			End If
		End If

		'Indexfelder zuordnen
		If _Datatable_Occurrence_IDFieldIndex > -1 Then Me._Datatable_Occurrence_IDFieldName = Me._Datatable_Occurrence.Columns(_Datatable_Occurrence_IDFieldIndex).ColumnName
		If _Datatable_MultiMedia_IDFieldIndex > -1 Then Me._Datatable_MultiMedia_IDFieldName = Me._Datatable_MultiMedia.Columns(_Datatable_MultiMedia_IDFieldIndex).ColumnName

		'Werte übergeben
		txtFileName.Value = NewFileName

		'Wertezuordnungen zurücksetzen
		_DistinctValues.Clear()
		' Cached distinct values belong to the previous archive and are dropped; ValueMapping is
		' kept, so mappings for equal source values carry over.
		_DistinctValuesFields.Clear()

		'Werte zuordnen
		RefreshFields()
	End Sub
	''' <summary>
	''' Felder aktualisieren
	''' </summary>
	''' <remarks></remarks>
	Private Sub RefreshFields()
		' Rebuilds FieldMapping, the extra-field list and the species column dropdown from the
		' occurrence table. Each column with a declared term is either routed to an internal field
		' by the term switch below or, if unmatched and not the ID column, offered as an extra
		' field. Checked extra fields and the species column are restored from the registry.
		Dim oList_Available As New List(Of String)  '1-Spalte=Anzeigetext, 2-Spalte=OFF_Feldname (immer groß geschrieben)
		Dim oList_Checked As New List(Of String)    '1-Spalte=OFF_Feldname (immer groß geschrieben)
		Dim sValue As String = ""
		Dim iSelected_TableColumns As Integer = 0

		'Listen entleeren
		If Not _AllFields Is Nothing Then _AllFields.Clear()
		' FieldMapping is rebuilt from scratch, so mappings from a previous archive do not linger.
		FieldMapping.Clear()
		lstUserFields.Items.Clear()
		Me.txt_FieldName_Art.Clear()
		' The placeholder is always the first entry, which lets FieldName_Art report no selection.
		Me.txt_FieldName_Art.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

		'Hinzugefügte Felder laden
		Dim s As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserFields", "").Trim
		' Stored names are upper-cased so the check below ignores case, e.g. "habitat|Sex" matches
		' the columns "HABITAT" and "sex".
		If s.Trim <> "" Then oList_Checked = s.Trim.ToUpper.Split("|"c).ToList

		'Alle verfügbaren Felder der Datenquelle laden
		For i As Integer = 0 To Me._Datatable_Occurrence.Columns.Count - 1
			' Columns are matched to terms by position, with column i using the term declared for
			' index i. Columns without a declared term are neither offered as user fields nor
			' added to _AllFields.
			If Not Me._Datatable_Occurrence_FieldTypes.ContainsKey(i) Then Continue For
			sValue = ""
			'Welcher Feldtyp ist es?
			Select Case Me._Datatable_Occurrence_FieldTypes(i).ToLower
				Case "lifeStage".ToLower
					sValue = "ID_Einheit"
				Case "individualCount".ToLower
					sValue = "Anzahl_Min"
				Case "reproductiveCondition".ToLower
					sValue = "ID_Reproduktion"
				Case "organismQuantityType".ToLower
					sValue = "ID_Genauigkeit_Anzahl"
				Case "behavior".ToLower
					sValue = "ID_Verhalten"
				Case "identificationVerificationStatus".ToLower
					sValue = "ID_Qualitaet"
				Case "genericName".ToLower
					sValue = "ID_Art"
				Case "vernacularName".ToLower																'Trivialname
					sValue = "ID_Art"
				Case "species".ToLower
					sValue = "ID_Art"
				Case "acceptedScientificName".ToLower
					sValue = "ID_Art"
				Case "verbatimScientificName".ToLower
					sValue = "ID_Art"
				Case "scientificName".ToLower
					sValue = "ID_Art"
				Case "eventDate".ToLower
					sValue = "Datum"
				Case "year".ToLower
					sValue = "Jahr"
				Case "month".ToLower
					sValue = "Monat"
				Case "day".ToLower
					sValue = "Tag"
				Case "decimalLatitude".ToLower														'Y-Koordinate dezimal
					sValue = "yWGS84"
				Case "decimalLongitude".ToLower														'X-Koordinate dezimal
					sValue = "xWGS84"
				Case "locality".ToLower
					sValue = "Ortsbezeichnung"
				Case "verbatimLocality".ToLower
					sValue = "Ortsbezeichnung"
				Case "minimumElevationInMeters".ToLower
					sValue = "Hoehe"
			End Select
			'Standard-Feldzuweisung
			If sValue = "" Then
				' Unrecognised terms become optional extra fields, except the occurrence ID
				' column.
				If Me._Datatable_Occurrence.Columns(i).ColumnName.Trim.ToUpper <> Datatable_Occurrence_IDFieldName.Trim.ToUpper Then
					'ID-Feld ausnehmen
					iSelected_TableColumns = lstUserFields.Items.Add(Me._Datatable_Occurrence.Columns(i).ColumnName.Trim)
					' A column is pre-checked when its upper-cased name was among the stored
					' choices.
					If oList_Checked.Contains(Me._Datatable_Occurrence.Columns(i).ColumnName.Trim.ToUpper) Then lstUserFields.SetItemChecked(iSelected_TableColumns, True)
				End If
			End If
			'Tabellenfeld speichern
			_AllFields.Add(Me._Datatable_Occurrence.Columns(i).ColumnName.Trim.ToUpper, Me._Datatable_Occurrence.Columns(i).ColumnName.Trim)
			'Ergebnis verarbeiten
			If sValue.Trim <> "" Then
				'Feldzuordnung speichern
				For Each oImportTargetField As KeyValuePair(Of String, clsImportTargetField) In ImportTargetFields.List
					' The first target whose FieldName equals the internal name is used; when no
					' target matches, the column gets no mapping at all.
					If oImportTargetField.Value.FieldName = sValue Then
						If FieldMapping.ContainsKey(Me._Datatable_Occurrence.Columns(i).ColumnName.Trim.ToUpper) Then
							Exit For
						Else
							FieldMapping.Add(Me._Datatable_Occurrence.Columns(i).ColumnName.Trim.ToUpper, oImportTargetField.Value)
							Exit For
						End If
					End If
				Next
				Select Case sValue.Trim.ToLower
					Case "ID_Art".ToLower '     Fremdschlüssel               Art
						' Candidates are shown with valid/total counts, e.g. "scientificName
						' (950/1000)", to help pick the best-filled column; the item's value stays
						' the bare column name.
						txt_FieldName_Art.AddItem(Me._Datatable_Occurrence.Columns(i).ColumnName.Trim, Me._Datatable_Occurrence.Columns(i).ColumnName.Trim & " (" & GetCountTableValidItems(Me._Datatable_Occurrence.Columns(i).ColumnName.Trim) & ")", "", Nothing)
				End Select
			End If
		Next i
		' The placeholder is selected first, so a remembered column that this archive lacks leaves
		' no selection.
		txt_FieldName_Art.Value = "- keine Auswahl -"
		s = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FieldName_Art", "").Trim.ToUpper
		' The stored name is upper-case; _AllFields turns it back into the column's real spelling
		' for the dropdown.
		If Me._AllFields.ContainsKey(s) Then txt_FieldName_Art.Value = _AllFields(s)
	End Sub
	''' <summary>
	''' Ermittelt die Anzahl von gültigen Tabelleneinträgen und zeigt eine Statusmeldung an: xyz/xyz
	''' Der erste Wert ist die Zahl der gültigen Einträge, der zweite Wert die Zahl der gesamten Einträge
	''' </summary>
	''' <param name="ColumnName">Tabellenname der Spalte, die bearbeitet werden soll</param>
	''' <remarks></remarks>
	Private Function GetCountTableValidItems(ByVal ColumnName As String) As String
		' Counts rows holding a non-null, non-empty value as non-null rows minus empty-string
		' rows. Example: 10 rows with 2 nulls and 1 empty string gives 8 − 1 = 7, returned as
		' "7/10".
		Dim iCount1 As Integer = 0
		Dim iCount2 As Integer = 0

		iCount1 = _Datatable_Occurrence.Rows.Count                                                                  'Zahl der ges. Datensätze in der Tabelle
		iCount2 = _Datatable_Occurrence.Select(ColumnName & " IS NOT NULL").Count                                   'Zahl der nicht leeren Datensätze
		iCount2 = iCount2 - _Datatable_Occurrence.Select(ColumnName & "=" & "''").Count                        'Gesamtzahl - leere Zeilen
		Return CStr(iCount2) & "/" & CStr(iCount1)
	End Function
	''' <summary>
	''' Wertzuordnungen aktualisieren
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function RefreshDistinctValues_ValueMapping() As Boolean
		' Collects, for each target field of a value-mapped type, the distinct values in the
		' source columns mapped to it, reusing a cached list while those columns stay the same,
		' then lets RefreshDefault_ValueMapping propose mappings and redraws the grid.
		Dim oDatatable As DataTable
		Dim oDistinctValues As SortedList(Of String, String)
		Dim oList_WertzuordnungenOK As New List(Of String)
		Dim oDataView As DataView
		Dim sWert As String
		Dim bIsOK As Boolean
		Dim bIsAssigned As Boolean = False
		Dim sString As StringBuilder = New StringBuilder

		'Wert prüfen
		System.Windows.Forms.Application.DoEvents()

		'Daten vorbereiten
		oDataView = New DataView(Me._Datatable_Occurrence)

		'Wertezuordnungen entsprechend geänderten Feldern ändern
		'Sind Felder, für die Wert zugeordnet wurden, geändert worden?
		'Zuordnungsliste durchlaufen und prüfen
		For Each ImportTargetField As KeyValuePair(Of String, clsImportTargetField) In Me.ImportTargetFields.List
			'Feldtyp prüfen und bearbeiten
			Select Case ImportTargetField.Value.FieldType
				' Only reference, extra-field reference, species and boolean targets take value
				' mappings; every other type is skipped here.
				Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
				Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
				Case clsEnums.eImportTargetFieldType.Extended_Art
				Case clsEnums.eImportTargetFieldType.Data_Boolean
				Case Else 'alle anderen Typen auslassen
					Continue For
			End Select
			'Ist er aktuell zugeordnet?
			bIsAssigned = False
			' A target counts as assigned when any mapped column points to it.
			For Each oFieldMapping As KeyValuePair(Of String, clsImportTargetField) In FieldMapping
				If oFieldMapping.Value.Key.Trim.ToUpper = ImportTargetField.Key.Trim.ToUpper Then bIsAssigned = True
			Next
			' An unassigned target loses its cached values; if none were cached, it falls through
			' and ends with an empty column list below.
			If Not bIsAssigned Then
				'Nicht mehr zugeordnet, also entfernen
				If Me._DistinctValues.ContainsKey(ImportTargetField.Key) Then
					Me._DistinctValues.Remove(ImportTargetField.Key)
					Continue For
				End If
			End If
			'Ist er aktuell noch zugeordnet, ist seine Zuordnung noch gültig?
			'Dazu alle zugeordneten Quellfelder ermitteln (bei der Art nur das ausgewählte Feld)
			oList_WertzuordnungenOK.Clear()
			For Each oFieldMapping As KeyValuePair(Of String, clsImportTargetField) In FieldMapping
				If oFieldMapping.Value.Key.Trim.ToUpper = ImportTargetField.Key.Trim.ToUpper Then
					'ID?
					If oFieldMapping.Value.Key.Trim.ToUpper = "ID_Art".ToUpper Then
						If Me.FieldName_Art.Trim.ToUpper = oFieldMapping.Key.Trim.ToUpper Then
							oList_WertzuordnungenOK.Add(oFieldMapping.Key.Trim.ToUpper)
						End If
					Else
						oList_WertzuordnungenOK.Add(oFieldMapping.Key.Trim.ToUpper)
					End If
				End If
			Next
			' No usable column, e.g. no species column chosen, means this target gets no cached
			' values.
			If oList_WertzuordnungenOK.Count = 0 Then Continue For
			'memorize fields used
			sString.Clear()
			For Each sFeld As String In oList_WertzuordnungenOK
				If sString.Length > 0 Then sString.Append(",")
				sString.Append(sFeld)
			Next
			'Wertezuordnungen verändert? Dann löschen
			If Me._DistinctValuesFields.ContainsKey(ImportTargetField.Key) Then
				' The comparison ignores case; a changed column list, e.g. after choosing another
				' species column, forces a fresh scan.
				If Me._DistinctValuesFields(ImportTargetField.Key).Trim.ToLower <> sString.ToString.Trim.ToLower Then
					Me._DistinctValues.Remove(ImportTargetField.Key) 'entfernen
				End If
			End If
			If Me._DistinctValues.ContainsKey(ImportTargetField.Key) Then Continue For 'zuordnen vorhanden und nicht verändert, auslassen
			oDistinctValues = New SortedList(Of String, String)
			For Each sFelder As String In oList_WertzuordnungenOK
				' ToTable with distinct set yields one row per distinct raw value; the loop then
				' trims, drops empty values and folds case, keeping the spelling met first.
				' Example: "Amsel", "amsel " and "AMSEL" give one entry with key "AMSEL" and value
				' "Amsel".
				oDatatable = oDataView.ToTable(True, sFelder)
				For Each oRow As DataRow In oDatatable.Rows
					sWert = clsGlobalFunctions.NZ(oRow(sFelder), "").ToString.Trim

					If sWert = "" Then Continue For
					If oDistinctValues.ContainsKey(sWert.ToUpper) Then Continue For
					oDistinctValues.Add(sWert.ToUpper, sWert)
				Next
			Next
			' Values from several columns of one target are merged into the same sorted list.
			_DistinctValues.Add(ImportTargetField.Key, oDistinctValues)
			If _DistinctValuesFields.ContainsKey(ImportTargetField.Key) Then _DistinctValuesFields.Remove(ImportTargetField.Key)
			_DistinctValuesFields.Add(ImportTargetField.Key, sString.ToString)
		Next

		'Vorauswahl festlegen
		bIsOK = RefreshDefault_ValueMapping()
		If Not bIsOK Then Return False

		RefreshTable_ValueMapping()

		'Wert prüfen
		System.Windows.Forms.Application.DoEvents()

		Return True
	End Function
	''' <summary>
	''' Standard-Zuordnung bei Wertezuordnungen festlegen
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function RefreshDefault_ValueMapping() As Boolean
		' Fills the target selector and proposes a mapping for each cached source value that has
		' none yet. A value remembered in the registry wins while it is still valid; otherwise the
		' value is matched against the target's reference data and mapped only when exactly one
		' entry fits. Unmatched values stay out of ValueMapping and show as not imported.
		Dim oArt As clsArt = Nothing
		Dim oImportTargetField As clsImportTargetField
		Dim oDetailField As clsDetailField
		Dim oDatatable As DataTable = Nothing
		Dim oList_Values As List(Of String)
		Dim sRefID As String
		Dim sValue As String
		Dim bFound As Boolean
		Dim iCount As Integer = 0
		Dim iArtID As Integer = 0
		Dim frm As NORNERIO.Standard.Components.Forms.frmProgress

		'Count Distinct Values in All Target Fields
		For Each ImportTargetField As KeyValuePair(Of String, clsImportTargetField) In Me.ImportTargetFields.List
			'Feldtyp prüfen
			Select Case ImportTargetField.Value.FieldType
				Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
				Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
				Case clsEnums.eImportTargetFieldType.Extended_Art
				Case clsEnums.eImportTargetFieldType.Data_Boolean
				Case Else 'alle anderen Typen auslassen
					Continue For
			End Select
			'Gibt es die Dictionary?
			If Not Me._DistinctValues.ContainsKey(ImportTargetField.Key) Then Continue For
			If Me._DistinctValues(ImportTargetField.Key).Values.Count = 0 Then Continue For 'keine Werte
			' The total count of distinct values sets the progress range, with one step per value
			' in the loop below.
			iCount += Me._DistinctValues(ImportTargetField.Key).Count
		Next

		'Dictionaries durchlaufen
		frm = New NORNERIO.Standard.Components.Forms.frmProgress(True, "Werte werden ermittelt...", 1, iCount, 1)
		frm.Show(Me)
		frm.Value = 1

		' The selector is rebuilt here, with one entry for each target that has cached values and
		' loadable reference data.
		Me.cboValueMapping.Clear()
		For Each ImportTargetField As KeyValuePair(Of String, clsImportTargetField) In Me.ImportTargetFields.List

			'Feldtyp prüfen
			Select Case ImportTargetField.Value.FieldType
				Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
				Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
				Case clsEnums.eImportTargetFieldType.Extended_Art
				Case clsEnums.eImportTargetFieldType.Data_Boolean
				Case Else 'alle anderen Typen auslassen
					Continue For
			End Select

			Select Case ImportTargetField.Value.FieldType
				Case clsEnums.eImportTargetFieldType.Extended_Art
					frm.AllowCancel = True
				Case Else
					frm.AllowCancel = False
			End Select

			If Not Me._DistinctValues.ContainsKey(ImportTargetField.Key) Then Continue For 'keine Werte
			oImportTargetField = Me.ImportTargetFields.ImportTargetField(ImportTargetField.Key)
			Select Case ImportTargetField.Value.FieldType
				Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
					' A reference target whose dataset cannot be loaded is skipped entirely,
					' getting neither a selector entry nor defaults.
					oDatatable = Me._App.NetObjects.ComboBoxDatasets.StdDataTable(oImportTargetField.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
					If oDatatable Is Nothing Then Continue For

				Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
					oDetailField = New clsDetailField(Me._App, oImportTargetField.ID_UF)
					' The extra-field list is loaded with True here, while the grid and the export
					' methods pass False.
					oDatatable = oDetailField.RefListDataset(True).Tables(0)
					If oDatatable Is Nothing Then Continue For
				Case clsEnums.eImportTargetFieldType.Extended_Art
				Case clsEnums.eImportTargetFieldType.Data_Boolean
			End Select
			'Liste hinzufügen
			Me.cboValueMapping.AddItem(ImportTargetField.Key, oImportTargetField.Caption, "", Nothing)

			'Jede Quelldateiausprägung analysieren
			For Each sKey As String In Me._DistinctValues(ImportTargetField.Key).Values
				'Progress
				frm.PerformStep()

				'Schon zugeordnet? >Nächster Wert
				If Me.ValueMapping.ContainsKey(ImportTargetField.Key & "|" & sKey.Trim.ToUpper) Then Continue For
				frm.AddLogText("Ermittle Mapping: " & ImportTargetField.Value.Caption & ": " & sKey.Trim, NORNERIO.Standard.Components.Forms.frmProgress.LogType.eInfo)
				'Abbruch-Button betätigt?
				If ImportTargetField.Value.FieldType = clsEnums.eImportTargetFieldType.Extended_Art Then
					If frm.IsCancelClicked Then
						If MessageBox.Show("Möchten Sie den Vorgang wirklich abbrechen?", "Vorgang abbrechen?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
							'Vorgang abbrechen
							Exit For
						Else
							' Declining resets the flag so the next value does not ask again at
							' once.
							frm.IsCancelClicked = False
						End If
					End If
				End If
				'Manuelle Zuordnung übernehmen
				sValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiImportDarwinCore_ValueMapping", ImportTargetField.Key & "|" & sKey.Trim.ToUpper, "").Trim.ToUpper
				If sValue.Trim <> "" Then
					Select Case ImportTargetField.Value.FieldType
						Case clsEnums.eImportTargetFieldType.Data_Boolean
							' A stored boolean maps to "1" only when it is exactly "1"; any other
							' stored value gives "0".
							Select Case sValue.Trim
								Case "1"
									Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, "1")
									Continue For
								Case Else
									Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, "0")
									Continue For
							End Select
						Case clsEnums.eImportTargetFieldType.Extended_Art
							' A stored species ID goes through GetValidID_Art and is used only
							' when the result is positive; otherwise the automatic lookup below
							' runs.
							If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then
								iArtID = _App.NetObjects.Functions.GetValidID_Art(_App, CInt(sValue.Trim))
								If iArtID > 0 Then
									Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, iArtID.ToString)
									Continue For
								End If
							End If
						Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
							If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then
								' A stored reference ID is kept only while it still exists in the
								' target's dataset.
								If _App.NetObjects.ComboBoxDatasets.ExistsValue(oDatatable, oImportTargetField.ComboDatasetTyp, sValue) Then
									Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, sValue.Trim)
									Continue For
								End If
							End If
						Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
							If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then
								bFound = False
								' The extra-field list is searched by its ID column; no hit falls
								' through to the automatic lookup.
								For Each oDataRow As DataRow In oDatatable.Rows
									If oDataRow("ID").ToString.Trim.ToUpper = sValue.Trim.ToUpper Then
										Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, sValue.Trim)
										bFound = True
										Exit For
									End If
								Next
								If bFound Then
									Continue For
								End If
							End If
					End Select
				End If

				Select Case ImportTargetField.Value.FieldType
					Case clsEnums.eImportTargetFieldType.Data_Boolean
						If Not Me.ValueMapping.ContainsKey(ImportTargetField.Key & "|" & sKey.Trim.ToUpper) Then
							' Automatic boolean rule, ignoring case: "1", "ja", "wahr", "true" and
							' "x" give "1" and every other value gives "0", so boolean values
							' always end up mapped.
							Select Case sKey.Trim.ToLower
								Case "1", "ja", "wahr", "true", "x"
									Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, "1")
								Case Else
									Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, "0")
							End Select
						End If

					Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
						'Datensätze überprüfen
						oList_Values = _App.NetObjects.Functions.GetValue(oDatatable, CStr(oImportTargetField.ComboDatasetTyp), sKey, Nothing, Nothing)
						If oList_Values.Count = 1 Then
							Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, oList_Values(0))
						End If

					Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
						oList_Values = New List(Of String)
						If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey.Trim) Then
							' A numeric value may match either the text or the ID, e.g. "5" builds
							' Wert='5' OR ID=5. In text values single quotes are doubled for the
							' filter, e.g. O'Neil becomes 'O''Neil'.
							sRefID = "Wert='" & sKey.Trim & "' OR ID=" & sKey.Trim
						Else
							sRefID = "Wert='" & sKey.Trim.Replace("'", "''") & "'"
						End If
						For Each oFoundRow As DataRow In oDatatable.Select(sRefID)
							' sRefID is reused to hold each found ID; the filter has already been
							' evaluated by Select.
							sRefID = CStr(oFoundRow("ID"))
							If sRefID.Trim = "" Then Continue For
							If oList_Values.Contains(sRefID.Trim) Then Continue For
							oList_Values.Add(sRefID.Trim)
						Next
						' IDs are de-duplicated first, so a row matched by both text and ID counts
						' once.
						If oList_Values.Count = 1 Then
							Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, oList_Values(0))
						End If

					Case clsEnums.eImportTargetFieldType.Extended_Art
						' Numbers are treated as species IDs and validated; any other text is
						' resolved by name through clsArt, which is created once and reused for
						' all values.
						If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sKey.Trim) Then
							iArtID = _App.NetObjects.Functions.GetValidID_Art(_App, CInt(sKey.Trim))
							If iArtID > 0 Then
								Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, iArtID.ToString)
							End If
						Else 'keine Zahl
							If oArt Is Nothing Then
								oArt = New clsArt(_App)
							End If
							If oArt.ArtFromString(sKey.Trim, clsEnums.eKategorie.Alle, False) Then
								Me.ValueMapping.Add(ImportTargetField.Key & "|" & sKey.Trim.ToUpper, CStr(oArt.ID_Art))
							End If
						End If
				End Select
			Next 'DistinctValue
		Next 'Import-Zielfelder

		frm?.CloseProgress()
		frm?.Dispose()

		cboValueMapping.SetFirstValue()

		Return True
	End Function
	''' <summary>
	''' Tabelle Wertzuordnung aktualisieren
	''' </summary>
	''' <remarks></remarks>
	Public Sub RefreshTable_ValueMapping()
		' Rebuilds the grid for the target chosen in cboValueMapping with one row per distinct
		' source value; the Mapping cell becomes a combo box for reference and boolean targets and
		' stays text for species, which are chosen by double-click.
		Dim oRow As DataRow
		Dim oImportTargetField As clsImportTargetField
		Dim oDetailField As clsDetailField
		Dim oDatatable As DataTable = Nothing
		Dim sDisplayMember As String = ""
		Dim sValueMember As String = ""

		' The old backing table is disposed before a new one takes its place.
		If _DataTable_ValueMapping IsNot Nothing Then _DataTable_ValueMapping.Dispose() : _DataTable_ValueMapping = Nothing
		_DataTable_ValueMapping = New DataTable
		_DataTable_ValueMapping.Columns.Add("Key", Type.GetType("System.String"))
		_DataTable_ValueMapping.Columns.Add("Caption", Type.GetType("System.String"))
		_DataTable_ValueMapping.Columns.Add("Mapping", Type.GetType("System.String"))
		' Column order matters: the grid handlers address Key, Caption, Mapping and ID as cells 0
		' to 3.
		_DataTable_ValueMapping.Columns.Add("ID", Type.GetType("System.Int32"))
		'Hier ist noch keine Feldzuweisung eingegeben worden
		If cboValueMapping.Value = "" Then Exit Sub

		' The selector holds target keys, so its value indexes ImportTargetFields directly.
		oImportTargetField = Me.ImportTargetFields.ImportTargetField(cboValueMapping.Value)
		'Feldtyp prüfen und bearbeiten
		Select Case oImportTargetField.FieldType
			Case clsEnums.eImportTargetFieldType.Data_Boolean '               CheckBox
				' Checkbox rows offer the entries of the JaNein dataset as
				' their choices.
				oDatatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.JaNein, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
				sDisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein)
				sValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein)
			Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
				oDatatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(oImportTargetField.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
				sDisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(oImportTargetField.ComboDatasetTyp)
				sValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(oImportTargetField.ComboDatasetTyp)
			Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
				oDetailField = New clsDetailField(Me._App, oImportTargetField.ID_UF)
				oDatatable = oDetailField.RefListDataset(False).Tables(0)
				sDisplayMember = "Wert"
				sValueMember = "ID"
			Case clsEnums.eImportTargetFieldType.Extended_Art '                Art
				' Species have no choice list; RefreshRowStyle_ValueMapping shows their display
				' text instead.
				oDatatable = Nothing
				sDisplayMember = ""
				sValueMember = ""
		End Select

		'Quelldateiausprägung analysieren und Datensätze erzeugen
		For Each sKey As String In Me._DistinctValues(oImportTargetField.Key).Values
			'Neuer Datensatz erzeugen
			oRow = _DataTable_ValueMapping.NewRow
			With oRow
				' The key has the same form as ValueMapping keys, so each row finds its mapping
				' without conversion.
				.Item("Key") = oImportTargetField.Key & "|" & sKey.Trim.ToUpper
				.Item("Caption") = sKey
				.Item("Mapping") = ""
				.Item("ID") = 0
			End With
			_DataTable_ValueMapping.Rows.Add(oRow)

		Next

		'Tabelle aktualisieren
		With Me.DataGrid_ValueMapping
			.SuspendLayout()

			' Unbinding first drops the old rows and columns before the new table is bound.
			.DataSource = Nothing
			.Rows.Clear()
			.DataBindings.Clear()
			.DataSource = _DataTable_ValueMapping
			' Key and ID are hidden but remain cells 0 and 3 for the handlers.
			.Columns("Key").Visible = False
			.Columns("ID").Visible = False
			.Columns("Caption").HeaderText = "Quelldatei"
			.Columns("Mapping").HeaderText = "MultiBaseCS"
			.Columns("Caption").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
			.Columns("Mapping").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
			.Columns("Caption").FillWeight = 50
			.Columns("Mapping").FillWeight = 50
			.Columns("Caption").SortMode = DataGridViewColumnSortMode.Automatic
			.Columns("Mapping").SortMode = DataGridViewColumnSortMode.Automatic
			.ResumeLayout()
		End With

		'Tabellenzeilen mit individuellem Stil versehen
		For Each oGridRow As DataGridViewRow In Me.DataGrid_ValueMapping.Rows
			'Zeilen anpassen
			RefreshRowStyle_ValueMapping(oGridRow, oImportTargetField.FieldType, oDatatable, sDisplayMember, sValueMember)
		Next
		Me.DataGrid_ValueMapping.Invalidate()
	End Sub
	''' <summary>
	''' Zeilen der Tabelle für Wertzuordnungen verändern
	''' </summary>
	''' <param name="oRow">Zeile</param>
	''' <param name="FieldType">Feldtyp des ImportTargetFields</param>
	''' <param name="oDataTable">Datatable für die Wertauswahl</param>
	''' <param name="sDisplayMember">Anzeige-Text in der Datatable</param>
	''' <param name="sValueMember">Wert-Text in der Datatable</param>
	''' <remarks></remarks>
	Private Sub RefreshRowStyle_ValueMapping(ByVal oRow As DataGridViewRow, ByVal FieldType As clsEnums.eImportTargetFieldType, ByVal oDataTable As DataTable, ByVal sDisplayMember As String, ByVal sValueMember As String)
		' Sets one grid row's Mapping and ID cells from ValueMapping, using "-" when the row's key
		' has no mapping.
		Dim sKey As String
		Dim sWert As String = "-"
		Dim sCaption As String = ""

		'Schon zugeordnet
		sKey = CStr(clsGlobalFunctions.NZ(oRow.Cells("Key").Value.ToString.Trim.ToUpper, ""))
		If Me.ValueMapping.ContainsKey(sKey) Then sWert = Me.ValueMapping(sKey)

		Select Case FieldType
			Case clsEnums.eImportTargetFieldType.Data_Boolean, clsEnums.eImportTargetFieldType.Data_With_Reference_ID, clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID 'ComboBox
				' Replacing the cell with a combo box makes the row editable, since CellBeginEdit
				' blocks only text cells; the value "-" selects the not-imported entry.
				oRow.Cells("Mapping") = GetDataGridViewComboBoxCell_ValueMapping(oDataTable, sDisplayMember, sValueMember)
				oRow.Cells("Mapping").Value = sWert
				' ID is filled only for numeric mappings; "-" and any other text leave 0.
				If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sWert) Then
					oRow.Cells("ID").Value = sWert
				Else
					oRow.Cells("ID").Value = 0
				End If

			' Species rows keep a text cell showing the mapped species' display text, or "-" when
			' unmapped.
			Case clsEnums.eImportTargetFieldType.Extended_Art '                 Art
				oRow.Cells("ID").Value = 0
				oRow.Cells("Mapping").Value = "-"
				If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sWert) Then
					oRow.Cells("ID").Value = sWert
					oRow.Cells("Mapping").Value = _App.NetObjects.ArtData.ArtData(CInt(sWert)).DisplayText
				End If
		End Select
	End Sub
	''' <summary>
	''' Erstelle DataGridViewComboBoxCell
	''' </summary>
	''' <param name="oDataTable">Datatable als Datenquelle</param>
	''' <param name="sDisplayMember">Feldname des anzuzeigenden Feldes</param>
	''' <param name="sValueMember">Feldname des zu speichernden Textes</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function GetDataGridViewComboBoxCell_ValueMapping(ByVal oDataTable As DataTable, ByVal sDisplayMember As String, ByVal sValueMember As String) As DataGridViewComboBoxCell
		' Items are ListViewItem objects, so each carries a display Text and a Tag; ValueMember
		' "Tag" makes the cell's value the ID text, the same form ValueMapping holds.
		Dim oDataGridViewComboBoxCell As DataGridViewComboBoxCell = New DataGridViewComboBoxCell
		Dim oListViewItem As ListViewItem = New ListViewItem
		With oListViewItem
			' The extra entry with Tag "-" lets the user clear a mapping; CellEndEdit treats "-"
			' as removal.
			.Text = "- nicht importieren -"
			.Tag = "-"
		End With
		oDataGridViewComboBoxCell.Items.Add(oListViewItem)
		For Each oDataRow As DataRow In oDataTable.Rows
			oListViewItem = New ListViewItem
			With oListViewItem
				.Text = oDataRow(sDisplayMember).ToString.Trim
				.Tag = oDataRow(sValueMember).ToString.Trim
			End With
			oDataGridViewComboBoxCell.Items.Add(oListViewItem)
		Next
		With oDataGridViewComboBoxCell
			.Sorted = True
			.ValueMember = "Tag"
			.DisplayMember = "Text"
		End With
		Return oDataGridViewComboBoxCell
	End Function
	''' <summary>
	''' Speichert die Wertzuordnungen in eine Datei ab
	''' </summary>
	''' <param name="FileName">Dateiname</param>
	''' <remarks></remarks>
	Private Function SaveFieldMappings(ByVal FileName As String) As Boolean
		' Writes the mappings as XML: root MBCS_ValueMappings, one ImportField per target with
		' cached values, each holding ValueMapping elements with Key, MappingValue and a caption.
		' Returns True when the file exists afterwards; LoadFieldMappings reads the same layout.
		Dim oXMLFile As XmlTextWriter = Nothing
		Dim oImportTargetField As clsImportTargetField
		Dim oDatatable As DataTable = Nothing
		Dim oDetailField As clsDetailField = Nothing
		Dim oFoundRows As DataRow()
		Dim sDisplayMember As String = ""
		Dim sValueMember As String = ""
		Dim sKey As String = ""
		Dim sMapping As String = ""
		Dim sCaption As String = ""

		' An existing file is deleted first; if it is still present afterwards, False is returned
		' before anything is written.
		If File.Exists(FileName) Then File.Delete(FileName)
		If File.Exists(FileName) Then Return False

		' Written as ISO-8859-1 with indented formatting.
		oXMLFile = New XmlTextWriter(FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))
		Try
		With oXMLFile
			'Kopfdaten
			.Formatting = Formatting.Indented
			.Indentation = 4
			.WriteStartDocument()

			'Hauptelement
			.WriteStartElement("MBCS_ValueMappings")
			'Namespace
			.WriteAttributeString("xmlns:xsi", "https://www.w3.org/2001/XMLSchema-instance")
		End With

		For Each sIndex As String In ImportTargetFields.List.Keys
			oImportTargetField = ImportTargetFields.List(sIndex)

			' Targets without cached values have nothing to save and produce no element.
			If Not _DistinctValues.ContainsKey(oImportTargetField.Key) Then Continue For
			If _DistinctValues(oImportTargetField.Key).Values.Count = 0 Then Continue For

			'ImportField
			oXMLFile.WriteStartElement("ImportField")
			oXMLFile.WriteAttributeString("FieldName", oImportTargetField.Caption)
			oXMLFile.WriteAttributeString("Key", oImportTargetField.Key)

			'ValueMappings
			oXMLFile.WriteStartElement("ValueMappings")

			Select Case oImportTargetField.FieldType
				Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
					oDatatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(oImportTargetField.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
					sDisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(oImportTargetField.ComboDatasetTyp)
					sValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(oImportTargetField.ComboDatasetTyp)
				Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
					oDetailField = New clsDetailField(_App, oImportTargetField.ID_UF)
					oDatatable = oDetailField.RefListDataset(False).Tables(0)
					sDisplayMember = "Wert"
					sValueMember = "ID"
			End Select

			'Quelldateiausprägung analysieren und Datensätze erzeugen
			For Each sValue As String In _DistinctValues(oImportTargetField.Key).Values
				sKey = oImportTargetField.Key & "|" & sValue.Trim.ToUpper
				sMapping = ""
				sCaption = ""
				If Me.ValueMapping.ContainsKey(sKey) Then sMapping = Me.ValueMapping(sKey)
				' Only mapped values are written; unmapped ones are left out.
				If sMapping.Trim = "" Then Continue For
				'Zuordnung gefunden, Anzeigetext ermitteln
				Select Case oImportTargetField.FieldType
					Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID, clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
						' Reference mappings must be numeric and present in the target's list,
						' otherwise the value is skipped; the caption is read by nobody in this
						' form, since loading uses only Key and MappingValue.
						If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMapping) Then Continue For
						' The ID goes into the filter unquoted, e.g. ID=12, which needs the
						' numeric check just above.
						oFoundRows = oDatatable.Select(sValueMember & "=" & sMapping)
						If oFoundRows.Count = 0 Then Continue For
						sCaption = CStr(clsGlobalFunctions.NZ(oFoundRows(0).Item(sDisplayMember), ""))
					Case clsEnums.eImportTargetFieldType.Extended_Art
						If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMapping) Then Continue For
						sCaption = _App.NetObjects.ArtData.ArtData(CInt(sMapping)).DisplayText
				End Select

				'ValueMapping
				oXMLFile.WriteStartElement("ValueMapping")
				'Wert der Quelldatei
				clsGlobalFunctions.WriteXMLElement(oXMLFile, "Key", sKey, "")
				'Zugeordneter ID-Wert in MultiBaseCS
				clsGlobalFunctions.WriteXMLElement(oXMLFile, "MappingValue", sMapping, "")
				'abgeleiteter Anzeigetext in MultiBaseCS
				clsGlobalFunctions.WriteXMLElement(oXMLFile, "MappingCaption", sCaption, "")
				'/ValueMapping
				oXMLFile.WriteEndElement()
			Next
			oXMLFile.WriteEndElement()
			'/ImportField
			oXMLFile.WriteEndElement()
		Next

		'Hauptelement
		oXMLFile.WriteEndElement()

		'schließen
		oXMLFile.Close()
		Catch
			' The writer is closed before the exception is rethrown, releasing the file.
			oXMLFile.Close()
			Throw
		End Try

		If File.Exists(FileName) Then
			Return True
		Else
			Return False
		End If
	End Function
	''' <summary>
	''' Lädt die Wertzuordnungen aus einer Datei
	''' </summary>
	''' <param name="FileName">Dateiname</param>
	''' <remarks></remarks>
	Private Function LoadFieldMappings(ByVal FileName As String) As Boolean
		' Merges mappings from a file written by SaveFieldMappings into ValueMapping. Returns
		' False only for a missing file, unreadable XML or a wrong root element; entries that do
		' not fit the current archive are skipped without notice.
		Dim oXmlDoc As XmlDocument = Nothing
		Dim oXmlNodeMain As XmlNode
		Dim oXmlNode As XmlNode
		Dim oXmlNodeChild As XmlNode
		Dim oXmlNodeChildChild As XmlNode
		Dim oImportTargetField As clsImportTargetField
		Dim sKey As String = ""  'FieldName|ID-WERT
		Dim sMapping As String = ""
		Dim sValue As String = ""
		Dim sValues As String() = Nothing

		If Not File.Exists(FileName) Then Return False

		'Datei laden
		oXmlDoc = New XmlDocument
		' No resolver, so external references in the file are not fetched.
		oXmlDoc.XmlResolver = Nothing
		Try
			oXmlDoc.Load(FileName)
		Catch ex As XmlException
			Return False
		End Try
		oXmlNodeMain = oXmlDoc.DocumentElement

		'Haupteinträge
		If oXmlNodeMain.Name.Trim.ToLower <> "MBCS_ValueMappings".ToLower Then Return False
		For Each oXmlNode In oXmlNodeMain.ChildNodes
			If oXmlNode.Name.Trim.ToLower <> "ImportField".ToLower Then Continue For

			'Feldzuordnung suchen
			sKey = Me.GetNodeAttribute(oXmlNode, "Key")
			' Targets are found by the Key attribute; the FieldName attribute is not used when
			' loading.
			oImportTargetField = ImportTargetFields.List(sKey)
			If oImportTargetField Is Nothing Then Continue For

			'Zugehörige Werte vorhanden?
			If Not _DistinctValues.ContainsKey(oImportTargetField.Key) Then Continue For

			'Child-Elemente
			For Each oXmlNodeChild In oXmlNode.ChildNodes
				' The outer loop walks the ImportField's children and this loop their children,
				' the ValueMapping elements.
				For Each oXmlNodeChildChild In oXmlNodeChild.ChildNodes
					sValue = ""
					sKey = clsGlobalFunctions.GetChildValue(oXmlNodeChildChild, "Key", "")
					sMapping = clsGlobalFunctions.GetChildValue(oXmlNodeChildChild, "MappingValue", "")
					' Splits at the first "|" only, e.g. "ID_ART|TURDUS MERULA" gives "TURDUS
					' MERULA"; any further "|" stays in the value.
					sValues = sKey.Split(New Char() {"|"c}, 2)
					If sValues.Length > 1 Then sValue = sValues(1)
					'Vorhandensein im aktuellen Wertebereich der Datenquelle testen
					If _DistinctValues(oImportTargetField.Key).Keys.Contains(sValue.Trim.ToUpper) Then
						'Wert entfernen und neuen Wert hinzufügen
						If Me.ValueMapping.ContainsKey(sKey) Then ValueMapping.Remove(sKey)
						' A file entry replaces any existing mapping for the same key, defaults
						' included; the key is used exactly as stored in the file.
						Me.ValueMapping.Add(sKey, sMapping)
					End If
				Next
			Next
		Next

		Return True
	End Function
	''' <summary>
	''' Speichert die Wertzuordnungen als Excel-Datei
	''' </summary>
	''' <param name="FileName">Dateiname</param>
	''' <remarks></remarks>
	Private Function SaveMappingItems(ByVal FileName As String) As Boolean
		' Exports mapped values to one table and unmapped values to another, both written by
		' DataSetToExcelFile; returns False when there is nothing to export or when the file was
		' not created.
		Dim oDataset As DataSet
		Dim oDatatable_Missing As DataTable
		Dim oDatatable_Sucess As DataTable
		Dim oDatatable As DataTable = Nothing
		Dim oFoundRows As DataRow()
		Dim oRow As DataRow
		Dim oImportTargetField As clsImportTargetField
		Dim sKey As String = ""
		Dim sMapping As String = ""
		Dim sCaption As String = ""
		Dim sDisplayMember As String = ""
		Dim sValueMember As String = ""
		Dim oDetailfield As clsDetailField = Nothing

		oDatatable_Missing = New DataTable
		oDatatable_Missing.Columns.Add("Zielfeld", Type.GetType("System.String"))
		oDatatable_Missing.Columns.Add("Wert Quelldatei", Type.GetType("System.String"))
		oDatatable_Missing.TableName = "Fehlende Wertzuordnungen"

		oDatatable_Sucess = New DataTable
		oDatatable_Sucess.Columns.Add("Zielfeld", Type.GetType("System.String"))
		oDatatable_Sucess.Columns.Add("Wert Quelldatei", Type.GetType("System.String"))
		oDatatable_Sucess.Columns.Add("ID-Wert MultiBaseCS", Type.GetType("System.String"))
		oDatatable_Sucess.Columns.Add("Wert MultiBaseCS", Type.GetType("System.String"))
		oDatatable_Sucess.TableName = "Wertzuordnungen"

		For Each sIndex As String In ImportTargetFields.List.Keys
			oImportTargetField = ImportTargetFields.List(sIndex)

			If Not _DistinctValues.ContainsKey(oImportTargetField.Key) Then Continue For
			If _DistinctValues(oImportTargetField.Key).Values.Count = 0 Then Continue For

			Select Case oImportTargetField.FieldType
				Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID
					oDatatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(oImportTargetField.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
					sDisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(oImportTargetField.ComboDatasetTyp)
					sValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(oImportTargetField.ComboDatasetTyp)
				Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
					oDetailfield = New clsDetailField(_App, oImportTargetField.ID_UF)
					oDatatable = oDetailfield.RefListDataset(False).Tables(0)
					sDisplayMember = "Wert"
					sValueMember = "ID"
			End Select

			'Quelldateiausprägung analysieren und Datensätze erzeugen
			For Each sValue As String In _DistinctValues(oImportTargetField.Key).Values
				'MBCS-Feldinhalt
				sMapping = ""
				sKey = oImportTargetField.Key & "|" & sValue.Trim.ToUpper
				If Me.ValueMapping.ContainsKey(sKey) Then sMapping = Me.ValueMapping(sKey)
				'Feldbezeichnung
				If sMapping.Trim = "" Then
					'Neuer Datensatz erzeugen
					oRow = oDatatable_Missing.NewRow
					' Values without a mapping go to the missing table with the target caption and
					' the original spelling.
					oRow.Item("Zielfeld") = oImportTargetField.Caption
					oRow.Item("Wert Quelldatei") = sValue.Trim
					oDatatable_Missing.Rows.Add(oRow)
				Else
					Select Case oImportTargetField.FieldType
						Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID, clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
							' Mapped values whose ID is not numeric or not found in the list
							' appear in neither table.
							If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMapping) Then Continue For
							oFoundRows = oDatatable.Select(sValueMember & "=" & sMapping)
							If oFoundRows.Count = 0 Then Continue For
							sCaption = CStr(clsGlobalFunctions.NZ(oFoundRows(0).Item(sDisplayMember), ""))
						Case clsEnums.eImportTargetFieldType.Extended_Art
							If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMapping) Then Continue For
							sCaption = _App.NetObjects.ArtData.ArtData(CInt(sMapping)).DisplayText
					End Select

					oRow = oDatatable_Sucess.NewRow
					oRow.Item("Zielfeld") = oImportTargetField.Caption
					oRow.Item("Wert Quelldatei") = sValue.Trim
					oRow.Item("Wert MultiBaseCS") = sCaption.Trim
					oRow.Item("ID-Wert MultiBaseCS") = sMapping.Trim
					oDatatable_Sucess.Rows.Add(oRow)
				End If
			Next
		Next

		If oDatatable_Sucess.Rows.Count = 0 AndAlso oDatatable_Missing.Rows.Count = 0 Then Return False

		If File.Exists(FileName) Then File.Delete(FileName)
		oDataset = New DataSet
		oDataset.Tables.Add(oDatatable_Sucess)
		oDataset.Tables.Add(oDatatable_Missing)
		_App.NetObjects.Access.DataSetToExcelFile(oDataset, FileName)

		'Datei erstellt
		If File.Exists(FileName) Then
			Return True
		Else
			Return False
		End If
	End Function
	''' <summary>
	''' Liefert einen XML-Attributswert
	''' </summary>
	''' <param name="oNode">XML-Node</param>
	''' <param name="AttributeName">Name des Attributs</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function GetNodeAttribute(ByVal oNode As XmlNode, ByVal AttributeName As String) As String
		' Finds the attribute by name, ignoring case and surrounding spaces; an absent attribute
		' yields an empty string.
		For l As Integer = 0 To oNode.Attributes.Count - 1
			If oNode.Attributes(l).Name.Trim.ToLower = AttributeName.Trim.ToLower Then Return oNode.Attributes(l).Value
		Next
		Return ""
	End Function
	''' <summary>
	''' Daten vor der Bearbeitung prüfen
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub DataGrid_ValueMapping_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGrid_ValueMapping.CellBeginEdit
		Dim oRow As DataGridViewRow

		' Key and Caption are read-only; the indexes follow the backing table's order Key,
		' Caption, Mapping, ID.
		Select Case e.ColumnIndex  '          Spalte erlaubt?
			Case 0, 1  'Key, Caption
				e.Cancel = True
				Exit Sub
		End Select

		oRow = DataGrid_ValueMapping.Rows(e.RowIndex)
		' Only species rows keep a text cell in Mapping; typing there is blocked because species
		' are chosen by double-click.
		If TypeOf (oRow.Cells(2)) Is DataGridViewTextBoxCell Then
			'Bearbeitung verhindern
			e.Cancel = True
		End If
	End Sub
	''' <summary>
	''' Doppelklick auf Wertzuordnung auslösen
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub DataGrid_ValueMapping_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_ValueMapping.CellDoubleClick
		Dim oRow As DataGridViewRow
		Dim iArtID As Integer = 0
		Dim iArtKategorie As Integer = 1
		Dim sSourceText As String

		' Double-clicks on Key or Caption do nothing, and the header row, with index -1, is
		' ignored too.
		Select Case e.ColumnIndex  '          Spalte erlaubt?
			Case 0, 1
				Exit Sub
		End Select
		If e.RowIndex < 0 Then Exit Sub

		oRow = DataGrid_ValueMapping.Rows(e.RowIndex)
		' Only species rows, which keep a text cell, open the species search.
		If TypeOf (oRow.Cells(2)) Is DataGridViewTextBoxCell Then
			'Art auswählen
			sSourceText = CStr(clsGlobalFunctions.NZ(oRow.Cells(0).Value, ""))
			' An existing mapping's ID preselects its category in the search; category 0 or no
			' mapping falls back to 1.
			If Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow.Cells(3).Value, "")) Then
				iArtID = clsGlobalFunctions.NZ(oRow.Cells(3).Value, "")
				iArtKategorie = _App.NetObjects.ArtData.ArtData(iArtID).ID_Kategorie
			End If
			If iArtKategorie = 0 Then iArtKategorie = 1
			' The search form is refreshed only when the category changes, which avoids a reload
			' on each double-click.
			If SearchArt.Kategorie_Init <> iArtKategorie Then
				SearchArt.Kategorie_Init = CType(iArtKategorie, clsEnums.eKategorie)
				SearchArt.RefreshForm()
			End If
			' A cancelled dialog leaves iArtID at the existing mapping, which is then stored again
			' unchanged; with no mapping it stays 0 and nothing happens.
			If SearchArt.ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
				iArtID = SearchArt.Selected_ID_Art
			End If
			If iArtID = 0 Then Exit Sub

			'neue Zuordnung speichern und in Anzeigetabelle ändern
			If Me.ValueMapping.ContainsKey(sSourceText.Trim.ToUpper) Then Me.ValueMapping.Remove(sSourceText.Trim.ToUpper)
			Me.ValueMapping.Add(sSourceText.Trim.ToUpper, CStr(iArtID))
			' Only this row is redrawn, with the new species' display text.
			RefreshRowStyle_ValueMapping(oRow, clsEnums.eImportTargetFieldType.Extended_Art, Nothing, "", "")
		End If

	End Sub
	''' <summary>
	''' Cellwert speichern
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub DataGrid_ValueMapping_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_ValueMapping.CellEndEdit
		Dim oRow As DataGridViewRow
		Dim sKey As String
		Dim sValue As String

		' Only the Mapping column writes back to ValueMapping.
		Select Case e.ColumnIndex  '          Spalte erlaubt?
			Case 2
			Case Else
				Exit Sub
		End Select

		oRow = DataGrid_ValueMapping.Rows(e.RowIndex)
		sKey = CStr(clsGlobalFunctions.NZ(oRow.Cells(0).Value, ""))
		' The combo cell's value is the chosen item's Tag, that is, the ID text or "-".
		sValue = CStr(clsGlobalFunctions.NZ(oRow.Cells(2).Value, ""))

		' The old mapping is removed first; choosing "-" then leaves the value unmapped, which
		' RefreshDefault_ValueMapping fills with a default again on the next visit.
		If Me.ValueMapping.ContainsKey(sKey.Trim.ToUpper) Then Me.ValueMapping.Remove(sKey.Trim.ToUpper)
		If sValue.Trim = "-" Then Exit Sub
		Me.ValueMapping.Add(sKey.Trim.ToUpper, sValue)
	End Sub
	''' <summary>
	''' Tabelle Wertzuordnung aktualisieren
	''' </summary>
	''' <param name="Sender"></param>
	''' <remarks></remarks>
	Private Sub cboValueMapping_ValueChanged(ByVal Sender As Object) Handles cboValueMapping.ValueChanged
		' Switching the target rebuilds the grid for it; edits already sit in ValueMapping, so
		' nothing is lost.
		RefreshTable_ValueMapping()
	End Sub
	''' <summary>
	''' Wertzuordnungen laden
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub cmdImportMapping_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImportMapping.Click
		Dim oDialog As OpenFileDialog = New OpenFileDialog
		Dim sFilename As String

		With oDialog
			.Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
			.FilterIndex = 1
			.Title = "Wertzuordnungen laden"
			.CheckPathExists = True
			' Import and export share the last XML path, so both dialogs open in the same folder.
			sFilename = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFile", "")
			If sFilename.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(sFilename)
			.DefaultExt = "*.xml"
		End With
		If oDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		sFilename = oDialog.FileName
		If sFilename = "" Then Exit Sub
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFile", sFilename)
		oDialog = Nothing

		'Daten laden
		If LoadFieldMappings(sFilename) Then
			' Only the grid of the visible target is redrawn; other targets show their loaded
			' mappings when selected.
			RefreshTable_ValueMapping()
			Windows.Forms.MessageBox.Show("Die Wertzuordnungen wurden geladen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			Windows.Forms.MessageBox.Show("Die Wertzuordnungen konnten nicht geladen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If

	End Sub
	''' <summary>
	''' Wertzuordnungen speichern
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub cmdExportMapping_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExportMapping.Click
		Dim oDialog As SaveFileDialog = New SaveFileDialog 'Dateiauswahl-Dialog anzeigen
		Dim sFilename As String = ""

		With oDialog
			.Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
			.FilterIndex = 1
			.Title = "Wertzuordnungen speichern"
			.CheckPathExists = True
			sFilename = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFile", "")
			If sFilename.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(sFilename)
			.DefaultExt = "*.xml"
		End With
		If oDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		'Dateiname übernehmen und überprüfen
		sFilename = oDialog.FileName
		If sFilename = "" Then Exit Sub
		'Letzte Datei speichern
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFile", sFilename)
		oDialog = Nothing

		'Datei speichern
		If SaveFieldMappings(sFilename) Then
			Windows.Forms.MessageBox.Show("Die Wertzuordnungen wurden gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			Windows.Forms.MessageBox.Show("Die Wertzuordnungen konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If
	End Sub
	''' <summary>
	''' Datensätze der Wertezuordnungen exportieren
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub cmdExportMappingItems_Click(sender As Object, e As EventArgs) Handles cmdExportMappingItems.Click
		Dim oDialog As SaveFileDialog = New SaveFileDialog 'Dateiauswahl-Dialog anzeigen
		Dim sFilename As String = ""

		With oDialog
			' Both spreadsheet formats are written by DataSetToExcelFile in SaveMappingItems.
			.Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
			.FilterIndex = 1
			.DefaultExt = "*.xlsx"
			.Title = "Wertzuordnungen exportieren"
			.CheckPathExists = True
			' Uses its own registry entry, separate from the XML path.
			sFilename = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastMappingItemsExcelFile", "")
			If sFilename.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(sFilename)
		End With
		If oDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		sFilename = oDialog.FileName
		If sFilename = "" Then Exit Sub
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastMappingItemsExcelFile", sFilename)
		oDialog = Nothing

		'Datei speichern
		If SaveMappingItems(sFilename) Then
			Windows.Forms.MessageBox.Show("Die Wertzuordnungen wurden exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			Windows.Forms.MessageBox.Show("Die Wertzuordnungen konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If
	End Sub
	''' <summary>
	''' Formular wird geschlossen
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmAssiImportDarwinCore_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Only the grid's backing table is released; the occurrence and multimedia tables stay for
		' the caller to read.
		If _DataTable_ValueMapping IsNot Nothing Then _DataTable_ValueMapping.Dispose() : _DataTable_ValueMapping = Nothing
	End Sub
	''' <summary>
	''' DataGridView wird gezeichnet
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub DataGrid_ValueMapping_Paint(sender As Object, e As PaintEventArgs) Handles DataGrid_ValueMapping.Paint
		' RefreshTable_ValueMapping invalidates the grid, which raises Paint again; the flag
		' limits the initial build to the first paint.
		If _DataGrid_ValueMapping_Painted Then Exit Sub
		_DataGrid_ValueMapping_Painted = True
		RefreshTable_ValueMapping()
	End Sub
	''' <summary>
	''' Feldname für die Art wird geändert
	''' </summary>
	''' <param name="Sender"></param>
	''' <remarks></remarks>
	Private Sub txt_FieldName_Art_ValueChanged(ByVal Sender As Object) Handles txt_FieldName_Art.ValueChanged
		' Dropping the cached species values forces RefreshDistinctValues_ValueMapping to rescan
		' the newly chosen column.
		If Me._DistinctValues.ContainsKey("ID_Art".ToUpper) Then Me._DistinctValues.Remove("ID_Art".ToUpper)
	End Sub
	''' <summary>
	''' Beispieleinträge vom Artfeld anzeigen
	''' </summary>
	''' <param name="Sender"></param>
	''' <remarks></remarks>
	Private Sub txt_FieldName_Art_ButtonClick(ByVal Sender As Object) Handles txt_FieldName_Art.ButtonClick
		Dim oDatatable As DataTable
		Dim oDataView As DataView
		Dim iCount As Integer = 0
		Dim sString As StringBuilder = New StringBuilder
		Dim sValue As String

		' Shows up to ten distinct non-empty values of the chosen species column to help confirm
		' the choice; with the placeholder selected nothing happens.
		If FieldName_Art.Trim = "" Then Exit Sub
		oDataView = New DataView(Me._Datatable_Occurrence)
		oDatatable = oDataView.ToTable(True, FieldName_Art)
		For Each oRow As DataRow In oDatatable.Rows

			sValue = clsGlobalFunctions.NZ(oRow.Item(FieldName_Art), "").ToString.Trim
			If sValue = "" Then Continue For
			If sString.Length > 0 Then sString.Append(vbNewLine)
			sString.Append(sValue)
			iCount += 1
			If iCount >= 10 Then Exit For

		Next

		If sString.Length = 0 Then
			'kein Wert vorhanden
			_App.ShowMsgBox_Info("Es sind keine Werte für dieses Feld vorhanden.")
		Else
			_App.ShowMsgBox_Info("Enthaltene Werte (Auszug):" & vbNewLine & vbNewLine & sString.ToString)
		End If
	End Sub
	''' <summary>
	''' Nach dem Anzeigen des Formulars
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmAssiImportDarwinCore_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
		' The label gets a narrow margin without a banner image and a wider one with it, both
		' scaled to the current DPI by LogicalToDeviceUnits.
		If Me.PictureBox.Image Is Nothing Then
			Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
		Else
			Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
		End If
	End Sub

End Class

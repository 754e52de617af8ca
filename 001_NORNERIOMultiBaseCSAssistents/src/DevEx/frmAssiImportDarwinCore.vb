Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports System.Data.OleDb

Imports DevExpress.XtraWizard

Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.DevEx

Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Xml
Imports NORNERIO.Standard.BaseClasses

Imports DevExpress.XtraDataLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraBars.Docking2010
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Forms.DevEx


Namespace DevEx
''' <summary>
''' Holds the loaded archive as two DataTables plus the per-column metadata from meta.xml, and the
''' user's choices as FieldMapping, ValueMapping and the checked user fields. These are consistent
''' only after a successful RefreshData; every failure path clears txtFileName, which the first
''' page's check then rejects.
''' </summary>
Public Class frmAssiImportDarwinCore

#Region " ------------------------------------ Variablen ---------------------------------------------"

    ''' <summary>
    ''' Registry section under which this form keeps its own settings (last file paths, the species
    ''' column and the user fields); value mappings go to a separate section named after it with a
    ''' _ValueMapping suffix.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportDarwinCore"

    ''' <summary>
    ''' Name of the grid column that holds the chosen target value; the cell handlers compare the
    ''' column name against "mapping" in lower case, so this spelling must stay in step with those
    ''' checks.
    ''' </summary>
    Private Const cAuswahl_Mapping As String = "Mapping"

    ''' <summary>
    ''' Tags of the custom header buttons on grp_ReferenceMapping; Kopfknopf finds a button by this
    ''' tag and the click handler dispatches on it, so the tags set on the buttons must match these
    ''' strings.
    ''' </summary>
    Private Const cKnopfImportMapping As String = "ImportMapping"
    Private Const cKnopfExportMapping As String = "ExportMapping"
    Private Const cKnopfExportMappingItems As String = "ExportMappingItems"

    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Core occurrence table and optional multimedia extension table, both rebuilt by RefreshData
    ''' from the tab-separated files named in meta.xml and disposed and set to Nothing before each
    ''' new load.
    ''' </summary>
    Private _Datatable_Occurrence As DataTable = Nothing
    Private _Datatable_MultiMedia As DataTable = Nothing
    ''' <summary>
    ''' Raw text of meta.xml and of the metadata file (metadata.xml or eml.xml, whichever the zip
    ''' lists last); both must be non-empty for an archive to be accepted.
    ''' </summary>
    Private _XML_Meta As String = ""
    Private _XML_Metadata As String = ""
    ''' <summary>
    ''' Column index to term name for the occurrence file, taken from the field elements of meta.xml
    ''' with any path before the last slash removed; RefreshFields looks up each column's term here
    ''' by its position.
    ''' </summary>
    Private _Datatable_Occurrence_FieldTypes As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Column index to the delimitedBy attribute of occurrence fields; an entry exists only when
    ''' that attribute is present and non-empty.
    ''' </summary>
    Private _Datatable_Occurrence_Delimiter As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Index of the occurrence ID column from the id element of meta.xml and the column name
    ''' derived from it; -1 means no numeric index was found, which RefreshData rejects.
    ''' </summary>
    Private _Datatable_Occurrence_IDFieldName As String = ""
    Private _Datatable_Occurrence_IDFieldIndex As Integer = -1
    ''' <summary>
    ''' Same metadata for the multimedia extension, whose ID index comes from its coreid element; -1
    ''' is accepted only when meta.xml lists no multimedia file.
    ''' </summary>
    Private _Datatable_MultiMedia_FieldTypes As New Dictionary(Of Integer, String)
    Private _Datatable_MultiMedia_IDFieldName As String = ""
    Private _Datatable_MultiMedia_IDFieldIndex As Integer = -1
    ''' <summary>
    ''' Upper-cased occurrence column name to its trimmed original spelling, so names read back from
    ''' the registry in upper case can be turned into the exact column name.
    ''' </summary>
    Private _AllFields As New Dictionary(Of String, String)
    ''' <summary>
    ''' Cache per target field key: a sorted list of distinct non-empty source values, keyed by the
    ''' upper-cased value with the first spelling seen kept as the entry's value. A key present here
    ''' means the list is current; removing it forces RefreshDistinctValues_ValueMapping to rebuild
    ''' it.
    ''' </summary>
    Private _DistinctValues As New Dictionary(Of String, SortedList(Of String, String))
    ''' <summary>
    ''' Per target field key, the comma-joined upper-cased source column names the cached list was
    ''' built from; a different list on the next pass drops the cache entry.
    ''' </summary>
    Private _DistinctValuesFields As New Dictionary(Of String, String)
    ''' <summary>
    ''' Built lazily by the ImportTargetFields property; reads should go through that property so
    ''' the extra fields are present.
    ''' </summary>
    Private _ImportTargetFields As clsImportTargetFields = Nothing
    ''' <summary>
    ''' Lazily resolved species search dialog, shared through the application's object store.
    ''' </summary>
    Private _SearchArt As frmSearchArt = Nothing
    ''' <summary>
    ''' Backing table of the value-mapping grid, recreated by every RefreshTable_ValueMapping call
    ''' and disposed when the form closes.
    ''' </summary>
    Private _DataTable_ValueMapping As DataTable = Nothing
    ''' <summary>
    ''' Set on the grid's first paint so that the table is built once when the grid first becomes
    ''' visible.
    ''' </summary>
    Private _DataGrid_ValueMapping_Painted As Boolean = False

    ''' <summary>
    ''' Progress sink pushed while the form is shown, so progress reported through ProgressService
    ''' appears in a dialog owned by this form.
    ''' </summary>
    Private _ProgressSenke As clsProgressSinkDialog = Nothing

#End Region

#Region " --------------------------------- Eigenschaften --------------------------------------------"

    ''' <summary>
    ''' Setting the application also reapplies texts and icons, because RefreshDesign reads its
    ''' images from the application's resources.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Names of the checked entries in lstUserFields in list order; RefreshFields fills that list
    ''' only with occurrence columns that got no target field, excluding the ID column.
    ''' </summary>
    Public ReadOnly Property UserFields As List(Of String)
        Get
            Dim Result As New List(Of String)
            Dim I As Integer

            For I = 0 To lstUserFields.Items.Count - 1
                If lstUserFields.Items(I).CheckState <> CheckState.Checked Then Continue For

                Result.Add(lstUserFields.Items(I).Value)
            Next

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The placeholder "- keine Auswahl -" is compared case-insensitively and returned as an empty
    ''' string, which BeforeNext and the preview button treat as no species column chosen.
    ''' </summary>
    Public ReadOnly Property FieldName_Art As String
        Get
            If txt_FieldName_Art.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_Art.Value.Trim
            End If
        End Get
    End Property

    ''' <summary>
    ''' Upper-cased source column name to its target field, filled automatically by RefreshFields.
    ''' Several columns may point at the same target; for the species every candidate column is
    ''' listed here, and RefreshDistinctValues_ValueMapping later uses only the one picked in
    ''' FieldName_Art.
    ''' </summary>
    Public ReadOnly Property FieldMapping As New Dictionary(Of String, clsImportTargetField)

    ''' <summary>
    ''' Maps target key, a pipe and the upper-cased source value to the chosen target value as text;
    ''' for example target key K and source value "adult" give the key "K|ADULT". As an
    ''' auto-property its backing field _ValueMapping is the same dictionary, which the handlers
    ''' below use directly. Nothing in this class clears it, so entries survive loading another
    ''' archive.
    ''' </summary>
    Public ReadOnly Property ValueMapping As New Dictionary(Of String, String)

    ''' <summary>
    ''' Built once per form from the application's target fields, then extended with the place name
    ''' and the two WGS84 coordinates so that the locality and decimal latitude/longitude terms
    ''' matched in RefreshFields have a target to land on.
    ''' </summary>
    Private ReadOnly Property ImportTargetFields As clsImportTargetFields
        Get
            If _ImportTargetFields Is Nothing Then
                _ImportTargetFields = New clsImportTargetFields(Application)

                ' Felder manuell ergänzen (wenn die relevant sind)
                _ImportTargetFields.AddTargetField(New clsImportTargetField("Ortsbezeichnung", clsEnums.eImportTargetFieldType.intEingabe))

                _ImportTargetFields.AddTargetField(New clsImportTargetField("xWGS84", clsEnums.eImportTargetFieldType.dblEingabe))
                _ImportTargetFields.AddTargetField(New clsImportTargetField("yWGS84", clsEnums.eImportTargetFieldType.dblEingabe))
            End If

            Return _ImportTargetFields
        End Get
    End Property

    ''' <summary>
    ''' Column name of the occurrence ID, set by RefreshData from the meta.xml index; empty until an
    ''' archive has loaded.
    ''' </summary>
    Public ReadOnly Property Datatable_Occurrence_IDFieldName As String
        Get
            Return _Datatable_Occurrence_IDFieldName
        End Get
    End Property

    Public ReadOnly Property Datatable_MultiMedia_IDFieldName As String
        Get
            Return _Datatable_MultiMedia_IDFieldName
        End Get
    End Property

    ''' <summary>
    ''' Reflects txtFileName, which RefreshData sets only after a successful load and clears on
    ''' failure, so a non-empty value means the tables belong to this path.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            Return txtFileName.Value
        End Get
    End Property

    Public ReadOnly Property DataTable_Occurrence As DataTable
        Get
            Return _Datatable_Occurrence
        End Get
    End Property

    Public ReadOnly Property Datatable_MultiMedia As DataTable
        Get
            Return _Datatable_MultiMedia
        End Get
    End Property

    ''' <summary>
    ''' On first use, registers a new search form in the application's object store if none exists,
    ''' then takes whatever instance the store returns, so the dialog may be shared with other parts
    ''' of the program. The options below are applied whenever this form first resolves it,
    ''' resetting the search to single selection in the fauna category with Include_DummyArt on.
    ''' </summary>
    Private ReadOnly Property SearchArt As frmSearchArt
        Get
            If _SearchArt Is Nothing Then
                If Not Application.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
                    _SearchArt = New frmSearchArt(Application)
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, _SearchArt)
                End If
                _SearchArt = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), frmSearchArt)

                With _SearchArt
                    .UseFilterArtentyp = False
                    .CanSearchChilds = False
                    .Kategorie_Locked = False
                    .Include_DummyArt = True
                    .Include_Negativnachweis = False
                    .Include_NichtKartiert = False
                    .Root_SystemCode = ""
                    .Root_Gruppe = 0
                    .MultiSelect = False
                    .Kategorie_Init = clsEnums.eKategorie.Fauna
                    .RefreshForm()
                End With
            End If

            Return _SearchArt
        End Get
    End Property

#End Region

#Region " ------------------------------------- Initialisierung --------------------------------------"

    ''' <summary>
    ''' The designer components must exist before RefreshDesign runs, since it writes page texts and
    ''' button icons onto them.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        _App = Application

        RefreshDesign()

    End Sub

    ''' <summary>
    ''' Sets the wizard's German captions, header icon and button icons and locks the value grid's
    ''' layout; it runs again whenever Application is assigned, and because each step only
    ''' overwrites properties, repeating it just reapplies the same settings.
    ''' </summary>
    Private Sub RefreshDesign()

        Me.Text = "Import eines Darwin Core-Archivs"

        WizardControl.HilfeSichtbar = True

        Page_Filename.Text = "Darwin Core-Archiv auswählen"
        Page_Filename.DescriptionText = "Wählen Sie ein Darwin Core-Archiv für den Import aus."

        Page_MappingFields.Text = "Feldzuordnung festlegen"
        Page_MappingFields.DescriptionText = "Legen Sie die Feldzuordnung für den Import fest."

        Page_MappingValues.Text = "Wertzuordnung festlegen"
        Page_MappingValues.DescriptionText = "Legen Sie die Wertzuordnung für den Import fest. " &
            "Eine Art wählen Sie per Doppelklick aus."

        Page_UserFields.Text = "Zusatzfelder auswählen"
        Page_UserFields.DescriptionText = "Legen Sie fest, welche weiteren Felder übernommen werden sollen."

        ' Kopfsymbol setzen
        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(eIcons32.Import))

        ' Symbole für die einzelnen Schaltflächen
        SymbolSetzen(cKnopfImportMapping, eIcons16.import)
        SymbolSetzen(cKnopfExportMapping, eIcons16.Export)
        SymbolSetzen(cKnopfExportMappingItems, eIcons16.tabelle)

        With DataGrid_ValueMapping
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .MultiSelect = False
        End With

    End Sub

#End Region

#Region " ------------------------------------- Methoden ---------------------------------------------"

    ''' <summary>
    ''' Searches the header buttons of grp_ReferenceMapping for a GroupBoxButton whose Tag string
    ''' equals the identifier; buttons of other types are skipped, and Nothing is returned when none
    ''' matches.
    ''' </summary>
    Private Function Kopfknopf(Kennung As String) As GroupBoxButton

        For Each Knopf As IBaseButton In grp_ReferenceMapping.CustomHeaderButtons
            Dim Knopf1 As GroupBoxButton = TryCast(Knopf, GroupBoxButton)
            If Knopf1 Is Nothing Then Continue For
            If TryCast(Knopf1.Tag, String) = Kennung Then Return Knopf1
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' A missing button is ignored rather than raising, so an unknown tag simply leaves no icon
    ''' set.
    ''' </summary>
    Private Sub SymbolSetzen(Kennung As String, Symbol As eIcons16)

        Dim GruppenKnopf As GroupBoxButton = Kopfknopf(Kennung)
        If GruppenKnopf Is Nothing Then Exit Sub
        GruppenKnopf.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)

    End Sub

    ''' <summary>
    ''' Persists the wizard's choices for the next run: the species column name, every ValueMapping
    ''' pair as its own value in the _ValueMapping section, and the checked user fields joined with
    ''' "|". RefreshFields reads the first and last back and RefreshDefault_ValueMapping reads the
    ''' pairs, all under the same key strings. This method writes values but deletes none, so older
    ''' pairs stay stored.
    ''' </summary>
    Private Sub StoreDataToRegistry()
        Dim SB As New StringBuilder
        Dim Pair As KeyValuePair(Of String, String)
        Dim Wert As String

        'FieldMapping--------------------------------------
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle,
                                                          cRegistryName, "FieldName_Art", FieldName_Art)

        For Each Pair In ValueMapping
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle,
                                                           "Assistents.frmAssiImportDarwinCore_ValueMapping",
                                                           Pair.Key, Pair.Value)
        Next

        ' For example, checked fields habitat and remarks are stored as "habitat|remarks";
        ' RefreshFields upper-cases the whole string before splitting it on the pipe.
        For Each Wert In UserFields
            If SB.Length > 0 Then SB.Append("|")
            SB.Append(Wert)
        Next
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle,
                                                          cRegistryName, "UserFields", SB.ToString)

    End Sub

#End Region

#Region " ---------------------------------------- Events --------------------------------------------"

    ''' <summary>
    ''' Opens the help under the Import_Access context; skipped when no application is set.
    ''' </summary>
    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help

        If _App Is Nothing Then Exit Sub
        _App.System.ShowHelp(clsEnums.eHelpContext.Import_Access, "")

    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' The registry is written before closing so the next run can preload these choices; OK tells
    ''' the caller that the public properties hold a completed configuration.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish

        StoreDataToRegistry()
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Guards leaving a page: the file page needs a loaded archive (txtFileName is set only after
    ''' RefreshData succeeds), and the field-mapping page needs a species column and then builds the
    ''' distinct values and proposed mappings that the value page shows. Setting e.Cancel keeps the
    ''' wizard on the current page.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        Dim Page As String

        Page = WizardControl.SelectedPage.Name

        If Page = Page_Filename.Name Then
            If FileName.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Kein gültiges Darwin Core-Archiv",
                                           "Es wurde kein gültiges Darwin Core-Archiv ausgewählt.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                e.Cancel = True

            End If

        ElseIf Page = Page_MappingFields.Name Then
            If FieldName_Art.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Kein Feld für die Art ausgewählt",
                                           "Bitte wählen Sie das Feld für die Art aus.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If

            ' The value-mapping cache and default proposals are computed at this point so they
            ' follow the species column just chosen; a False result keeps the user on this page.
            If RefreshDistinctValues_ValueMapping() = False Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts the file dialog in the folder of the last imported file. The chosen path is stored
    ''' before RefreshData checks it, so even an archive that fails to load sets the next starting
    ''' folder.
    ''' </summary>
    Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtFileName.ButtonClick
        Dim Dialog As New OpenFileDialog
        Dim FileName As String = ""
        Dim FI As System.IO.FileInfo

        With Dialog
            .Filter = "Zip-Dateien (*.zip)|*.zip"
            .FilterIndex = 1
            .Title = "Darwin Core-Archiv auswählen"

            ' Letztes Verzeichnis laden
            FileName = Application.NetObjects.Registry.Get34uFormSetting(
                Application.Version.AppTitle,
                cRegistryName, "LastImportFile", "")

            If FileName <> "" Then
                ' Only the directory part is used, and FileInfo does not require the remembered
                ' file to still exist.
                FI = New System.IO.FileInfo(FileName)
                FileName = FI.DirectoryName
            End If

            .InitialDirectory = FileName

            .CheckPathExists = True
            .RestoreDirectory = True

            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            FileName = .FileName
            If FileName = "" Then Exit Sub

            Application.NetObjects.Registry.Save34uFormSetting(
                Application.Version.AppTitle,
            cRegistryName, "LastImportFile", FileName)

        End With

        RefreshData(FileName)

    End Sub

    ''' <summary>
    ''' Loads an archive in a fixed order: open the zip, read meta.xml and metadata, parse meta.xml
    ''' for file names, ID indexes and terms, read the listed files into DataTables, then check that
    ''' the tables and ID columns exist. Each failure shows a message, clears txtFileName and
    ''' returns, so the first page refuses to advance. Only a full success sets txtFileName, resets
    ''' the distinct-value caches and calls RefreshFields.
    ''' </summary>
    Private Sub RefreshData(NewFileName As String)
        Dim Zip As ZipFile = Nothing
        Dim InpStream As Stream = Nothing
        Dim Reader As StreamReader = Nothing
        Dim Entry As ZipEntry = Nothing
        Dim buffer(4095) As Byte

        Dim StrLeseBuffer As String = ""
        Dim LeseBuffer As New List(Of String)
        Dim LeseBuffer_OccurrenceFiles As New List(Of String)
        Dim LeseBuffer_MultiMediaFiles As New List(Of String)
        Dim StrFieldNames As String = ""
        Dim LngFieldsCount As Integer = -1
        Dim CSV As clsCSV = Nothing
        Dim MetaXmlDocument As XmlDocument = Nothing
        Dim xmlNodes As XmlNodeList = Nothing
        Dim xmlNode As XmlNode
        Dim xmlNamespaceManager As XmlNamespaceManager = Nothing
        Dim intID As Integer = 0

        Dim intA As Integer = 0
        Dim intB As Integer = 0

        Dim strFieldName As String = ""
        Dim strError As String = ""

        ' A missing file also clears the file box, so the first page cannot be left with a stale
        ' path.
        If File.Exists(NewFileName) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Datei nicht gefunden",
                                       "Die angegebene Datei ist nicht vorhanden.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        ' The SharpZipLib constructor throws for files that are not zip archives; that case gets
        ' the same message as a Nothing result below.
        Try
            Zip = New ZipFile(NewFileName)
        Catch ex As Exception
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Keine gültige Zip-Datei",
                                       "Die angegebene Datei ist keine gültige Zip-Datei.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End Try

        If Zip Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Keine gültige Zip-Datei",
                                       "Die angegebene Datei ist keine gültige Zip-Datei.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        CSV = New clsCSV

        ' Bisherige Tabellen löschen
        If _Datatable_MultiMedia IsNot Nothing Then
            _Datatable_MultiMedia.Dispose()
            _Datatable_MultiMedia = Nothing
        End If
        If _Datatable_Occurrence IsNot Nothing Then
            _Datatable_Occurrence.Dispose()
            _Datatable_Occurrence = Nothing
        End If

        ' Metadata strings, delimiters, term maps and ID indexes are reset before any entry is
        ' read, so the checks below (for example an ID index still at -1) reflect only this
        ' archive.
        _XML_Metadata = ""
        _XML_Meta = ""
        _Datatable_Occurrence_Delimiter.Clear()
        _Datatable_Occurrence_FieldTypes.Clear()
        _Datatable_MultiMedia_FieldTypes.Clear()
        _Datatable_Occurrence_IDFieldName = ""
        _Datatable_Occurrence_IDFieldIndex = -1
        _Datatable_MultiMedia_IDFieldName = ""
        _Datatable_MultiMedia_IDFieldIndex = -1

        'Schritt 1 Gültige Zip-Datei
        'Schritt 2 meta.xml prüfen
        For intA = 0 To Zip.Count - 1
            Entry = Zip.EntryByIndex(intA)

            If Entry.IsFile = False Then Continue For

            ' Entry names are compared trimmed and lower-cased and include any folder path, so
            ' only files at the archive root match. Both metadata.xml and eml.xml feed
            ' _XML_Metadata, so if the zip contains both, the one listed later wins; meta.xml is
            ' the descriptor that names the data files.
            Select Case Entry.Name.Trim.ToLower
                Case "metadata.xml"
                    InpStream = Zip.GetInputStream(Entry)
                    Using Leser = New StreamReader(InpStream, System.Text.Encoding.UTF8)
                        _XML_Metadata = Leser.ReadToEnd()
                    End Using

                Case "eml.xml"
                    InpStream = Zip.GetInputStream(Entry)
                    Using Leser = New StreamReader(InpStream, System.Text.Encoding.UTF8)
                        _XML_Metadata = Leser.ReadToEnd()
                    End Using

                Case "meta.xml"
                    InpStream = Zip.GetInputStream(Entry)
                    Using Leser = New StreamReader(InpStream, System.Text.Encoding.UTF8)
                        _XML_Meta = Leser.ReadToEnd()
                    End Using

            End Select
        Next

        ' The archive is rejected when meta.xml is missing or blank, and then again when no
        ' metadata file was found; the zip is closed before each message.
        If _XML_Meta.Trim = "" Then
            Zip.Close()
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Kein gültiges Darwin Core-Archiv",
                                       "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                                       vbCrLf & vbCrLf &
                                       "Die Datei meta.xml bzw. eml.xml fehlt.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        If _XML_Metadata.Trim = "" Then
            Zip.Close()
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Kein gültiges Darwin Core-Archiv",
                                       "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                                        vbCrLf & vbCrLf &
                                        "Die Datei metadata.xml fehlt.",
                                        _App.Version.AppTitle,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning,
                                        MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        'Schritt 4 Eckdaten der Occurrence.csv aus meta.xml lesen
        MetaXmlDocument = New XmlDocument
        ' The namespace manager binds the prefix ex to the Darwin Core text namespace; every XPath
        ' below uses that prefix, so elements in another namespace are not found.
        Try
            MetaXmlDocument.LoadXml(_XML_Meta)
            xmlNamespaceManager = New XmlNamespaceManager(MetaXmlDocument.NameTable)
            xmlNamespaceManager.AddNamespace("ex", "http://rs.tdwg.org/dwc/text/")
        Catch ex As Exception
            Zip.Close()
            clsTaskDialog.ZeigeMeldung(Nothing,
                        "Kein gültiges Darwin Core-Archiv",
                        "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                        vbCrLf & vbCrLf &
                        "Die Datei meta.xml bzw. eml.xml konnte nicht geladen werden.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning,
                        MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End Try

        ' Occurrence Datei
        xmlNodes = MetaXmlDocument.SelectNodes("//ex:core", xmlNamespaceManager)
        For Each xmlNode In xmlNodes
            If xmlNode.Attributes.GetNamedItem("rowType") Is Nothing Then Continue For

            If NZ(xmlNode.Attributes.GetNamedItem("rowType").InnerText, "").ToString.Trim.ToLower.Contains("occurrence") = False Then Continue For

            ' Dateinamen
            xmlNodes = xmlNode.SelectNodes("ex:files/ex:location", xmlNamespaceManager)
            ' File names are stored trimmed and lower-cased without duplicates, matching how zip
            ' entry names are compared in the second pass over the archive.
            For Each node As XmlNode In xmlNodes
                If node.InnerText.Trim = "" Then Continue For
                If LeseBuffer_OccurrenceFiles.Contains(node.InnerText.Trim.ToLower) Then Continue For
                LeseBuffer_OccurrenceFiles.Add(node.InnerText.Trim.ToLower)
            Next

            ' Index für die eindeutige ID
            xmlNodes = xmlNode.SelectNodes("ex:id", xmlNamespaceManager)
            ' If several id elements carry a numeric index, the last one wins; a missing or
            ' non-numeric index leaves the value at -1.
            For Each node As XmlNode In xmlNodes
                If node.Attributes.GetNamedItem("index") Is Nothing Then Continue For
                If IsNumber(NZ(node.Attributes.GetNamedItem("index").InnerText, "").ToString.Trim) = False Then Continue For

                _Datatable_Occurrence_IDFieldIndex = CType(node.Attributes.GetNamedItem("index").InnerText.ToString, Integer)
            Next

            ' Feldtypen
            xmlNodes = xmlNode.SelectNodes("ex:field", xmlNamespaceManager)
            ' Only fields with both index and term are used, and the first term per index is kept.
            ' For example index 3 with term "a/b/scientificName" is stored as 3 →
            ' "scientificName", which RefreshFields then matches against its known terms.
            For Each node As XmlNode In xmlNodes
                If node.Attributes.GetNamedItem("index") Is Nothing Then Continue For

                If node.Attributes.GetNamedItem("term") Is Nothing Then Continue For

                If IsNumber(NZ(node.Attributes.GetNamedItem("index").InnerText, "").ToString.Trim) = False Then Continue For
                intID = CType(node.Attributes.GetNamedItem("index").InnerText.ToString, Integer)
                If _Datatable_Occurrence_FieldTypes.ContainsKey(intID) Then Continue For

                strFieldName = NZ(node.Attributes.GetNamedItem("term").InnerText, "").ToString.Trim
                If strFieldName.Trim = "" Then Continue For

                ' Alles in den Feldtypen bis zum letzten / entfernen (Pfad zur DwC)
                intB = strFieldName.LastIndexOf("/")
                If intB > -1 Then
                    strFieldName = strFieldName.Substring(intB + 1)
                End If
                _Datatable_Occurrence_FieldTypes.Add(intID, strFieldName)

                ' The delimiter is recorded only after a term was stored, so a field without a
                ' usable term never gets a delimiter entry.
                If node.Attributes.GetNamedItem("delimitedBy") Is Nothing Then Continue For
                strFieldName = NZ(node.Attributes.GetNamedItem("delimitedBy").InnerText, "").ToString.Trim
                If strFieldName.Trim = "" Then Continue For
                If _Datatable_Occurrence_Delimiter.ContainsKey(intID) = False Then
                    _Datatable_Occurrence_Delimiter.Add(intID, strFieldName)
                End If
            Next
        Next

        ' Without a numeric id index the archive is rejected; the index is later turned into the
        ' ID column name.
        If _Datatable_Occurrence_IDFieldIndex = -1 Then
            Zip.Close()
            clsTaskDialog.ZeigeMeldung(Nothing,
                        "Kein gültiges Darwin Core-Archiv",
                        "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                        vbCrLf & vbCrLf &
                        "In der Occurrence-Datei ist kein Indexfeld definiert.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning,
                        MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        ' Dateinamen Multimedia-Datei
        xmlNodes = MetaXmlDocument.SelectNodes("//ex:extension", xmlNamespaceManager)
        ' Extensions are handled like the core, but only those whose rowType contains
        ' "multimedia", and their ID index comes from coreid; no delimiters are recorded for them.
        For Each xmlNode In xmlNodes
            If xmlNode.Attributes.GetNamedItem("rowType") Is Nothing Then Continue For

            If NZ(xmlNode.Attributes.GetNamedItem("rowType").InnerText, "").ToString.Trim.ToLower.Contains("multimedia") = False Then Continue For

            ' Dateinamen
            xmlNodes = xmlNode.SelectNodes("ex:files/ex:location", xmlNamespaceManager)
            For Each node As XmlNode In xmlNodes
                If node.InnerText.Trim = "" Then Continue For
                If LeseBuffer_MultiMediaFiles.Contains(node.InnerText.Trim.ToLower) Then Continue For
                LeseBuffer_MultiMediaFiles.Add(node.InnerText.Trim.ToLower)
            Next

            ' Index für die eindeutige ID
            xmlNodes = xmlNode.SelectNodes("ex:coreid", xmlNamespaceManager)
            For Each node As XmlNode In xmlNodes
                If node.Attributes.GetNamedItem("index") Is Nothing Then Continue For
                If IsNumber(NZ(node.Attributes.GetNamedItem("index").InnerText, "").ToString.Trim) = False Then Continue For

                _Datatable_MultiMedia_IDFieldIndex = CType(node.Attributes.GetNamedItem("index").InnerText.ToString, Integer)
            Next

            ' Feldtypen
            xmlNodes = xmlNode.SelectNodes("ex:field", xmlNamespaceManager)
            For Each node As XmlNode In xmlNodes
                If node.Attributes.GetNamedItem("index") Is Nothing Then Continue For

                If node.Attributes.GetNamedItem("term") Is Nothing Then Continue For

                If IsNumber(NZ(node.Attributes.GetNamedItem("index").InnerText, "").ToString.Trim) = False Then Continue For
                intID = CType(node.Attributes.GetNamedItem("index").InnerText.ToString, Integer)
                If _Datatable_MultiMedia_FieldTypes.ContainsKey(intID) Then Continue For

                strFieldName = NZ(node.Attributes.GetNamedItem("term").InnerText, "").ToString.Trim
                If strFieldName.Trim = "" Then Continue For

                ' Alles in den Feldtypen bis zum letzten / entfernen (Pfad zur DwC)
                intB = strFieldName.LastIndexOf("/")
                If intB > -1 Then
                    strFieldName = strFieldName.Substring(intB + 1)
                End If
                _Datatable_MultiMedia_FieldTypes.Add(intID, strFieldName)
            Next
        Next

        MetaXmlDocument = Nothing

        ' A listed multimedia file requires a coreid index; with no multimedia extension the index
        ' stays -1 and the archive is still accepted.
        If LeseBuffer_MultiMediaFiles.Count > 0 AndAlso
            _Datatable_MultiMedia_IDFieldIndex = -1 Then
            Zip.Close()
            clsTaskDialog.ZeigeMeldung(Nothing,
                        "Kein gültiges Darwin Core-Archiv",
                        "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                        vbCrLf & vbCrLf &
                        "In der MultiMedia-Datei ist kein Indexfeld definiert.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning,
                        MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        'Schritt 6 Dateien einlesen
        For intA = 0 To Zip.Count - 1
            Entry = Zip.EntryByIndex(intA)

            If Entry.IsFile = False Then Continue For

            ' Occurrence-Datei
            If LeseBuffer_OccurrenceFiles.Contains(Entry.Name.Trim.ToLower) Then
                InpStream = Zip.GetInputStream(Entry)
                Using Leser = New StreamReader(InpStream, System.Text.Encoding.UTF8)
                    StrLeseBuffer = Leser.ReadLine
                    Do While Not StrLeseBuffer Is Nothing
                        LeseBuffer.Add(StrLeseBuffer)
                        StrLeseBuffer = Leser.ReadLine
                    Loop
                End Using

                ' strError is read right after the call; any non-empty text aborts the load and
                ' names the file that failed.
                _Datatable_Occurrence = CSV.CSVToDatatable(LeseBuffer.ToArray, True, vbTab,
                                                             Nothing, Nothing, Nothing, ".", Nothing, strError)
                ' LeseBuffer is emptied after each file because the occurrence and multimedia
                ' reads share it.
                LeseBuffer.Clear()
                If strError.Trim <> "" Then
                    Zip.Close()
                    clsTaskDialog.ZeigeMeldung(Nothing,
                                               "Datei nicht geladen",
                                               "Die Datei [" & Entry.Name.Trim & "] konnte nicht geladen werden:" &
                                               vbCrLf & vbCrLf &
                                               strError,
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1)
                    txtFileName.Value = ""

                    Exit Sub
                End If
            End If

            If LeseBuffer_MultiMediaFiles.Contains(Entry.Name.Trim.ToLower) Then
                InpStream = Zip.GetInputStream(Entry)
                Using Leser = New StreamReader(InpStream, System.Text.Encoding.UTF8)
                    StrLeseBuffer = Leser.ReadLine
                    Do While Not StrLeseBuffer Is Nothing
                        LeseBuffer.Add(StrLeseBuffer)
                        StrLeseBuffer = Leser.ReadLine
                    Loop
                End Using

                _Datatable_MultiMedia = CSV.CSVToDatatable(LeseBuffer.ToArray, True, vbTab,
                                                            Nothing, Nothing, Nothing, ".", Nothing, strError)
                LeseBuffer.Clear()
                If strError.Trim <> "" Then
                    Zip.Close()
                    clsTaskDialog.ZeigeMeldung(Nothing,
                                               "Datei nicht geladen",
                                               "Die Datei [" & Entry.Name.Trim & "] konnte nicht geladen werden:" &
                                               vbCrLf & vbCrLf &
                                               strError,
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1)
                    txtFileName.Value = ""

                    Exit Sub
                End If
            End If

        Next

        Zip.Close()

        ' After the zip is closed, the loaded tables are checked: the occurrence table must exist
        ' and have rows, a multimedia table must exist when a coreid index was found, and each ID
        ' index must be below its column count. For example an id index of 5 with only five
        ' columns (0 to 4) is rejected.
        If _Datatable_Occurrence Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Kein gültiges Darwin Core-Archiv",
                                       "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                                       vbCrLf & vbCrLf &
                                       "Die Occurrence-Datei fehlt im Archiv.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        If _Datatable_MultiMedia_IDFieldIndex > -1 AndAlso
            _Datatable_MultiMedia Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                       "Kein gültiges Darwin Core-Archiv",
                       "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                       vbCrLf & vbCrLf &
                       "Die MultiMedia-Datei fehlt im Archiv.",
                       _App.Version.AppTitle,
                       MessageBoxButtons.OK,
                       MessageBoxIcon.Warning,
                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        ' Vorhandene Felder prüfen
        If _Datatable_Occurrence.Rows.Count = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Darwin Core-Archiv ist leer",
                                       "Das angegebene Darwin Core-Archiv enthält keine Daten.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        If _Datatable_Occurrence_IDFieldIndex > -1 AndAlso
            _Datatable_Occurrence.Columns.Count <= _Datatable_Occurrence_IDFieldIndex Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Kein gültiges Darwin Core-Archiv",
                                       "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                                       vbCrLf & vbCrLf &
                                       "Das Indexfeld ist in der Occurrence-Datei nicht vorhanden.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        If _Datatable_MultiMedia_IDFieldIndex > -1 AndAlso
            _Datatable_MultiMedia.Columns.Count <= _Datatable_MultiMedia_IDFieldIndex Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Kein gültiges Darwin Core-Archiv",
                                       "Die angegebene Datei ist kein gültiges Darwin Core-Archiv." &
                                       vbCrLf & vbCrLf &
                                       "Das Indexfeld ist in der MultiMedia-Datei nicht vorhanden.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            txtFileName.Value = ""
            Exit Sub
        End If

        ' Weitere Daten init.

        If _Datatable_Occurrence_IDFieldIndex > -1 Then
            _Datatable_Occurrence_IDFieldName = _Datatable_Occurrence.Columns(_Datatable_Occurrence_IDFieldIndex).ColumnName
        End If
        If _Datatable_MultiMedia_IDFieldIndex > -1 Then
            _Datatable_MultiMedia_IDFieldName = _Datatable_MultiMedia.Columns(_Datatable_MultiMedia_IDFieldIndex).ColumnName
        End If

        ' Only now is the path shown, which marks the archive as loaded; the distinct-value caches
        ' are cleared because they were built from the previous tables.
        txtFileName.Value = NewFileName
        _DistinctValues.Clear()
        _DistinctValuesFields.Clear()

        RefreshFields()

    End Sub

    ''' <summary>
    ''' Rebuilds everything derived from the occurrence columns: _AllFields, FieldMapping, the
    ''' user-field checklist and the species-column choices. Each column's Darwin Core term, looked
    ''' up by column index, is translated into a target field name; mapped columns go into
    ''' FieldMapping, unmapped ones other than the ID column become optional user fields. Finally
    ''' the species column saved last time is selected if a column of that name exists.
    ''' </summary>
    Private Sub RefreshFields()
        Dim LeseBuffer = New List(Of String)
        Dim LeseBuffer_Userfields As New List(Of String)
        Dim ValidName As String = ""

        ' FieldName Key Column Caption
        _AllFields?.Clear()

        'Feldzuordnung löschen
        FieldMapping.Clear()

        ' Liste leeren
        lstUserFields.Items.Clear()
        txt_FieldName_Art.Clear()
        txt_FieldName_Art.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

        ' The saved list is upper-cased before splitting and each column name is compared in upper
        ' case, so ticks survive changes in letter case.
        Dim sn As String = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "UserFields", "").Trim
        If sn.Trim <> "" Then
            LeseBuffer_Userfields = sn.Trim.ToUpper.Split("|"c).ToList
        End If

        For intColumnIndex = 0 To _Datatable_Occurrence.Columns.Count - 1
            Dim strName As String = ""

            _Datatable_Occurrence_FieldTypes.TryGetValue(intColumnIndex, strName)

            ' Vordefinierte ID-Abgleiche
            ValidName = ""
            ' Terms are compared in lower case. Several terms map to the same target (six to
            ' ID_Art, two to Ortsbezeichnung), so one target can end up with several source
            ' columns in FieldMapping; columns whose term is absent or unknown keep an empty
            ' ValidName.
            Select Case If(strName, "").ToLower
                Case "lifeStage".ToLower
                    ValidName = "ID_Einheit"
                Case "individualCount".ToLower
                    ValidName = "Anzahl_Min"
                Case "reproductiveCondition".ToLower
                    ValidName = "ID_Reproduktion"
                Case "organismQuantityType".ToLower
                    ValidName = "ID_Genauigkeit_Anzahl"
                Case "behavior".ToLower
                    ValidName = "ID_Verhalten"
                Case "identificationVerificationStatus".ToLower
                    ValidName = "ID_Qualitaet"
                Case "genericName".ToLower
                    ValidName = "ID_Art"
                Case "vernacularName".ToLower
                    ValidName = "ID_Art"
                Case "species".ToLower
                    ValidName = "ID_Art"
                Case "acceptedScientificName".ToLower
                    ValidName = "ID_Art"
                Case "verbatimScientificName".ToLower
                    ValidName = "ID_Art"
                Case "scientificName".ToLower
                    ValidName = "ID_Art"
                Case "eventDate".ToLower
                    ValidName = "Datum"
                Case "year".ToLower
                    ValidName = "Jahr"
                Case "month".ToLower
                    ValidName = "Monat"
                Case "day".ToLower
                    ValidName = "Tag"
                Case "decimalLatitude".ToLower
                    ValidName = "yWGS84"
                Case "decimalLongitude".ToLower
                    ValidName = "xWGS84"
                Case "locality".ToLower
                    ValidName = "Ortsbezeichnung"
                Case "verbatimLocality".ToLower
                    ValidName = "Ortsbezeichnung"
                Case "minimumElevationInMeters".ToLower
                    ValidName = "Hoehe"
            End Select

            ' Konnte nichts zugeordnet werden, als Zusatzfeld anbieten
            If ValidName = "" Then
                If _Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim.ToUpper <>
                    Datatable_Occurrence_IDFieldName.Trim.ToUpper Then

                    lstUserFields.Items.Add(New CheckedListBoxItem(_Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim,
                                                                   LeseBuffer_Userfields.Contains(_Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim.
                                                                                                  ToUpper)))
                End If
            End If

            ' Every column, mapped or not, is recorded so that the saved species column can be
            ' resolved at the end of this method.
            _AllFields.Add(_Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim.ToUpper,
                              _Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim)

            ' Diese finden wir unter den Importzielfeldern
            If ValidName.Trim <> "" Then
                ' The target is found by FieldName and the loop stops at the first target with
                ' that name; a column already present in FieldMapping is left unchanged.
                For Each Pair In ImportTargetFields.List
                    If Pair.Value.FieldName = ValidName Then
                        If FieldMapping.ContainsKey(_Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim.ToUpper) Then Exit For

                        FieldMapping.Add(_Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim.ToUpper, Pair.Value)
                        Exit For
                    End If
                Next

                ' Each species candidate is offered with its count of filled cells, for example
                ' "scientificName (950/1000)".
                Select Case ValidName.Trim.ToLower
                    Case "ID_Art".ToLower
                        txt_FieldName_Art.AddItem(_Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim,
                                                   _Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim & " (" & GetCountTableValidItems(_Datatable_Occurrence.Columns(intColumnIndex).ColumnName.Trim) & ")", "", Nothing)

                End Select

            End If
        Next

        ' Vorhandene Angabe laden
        txt_FieldName_Art.Value = "- keine Auswahl -"
        ' The saved name is upper-cased and resolved through _AllFields to the column's exact
        ' spelling; if no such column exists the placeholder stays selected.
        sn = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Art", "").Trim.ToUpper
        If _AllFields.ContainsKey(sn) Then
            txt_FieldName_Art.Value = _AllFields(sn)
        End If

    End Sub

    ''' <summary>
    ''' Returns "filled/total" for a column: rows where the column is not null, minus rows where it
    ''' equals the empty string. For example 1000 rows with 30 nulls and 20 empty strings give 980 -
    ''' 20 = 960, shown as "960/1000".
    ''' </summary>
    Private Function GetCountTableValidItems(ColumnName As String) As String
        Dim Alles As Integer = 0
        Dim Valid As Integer = 0

        Alles = _Datatable_Occurrence.Rows.Count
        Valid = _Datatable_Occurrence.Select(ColumnName & " IS NOT NULL").Count
        Valid = Valid - _Datatable_Occurrence.Select(ColumnName & "=''").Count

        Return CType(Valid, String) & "/" & CType(Alles, String)

    End Function

    ''' <summary>
    ''' Brings _DistinctValues up to date for every selection, lookup, species or checkbox target
    ''' that has at least one mapped source column, then proposes defaults and rebuilds the grid.
    ''' Targets whose set of source columns changed are recomputed and unchanged ones keep their
    ''' cache. For the species target only the column chosen in FieldName_Art counts. Returns False
    ''' only when RefreshDefault_ValueMapping does.
    ''' </summary>
    Private Function RefreshDistinctValues_ValueMapping() As Boolean
        Dim dstTable As DataTable
        Dim Liste As SortedList(Of String, String)
        Dim Feldnamen As New List(Of String)
        Dim dvData As DataView
        Dim strValue As String
        Dim blnOK As Boolean
        Dim blnFound As Boolean = False
        Dim SB As New StringBuilder

        ' Lets pending window messages be processed before the scan of the occurrence table
        ' starts.
        Windows.Forms.Application.DoEvents()

        dvData = New DataView(_Datatable_Occurrence)

        ' Feldnamen ermitteln, die zugeordnet wurden.
        ' Nur relevante Felder: Auswahlfelder, Bezugsfelder, Art, Checkboxen

        For Each Pair In ImportTargetFields.List

            Select Case Pair.Value.FieldType
                Case clsEnums.eImportTargetFieldType.AuswahlGenerisch,
                    clsEnums.eImportTargetFieldType.BezugsfeldLookup,
                    clsEnums.eImportTargetFieldType.ArtID,
                    clsEnums.eImportTargetFieldType.CheckBox
                Case Else
                    Continue For
            End Select

            blnFound = False
            For Each PairUsed In FieldMapping
                If PairUsed.Value.Key.Trim.ToUpper = Pair.Key.Trim.ToUpper Then blnFound = True
            Next
            ' A target with no mapped source column has its cached list dropped, so its values no
            ' longer appear in the value-mapping combo.
            If Not blnFound Then
                If _DistinctValues.ContainsKey(Pair.Key) Then
                    _DistinctValues.Remove(Pair.Key)
                End If

                Continue For
            End If

            ' Zugeordnete Feldnamen sammeln und prüfen, ob sie sich geändert haben.
            Feldnamen.Clear()

            For Each PairUsed In FieldMapping
                If PairUsed.Value.Key.Trim.ToUpper = Pair.Key.Trim.ToUpper Then
                    ' Fall 1: Zielfeld ist ID_Art, dann den Namen prüfen
                    If PairUsed.Value.Key.Trim.ToUpper = "ID_Art".ToUpper Then
                        If FieldName_Art.Trim.ToUpper = PairUsed.Key.Trim.ToUpper Then
                            Feldnamen.Add(PairUsed.Key.Trim.ToUpper)
                        End If
                    Else
                        ' Fall 2: alles andere
                        Feldnamen.Add(PairUsed.Key.Trim.ToUpper)
                    End If
                End If
            Next

            If Feldnamen.Count = 0 Then Continue For

            ' Feldnamenliste erzeugen
            SB.Clear()
            ' For example, columns COL_A and COL_B give "COL_A,COL_B"; this signature is compared
            ' case-insensitively with the one stored when the cache was built.
            For Each Feldname In Feldnamen
                If SB.Length > 0 Then SB.Append(",")
                SB.Append(Feldname)
            Next

            If _DistinctValuesFields.ContainsKey(Pair.Key) Then
                If _DistinctValuesFields(Pair.Key).Trim.ToLower <> SB.ToString.Trim.ToLower Then
                    _DistinctValues.Remove(Pair.Key)
                End If
            End If

            ' Distinct values are taken per column with DataView.ToTable and merged across
            ' columns; blanks are skipped and values differing only in case collapse into one
            ' entry keyed in upper case, keeping the first spelling met.
            If _DistinctValues.ContainsKey(Pair.Key) Then Continue For
            Liste = New SortedList(Of String, String)
            For Each Feldname In Feldnamen
                dstTable = dvData.ToTable(True, Feldname)

                For Each dtrRow As DataRow In dstTable.Rows
                    strValue = NZ(dtrRow(Feldname), "").ToString.Trim

                    If strValue = "" Then Continue For

                    If Liste.ContainsKey(strValue.ToUpper) Then Continue For
                    Liste.Add(strValue.ToUpper, strValue)
                Next
            Next

            ' The list and its column signature are stored together so the next call can tell
            ' whether the cache still matches the mapping.
            _DistinctValues.Add(Pair.Key, Liste)
            If _DistinctValuesFields.ContainsKey(Pair.Key) Then
                _DistinctValuesFields.Remove(Pair.Key)
            End If
            _DistinctValuesFields.Add(Pair.Key, SB.ToString)

        Next

        blnOK = RefreshDefault_ValueMapping()
        If Not blnOK Then Return False

        RefreshTable_ValueMapping()

        Windows.Forms.Application.DoEvents()

        Return True

    End Function

    ''' <summary>
    ''' Fills cboValueMapping with the targets that have cached values and, for each source value
    ''' not yet in ValueMapping, looks for a target value: first one saved in the registry, accepted
    ''' only if it still validates, then an automatic match. Existing entries are never overwritten,
    ''' so manual choices and imported mappings take precedence, and values without a match stay
    ''' unmapped. It returns True on every path.
    ''' </summary>
    Private Function RefreshDefault_ValueMapping() As Boolean
        Dim FieldInfo As clsImportTargetField
        Dim DetailFeld As clsDetailField
        Dim dtValues As DataTable
        Dim dtrRows() As DataRow
        Dim Werte As List(Of String)
        Dim Feldname As String
        Dim strValue As String
        Dim Suchfilter As String

        Dim intID As Integer
        Dim blnFound As Boolean
        Dim ValueNew As String
        Dim intGesamt As Integer = 0
        Dim si As Integer = 0

        Dim objArt As clsArt = Nothing

        Dim ProgressI As IProgressTask

        ' Anzahl der Werte ermitteln
        For Each Pair In ImportTargetFields.List

            ' The first pass only counts distinct values for the progress maximum; Math.Max(1, …)
            ' keeps the maximum at least 1 when there is nothing to process.
            Select Case Pair.Value.FieldType
                Case clsEnums.eImportTargetFieldType.AuswahlGenerisch,
                    clsEnums.eImportTargetFieldType.ArtID,
                    clsEnums.eImportTargetFieldType.BezugsfeldLookup,
                    clsEnums.eImportTargetFieldType.CheckBox
                Case Else
                    Continue For
            End Select

            If Not _DistinctValues.ContainsKey(Pair.Key) Then Continue For

            If _DistinctValues.Item(Pair.Key).Values.Count = 0 Then Continue For
            intGesamt = intGesamt + _DistinctValues.Item(Pair.Key).Count
        Next

        ' Fortschrittsanzeige
        ProgressI = ProgressService.Start(New clsProgressInfo With {
                                      .IsWithLogs = True,
                                      .MaxValue = System.Math.Max(1, intGesamt),
                                      .Title = "Werte werden ermittelt..."})

        cboValueMapping.Clear()
        For Each Pair In ImportTargetFields.List

            Select Case Pair.Value.FieldType
                Case clsEnums.eImportTargetFieldType.AuswahlGenerisch,
                    clsEnums.eImportTargetFieldType.ArtID,
                    clsEnums.eImportTargetFieldType.BezugsfeldLookup,
                    clsEnums.eImportTargetFieldType.CheckBox
                Case Else
                    Continue For
            End Select

            ' Cancelling is offered only for the species target; a cancel request ends that
            ' target's value loop, leaving its remaining values unmapped, and later targets still
            ' run.
            Select Case Pair.Value.FieldType
                Case clsEnums.eImportTargetFieldType.ArtID
                    ProgressI.AllowCancel = True
                Case Else
                    ProgressI.AllowCancel = False
            End Select

            If Not _DistinctValues.ContainsKey(Pair.Key) Then Continue For

            ' The lookup table is loaded once per target: the generic combo dataset for selection
            ' fields or the reference list of the detail field for lookups. A target whose table
            ' is Nothing is skipped and gets no combo entry; species and checkbox targets need no
            ' table.
            FieldInfo = ImportTargetFields.ImportTargetField(Pair.Key)
            Select Case Pair.Value.FieldType
                Case clsEnums.eImportTargetFieldType.AuswahlGenerisch
                    dtValues = Application.NetObjects.ComboBoxDatasets.
                        StdDataTable(FieldInfo.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Empty, "", "")
                    If dtValues Is Nothing Then Continue For
                Case clsEnums.eImportTargetFieldType.BezugsfeldLookup
                    DetailFeld = New clsDetailField(Application, FieldInfo.ID_UF)
                    dtValues = DetailFeld.get_RefListDataset(True).Tables(0)
                    If dtValues Is Nothing Then Continue For
                Case clsEnums.eImportTargetFieldType.ArtID
                    ' Eine Wertzuordnung ist nicht notwendig. Einfach weitermachen.
                Case clsEnums.eImportTargetFieldType.CheckBox
                    ' Eine Wertzuordnung ist nicht notwendig. Einfach weitermachen.
            End Select


            cboValueMapping.AddItem(Pair.Key, FieldInfo.Caption, "", Nothing)

            For Each Feldname In _DistinctValues.Item(Pair.Key).Values
                ProgressI.PerformStep()

                ' Values already mapped are skipped but still advance the progress, so the bar
                ' reaches its maximum.
                If ValueMapping.ContainsKey(Pair.Key & "|" & Feldname.Trim.ToUpper) Then Continue For
                ProgressI.AddLogText("Zuordnung wird ermittelt: " & Pair.Value.Caption & ":" &
                                     " " & Feldname.Trim, eProgressLogType.Detail)

                If Pair.Value.FieldType = clsEnums.eImportTargetFieldType.ArtID Then
                    If ProgressI.IsCancelRequested Then
                        Exit For
                    End If
                End If

                ' Wert aus der Registry lesen und prüfen, ob dieser übernommen werden kann
                ValueNew = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle,
                                                                             "Assistents.frmAssiImportDarwinCore_ValueMapping",
                                                                             Pair.Key & "|" & Feldname.Trim.ToUpper, "").Trim.ToUpper

                ' A registry value is taken only after validation: checkboxes accept any stored
                ' value as "1" or "0", species IDs go through GetValidID_Art and must come back
                ' positive, selection values must exist in the combo dataset, and lookup values
                ' must match an ID row. A value that fails falls through to the automatic match
                ' below.
                If ValueNew.Trim <> "" Then
                    Select Case Pair.Value.FieldType
                        Case clsEnums.eImportTargetFieldType.CheckBox
                            Select Case ValueNew.Trim
                                Case "1"
                                    ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, "1")
                                Case Else
                                    ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, "0")
                            End Select
                            Continue For
                        Case clsEnums.eImportTargetFieldType.ArtID
                            If IsNumber(ValueNew.Trim) Then
                                intID = Application.NetObjects.Functions.GetValidID_Art(Application, CType(ValueNew.Trim, Integer))
                                If intID > 0 Then
                                    ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, intID.ToString)
                                    Continue For
                                End If
                            End If
                        Case clsEnums.eImportTargetFieldType.AuswahlGenerisch
                            If IsNumber(ValueNew.Trim) Then
                                If Application.NetObjects.ComboBoxDatasets.ExistsValue(dtValues, FieldInfo.ComboDatasetTyp, ValueNew) Then
                                    ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, ValueNew.Trim)
                                    Continue For
                                End If
                            End If
                        Case clsEnums.eImportTargetFieldType.BezugsfeldLookup
                            If IsNumber(ValueNew.Trim) Then
                                blnFound = False
                                For Each dtrRow In dtValues.Rows
                                    If dtrRow("ID").ToString.Trim.ToUpper = ValueNew.Trim.ToUpper Then
                                        ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, ValueNew.Trim)
                                        blnFound = True
                                        Exit For
                                    End If
                                Next
                                If blnFound Then Continue For

                            End If
                    End Select
                End If

                ' Automatic matching by type: a checkbox becomes "1" for 1, ja, wahr, true or x in
                ' any case and "0" for anything else; a selection value is mapped only if GetValue
                ' returns exactly one candidate, and a lookup value only if exactly one distinct
                ' ID matches.
                Select Case Pair.Value.FieldType
                    Case clsEnums.eImportTargetFieldType.CheckBox
                        If ValueMapping.ContainsKey(Pair.Key & "|" & Feldname.Trim.ToUpper) = False Then
                            Select Case Feldname.Trim.ToLower
                                Case "1", "ja", "wahr", "true", "x"
                                    ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, "1")
                                Case Else
                                    ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, "0")
                            End Select
                        End If
                    Case clsEnums.eImportTargetFieldType.AuswahlGenerisch
                        Werte = Application.NetObjects.Functions.
                            GetValue(dtValues, CType(FieldInfo.ComboDatasetTyp, String), Feldname, Nothing, Nothing)
                        If Werte.Count = 1 Then
                            ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, Werte(0))
                        End If
                    Case clsEnums.eImportTargetFieldType.BezugsfeldLookup
                        ' Eine Wertzuordnung muss hier vorgenommen werden.
                        Werte = New List(Of String)
                        ' A numeric source value may be a display text or an ID, so both are
                        ' searched: "3" gives the filter Wert='3' OR ID=3, while O'Brien gives
                        ' Wert='O''Brien' with the quote doubled for the filter syntax. Rows with
                        ' two different IDs leave the value unmapped.
                        If IsNumber(Feldname.Trim) Then
                            Suchfilter = "Wert='" & Feldname.Trim.Replace("'", "''") & "' OR " &
                                "ID=" & Feldname.Trim
                        Else
                            Suchfilter = "Wert='" & Feldname.Trim.Replace("'", "''") & "'"
                        End If
                        dtrRows = dtValues.Select(Suchfilter)
                        For Each dtrRow In dtrRows
                            strValue = dtrRow("ID")
                            If strValue.Trim = "" Then Continue For
                            If Werte.Contains(strValue.Trim) Then Continue For
                            Werte.Add(strValue.Trim)
                        Next
                        If Werte.Count = 1 Then
                            ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, Werte(0))
                        End If
                    Case clsEnums.eImportTargetFieldType.ArtID
                        ' Art suchen
                        If IsNumber(Feldname.Trim) Then
                            intID = Application.NetObjects.Functions.GetValidID_Art(Application, CType(Feldname.Trim, Integer))
                            If intID > 0 Then
                                ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, intID.ToString)
                            End If
                        Else
                            If objArt Is Nothing Then
                                objArt = New clsArt(Application)
                            End If
                            If objArt.ArtFromString(Feldname.Trim, clsEnums.eKategorie.Empty, False) Then
                                ValueMapping.Add(Pair.Key & "|" & Feldname.Trim.ToUpper, CStr(objArt.ID_Art))
                            End If
                        End If
                End Select
            Next
        Next

        ' The progress display is closed before the first target is selected in the combo.
        If ProgressI IsNot Nothing Then ProgressI.Finish()

        cboValueMapping.SetFirstValue()

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the grid for the target selected in cboValueMapping: one row per cached source
    ''' value, holding the ValueMapping key, the original text, the displayed mapping and an ID.
    ''' Selection, lookup and checkbox targets get a dropdown of their dataset plus a "- nicht
    ''' importieren -" entry with value "-"; species targets get no editor and are changed by
    ''' double-click. The selected key is always in _DistinctValues, because
    ''' RefreshDefault_ValueMapping adds combo items only for such keys.
    ''' </summary>
    Public Sub RefreshTable_ValueMapping()
        Dim dtrNew As DataRow
        Dim FieldInfo As clsImportTargetField
        Dim DatasetData As DataTable = Nothing

        Dim Detailfeld As clsDetailField
        Dim Valuemember As String = ""
        Dim Displaymember As String = ""

        If _DataTable_ValueMapping IsNot Nothing Then
            _DataTable_ValueMapping.Dispose()
            _DataTable_ValueMapping = Nothing
        End If

        _DataTable_ValueMapping = New DataTable
        _DataTable_ValueMapping.Columns.Add("Key", System.Type.GetType("System.String"))
        _DataTable_ValueMapping.Columns.Add("Caption", System.Type.GetType("System.String"))
        _DataTable_ValueMapping.Columns.Add(cAuswahl_Mapping, System.Type.GetType("System.String"))
        _DataTable_ValueMapping.Columns.Add("ID", System.Type.GetType("System.Int32"))

        ' With no target selected the backing table has been replaced but the grid is not rebound.
        If cboValueMapping.Value = "" Then Return

        FieldInfo = ImportTargetFields.ImportTargetField(cboValueMapping.Value)

        ' DatasetData festlegen
        Select Case FieldInfo.FieldType
            ' Checkbox targets use the fixed Datenmapping_Salderung dataset rather than a dataset
            ' tied to the field.
            Case clsEnums.eImportTargetFieldType.CheckBox
                DatasetData = Application.NetObjects.ComboBoxDatasets.
                    StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Datenmapping_Salderung,
                                             False, 0, clsEnums.eAddInType.Empty, "", "")
                Displaymember = Application.NetObjects.ComboBoxDatasets.
                    DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datenmapping_Salderung)
                Valuemember = Application.NetObjects.ComboBoxDatasets.
                    ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Datenmapping_Salderung)
            Case clsEnums.eImportTargetFieldType.AuswahlGenerisch
                DatasetData = Application.NetObjects.ComboBoxDatasets.
                    StdDataTable(FieldInfo.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Empty, "", "")
                Displaymember = Application.NetObjects.ComboBoxDatasets.
                    DisplayMember(FieldInfo.ComboDatasetTyp)
                Valuemember = Application.NetObjects.ComboBoxDatasets.
                    ValueMember(FieldInfo.ComboDatasetTyp)
            Case clsEnums.eImportTargetFieldType.BezugsfeldLookup
                Detailfeld = New clsDetailField(Application, FieldInfo.ID_UF)
                DatasetData = Detailfeld.get_RefListDataset(False).Tables(0)
                Displaymember = "Wert"
                Valuemember = "ID"
            Case clsEnums.eImportTargetFieldType.ArtID
                DatasetData = Nothing
                Displaymember = ""
                Valuemember = ""
        End Select

        For Each Name As String In _DistinctValues(FieldInfo.Key).Values
            dtrNew = _DataTable_ValueMapping.NewRow()

            With dtrNew
                ' The row key uses the same format as ValueMapping, so the grid handlers can
                ' update the dictionary straight from the Key column.
                .Item("Key") = FieldInfo.Key & "|" & Name.Trim.ToUpper
                .Item("Caption") = Name
                .Item(cAuswahl_Mapping) = ""
                .Item("ID") = 0
            End With

            _DataTable_ValueMapping.Rows.Add(dtrNew)
        Next

        ' Nun abfüllen...
        With DataGrid_ValueMapping
            ' The data source is bound between BeginUpdate and EndUpdate; mapping cells are filled
            ' afterwards through RefreshRowStyle_ValueMapping, because new rows start with an
            ' empty mapping and ID 0.
            .BeginUpdate()
            .EditorenLeeren()
            If DatasetData IsNot Nothing Then
                .AuswahllisteAnlegen(cAuswahl_Mapping, DatasetData, Displaymember, Valuemember, "- nicht importieren -", "-")
                .SpalteEditor(cAuswahl_Mapping) = cAuswahl_Mapping
                .IsCanEditCell = True
                .IsReadOnly = False
            Else
                .SpalteEditor(cAuswahl_Mapping) = ""
                .IsCanEditCell = False

                ' Readonly-Einstellung, sonst sind die Clipboard-Befehle erreichbar
                .IsReadOnly = True
            End If

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .SetDataSource(_DataTable_ValueMapping, False, False)
            .SpalteSichtbar("Key") = False
            .SpalteSichtbar("ID") = False
            .SpalteUeberschrift("Caption") = "Quelldatei"
            .SpalteUeberschrift(cAuswahl_Mapping) = "MultiBaseCS"
            .SpalteFuellgewicht("Caption") = 50
            .SpalteFuellgewicht(cAuswahl_Mapping) = 50
            .AlleSpaltenSperren()
            'Nutzer*innen können das Mapping nur ändern, wenn eine Auswahlliste vorhanden ist
            .SpalteBearbeitbar(cAuswahl_Mapping) = (DatasetData IsNot Nothing)

            ' Erst beim Endupdate wird alles aktiv, was durch die vorherigen Befehle aktiviert wurde.
            .EndUpdate(True)

        End With

        ' Nun die Detailwerte anzeigen
        For intRow = 0 To DataGrid_ValueMapping.AnzahlZeilen - 1
            RefreshRowStyle_ValueMapping(intRow, FieldInfo.FieldType)
        Next

    End Sub

    ''' <summary>
    ''' Writes the ValueMapping entry for one row into the grid. Unmapped rows show "-", the value
    ''' of the "- nicht importieren -" entry. For dropdown types the stored value goes into the
    ''' mapping cell and, when numeric, into ID; for species the ID is stored and the cell shows the
    ''' species' display text, or "- nicht zugeordnet -" when there is no numeric mapping.
    ''' </summary>
    Private Sub RefreshRowStyle_ValueMapping(Zeilennummer As Integer, FieldType As clsEnums.eImportTargetFieldType)
        Dim Key As String
        Dim Value As String = "-"

        With DataGrid_ValueMapping
            Key = CType(NZ(.Wert(Zeilennummer, "Key"), ""), String).Trim.ToUpper

            If ValueMapping.ContainsKey(Key) Then Value = ValueMapping.Item(Key)

            Select Case FieldType
                Case clsEnums.eImportTargetFieldType.CheckBox, clsEnums.eImportTargetFieldType.AuswahlGenerisch,
                    clsEnums.eImportTargetFieldType.BezugsfeldLookup

                    .Wert(Zeilennummer, cAuswahl_Mapping) = Value
                    If IsNumber(Value) Then
                        .Wert(Zeilennummer, "ID") = Value
                    Else
                        .Wert(Zeilennummer, "ID") = 0
                    End If
                Case clsEnums.eImportTargetFieldType.ArtID
                    .Wert(Zeilennummer, "ID") = 0
                    .Wert(Zeilennummer, cAuswahl_Mapping) = "- nicht zugeordnet -"
                    If IsNumber(Value) Then
                        .Wert(Zeilennummer, "ID") = Value
                        .Wert(Zeilennummer, cAuswahl_Mapping) = _App.NetObjects.ArtData.ArtData(CType(Value, Integer)).DisplayText
                    End If
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Writes the value mappings of every target that has cached source values to an XML file in
    ''' ISO-8859-1: one ImportField element per target with FieldName and Key, containing a
    ''' ValueMapping with Key, MappingValue and MappingCaption per mapped source value.
    ''' LoadFieldMappings reads the same root name, Key attribute and child names, so both must stay
    ''' in step. Returns False when an existing file cannot be removed, otherwise whether the file
    ''' exists after writing.
    ''' </summary>
    Private Function SaveFieldMappings(FileName As String) As Boolean
        ' Die vorhandene Feldzuordnung sichern.
        Dim XmlWriter As XmlTextWriter = Nothing
        Dim Feld As clsImportTargetField
        Dim dtWerte As DataTable = Nothing
        Dim DetailFeld As clsDetailField = Nothing
        Dim dtrRows() As DataRow
        Dim strSuchfilter As String = ""
        Dim strKeyA As String = ""
        Dim strValueA As String = ""
        Dim strCaptionA As String = ""
        Dim strDisplay As String = ""
        Dim strValue As String = ""

        If File.Exists(FileName) Then
            File.Delete(FileName)
        End If

        If File.Exists(FileName) Then
            Return False
        Else
            XmlWriter = New XmlTextWriter(FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))

            With XmlWriter
                ' Formatierungsarten & Einrückung festlegen  
                .Formatting = Formatting.Indented
                .Indentation = 4

                ' Dokument beginnen
                .WriteStartDocument()

                ' Wurzelelement schreiben
                .WriteStartElement("MBCS_ValueMappings")
                .WriteAttributeString("xmlns:xsi", "https://www.w3.org/2001/XMLSchema-instance")

            End With
        End If

        ' On an exception the writer is closed to release the file and the exception is rethrown;
        ' the partly written file stays on disk.
        Try
        For Each Key As String In ImportTargetFields.List.Keys
            Feld = ImportTargetFields.List.Item(Key)

            If Not _DistinctValues.ContainsKey(Feld.Key) Then Continue For
            If _DistinctValues.Item(Feld.Key).Values.Count = 0 Then Continue For

            With XmlWriter
                .WriteStartElement("ImportField")
                .WriteAttributeString("FieldName", Feld.Caption)
                .WriteAttributeString("Key", Feld.Key)

                .WriteStartElement("ValueMappings")

                Select Case Feld.FieldType
                    Case clsEnums.eImportTargetFieldType.AuswahlGenerisch
                        dtWerte = Application.NetObjects.ComboBoxDatasets.
                            StdDataTable(Feld.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Empty, "", "")
                        strDisplay = Application.NetObjects.ComboBoxDatasets.
                            DisplayMember(Feld.ComboDatasetTyp)
                        strValue = Application.NetObjects.ComboBoxDatasets.
                            ValueMember(Feld.ComboDatasetTyp)
                    Case clsEnums.eImportTargetFieldType.BezugsfeldLookup
                        DetailFeld = New clsDetailField(Application, Feld.ID_UF)
                        dtWerte = DetailFeld.get_RefListDataset(False).Tables(0)
                        strDisplay = "Wert"
                        strValue = "ID"
                End Select

                For Each Name As String In _DistinctValues.Item(Feld.Key).Values()

                    ' Schlüssel bereinigen
                    strKeyA = Feld.Key & "|" & Name.Trim.ToUpper
                    strValueA = ""
                    strCaptionA = ""

                    If ValueMapping.ContainsKey(strKeyA) Then
                        strValueA = ValueMapping.Item(strKeyA)
                    End If

                    If strValueA.Trim = "" Then Continue For

                    ' Wertzuordnung prüfen
                    Select Case Feld.FieldType
                        Case clsEnums.eImportTargetFieldType.AuswahlGenerisch,
                            clsEnums.eImportTargetFieldType.BezugsfeldLookup
                            ' Selection and lookup mappings are written only if their numeric
                            ' value still finds a row, whose display text becomes the caption; for
                            ' example value 4 with value member ID builds the filter "ID=4".
                            ' Species use their display text, and checkbox mappings match no case
                            ' here, so they are written with an empty caption.
                            If IsNumber(strValueA) = False Then Continue For
                            strSuchfilter = strValue & "=" & strValueA
                            dtrRows = dtWerte.Select(strSuchfilter)
                            If dtrRows.Count = 0 Then Continue For
                            strCaptionA = NZ(dtrRows(0)(strDisplay), "")
                        Case clsEnums.eImportTargetFieldType.ArtID
                            If IsNumber(strValueA) = False Then Continue For
                            strCaptionA = _App.NetObjects.ArtData.ArtData(CType(strValueA, Integer)).DisplayText
                    End Select

                    ' Wertzuordnung speichern
                    .WriteStartElement("ValueMapping")
                    Call WriteXMLElement(XmlWriter, "Key", strKeyA, "")
                    Call WriteXMLElement(XmlWriter, "MappingValue", strValueA, "")
                    Call WriteXMLElement(XmlWriter, "MappingCaption", strCaptionA, "")
                    .WriteEndElement()

                Next

                .WriteEndElement() 'ValueMappings
                .WriteEndElement() 'ImportField
            End With

        Next

        With XmlWriter
            .WriteEndElement()
            .Close()

            If File.Exists(FileName) Then Return True
            Return False
        End With
        Catch
            XmlWriter.Close()
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Merges value mappings from an XML file written by SaveFieldMappings into ValueMapping,
    ''' overwriting entries with the same key. Only ImportField elements for targets that have
    ''' cached source values are used, and within them only rows whose source value occurs in the
    ''' current archive. Returns False when the file is missing or the root element has another
    ''' name; an exception from XmlDocument.Load is not caught here.
    ''' </summary>
    Private Function LoadFieldMappings(FileName As String) As Boolean
        ' Die vorhandene Feldzuordnung übernehmen
        Dim Xml As XmlDocument
        Dim N As XmlNode
        Dim Feld As clsImportTargetField
        Dim Key As String
        Dim Value As String
        Dim MappingKeySplit As String()
        Dim Zeilenkey As String
        Dim Zeilencaption As String

        If Not File.Exists(FileName) Then
            Return False
        End If

        Xml = New XmlDocument
        Xml.Load(FileName)
        N = Xml.DocumentElement

        If N.Name.Trim.ToLower <> "MBCS_ValueMappings".ToLower Then
            Return False
        End If

        For Each ChildNode As XmlNode In N.ChildNodes
            If ChildNode.Name.Trim.ToLower <> "ImportField".ToLower Then Continue For

            Key = GetNodeAttribute(ChildNode, "Key")
            Feld = ImportTargetFields.List.Item(Key)
            If Feld Is Nothing Then Continue For
            If Not _DistinctValues.ContainsKey(Feld.Key) Then Continue For

            ' The inner loop variable ValueMapping is an XmlNode that hides the property of the
            ' same name, which is why the dictionary is reached through its backing field
            ' _ValueMapping. The key is stored as written in the file, without changing its case.
            For Each ValueMappings As XmlNode In ChildNode.ChildNodes
                For Each ValueMapping As XmlNode In ValueMappings.ChildNodes
                    Zeilencaption = ""
                    Zeilenkey = GetChildValue(ValueMapping, "Key", "")
                    Value = GetChildValue(ValueMapping, "MappingValue", "")

                    ' Keys are written as the target key, "|", then the upper-case source value.
                    ' Everything after the first "|" is compared, so a source value that itself
                    ' contains "|" stays whole. Rows for source values that do not occur in the
                    ' current archive are skipped.
                    MappingKeySplit = Zeilenkey.Split(New Char() {"|"c}, 2)
                    If MappingKeySplit.Length > 1 Then Zeilencaption = MappingKeySplit(1)
                    If _DistinctValues(Feld.Key).Keys.Contains(Zeilencaption.Trim.ToUpper) Then
                        If _ValueMapping.ContainsKey(Zeilenkey) Then _ValueMapping.Remove(Zeilenkey)
                        _ValueMapping.Add(Zeilenkey, Value)
                    End If
                Next
            Next

        Next

        Return True

    End Function

    ''' <summary>
    ''' Exports a spreadsheet report with two sheets: "Wertzuordnungen" for mapped source values
    ''' with their target ID and display text, and "Fehlende Wertzuordnungen" for source values with
    ''' no mapping yet. Returns False without writing when both would be empty, otherwise whether
    ''' the file exists after DataSetToExcelFile.
    ''' </summary>
    Private Function SaveMappingItems(FileName As String) As Boolean
        Dim DS As DataSet

        Dim DT_MissingValues As DataTable
        Dim DT_FoundValues As DataTable

        Dim DT_ValueMappings As DataTable = Nothing
        Dim DT_Result() As DataRow
        Dim DTR_New As DataRow

        Dim FieldInfo As clsImportTargetField
        Dim Key As String
        Dim ValueFile As String = ""
        Dim ValueMultiBaseCS As String = ""
        Dim CaptionMultiBaseCS As String = ""
        Dim Display As String = ""
        Dim Value As String = ""

        Dim Detailfeld As clsDetailField = Nothing
        DT_MissingValues = New DataTable
        DT_MissingValues.Columns.Add("Zielfeld", System.Type.GetType("System.String"))
        DT_MissingValues.Columns.Add("Wert Quelldatei", System.Type.GetType("System.String"))
        DT_MissingValues.TableName = "Fehlende Wertzuordnungen"

        DT_FoundValues = New DataTable
        DT_FoundValues.Columns.Add("Zielfeld", System.Type.GetType("System.String"))
        DT_FoundValues.Columns.Add("Wert Quelldatei", System.Type.GetType("System.String"))
        DT_FoundValues.Columns.Add("ID-Wert MultiBaseCS", System.Type.GetType("System.String"))
        DT_FoundValues.Columns.Add("Wert MultiBaseCS", System.Type.GetType("System.String"))
        DT_FoundValues.TableName = "Wertzuordnungen"

        For Each Key In ImportTargetFields.List.Keys
            FieldInfo = ImportTargetFields.List.Item(Key)
            If Not _DistinctValues.ContainsKey(FieldInfo.Key) Then Continue For
            If _DistinctValues.Item(FieldInfo.Key).Values.Count = 0 Then Continue For

            Select Case FieldInfo.FieldType
                Case clsEnums.eImportTargetFieldType.AuswahlGenerisch
                    DT_ValueMappings = Application.NetObjects.ComboBoxDatasets.
                        StdDataTable(FieldInfo.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Empty, "", "")
                    Display = Application.NetObjects.ComboBoxDatasets.
                        DisplayMember(FieldInfo.ComboDatasetTyp)
                    Value = Application.NetObjects.ComboBoxDatasets.
                        ValueMember(FieldInfo.ComboDatasetTyp)
                Case clsEnums.eImportTargetFieldType.BezugsfeldLookup
                    Detailfeld = New clsDetailField(Application, FieldInfo.ID_UF)
                    DT_ValueMappings = Detailfeld.get_RefListDataset(False).Tables(0)
                    Display = "Wert"
                    Value = "ID"
            End Select

            For Each Name As String In _DistinctValues.Item(FieldInfo.Key).Values()
                ValueFile = ""
                ValueMultiBaseCS = ""
                CaptionMultiBaseCS = ""

                ' Zugeordneten Wert ermitteln
                ValueMultiBaseCS = FieldInfo.Key & "|" & Name.Trim.ToUpper
                If ValueMapping.ContainsKey(ValueMultiBaseCS) Then
                    ValueFile = ValueMapping.Item(ValueMultiBaseCS)
                End If

                If ValueFile.Trim = "" Then
                    DTR_New = DT_MissingValues.NewRow()
                    DTR_New.Item("Zielfeld") = FieldInfo.Caption
                    DTR_New.Item("Wert Quelldatei") = Name.Trim
                    DT_MissingValues.Rows.Add(DTR_New)
                    Continue For
                Else
                    Select Case FieldInfo.FieldType
                        Case clsEnums.eImportTargetFieldType.AuswahlGenerisch,
                            clsEnums.eImportTargetFieldType.BezugsfeldLookup
                            If IsNumber(ValueFile) = False Then Continue For
                            DT_Result = DT_ValueMappings.Select(Value & "=" & ValueFile)
                            If DT_Result.Count = 0 Then Continue For
                            CaptionMultiBaseCS = NZ(DT_Result(0)(Display), "")
                        Case clsEnums.eImportTargetFieldType.ArtID
                            If IsNumber(ValueFile) = False Then Continue For
                            CaptionMultiBaseCS = _App.NetObjects.ArtData.ArtData(CType(ValueFile, Integer)).DisplayText
                    End Select

                    DTR_New = DT_FoundValues.NewRow()
                    DTR_New.Item("Zielfeld") = FieldInfo.Caption
                    DTR_New.Item("Wert Quelldatei") = Name.Trim
                    DTR_New.Item("Wert MultiBaseCS") = CaptionMultiBaseCS.Trim
                    DTR_New.Item("ID-Wert MultiBaseCS") = ValueFile.Trim
                    DT_FoundValues.Rows.Add(DTR_New)
                    Continue For
                End If
            Next
        Next

        If DT_FoundValues.Rows.Count = 0 AndAlso
            DT_MissingValues.Rows.Count = 0 Then
            Return False
        End If

        If File.Exists(FileName) Then
            File.Delete(FileName)
        End If

        DS = New DataSet

        DS.Tables.Add(DT_FoundValues)
        DS.Tables.Add(DT_MissingValues)
        Application.NetObjects.Access.DataSetToExcelFile(DS, FileName)

        If File.Exists(FileName) _
            Then Return True _
            Else Return False

    End Function

    ''' <summary>
    ''' Case-insensitive attribute lookup by trimmed name, returning the first match's value or an
    ''' empty string when absent; LoadFieldMappings then looks up an empty key.
    ''' </summary>
    Private Function GetNodeAttribute(oNode As XmlNode, AttributeName As String) As String

        For intB = 0 To oNode.Attributes.Count - 1
            If oNode.Attributes.Item(intB).Name.Trim.ToLower =
                AttributeName.Trim.ToLower Then
                Return oNode.Attributes.Item(intB).Value
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Double-click edits apply only to the mapping column of a grid without a dropdown editor,
    ''' which RefreshTable_ValueMapping sets up only for species targets. A numeric current ID
    ''' selects the category the search opens in, with category 0 falling back to 1. If the search
    ''' is cancelled, an existing ID is written back unchanged; with no ID nothing changes.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_ValueMapping.CellDoubleClick
        Dim intArtID As Integer = 0
        Dim intArtKategorie As Integer = 1
        Dim strKey As String

        If RowIndex < 0 Then Exit Sub

        If DataGrid_ValueMapping.ColumnName(ColumnIndex).Trim.ToLower <> "mapping" Then Exit Sub
        If DataGrid_ValueMapping.SpalteEditor(cAuswahl_Mapping).Trim <> "" Then Exit Sub

        strKey = CType(NZ(DataGrid_ValueMapping.Wert(RowIndex, "Key"), ""), String)
        If IsNumber(NZ(DataGrid_ValueMapping.Wert(RowIndex, "ID"), "")) Then
            intArtID = CType(NZ(DataGrid_ValueMapping.Wert(RowIndex, "ID"), ""), Integer)
            intArtKategorie = _App.NetObjects.ArtData.ArtData(intArtID).ID_Kategorie
        End If

        If intArtKategorie = 0 Then intArtKategorie = 1
        If SearchArt.Kategorie_Init <> intArtKategorie Then
            SearchArt.Kategorie_Init = intArtKategorie
            SearchArt.RefreshForm()
        End If

        If SearchArt.ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
            intArtID = SearchArt.Selected_ID_Art
        End If
        If intArtID = 0 Then Exit Sub

        ' The key is trimmed and upper-cased, matching how RefreshTable_ValueMapping built it.
        If _ValueMapping.ContainsKey(strKey.Trim.ToUpper) Then _ValueMapping.Remove(strKey.Trim.ToUpper)
        _ValueMapping.Add(strKey.Trim.ToUpper, CType(intArtID, String))
        RefreshRowStyle_ValueMapping(RowIndex, clsEnums.eImportTargetFieldType.ArtID)

    End Sub

    ''' <summary>
    ''' Copies a dropdown edit into ValueMapping: the old entry is always removed, and the new value
    ''' is added unless it is "-", the value of the "- nicht importieren -" entry, which leaves the
    ''' source value unmapped.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_ZelleBearbeitet(e As ZelleBearbeitetEventArgs) Handles DataGrid_ValueMapping.ZelleBearbeitet
        Dim strKeyLink As String
        Dim strKeyRechts As String

        If e.Spaltenname.Trim.ToLower <> "mapping" Then Exit Sub

        strKeyLink = CType(NZ(DataGrid_ValueMapping.Wert(e.Zeilennummer, "Key"), ""), String)
        strKeyRechts = CType(NZ(DataGrid_ValueMapping.Wert(e.Zeilennummer, cAuswahl_Mapping), ""), String)
        If _ValueMapping.ContainsKey(strKeyLink.Trim.ToUpper) Then
            _ValueMapping.Remove(strKeyLink.Trim.ToUpper)
        End If

        If strKeyRechts.Trim = "-" Then Exit Sub

        _ValueMapping.Add(strKeyLink.Trim.ToUpper, strKeyRechts)

    End Sub

    ''' <summary>
    ''' Switching target rebuilds the grid from the cache and ValueMapping; edits for the previous
    ''' target are already in the dictionary, so nothing is lost.
    ''' </summary>
    Private Sub cboValueMapping_ValueChanged(Sender As Object) Handles cboValueMapping.ValueChanged
        RefreshTable_ValueMapping()
    End Sub

    ''' <summary>
    ''' Dispatches on the button's Tag string, using the same identifiers as SymbolSetzen.
    ''' </summary>
    Private Sub grp_ReferenceMapping_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grp_ReferenceMapping.CustomButtonClick
        Dim GruppenKnopf = TryCast(e.Button, GroupBoxButton)

        If GruppenKnopf Is Nothing Then Exit Sub

        Select Case TryCast(GruppenKnopf.Tag, String)
            Case cKnopfImportMapping
                Call ImportMapping()
            Case cKnopfExportMapping
                Call ExportMapping()
            Case cKnopfExportMappingItems
                Call ExportMappingItems()
        End Select
    End Sub

    ''' <summary>
    ''' Asks for an XML path starting in the folder of the last saved mapping file, remembers the
    ''' path, then writes through SaveFieldMappings and reports the result.
    ''' </summary>
    Private Sub ExportMapping()

        Dim Dialog As New SaveFileDialog
        Dim Path As String = ""

        With Dialog
            .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
            .FilterIndex = 1
            .Title = "Wertzuordnungen speichern"
            .CheckPathExists = True

            Path = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle,
                                                                   cRegistryName, "LastXMLFile", "")
            ' GetDirectoryName works on the string alone, so the remembered file need not exist.
            If Path.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(Path)

            .DefaultExt = "*.xml"
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            Path = .FileName
            If Path = "" Then Exit Sub

            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle,
                                                                   cRegistryName, "LastXMLFile", Path)
        End With

        'Export durchführen
        If SaveFieldMappings(Path) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen gespeichert", "Die Wertzuordnungen wurden gespeichert.",
                                       Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information,
                                       MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen nicht gespeichert", "Die Wertzuordnungen konnten nicht gespeichert werden.",
                                       Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' Same dialog flow as ExportMapping, but for the spreadsheet report written by
    ''' SaveMappingItems, with its own remembered path.
    ''' </summary>
    Private Sub ExportMappingItems()

        Dim Dialog As New SaveFileDialog
        Dim Path As String = ""

        With Dialog
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx" & "|" &
                "OpenDocument Spreadsheet (*.ods)|*.ods"
            .FilterIndex = 1
            .DefaultExt = "*.xlsx"
            .Title = "Wertzuordnungen exportieren"

            .CheckPathExists = True

            Path = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle,
                                                                     cRegistryName, "LastMappingItemsExcelFile", "")
            If Path.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(Path)

            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            Path = .FileName
            If Path = "" Then Exit Sub

            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle,
                                                                   cRegistryName, "LastMappingItemsExcelFile", Path)
        End With

        'Export durchführen
        If SaveMappingItems(Path) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen exportiert", "Die Wertzuordnungen wurden exportiert.",
                                       Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information,
                                       MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen nicht exportiert", "Die Wertzuordnungen konnten nicht exportiert werden.",
                                       Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
        End If

    End Sub
    ''' <summary>
    ''' Disposes only the grid's backing table; the archive tables stay available to the caller
    ''' through the public properties after the form closes.
    ''' </summary>
    Private Sub frmAssiImportDarwinCore_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If _DataTable_ValueMapping IsNot Nothing Then
            _DataTable_ValueMapping.Dispose()
            _DataTable_ValueMapping = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The flag makes this run once; later paints do nothing, and from then on the grid is rebuilt
    ''' through the combo's ValueChanged handler and BeforeNext.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_Paint(sender As Object, e As PaintEventArgs) Handles DataGrid_ValueMapping.Paint
        If _DataGrid_ValueMapping_Painted Then Exit Sub
        _DataGrid_ValueMapping_Painted = True
        RefreshTable_ValueMapping()
    End Sub

    ''' <summary>
    ''' Changing the species column invalidates the cached species values, so the next
    ''' RefreshDistinctValues_ValueMapping rebuilds them from the new column; the key is removed in
    ''' its upper-cased form "ID_ART".
    ''' </summary>
    Private Sub txt_FieldName_Art_ValueChanged(Sender As Object) Handles txt_FieldName_Art.ValueChanged
        If _DistinctValues.ContainsKey("ID_Art".ToUpper) Then
            _DistinctValues.Remove("ID_Art".ToUpper)
        End If
    End Sub

    ''' <summary>
    ''' Shows up to ten distinct non-empty values of the selected species column, so its content can
    ''' be checked before continuing; an empty column gets its own message.
    ''' </summary>
    Private Sub txt_FieldName_Art_ButtonClick(Sender As Object) Handles txt_FieldName_Art.ButtonClick
        Dim dstTable As DataTable
        Dim dvData As DataView
        Dim Counter As Integer = 0
        Dim strValue As String
        Dim SB As New StringBuilder

        If FieldName_Art.Trim = "" Then Exit Sub

        dvData = New DataView(_Datatable_Occurrence)
        dstTable = dvData.ToTable(True, FieldName_Art)

        For Each dtrRow As DataRow In dstTable.Rows
            strValue = NZ(dtrRow(FieldName_Art), "").ToString.Trim

            If strValue = "" Then Continue For

            If SB.Length > 0 Then SB.Append(vbCrLf)
            SB.Append(strValue)

            Counter = Counter + 1
            If Counter >= 10 Then Exit For

        Next

        If SB.Length = 0 Then
            _App.ShowMsgBox_Info("Keine Werte vorhanden", "Es sind keine Werte für dieses Feld vorhanden.")
            Exit Sub
        End If

        _App.ShowMsgBox_Info("Enthaltene Werte",
        $"Enthaltene Werte (Auszug):{System.Environment.NewLine}{System.Environment.NewLine}{SB}")
    End Sub
    ''' <summary>
    ''' Pushes the progress sink when the form is shown; the Nothing check keeps a second Shown from
    ''' pushing it twice.
    ''' </summary>
    Private Sub Assistent_ProgressAnmelden(sender As Object, e As EventArgs) Handles Me.Shown
        If _ProgressSenke IsNot Nothing Then Return

        _ProgressSenke = New clsProgressSinkDialog(Me, False)
        ProgressService.Push(_ProgressSenke)
    End Sub
    ''' <summary>
    ''' Pops the sink pushed on Shown and clears the field so a later Shown could push a new one.
    ''' </summary>
    Private Sub Assistent_ProgressAbmelden(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _ProgressSenke Is Nothing Then Return

        ProgressService.Pop(_ProgressSenke)
        _ProgressSenke = Nothing
    End Sub
#End Region

End Class
End Namespace

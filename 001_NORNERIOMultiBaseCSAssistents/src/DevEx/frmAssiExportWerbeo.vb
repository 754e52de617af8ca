' Runs a wizard dialog that signs a user in to a remote observation platform through a REST
' client, lets them pick a portal and a survey, and builds a table that maps local species IDs to
' the platform's taxon IDs before export. WizardControl_BeforeNext drives the flow: on the login
' page it checks the credentials, obtains the session token and fills the portal list; on the
' options page it checks portal and survey, saves the options and builds the mapping grid. Each
' taxon ID is kept in the settings store under a key made of cRegistryName, "_ArtMapping_" and the
' portal ID, so every portal has its own mapping set. ArtMapping and the XML export read taxon IDs
' from that store, while the grid only shows names. Header buttons on the mapping group reset the
' mapping or import and export it as XML, and callers read the results through the public
' properties after the dialog closes with OK.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard
Imports Microsoft.Samples
Imports RF = NORNERIO.Standard.RessourcenFiles
Imports System.Xml.XPath
Imports System.Xml
Imports System.IO

Namespace DevEx
    Public Class frmAssiExportWerbeo

#Region "Felder"

        ''' <summary>
        ''' Base name for every setting this form saves; species mappings append "_ArtMapping_" and
        ''' the portal ID to it, so changing it orphans all stored logins, options and mappings.
        ''' </summary>
        Private Const cRegistryName As String = "Assistents.frmAssiExportWerbeo"

        ''' <summary>
        ''' Tags of the three header buttons; grpMapping_CustomButtonClick compares the clicked
        ''' button's Tag with these exact strings, so they must stay unique.
        ''' </summary>
        Private Const cKnopfZuruecksetzen As String = "Zuruecksetzen"
        Private Const cKnopfImport As String = "Import"
        Private Const cKnopfExport As String = "Export"

        ''' <summary>
        ''' Shown in the platform column for species without a taxon ID; it is display text only and
        ''' is never written to the settings store.
        ''' </summary>
        Private Const cKeineZuordnung As String = "- keine Zuordnung -"

        Private _App As clsApplication = Nothing

        ''' <summary>
        ''' Table bound to the mapping grid; RefreshMappingArten disposes it and builds a new one on
        ''' each call.
        ''' </summary>
        Private _DataTable_ArtMapping As DataTable = Nothing
        Private _DataTable_ArtSearch As DataTable = Nothing

        ''' <summary>
        ''' Backing field of the Rest property, created on first use.
        ''' </summary>
        Private _Rest As clsREST_Werbeo = Nothing

#End Region

#Region "Eigenschaften"

        ''' <summary>
        ''' Token returned by CheckLoginData on the login page; it stays empty until a login
        ''' succeeds and is passed to the taxon lookups and to the species search dialog.
        ''' </summary>
        Private Property SessionToken As String = ""

        ''' <summary>
        ''' GUIDs of the observations to export; GetArten reads it only when the data source mode is
        ''' not DataBase, and an empty list yields no species.
        ''' </summary>
        Public Property GUID_Daten_Filter As List(Of String)

        Public ReadOnly Property UseNoRealObservers As Boolean
            Get
                ' The combo holds "0" or "1" as loaded in the Load handler, so only "1" means
                ' true.
                Return (cboUseNoRealObservers.Value = "1")
            End Get
        End Property

        ''' <summary>
        ''' Pairs each grid species with the taxon ID stored for the current portal, not with the
        ''' grid text. Missing or non-numeric stored values become 0, which
        ''' WizardControl_BeforeFinish treats as unmapped. Example: stored " 4711 " is trimmed and
        ''' gives 4711; stored "" gives 0.
        ''' </summary>
        Public ReadOnly Property ArtMapping As Dictionary(Of Integer, Integer)
            Get
                Dim TempDict As Dictionary(Of Integer, Integer)
                Dim TempItem As DataRowView
                Dim ID_Art As Integer
                Dim Wert As String = ""

                TempDict = New Dictionary(Of Integer, Integer)
                For Each TempItem In DataGrid_ArtMapping.Zeilen
                    ID_Art = NZ(TempItem("ID_Art"), 0)
                    ' Rows with a null or zero species ID have no mapping and are left out.
                    If ID_Art = 0 Then Continue For
                    Wert = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName & "_ArtMapping_" & ID_Portal, ID_Art, "").Trim()
                    If IsNumber(Wert.Trim) Then
                        TempDict.Add(ID_Art, CInt(Wert.Trim))
                    Else
                        TempDict.Add(ID_Art, 0)
                    End If
                Next
                Return TempDict
            End Get
        End Property

        Private ReadOnly Property Rest As clsREST_Werbeo
            Get
                ' Created from the current _App on first access, so _App has to be set before any
                ' REST call.
                If _Rest Is Nothing Then _Rest = New clsREST_Werbeo(_App)
                Return _Rest
            End Get
        End Property

        Public ReadOnly Property ID_Portal As Integer
            Get
                ' A value of 0 stands for "nothing selected": it covers an empty combo, a
                ' non-numeric value and the "- keine Auswahl -" entry, which is added with value
                ' 0.
                If txtPortal.CountItems = 0 Then
                    Return 0
                ElseIf IsNumber(txtPortal.Value) Then
                    Return CInt(txtPortal.Value)
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property ID_Survey As Integer
            Get
                ' Same rule as ID_Portal: an empty combo, a non-numeric value or the placeholder
                ' entry all give 0.
                If txtSurvey.CountItems = 0 Then
                    Return 0
                ElseIf IsNumber(txtSurvey.Value) Then
                    Return CInt(txtSurvey.Value)
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property PortalName As String
            Get
                ' Returns an empty string unless a real portal is selected; otherwise the trimmed
                ' display text of the combo.
                If txtPortal.CountItems = 0 Then
                    Return ""
                ElseIf ID_Portal = 0 Then
                    Return ""
                Else
                    Return txtPortal.DisplayText.Trim()
                End If
            End Get
        End Property

        Public ReadOnly Property SurveyName As String
            Get
                ' Returns an empty string unless a real survey is selected; the display text can
                ' carry the "(kein Export möglich)" suffix added by RefreshSurveys.
                If txtSurvey.CountItems = 0 Then
                    Return ""
                ElseIf ID_Survey = 0 Then
                    Return ""
                Else
                    Return txtSurvey.DisplayText.Trim()
                End If
            End Get
        End Property

        Public ReadOnly Property EMailAdresse As String
            Get
                Return txtBenutzername.Value
            End Get
        End Property

        Public ReadOnly Property Password As String
            Get
                Return txtPassword.Value
            End Get
        End Property

        ''' <summary>
        ''' Inside this class the bare name Application means this property, so calls such as
        ''' Application.Version go to the clsApplication instance; the Windows Forms Application
        ''' class has to be written out in full, as in RefreshMappingArten.
        ''' </summary>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                _App = value
            End Set
        End Property

        Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
            Get
                ' Any state other than optDataBase checked means the active filter, that is the
                ' GUIDs in GUID_Daten_Filter.
                If optDataBase.Checked Then
                    Return clsEnums.eDataSourceMode.DataBase
                Else
                    Return clsEnums.eDataSourceMode.ActiveFilter
                End If
            End Get
        End Property


#End Region

#Region "Konstruktor"

        Public Sub New(Application As clsApplication)
            MyBase.New()
            Me.InitializeComponent()
            ' _App is assigned before InitForm because InitForm loads its icons through it.
            Me._App = Application
            InitForm()
        End Sub

        Private Sub InitForm()

            WizardControl.HilfeSichtbar = True

            ' Header buttons are created once here; KopfschaltflaechenAnlegen checks for existing
            ' buttons itself.
            KopfschaltflaechenAnlegen()

            ' The grid is read-only, so mappings change only through the double-click search
            ' dialog and the header buttons.
            With DataGrid_ArtMapping
                .AllowUserEditColumnPositions = False
                .AllowUserResizeColumns = False
                .AllowUserResizeRows = False
                .ShowRowHeaders = False
                .MultiSelect = False
                .IsReadOnly = True
                .IsCanEditCell = False
            End With

            WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(RF.eIcons32.Plattform_WerBeo32))
        End Sub

#Region "KopfSchaltflaechen"

        Private Sub KopfschaltflaechenAnlegen()
            ' Skips when the group is absent or already has buttons, so a repeated call adds no
            ' duplicates.
            If grpMapping Is Nothing Then Exit Sub
            If grpMapping.CustomHeaderButtons.Count > 0 Then Exit Sub

            KopfschaltflaecheAnlegen(RF.eIcons16.arrow_undo, "Artenzuordnung zurücksetzen und neu prüfen", cKnopfZuruecksetzen)

            KopfschaltflaecheAnlegen(RF.eIcons16.xml_red_import, "Artenzuordnung aus XML-Datei importieren", cKnopfImport)
            KopfschaltflaecheAnlegen(RF.eIcons16.xml_red_export, "Artenzuordnung als XML-Datei exportieren", cKnopfExport)
        End Sub

        Private Sub KopfschaltflaecheAnlegen(Symbol As RF.eIcons16, Hinweis As String, Kennung As String)
            Dim ImageOptions = New ButtonsPanelControl.ButtonImageOptions()

            ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)
            ' Kennung is passed in the argument that the click handler later reads back as the
            ' button's Tag, and Hinweis is the hint text shown for the button.
            grpMapping.CustomHeaderButtons.Add(
            New GroupBoxButton("", True, ImageOptions, ButtonStyle.PushButton, Hinweis, -1, True, Nothing, True, False, True, Kennung, -1))
        End Sub

#End Region

#End Region

#Region "Funktionen"

        ''' <summary>
        ''' Rebuilds the mapping table for the species returned by GetArten, skipping
        ''' negative-record, unmapped and dummy species. With ForceGetTaxonID the stored mapping of
        ''' each species is deleted first, so a new lookup runs. A lookup tries the species'
        ''' GermanSL numbers first and then the scientific name, and only a positive result is
        ''' saved. A stored positive ID only has its name fetched from the platform; a stored 0 or
        ''' negative value shows cKeineZuordnung without a new search. Because failed lookups are
        ''' not saved, the next refresh searches again.
        ''' </summary>
        Private Sub RefreshMappingArten(ForceGetTaxonID As Boolean)
            Dim TempRow As DataRow
            Dim Value As String = ""
            Dim TaxonID As Integer = 0
            Dim TaxonName As String = ""
            Dim ListArten As List(Of Integer)
            Dim ListSchlNamen As Dictionary(Of Integer, List(Of Integer)) = Nothing

            ' The old table is disposed before a new one is built; the grid is bound again at the
            ' end.
            _DataTable_ArtMapping?.Dispose()
            _DataTable_ArtMapping = Nothing
            _DataTable_ArtMapping = New DataTable()
            _DataTable_ArtMapping.Columns.Add("ID_Art", Type.GetType("System.Int32"))
            _DataTable_ArtMapping.Columns.Add("Art_MultiBaseCS", Type.GetType("System.String"))
            _DataTable_ArtMapping.Columns.Add("Art_Werbeo", Type.GetType("System.String"))

            ListArten = GetArten()
            ' The maximum is the full species count and PerformStep runs before the skip checks,
            ' so skipped species still move the bar forward.
            Dim Progress As IProgressTask = ProgressService.Start(New clsProgressInfo() With
                                                                        {
                                                                            .MinValue = 0,
                                                                            .MaxValue = ListArten.Count,
                                                                            .Increment = 1,
                                                                            .Value = 0,
                                                                            .AllowCancel = True,
                                                                            .InfoText = "Artenzuordnung wird ermittelt... Bitte warten...",
                                                                            .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                                                                        }
                                                                    )
            For Each ID_Art As Integer In ListArten
                Progress.PerformStep()
                ' DoEvents keeps the form responsive during the long loop and lets a cancel
                ' request reach the progress task.
                System.Windows.Forms.Application.DoEvents()
                If ID_Art = 0 Then Continue For
                If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then Continue For
                If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then Continue For
                If _App.NetObjects.Functions.IsDummyArt(ID_Art) Then Continue For

                ' On cancel the loop stops, but the rows collected so far are still bound to the
                ' grid below.
                If Progress.IsCancelRequested Then
                    Progress?.Finish()
                    Exit For
                End If

                If ForceGetTaxonID Then
                    'Zwangsweises Suchen nach nächster passender Taxon-ID: Artenzuordnung in Registry löschen
                    Value = ""
                    _App.NetObjects.Registry.Delete34uFormSetting(Application.Version.AppTitle, cRegistryName & "_ArtMapping_" & ID_Portal, ID_Art)
                Else
                    'Zuordnung ggf. bereits vorhanden?
                    Value = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName & "_ArtMapping_" & ID_Portal, ID_Art, "").Trim()
                End If

                ' An empty or non-numeric value means no mapping yet; a stored "0" is numeric and
                ' takes the else branch.
                If Not IsNumber(Value) Then
                    'Keine Zuordnung vorhanden
                    TaxonID = 0

                    ' The GermanSL number table is queried only once per refresh, when the first
                    ' species needs a lookup.
                    If ListSchlNamen Is Nothing Then ListSchlNamen = clsREST_Werbeo.GetGermanSLNummern(_App.Database.GetDataset(clsREST_Werbeo.SQL_GermanSLNummern).Tables(0))
                    If ListSchlNamen.ContainsKey(ID_Art) Then
                        'Es gibt zugeordnete deutsche SL-Nummern
                        TaxonID = Rest.GetTaxonIDNachGermanSL(SessionToken, ID_Portal, ListSchlNamen(ID_Art), _App.NetObjects.ArtData.ArtData(ID_Art).Art_Wissenschaftlich, Nothing, TaxonName, Nothing)
                    End If

                    If TaxonID = 0 Then
                        'Zuordnung über GermanSL-Nummern nicht möglich: Suche über den wissenschaftlichen Namen versuchen
                        TaxonID = Rest.GetTaxonID(SessionToken, ID_Portal, _App.NetObjects.ArtData.ArtData(ID_Art).Art_Wissenschaftlich, Nothing, False, Nothing, "")
                        ' After a name search the grid shows the local scientific name, not the
                        ' name held by the platform.
                        TaxonName = _App.NetObjects.ArtData.ArtData(ID_Art).Art_Wissenschaftlich
                    End If

                    If TaxonID > 0 Then
                        ' Only positive taxon IDs are saved, keyed by the species ID under the
                        ' current portal.
                        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName & "_ArtMapping_" & ID_Portal, ID_Art, TaxonID.ToString())
                    Else
                        TaxonName = cKeineZuordnung
                    End If
                Else
                    'Zuordnung vorhanden
                    TaxonID = CInt(Value.Trim())
                    If TaxonID > 0 Then
                        TaxonName = Rest.GetTaxonName(SessionToken, ID_Portal, TaxonID)
                    Else
                        TaxonName = cKeineZuordnung
                    End If
                End If

                ' Every species that passed the skip checks gets a row, mapped or not.
                TempRow = _DataTable_ArtMapping.NewRow()
                With TempRow
                    .Item("ID_Art") = ID_Art
                    .Item("Art_MultiBaseCS") = _App.NetObjects.ArtData.ArtData(ID_Art).DisplayText
                    .Item("Art_Werbeo") = TaxonName
                End With
                _DataTable_ArtMapping.Rows.Add(TempRow)
            Next
            Progress?.Finish()

            ' BeginUpdate and EndUpdate wrap the rebinding; the ID column stays hidden because
            ' ArtMapping and the export still read it from the rows, and the two name columns
            ' share the width equally.
            With DataGrid_ArtMapping
                .BeginUpdate()

                .SetDataSource(_DataTable_ArtMapping, False, False)
                .SpalteSichtbar("ID_Art") = False
                .SpalteUeberschrift("Art_MultiBaseCS") = "Art (MultiBaseCS)"
                .SpalteUeberschrift("Art_Werbeo") = "Art (Werbeo)"
                .SpalteFuellgewicht("Art_MultiBaseCS") = 50
                .SpalteFuellgewicht("Art_Werbeo") = 50

                .EndUpdate(True)
            End With
        End Sub

        ''' <summary>
        ''' Returns distinct, non-zero species IDs. In DataBase mode these are all species in
        ''' tblDaten. Otherwise the filter GUIDs are collected into comma-separated IN lists, and
        ''' each batch runs two queries: ungrouped observations among the GUIDs, and all
        ''' observations in any group that one of the GUIDs belongs to. TempList.Contains removes
        ''' duplicates across batches and queries. Example: three GUIDs below the length limit form
        ''' one batch, sent at i = 2.
        ''' </summary>
        Private Function GetArten() As List(Of Integer)
            Dim TempInt As Integer
            Dim TempList As New List(Of Integer)
            Dim SQL As New StringBuilder()
            Dim DataSet As DataSet
            Select Case DataSourceModus
                Case clsEnums.eDataSourceMode.DataBase
                    DataSet = _App.Database.GetDataset("SELECT DISTINCT(ID_Art) AS ID_Art FROM tblDaten")
                    With DataSet.Tables(0)
                        For Each Row As DataRow In .Rows
                            TempInt = NZ(Row("ID_Art"), 0)
                            If TempInt = 0 Then Continue For
                            TempList.Add(NZ(Row("ID_Art"), 0))
                        Next
                    End With
                    DataSet.Dispose()

                Case Else
                    'GUID_Group erzeugt Dubletten und zusätzliche Beobachtungen, die ggf. nicht in GUID_Daten_Filter enthalten sind
                    For i As Integer = 0 To GUID_Daten_Filter.Count - 1
                        If SQL.Length > 0 Then SQL.Append(",")
                        SQL.Append(FormatGUID(GUID_Daten_Filter(i), _App.Database.OLEDBConnection, ",", True))

                        ' Serverseitige maximale Länge eines SQL-Strings verwenden: Abruf durchführen, wenn diese erreicht oder überschritten wurde oder der letzte Eintrag erreicht wurde
                        If SQL.Length > _App.Database.MaxQueryLength OrElse i = GUID_Daten_Filter.Count - 1 Then

                            DataSet = _App.Database.GetDataset("SELECT DISTINCT(ID_Art) AS ID_Art FROM tblDaten WHERE GUID_Daten IN (" & SQL.ToString() & ") AND GUID_Group IS NULL")
                            With DataSet.Tables(0)
                                For Each Row As DataRow In .Rows
                                    TempInt = NZ(Row("ID_Art"), 0)
                                    If TempInt = 0 Then Continue For
                                    If TempList.Contains(NZ(Row("ID_Art"), 0)) Then Continue For
                                    TempList.Add(NZ(Row("ID_Art"), 0))
                                Next
                            End With
                            DataSet.Dispose()

                            ' Selects species from every member of the groups touched by this
                            ' batch, including members whose own GUIDs are not in the filter.
                            DataSet = _App.Database.GetDataset("SELECT DISTINCT(ID_Art) AS ID_Art FROM tblDaten WHERE GUID_Group IN (SELECT DISTINCT GUID_Group FROM tblDaten WHERE GUID_Daten IN (" & SQL.ToString() & ") AND NOT GUID_Group IS NULL)")
                            With DataSet.Tables(0)
                                For Each Row As DataRow In .Rows
                                    TempInt = NZ(Row("ID_Art"), 0)
                                    If TempInt = 0 Then Continue For
                                    If TempList.Contains(NZ(Row("ID_Art"), 0)) Then Continue For
                                    TempList.Add(NZ(Row("ID_Art"), 0))
                                Next
                            End With
                            DataSet.Dispose()

                            ' Clearing after each batch gives the next batch a fresh list; the
                            ' comma check at the top of the loop relies on this.
                            SQL.Clear()
                        End If
                    Next
            End Select
            Return TempList
        End Function

        ''' <summary>
        ''' Preselects the last stored ID_Survey if it is still offered, otherwise "- keine Auswahl
        ''' -". With no surveys returned, only "- keine Auswahl -" is offered.
        ''' </summary>
        Private Sub RefreshSurveys()
            Dim ID As Integer
            Dim Listsurveys As New SortedList(Of String, clsREST_Werbeo_Survey)
            Dim Vorhanden As Boolean = False

            'Wenn noch keine Survey-ID geprüft wurde, die letzte verwendete anzeigen
            Listsurveys = Rest.GetSurveys(ID_Portal)

            If Listsurveys.Count = 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Projekte abrufbar", "Es können keine Projekte von der Plattform WerBeo abgerufen werden.", _
                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                txtSurvey.Clear()
                txtSurvey.AddItem("0", "- keine Auswahl -")
                txtSurvey.Value = "0"
                Exit Sub
            End If
            ' The last stored survey ID, saved on the options page; "0" when none has been stored.
            ID = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Survey", "0"))

            txtSurvey.Clear()
            txtSurvey.AddItem("0", "- keine Auswahl -")
            For Each Item As KeyValuePair(Of String, clsREST_Werbeo_Survey) In Listsurveys
                ' Surveys not flagged by IsMultiBaseCSSurvey get a suffix, and
                ' WizardControl_BeforeNext blocks the options page when it finds that suffix in
                ' the display text.
                If Item.Value.IsMultiBaseCSSurvey Then
                    txtSurvey.AddItem(Item.Value.id, Item.Key)
                Else
                    txtSurvey.AddItem(Item.Value.id, Item.Key & " (kein Export möglich)")
                End If
                If Item.Value.id = ID Then Vorhanden = True
            Next

            If Vorhanden Then
                txtSurvey.Value = ID.ToString()
            Else
                txtSurvey.Value = "0"
            End If
        End Sub

#Region "Einlesen der XML-Datei"

        ''' <summary>
        ''' Forces a new lookup for all listed species of the current portal; their stored mappings
        ''' are deleted, including ones entered by hand.
        ''' </summary>
        Private Sub ArtenzuordnungZuruecksetzen()
            RefreshMappingArten(True)
        End Sub

        ''' <summary>
        ''' Imports mappings from XML for the current portal. The file must contain an
        ''' ArtMappingWerbeo element somewhere, otherwise nothing happens. Each MappingItem in the
        ''' document with a numeric ID_Art and TaxonID overwrites the stored value for that species,
        ''' even for species not in the grid; incomplete items are skipped without notice. A
        ''' non-forced refresh then picks up the imported values.
        ''' </summary>
        Private Sub ArtenzuordnungEinlesen()
            Dim ListFiles As List(Of String) = Application.ShowOpenFileDialog("Mapping aus XML-Datei importieren", cRegistryName, "LastImportXMLFile", "Extensible Markup Language-Dateien (*.xml)|*.xml", 1, False)
            If ListFiles.Count = 0 Then Exit Sub

            Dim Navigator As XPathNavigator
            Dim Iterator As XPathNodeIterator
            Dim XMLFile As String = ListFiles(0)

            If Not File.Exists(XMLFile) Then Exit Sub

            Dim XMLDocument As XPathDocument
            ' DTDs are prohibited and no resolver is set, so a file with a DTD throws on load
            ' instead of being processed.
            Dim ReaderSettings As New XmlReaderSettings() With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
            Using Reader As XmlReader = XmlReader.Create(XMLFile, ReaderSettings)
                XMLDocument = New XPathDocument(Reader)
            End Using
            Navigator = XMLDocument.CreateNavigator()

            Iterator = Navigator.Select("//ArtMappingWerbeo")
            If Iterator.Count = 0 Then Exit Sub

            ' "//MappingItem" searches the whole document, not only below ArtMappingWerbeo.
            Iterator = Navigator.Select("//MappingItem")
            While Iterator.MoveNext()
                Dim ID_Art As String = ""
                Dim TaxonID As String = ""

                If Iterator.Current.SelectSingleNode("ID_Art") IsNot Nothing Then ID_Art = Iterator.Current.SelectSingleNode("ID_Art").InnerXml.Trim()
                If Iterator.Current.SelectSingleNode("TaxonID") IsNot Nothing Then TaxonID = Iterator.Current.SelectSingleNode("TaxonID").InnerXml.Trim()

                If Not IsNumber(ID_Art) Then Continue While
                If Not IsNumber(TaxonID) Then Continue While

                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName & "_ArtMapping_" & ID_Portal, ID_Art, TaxonID)
            End While

            RefreshMappingArten(False)
        End Sub

#End Region

#Region "Erzeugen der XML-Datei"

        ''' <summary>
        ''' Writes the current mapping as XML in the layout the import expects: an xml root,
        ''' ArtMappingWerbeo, and one MappingItem per grid row with ID_Art, TaxonID and both display
        ''' names. Taxon IDs come from the settings store of the current portal, and rows with a
        ''' missing, non-numeric or zero ID are left out. An existing file is deleted first, and the
        ''' export stops with an error if it cannot be removed. The file is written in ISO-8859-1
        ''' encoding.
        ''' </summary>
        Private Sub ArtenzuordnungAusgeben()

            Dim XMLTextWriter As XmlTextWriter = Nothing
            Dim XMLFile As String = ""
            Dim ID_Art As Integer = 0
            Dim TaxonID As String = ""

            XMLFile = Application.ShowSaveFileDialog("Mapping als XML-Datei exportieren", cRegistryName, "LastExportXMLFile", "Extensible Markup Language-Dateien (*.xml)|*.xml", 1, "*.xml", "")

            If XMLFile.Trim() = "" Then Exit Sub

            If File.Exists(XMLFile) Then File.Delete(XMLFile)

            If File.Exists(XMLFile) Then
                Application.ShowMsgBox_Error("Vorhandene XML-Datei nicht gelöscht", "Eine bereits vorhandene XML-Datei konnte nicht gelöscht werden.")
                Exit Sub
            End If

            XMLTextWriter = New XmlTextWriter(XMLFile, Encoding.GetEncoding("ISO-8859-1"))

            With XMLTextWriter
                .Formatting = Formatting.Indented
                .Indentation = 4

                .WriteStartDocument()
                .WriteStartElement("xml")
                .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                .WriteStartElement("ArtMappingWerbeo")

                ' Rows follow the order of the grid's rows.
                For Each TempItem As DataRowView In DataGrid_ArtMapping.Zeilen
                    ID_Art = NZ(TempItem("ID_Art"), 0)
                    If ID_Art = 0 Then Continue For

                    TaxonID = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName & "_ArtMapping_" & ID_Portal, ID_Art, "").Trim()
                    If Not IsNumber(TaxonID.Trim()) Then Continue For
                    If CInt(TaxonID.Trim()) = 0 Then Continue For

                    .WriteStartElement("MappingItem")
                    WriteXMLElement(XMLTextWriter, "ID_Art", ID_Art.ToString(), "")
                    WriteXMLElement(XMLTextWriter, "TaxonID", TaxonID.Trim(), "")
                    WriteXMLElement(XMLTextWriter, "Art_MultiBaseCS", NZ(TempItem("Art_MultiBaseCS"), ""), "")
                    WriteXMLElement(XMLTextWriter, "Art_Werbeo", NZ(TempItem("Art_Werbeo"), ""), "")
                    .WriteEndElement()
                Next
                ' Ends ArtMappingWerbeo; Close then flushes and closes the file.
                .WriteEndElement()
                .Close()
            End With

            ' A missing file after writing is reported as an error.
            If Not File.Exists(XMLFile) Then
                Application.ShowMsgBox_Error("XML-Datei nicht erzeugt", "Die XML-Datei konnte nicht erzeugt werden.")
                Exit Sub
            End If

        End Sub

#End Region

#End Region

#Region "Ereignisse"

#Region "Forms"

        Private Sub frmAssiExportWerbeo_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
            ' Without an application object no settings can be read, so the controls stay empty.
            If _App Is Nothing Then Exit Sub
            txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
            ' The password is read through the protected setting variant, matching the save in
            ' WizardControl_BeforeNext.
            txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
            cboStoreLoginData.AddItem("0", "Nein")
            cboStoreLoginData.AddItem("1", "Ja")
            ' The stored flag is the combo value "0" or "1"; CBool turns "1" into True and "0"
            ' into False.
            cboStoreLoginData.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0")), "1", "0")
            cboUseNoRealObservers.AddItem("0", "Nein")
            cboUseNoRealObservers.AddItem("1", "Ja")
            cboUseNoRealObservers.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseNoRealObservers", "0")), "1", "0")
        End Sub

        Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
            ' The caller tells cancel from finish by DialogResult, since both paths close the
            ' form.
            MyBase.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
            MyBase.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        ''' <summary>
        ''' Asks once if any species maps to 0, including species whose stored value is missing or
        ''' non-numeric. Any answer other than Yes cancels the finish; Yes ends the check so that no
        ''' further prompt appears.
        ''' </summary>
        Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
            For Each Item As KeyValuePair(Of Integer, Integer) In ArtMapping
                If Item.Value = 0 Then
                    If _App.ShowTaskDialog(Me, _App.Version.AppTitle,
                                           "Fehlende Artenzuordnung", TaskDialogIcon.Warning,
                                           "In Ihrer Artenzuordnung sind Arten vorhanden, für die keine Zuordnung zum Portal WerBeo festgelegt wurde." & vbNewLine & vbNewLine &
                                           "Möchten Sie den Export ohne diese Artenzuordnung vornehmen?",
                                           TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "", 250, "", TaskDialogIcon.Information) <> NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Validates the page being left and prepares the next one; setting e.Cancel keeps the
        ''' wizard on the current page.
        ''' </summary>
        Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
            Dim ID_Portal_Zuletzt As Integer
            Dim Listportals As New SortedList(Of String, Integer)
            Dim Vorhanden As Boolean = False

            Select Case WizardControl.SelectedPage.Name
                Case Page_Login.Name
                    If txtBenutzername.Value.Trim() = "" Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle,
                                             "E-Mail-Adresse fehlt", TaskDialogIcon.Warning,
                                             "Bitte geben Sie Ihre E-Mail-Adresse für das Portal WerBeo an.",
                                             TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
                        e.Cancel = True
                        Exit Sub
                    End If

                    If txtPassword.Value.Trim() = "" Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle,
                                             "Kennwort fehlt", TaskDialogIcon.Warning,
                                             "Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.",
                                             TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' An empty token means the login failed and the wizard stays on the login
                    ' page.
                    SessionToken = Rest.CheckLoginData(txtBenutzername.Value, Password)

                    If SessionToken = "" Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle,
                                             "Keine gültigen Zugangsdaten", TaskDialogIcon.Warning,
                                             "Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.",
                                             TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
                        e.Cancel = True
                        Exit Sub
                    Else
                        ' When saving is off, empty strings overwrite any stored email and
                        ' password, so earlier saved credentials are removed.
                        If cboStoreLoginData.Value = "1" Then
                            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
                            _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
                        Else
                            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                            _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
                        End If
                        ' The storage choice itself is saved after every successful login.
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", cboStoreLoginData.Value)
                    End If

                    ' Portal names map to their IDs; an empty list keeps the wizard on the login
                    ' page.
                    Listportals = Rest.GetPortals()

                    If Listportals.Count = 0 Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle,
                                             "Keine Portal-Informationen", TaskDialogIcon.Warning,
                                             "Es können keine Portal-Informationen von der Plattform WerBeo abgerufen werden.",
                                             TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)

                        e.Cancel = True
                        Exit Sub
                    End If

                    'Wenn noch keine Portal-ID geprüft wurde, die letzte verwendete anzeigen

                    ID_Portal_Zuletzt = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Portal", "0"))

                    ' The list is rebuilt with a 0 placeholder, and the last used portal is
                    ' preselected only if it is still offered.
                    txtPortal.Clear()
                    txtPortal.AddItem(0, "- keine Auswahl -")
                    For Each Item As KeyValuePair(Of String, Integer) In Listportals
                        txtPortal.AddItem(Item.Value, Item.Key)
                        If Item.Value = ID_Portal_Zuletzt Then Vorhanden = True
                    Next

                    If Vorhanden Then
                        txtPortal.Value = ID_Portal_Zuletzt
                    Else
                        txtPortal.Value = 0
                    End If

                Case Page_Options.Name
                    ' Checks run in order: portal, survey, then whether the survey accepts
                    ' exports; the first failure stops the move.
                    If ID_Portal = 0 Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle,
                                             "Fehlende Angabe", TaskDialogIcon.Warning,
                                             "Bitte wählen Sie ein Portal für den Export aus.",
                                             TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
                        e.Cancel = True
                        Exit Sub
                    ElseIf ID_Survey = 0 Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle,
                                             "Fehlende Angabe", TaskDialogIcon.Warning,
                                             "Bitte wählen Sie ein Projekt für den Export aus.",
                                             TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
                        e.Cancel = True
                        Exit Sub

                    ElseIf txtSurvey.DisplayText.Trim().ToLower().Contains("(kein Export möglich)".ToLower()) Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle,
                                             "Export nicht möglich", TaskDialogIcon.Warning,
                                             "Sie können dieses Projekt nicht für einen Export von Beobachtungen aus MultiBaseCS verwenden." & vbNewLine & vbNewLine &
                                             "Bitte wählen Sie ein anderes Projekt für den Export aus oder legen Sie ein neues Projekt an.",
                                             TaskDialogCommonButtons.Ok, "", 250, "", TaskDialogIcon.Information)
                        e.Cancel = True
                        Exit Sub
                    Else
                        ' Options are saved only after all checks pass, and the mapping is built
                        ' for the chosen portal before the wizard moves on.
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseNoRealObservers", cboUseNoRealObservers.Value)
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Portal", CStr(ID_Portal))
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Survey", CStr(ID_Survey))
                        RefreshMappingArten(False)
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' With no portal the survey list drops back to the placeholder, becomes read-only and
        ''' survey creation is disabled; otherwise the surveys of the new portal are loaded.
        ''' </summary>
        Private Sub txtPortal_ValueChanged(Sender As Object) Handles txtPortal.ValueChanged
            If ID_Portal = 0 Then
                txtSurvey.Clear()
                txtSurvey.AddItem("0", "- keine Auswahl -")
                txtSurvey.Value = "0"
                cmdCreateSurvey.Enabled = False
                txtSurvey.IsReadOnly = True
            Else
                cmdCreateSurvey.Enabled = True
                txtSurvey.IsReadOnly = False
                RefreshSurveys()
            End If
        End Sub

        ''' <summary>
        ''' Creates a new survey on the current portal. It asks for name and description, signs in
        ''' again with a separate client to get a token, and compares the name with the existing
        ''' ones without regard to case (only the existing names are trimmed). On a match the
        ''' existing survey is selected and nothing is created. Otherwise a restricted survey tagged
        ''' "MBCS" is created, and a return value of 0 counts as failure, with the service's error
        ''' text shown if any. RefreshSurveys then preselects the stored survey ID, which need not
        ''' be the new one.
        ''' </summary>
        Private Sub cmdCreateSurvey_Click(sender As Object, e As EventArgs) Handles cmdCreateSurvey.Click
            ' This local variable hides the Rest property inside this method.
            Dim Rest As clsREST_Werbeo
            Dim ListSurveys As New SortedList(Of String, clsREST_Werbeo_Survey)
            Dim NewSurvey As clsREST_Werbeo_Survey
            Dim SurveyName As String = ""
            Dim SurveyDescription As String = ""
            Dim TempSessionToken As String = ""
            Dim TempErrorMsg As String = ""

            If ID_Portal = 0 Then Exit Sub

            'Survey-Informationen abfragen
            Using frm = New frmCreateWerbeoSurvey
                If frm.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub
                SurveyName = frm.SurveyName
                SurveyDescription = frm.SurveyDescription
            End Using

            Rest = New clsREST_Werbeo(_App)
            TempSessionToken = Rest.CheckLoginData(txtBenutzername.Value, Password)

            ListSurveys = Rest.GetSurveys(ID_Portal)

            'Vorhandene Survey-Namen prüfen
            For Each Item As KeyValuePair(Of String, clsREST_Werbeo_Survey) In ListSurveys
                If SurveyName.ToLower() = Item.Key.Trim().ToLower() Then
                    Application.ShowMsgBox_Info("Projekt bereits vorhanden", "Es ist bereits ein Projekt mit dieser Bezeichnung vorhanden.")
                    txtSurvey.Value = Item.Value.id
                    Exit Sub
                End If
            Next

            'Neuer Survey-Name geprüft
            NewSurvey = New clsREST_Werbeo_Survey
            With NewSurvey
                .name = SurveyName
                .description = SurveyDescription
                .availability = "RESTRICTED"
                .AddTag("MBCS")
            End With

            If Rest.CreateSurvey(TempSessionToken, ID_Portal, NewSurvey, TempErrorMsg) = 0 Then
                If TempErrorMsg.Trim() <> "" Then
                    Application.ShowMsgBox_Error("Projekt nicht angelegt", "Das Projekt konnte nicht angelegt werden." & vbNewLine & vbNewLine & TempErrorMsg)
                Else
                    Application.ShowMsgBox_Error("Projekt nicht angelegt", "Das Projekt konnte nicht angelegt werden.")
                End If
                Exit Sub
            End If

            'Survey-ID prüfen
            RefreshSurveys()
        End Sub

        ''' <summary>
        ''' Opens the species search dialog prefilled with the scientific name of the clicked row.
        ''' When it returns OK with a positive taxon ID, the platform name is fetched, the ID is
        ''' stored for the current portal and the grid cell shows the new name; any other result
        ''' leaves the mapping unchanged.
        ''' </summary>
        Private Sub DataGrid_ArtMapping_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_ArtMapping.CellDoubleClick
            Dim ID_Art As Integer = 0
            Dim FilterValue As String = ""
            Dim TaxonName As String = ""
            Dim TaxonID As Integer = 0

            ' Rows without a numeric species ID cannot be mapped.
            If Not IsNumber(DataGrid_ArtMapping.Wert(RowIndex, "ID_Art")) Then Exit Sub
            ID_Art = DataGrid_ArtMapping.Wert(RowIndex, "ID_Art")
            FilterValue = _App.NetObjects.ArtData.ArtData(ID_Art).Art_Wissenschaftlich

            Using frm = New frmSearchArtenWerbeo
                With frm
                    .Application = Me.Application
                    .InitSuchwert = FilterValue
                    .SessionToken = SessionToken
                    .ID_Portal = ID_Portal
                End With
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                TaxonID = frm.TaxonID
            End Using
            If TaxonID <= 0 Then Exit Sub

            TaxonName = Rest.GetTaxonName(SessionToken, ID_Portal, TaxonID)
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName & "_ArtMapping_" & ID_Portal, ID_Art, TaxonID.ToString())
            DataGrid_ArtMapping.Wert(RowIndex, "Art_Werbeo") = TaxonName
            DataGrid_ArtMapping.Refresh()
        End Sub

        ''' <summary>
        ''' Dispatches on the Tag that KopfschaltflaecheAnlegen set; clicks from buttons of another
        ''' type or with unknown tags are ignored.
        ''' </summary>
        Private Sub grpMapping_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpMapping.CustomButtonClick
            Dim _Sender As GroupBoxButton = TryCast(e.Button, GroupBoxButton)

            If _Sender Is Nothing Then Exit Sub

            Select Case TryCast(_Sender.Tag, String)
                Case cKnopfZuruecksetzen
                    ArtenzuordnungZuruecksetzen()

                Case cKnopfImport
                    ArtenzuordnungEinlesen()

                Case cKnopfExport
                    ArtenzuordnungAusgeben()

                Case Else
            End Select
        End Sub

        Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
            ' The null-conditional calls skip the help call when no application or system object
            ' is present.
            _App?.System?.ShowHelp(clsEnums.eHelpContext.Export_WerBeo, "")
        End Sub

        ''' <summary>
        ''' Progress sink for this dialog, pushed to ProgressService while the form is shown and
        ''' popped when it closes; Nothing means it is not registered.
        ''' </summary>
        Private _ProgressSenke As clsProgressSinkDialog = Nothing

        ''' <summary>
        ''' Trägt Assistent bei Beginn als Informierender für Fortschrittsrückmeldungen aus clsProgressInfo an.
        ''' </summary>
        Private Sub Assistent_ProgressAnmelden(sender As Object, e As EventArgs) Handles Me.Shown
            If Not _ProgressSenke Is Nothing Then Exit Sub 'Verhindert mehrfache Anmeldung, kann durchaus vorkommen bei message Bearbeitung!
            ' The second argument of clsProgressSinkDialog is False; its meaning is set by that
            ' class.
            _ProgressSenke = New clsProgressSinkDialog(Me, False)
            ProgressService.Push(_ProgressSenke)
        End Sub

        ''' <summary>
        ''' Meldet Assistent beim Schliessen als Informierenden für Fortschrittsrückmeldungen ab.
        ''' </summary>
        Private Sub Assistent_ProgressAbmelden(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            If _ProgressSenke Is Nothing Then Exit Sub
            ' Pops the sink registered on Shown and clears the field, so a later Shown could
            ' register it again.
            ProgressService.Pop(_ProgressSenke)
            _ProgressSenke = Nothing
        End Sub

#End Region

#End Region

    End Class
End Namespace

' Wizard dialog that collects the settings for an observation import, either from a downloaded XML
' or JSON file or from the portal's web service, and hands them to the caller through its public
' read-only properties once the dialog ends with OK. The Modus setter rebuilds the page sequence,
' so the caller should set it after construction and before showing the form. Each page is
' validated in BeforeNext, and in file mode leaving the file page reads the observers in the file
' and builds the observer mapping shown in the grid. Settings and manual observer assignments are
' persisted through the application registry helper and reloaded the next time the form opens.
' Observer lookups all run against one cached table of non-deleted observers.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports Microsoft.Samples

Imports DevExpress.XtraBars.Docking2010

Namespace DevEx
''' <summary>
''' The form's fields are shared state between the wizard page handlers: _Data_Ornitho holds the
''' observers read from the file, BeobachterMapping holds those already resolved to a database
''' observer, and the grid table is rebuilt from both whenever either changes.
''' </summary>
Public Class frmAssiImportOrnitho

#Region "Felder"
    ''' <summary>
    ''' Registry section for this form's settings; manual observer assignments use a separate
    ''' section with the suffix "_Mapping", keyed by the lower-cased observer code.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportOrnitho"
    ''' <summary>
    ''' Identifier of the group header button that opens the observer search; the CustomButtonClick
    ''' handler dispatches on it.
    ''' </summary>
    Private Const cKnopfSetBeobachter As String = "SetBeobachter"
    ''' <summary>
    ''' Identifier of the group header button that removes the observer assignments of the selected
    ''' grid rows.
    ''' </summary>
    Private Const cKnopfClearBeobachter As String = "ClearBeobachter"
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Default mode used by the constructor's RefreshDesign call until a caller sets Modus.
    ''' </summary>
    Private _Modus As eImport_Ornitho_Modus = eImport_Ornitho_Modus.Webservice

    Private _DataTable_Beobachter As DataTable = Nothing
    Private _DataTable_ValueMapping As DataTable = Nothing
    ''' <summary>
    ''' Observers read from the file, keyed by the trimmed, lower-cased observer code, with the
    ''' observer name as value; filled only by CheckXMLFile.
    ''' </summary>
    Private _Data_Ornitho As New Dictionary(Of String, String)

    Private _ListSearch As frmListSearch = Nothing

    ''' <summary>
    ''' Start date used when no valid start date is entered; BeforeNext uses equality with it to
    ''' tell "no start date" apart from a real start date.
    ''' </summary>
    Private Const cDatumUntergrenze As Date = #1/1/1900#
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Loaded lazily on first access and then reused for every lookup until FormClosing disposes
    ''' it; only rows with Flag_Deleted=0 are included.
    ''' </summary>
    Private ReadOnly Property DataTable_Beobachter As DataTable
        Get
            If _DataTable_Beobachter Is Nothing Then _DataTable_Beobachter = _App.Database.GetDataset("SELECT GUID_Beobachter AS GUID_Beobachter, Beobachter AS Beobachter, Vorname AS Vorname, Nachname AS Nachname, Ort AS Ort, ExternalKey AS ExternalKey FROM tblBeobachter WHERE Flag_Deleted=0").Tables(0)
            Return _DataTable_Beobachter
        End Get
    End Property

    ''' <summary>
    ''' The dialog is created once, but every access re-applies the application's colors and list
    ''' settings and resets the sort column and filter text, so each caller sees the full list
    ''' again.
    ''' </summary>
    Private ReadOnly Property ListSearch As frmListSearch
        Get
            If _ListSearch Is Nothing Then
                _ListSearch = New frmListSearch("", "")
                With _ListSearch
                    .Datatable = DataTable_Beobachter
                    .IndexColumn = "GUID_Beobachter"
                    .HeaderTitle = "Verfügbare Beobachter"
                    .Text = "Beobachter auswählen"

                    .ShowIndexColumn = False

                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("Beobachter")
                    .VisibleColumns.Add("Vorname")
                    .VisibleColumns.Add("Nachname")
                    .VisibleColumns.Add("Ort")

                    .MultiSelect = False
                End With
            End If
            With _ListSearch
                .AlternatingRowColor = _App.System.AlternatingRowColor : .SelectionBackColor = _App.System.SelectionColor
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize : .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

                .SortedColumn = "Beobachter"
                .FilterText = ""
            End With
            Return _ListSearch
        End Get
    End Property

    ''' <summary>
    ''' Resolved mappings from observer code to database observer; codes without an entry appear in
    ''' the grid as observers to be created.
    ''' </summary>
    Private _BeobachterMapping As New Dictionary(Of String, BaseClasses.clsREST_Ornitho.udtMappingData)
    Public ReadOnly Property BeobachterMapping As Dictionary(Of String, BaseClasses.clsREST_Ornitho.udtMappingData)
        Get
            Return _BeobachterMapping
        End Get
    End Property
    ''' <summary>
    ''' Setting the mode rebuilds the wizard page chain and jumps to the first page of that mode.
    ''' </summary>
    Public Property Modus As eImport_Ornitho_Modus
        Set(value As eImport_Ornitho_Modus)
            _Modus = value
            RefreshDesign()
        End Set
        Get
            Return _Modus
        End Get
    End Property
    Public ReadOnly Property ImportKreisZuRegion As Boolean
        Get
            Return chkImportKreisZuRegion.Checked
        End Get
    End Property
    Public ReadOnly Property ImportGemeindeZuOrtsbezeichnung As Boolean
        Get
            Return chkImportGemeindeZuOrtsbezeichnung.Checked
        End Get
    End Property
    ''' <summary>
    ''' The login data is returned only in web service mode; in file mode it is empty even if the
    ''' text boxes still hold stored values.
    ''' </summary>
    Public ReadOnly Property EMailAdresse As String
        Get
            If Modus = eImport_Ornitho_Modus.XMLDatei Then
                Return ""
            Else
                Return txtEMail.Value
            End If
        End Get
    End Property
    Public ReadOnly Property Password As String
        Get
            If Modus = eImport_Ornitho_Modus.XMLDatei Then
                Return ""
            Else
                Return txtPassword.Value
            End If
        End Get
    End Property
    ''' <summary>
    ''' The file name is returned only in file mode.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            If Modus = eImport_Ornitho_Modus.Webservice Then
                Return ""
            Else
                Return txtFileName.Value
            End If
        End Get
    End Property
    Public ReadOnly Property ChangedBeobachtungen As Boolean
        Get
            Return chkChangedBeobachtungen.Checked
        End Get
    End Property
    Public ReadOnly Property SplittDetails As Boolean
        Get
            Return chkSplittDetails.Checked
        End Get
    End Property
    ''' <summary>
    ''' A missing or unparsable start date yields the lower bound constant, so the caller always
    ''' receives a value.
    ''' </summary>
    Public ReadOnly Property StartDatum As Date?
        Get
            If Not IsDate(txtDatumStart.Value) Then
                Return cDatumUntergrenze
            Else
                Return CDate(txtDatumStart.Value)
            End If
        End Get
    End Property
    ''' <summary>
    ''' A missing or unparsable end date yields today, which together with the start fallback gives
    ''' a closed date range.
    ''' </summary>
    Public ReadOnly Property EndDatum As Date?
        Get
            If Not IsDate(txtDatumEnde.Value) Then
                Return Today
            Else
                Return CDate(txtDatumEnde.Value)
            End If
        End Get
    End Property
    ''' <summary>
    ''' NZ turns a null combo value into an empty string before it is brought into standard GUID
    ''' format.
    ''' </summary>
    Public ReadOnly Property GUID_Beobachter As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(txtBeobachter.Value, ""))
        End Get
    End Property
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' InitForm needs _App, so the application must be stored before it runs; RefreshDesign then
    ''' builds the page chain for the default mode.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)

        InitializeComponent()
        _App = Application

        InitForm()
        RefreshDesign()
    End Sub
#End Region

#Region "Private Methoden"
    ''' <summary>
    ''' The page chain is cleared first so switching modes never leaves links from the other mode.
    ''' File mode runs file, observer mapping, options; web service mode runs login, date range,
    ''' observer, options.
    ''' </summary>
    Private Sub RefreshDesign()
        WizardControl.SeitenfolgeLeeren()

        Select Case _Modus
            Case eImport_Ornitho_Modus.XMLDatei
                WizardControl.FolgeseiteSetzen(Page_XMLFile, Page_Beobachter_XML)
                WizardControl.FolgeseiteSetzen(Page_Beobachter_XML, Page_Optionen)

                WizardControl.SeiteZeigen(Page_XMLFile)

            Case Else
                WizardControl.FolgeseiteSetzen(Page_Zugangsdaten, Page_Importdatum)
                WizardControl.FolgeseiteSetzen(Page_Importdatum, Page_Beobachter_Webservice)
                WizardControl.FolgeseiteSetzen(Page_Beobachter_Webservice, Page_Optionen)

                WizardControl.SeiteZeigen(Page_Zugangsdaten)
        End Select
    End Sub
    ''' <summary>
    ''' The hint text is set before the _App check so it is shown even without an application;
    ''' everything after that needs the registry and resources.
    ''' </summary>
    Private Sub InitForm()
        Me.Text = "Import aus dem Portal ornitho.de"

        WizardControl.HilfeSichtbar = True

        lblHinweisDatum.Text = "Hinweis:" & vbNewLine & _
                    vbNewLine & _
                    "Maßgebend ist an dieser Stelle das Beobachtungsdatum des Datensatzes. Der zu importierende Datumsbereich schließt das Startdatum und das Enddatum jeweils mit ein." & vbNewLine & _
                    vbNewLine & _
                    "Es genügt eine der beiden Angaben: Ohne Enddatum wird bis heute importiert, ohne Startdatum beginnt der Bereich am " & cDatumUntergrenze.ToString("dd.MM.yyyy") & "."

        If _App Is Nothing Then Exit Sub

        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(eIcons32.Element_Import))

        ' The password is read through the protected registry variant, matching how it is written
        ' in BeforeNext.
        txtEMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
        txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)
        ' Only when both stored values are blank are the export assistant's stored login data used
        ' instead, so a user who already saved them there need not retype them.
        If txtEMail.Value.Trim = "" AndAlso txtPassword.Value.Trim = "" Then
            txtEMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiExportOrnitho", "eMail", "")
            txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, "Assistents.frmAssiExportOrnitho", "Password", "", Nothing)
        End If
        chkStoreLoginData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0"))

        txtDatumStart.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
        txtDatumEnde.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", "")
        ' Sets the min and max bounds of both date boxes from the dates just restored.
        DatumsgrenzenNachfuehren()

        txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFile", "")

        chkChangedBeobachtungen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", "0"))
        chkSplittDetails.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplittDetails", "0"))
        chkImportGemeindeZuOrtsbezeichnung.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportGemeindeZuOrtsbezeichnung", "1"))
        chkImportKreisZuRegion.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportKreisZuRegion", "1"))
        ' Fills the observer combo and selects the stored observer, or the empty GUID when none is
        ' stored.
        CheckCombo(txtBeobachter, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Beobachter", ""))

        ' The mapping grid is read-only; assignments change only through double-click, the header
        ' buttons or the Delete key.
        With DataGrid_ValueMapping
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .MultiSelect = True
            .IsReadOnly = True
            .IsCanEditCell = False
        End With

        Kopfschaltflaechen.Anlegen(grpBeobachterXML, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Suchen), "Beobachter suchen", cKnopfSetBeobachter)
        Kopfschaltflaechen.Anlegen(grpBeobachterXML, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Aktion_Annullieren), "Beobachterzuordnung entfernen", cKnopfClearBeobachter)
    End Sub
    ''' <summary>
    ''' Reads the observers from the selected file into _Data_Ornitho, then resolves them and
    ''' rebuilds the grid. Called only from BeforeNext on the file page.
    ''' </summary>
    Private Sub CheckXMLFile()
        Dim Doc As XmlDocument
        Dim Knoten As Xml.XmlNodeList = Nothing

        Dim ncBeobachter As String
        Dim ncKuerzel As String
        Dim bBeobachterPool As New List(Of String)

        _Data_Ornitho.Clear()

        ' A missing file returns before Init_ValueMapping runs.
        ' BeobachterMapping and the grid then keep their previous content, while _Data_Ornitho is
        ' already empty.
        If Not File.Exists(txtFileName.Value.Trim) Then Exit Sub

        ' A .json file is read as the import reads it; a file that cannot be read throws an
        ' XmlException after _Data_Ornitho has been cleared, which BeforeNext reports.
        If Path.GetExtension(txtFileName.Value.Trim).ToLower = ".json" Then
            ' JSON content is converted to an XmlDocument so the same observer XPath works for
            ' both file types.
            Doc = _App.NetObjects.Access.JSONToXML(File.ReadAllText(txtFileName.Value.Trim))
            If Doc Is Nothing Then Throw New XmlException("Die JSON-Datei konnte nicht gelesen werden.")
        Else
            Doc = New XmlDocument
            Doc.Load(txtFileName.Value.Trim)
        End If

        If Doc.SelectNodes("//observer").Count > 0 Then Knoten = Doc.SelectNodes("//observer")

        If Knoten Is Nothing Then Knoten = Doc.SelectNodes("//observer")

        ' Every observer element anywhere in the document is read; its Name and Code children
        ' supply the display name and the key.
        For Each KnotenBeobachter As Xml.XmlNode In Knoten
            ncBeobachter = GetChildValue(KnotenBeobachter, "Name", "")
            ncKuerzel = GetChildValue(KnotenBeobachter, "Code", "")

            ' Observers are de-duplicated by trimmed, lower-cased code, so the first occurrence's
            ' name wins and the Add below never meets a duplicate key. A missing code gives the
            ' key "", which is added once.
            If bBeobachterPool.Contains(ncKuerzel.Trim.ToLower) Then Continue For
            bBeobachterPool.Add(ncKuerzel.Trim.ToLower)

            _Data_Ornitho.Add(ncKuerzel.Trim.ToLower, ncBeobachter)
        Next

        ' Mapping must be built before the grid, since the grid reads BeobachterMapping to show
        ' each assignment.
        Init_ValueMapping()
        RefreshTable_ValueMapping()
    End Sub
    ''' <summary>
    ''' For each observer from the file, tries a series of lookups in order and stops at the first
    ''' hit: stored external key, saved manual assignment, exact name, then first/last name
    ''' patterns. Only hits are added to BeobachterMapping.
    ''' </summary>
    Private Sub Init_ValueMapping()
        Dim MultiBaseRecords() As DataRow
        Dim sGUID_Beobachter As String = ""
        Dim sBeobachter As String = ""
        Dim sOrt As String = ""
        Dim sValue As String
        Dim TeileSharp() As String
        Dim sVorname As String = ""
        Dim sNachname As String = ""

        ' The mapping is rebuilt from scratch for each file, so assignments for codes not in the
        ' current file are dropped from memory but stay in the registry.
        BeobachterMapping.Clear()

        For Each Element In _Data_Ornitho
            ' All result variables are reset per element so a hit from the previous observer
            ' cannot carry over.
            sGUID_Beobachter = ""
            sBeobachter = ""
            sOrt = ""

            sVorname = ""
            sNachname = ""

            ' Zuordnung über das GUID_Beobachter anhand einer einmal festgelegten Zuordnung und Speicherung.
            sValue = "ornitho." & Element.Key.Replace("'", "''")
            ' Single quotes in the code are doubled because the value is embedded in a
            ' DataTable.Select filter string.
            MultiBaseRecords = DataTable_Beobachter.Select("ExternalKey='" & sValue & "'")
            If MultiBaseRecords.Count > 0 Then
                sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
            End If
            ' A saved manual assignment is checked after the external key and overrides it when
            ' its GUID still exists in the table; a stale GUID leaves the external-key result in
            ' place.
            sValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiImportOrnitho_Mapping", Element.Key, "")
            If IsGUID(sValue) Then
                MultiBaseRecords = DataTable_Beobachter.Select("GUID_Beobachter='" & clsGlobalFunctions.FormatGUID_DataTable(sValue, _App.Database.DBMS) & "'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If

            ' Zuordnung über den Beobachternamen.
            ' Beobachtername über MultiBaseCS findet sich im Wert der Zuordnung aus dem XML-Dokument wieder.
            If sGUID_Beobachter.Trim = "" Then
                sValue = Element.Value.Replace("'", "''")
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter='" & sValue & "'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            ' Name parts are derived only when the trimmed name splits on single spaces into
            ' exactly two parts. For "Ab Cd", first name is "Ab" and last name "Cd"; a one-word
            ' name or "Ab Cd Ef" yields no parts, so all pattern lookups below are skipped.
            If sGUID_Beobachter.Trim = "" Then
                ' The quote escaping is applied before splitting, so both name parts are already
                ' safe to embed in the filters below.
                sValue = Element.Value.Trim.Replace("'", "''")

                If sValue.Contains(" ") Then
                    TeileSharp = sValue.Split(" "c)
                    If TeileSharp.Count = 2 Then
                        sVorname = TeileSharp(0)
                        sNachname = TeileSharp(1)
                    End If
                End If
            End If
            ' Pattern lookups run in fixed order and each runs only while nothing is found. For
            ' "Ab Cd" they try first name "Ab" with last name containing "Cd", then first name
            ' starting with "A " or "A.", then Beobachter containing "Cd, Ab", "Cd,Ab", "Ab Cd",
            ' "A Cd", "A. Cd", "Cd, A.", "Cd,A.", "Cd, A " and "Cd,A ", and finally ending in "Cd,
            ' A" or "Cd,A".
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Vorname='" & sVorname & "' AND Nachname LIKE '%" & sNachname & "%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                ' Substring(0, 1) is safe here because the guard above requires a non-blank first
                ' name.
                MultiBaseRecords = DataTable_Beobachter.Select("Vorname LIKE '" & sVorname.Substring(0, 1) & " %' AND Nachname LIKE '%" & sNachname & "%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Vorname LIKE '" & sVorname.Substring(0, 1) & ".%' AND Nachname LIKE '%" & sNachname & "%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sNachname & ", " & sVorname & "%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sNachname & "," & sVorname & "%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sVorname & " " & sNachname & "%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sVorname.Substring(0, 1) & " " & sNachname & "%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sVorname.Substring(0, 1) & ". " & sNachname & "%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sNachname & ", " & sVorname.Substring(0, 1) & ".%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sNachname & "," & sVorname.Substring(0, 1) & ".%'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sNachname & ", " & sVorname.Substring(0, 1) & " %'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sNachname & "," & sVorname.Substring(0, 1) & " %'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sNachname & ", " & sVorname.Substring(0, 1) & "'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If
            If sGUID_Beobachter.Trim = "" AndAlso sNachname.Trim <> "" AndAlso sVorname.Trim <> "" Then
                MultiBaseRecords = DataTable_Beobachter.Select("Beobachter LIKE '%" & sNachname & "," & sVorname.Substring(0, 1) & "'")
                If MultiBaseRecords.Count > 0 Then
                    sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
                    sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
                    sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
                End If
            End If

            ' Only resolved observers get an entry; the key is the lower-cased code, the same key
            ' the grid rows and registry assignments use.
            If sGUID_Beobachter.Trim <> "" Then
                Dim Mapping As New BaseClasses.clsREST_Ornitho.udtMappingData
                Mapping.GUID_Beobachter = sGUID_Beobachter
                Mapping.Beobachter = sBeobachter
                Mapping.Ort = sOrt

                BeobachterMapping.Add(Element.Key, Mapping)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the grid's data table from _Data_Ornitho and the current mapping; called after
    ''' every change to either, so the grid always mirrors them.
    ''' </summary>
    Private Sub RefreshTable_ValueMapping()
        Dim Row As DataRow
        Dim sGUID_Beobachter As String = ""
        Dim sBeobachter As String = ""
        Dim sOrt As String = ""

        ' The previous table is disposed before a new one is built, since SetDataSource below
        ' binds the replacement.
        _DataTable_ValueMapping?.Dispose()
        _DataTable_ValueMapping = Nothing

        _DataTable_ValueMapping = New DataTable
        _DataTable_ValueMapping.Columns.Add("Key", Type.GetType("System.String"))
        _DataTable_ValueMapping.Columns.Add("Caption", Type.GetType("System.String"))
        _DataTable_ValueMapping.Columns.Add("Beobachter", Type.GetType("System.String"))

        For Each Element In _Data_Ornitho
            sGUID_Beobachter = ""
            ' Unmapped observers are labelled as to be created during import.
            sBeobachter = "- Beobachter neu anlegen -"
            sOrt = ""

            If BeobachterMapping.ContainsKey(Element.Key) Then
                sGUID_Beobachter = BeobachterMapping(Element.Key).GUID_Beobachter
                sBeobachter = BeobachterMapping(Element.Key).Beobachter
                sOrt = BeobachterMapping(Element.Key).Ort
            End If

            ' The place is appended in parentheses only when both name and place are non-blank, so
            ' two observers with the same name can be told apart.
            If sBeobachter.Trim <> "" AndAlso sOrt.Trim <> "" Then sBeobachter = sBeobachter.Trim & " (" & sOrt.Trim & ")"

            Row = _DataTable_ValueMapping.NewRow
            With Row
                ' The hidden Key column lets the event handlers map a selected row back to its
                ' code.
                .Item("Key") = Element.Key
                .Item("Caption") = Element.Value
                .Item("Beobachter") = sBeobachter
            End With
            _DataTable_ValueMapping.Rows.Add(Row)
        Next

        With DataGrid_ValueMapping
            ' BeginUpdate and EndUpdate bracket the rebinding, column settings and sort so the
            ' grid redraws once.
            .BeginUpdate()
            .SetDataSource(_DataTable_ValueMapping, False, False)

            .SpalteSichtbar("Key") = False
            .SpalteUeberschrift("Caption") = "Quelldatei"
            .SpalteUeberschrift("Beobachter") = "MultiBaseCS"

            .SpalteFuellgewicht("Caption") = 50
            .SpalteFuellgewicht("Beobachter") = 50

            .SortierungAufheben()
            ' Rows are sorted by the file's observer name.
            .SortierenNach("Caption", False, False)

            .EndUpdate(True)
        End With
    End Sub
    ''' <summary>
    ''' Prepares the observer combo and selects sValue. The combo's list is rebuilt only when it has
    ''' no table yet or the shared observer dataset reports an update since the Ticks stored on the
    ''' control; otherwise only its values are cleared.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim KursorCombo As Cursor

        Dim Pool As New List(Of String)

        If Control Is txtBeobachter Then
            ' A blank value is replaced by the formatted empty GUID, which BeforeNext treats as
            ' "no observer".
            If sValue.Trim = "" Then
                Dim g As Guid = Guid.Empty
                sValue = clsGlobalFunctions.FormatGUID_Std(g.ToString)
            End If

            If txtBeobachter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtBeobachter.Ticks) Then
                Pool.Clear()
                Pool.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With txtBeobachter
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, , , , , ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), Pool)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If


            ' The requested value is added to the list if missing; if it still is not there
            ' afterwards, the empty GUID is selected instead.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If


            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                Dim g As Guid = Guid.Empty
                sValue = clsGlobalFunctions.FormatGUID_Std(g.ToString)
            End If

            ' The original cursor is restored in Finally even if refreshing or setting the value
            ' throws.
            KursorCombo = txtBeobachter.Cursor
            Try
                txtBeobachter.Cursor = Cursors.WaitCursor

                If txtBeobachter.MustRefresh Then txtBeobachter.Refresh()
                txtBeobachter.Value = sValue
                ' Storing the dataset's Ticks lets the next call detect whether the shared
                ' observer list has changed since.
                txtBeobachter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            Finally
                txtBeobachter.Cursor = KursorCombo
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Keeps the two date boxes consistent: the end date can be at most today, the start date at
    ''' most the end date (or today), and the end date at least the start date. A box without a
    ''' valid date leaves the other's bound open or at today.
    ''' </summary>
    Private Sub DatumsgrenzenNachfuehren()
        txtDatumStart.DatumMinimum = Nothing
        txtDatumEnde.DatumMaximum = Today

        If IsDate(txtDatumEnde.Value) Then
            txtDatumStart.DatumMaximum = CDate(txtDatumEnde.Value)
        Else
            txtDatumStart.DatumMaximum = Today
        End If
        If IsDate(txtDatumStart.Value) Then
            txtDatumEnde.DatumMinimum = CDate(txtDatumStart.Value)
        Else
            txtDatumEnde.DatumMinimum = Nothing
        End If
    End Sub
#End Region

#Region "Ereignismethoden der Steuerelemente"
    ''' <summary>
    ''' Dispatches the group header buttons by the identifier given when they were created in
    ''' InitForm.
    ''' </summary>
    Private Sub grpBeobachterXML_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpBeobachterXML.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopfSetBeobachter : BeobachterZuordnen()
            Case cKnopfClearBeobachter : BeobachterZuordnungEntfernen()
        End Select
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the observer and option settings only when the wizard finishes; login data, dates and
    ''' file name are saved earlier, as each page is left.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Beobachter", GUID_Beobachter)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", CStr(IIf(ChangedBeobachtungen, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplittDetails", CStr(IIf(SplittDetails, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportGemeindeZuOrtsbezeichnung", CStr(IIf(ImportGemeindeZuOrtsbezeichnung, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportKreisZuRegion", CStr(IIf(ImportKreisZuRegion, "1", "0")))
    End Sub

    ''' <summary>
    ''' Validates the page being left; setting e.Cancel keeps the wizard on that page. Each branch
    ''' exits on its first failure so only one message is shown.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        Dim REST_Ornitho As clsREST_Ornitho
        Dim bMessage As String = ""
        Dim ncPageName As String = WizardControl.SelectedPage.Name

        Select Case ncPageName
            Case Page_Beobachter_Webservice.Name
                ' The combo defaults to the empty GUID, so this catches both a never chosen and a
                ' cleared observer.
                If GUID_Empty(NZ(txtBeobachter.Value, "")) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Beobachter angegeben", "Bitte geben Sie einen Beobachter für den Import an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)
                    e.Cancel = True
                End If

            Case Page_XMLFile.Name
                If txtFileName.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine XML-Datei angegeben", "Bitte geben Sie eine XML-Datei aus dem Portal ornitho.de an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If
                ' Both the blank and the missing file case show the same message.
                If Not File.Exists(txtFileName.Value.Trim) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine XML-Datei angegeben", "Bitte geben Sie eine XML-Datei aus dem Portal ornitho.de an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If

                ' Only an XmlException is caught here; the file's observers and the mapping are
                ' built at this point, so the mapping page always shows the current file.
                Try
                    CheckXMLFile()
                Catch ex As XmlException
                    clsTaskDialog.ZeigeMeldung(Nothing, "XML-Datei nicht lesbar", "Die angegebene Datei kann nicht gelesen werden. Bitte geben Sie eine XML-Datei aus dem Portal ornitho.de an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End Try

                ' The file name is remembered only after it was read successfully.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFile", FileName)

            Case Page_Importdatum.Name
                ' At least one date is required; the other falls back to the lower bound or today
                ' through the properties.
                If Not IsDate(txtDatumStart.Value) AndAlso Not IsDate(txtDatumEnde.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Zeitraum angegeben", "Bitte geben Sie ein Startdatum oder ein Enddatum für den Import an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If
                ' An order check is made only when a real start date was entered. With a start one
                ' day after the end date the step is cancelled; with no start date StartDatum
                ' equals the lower bound and the check is skipped.
                If StartDatum > EndDatum AndAlso cDatumUntergrenze <> StartDatum Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Startdatum nach Enddatum", "Das Startdatum liegt nach dem Enddatum.", _App.Version.AppTitle, , MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If

                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", txtDatumStart.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", txtDatumEnde.Value)

            Case Page_Zugangsdaten.Name
                If txtEMail.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse angegeben", "Bitte geben Sie Ihre E-Mail-Adresse für das Portal ornitho.de an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If
                If txtPassword.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal ornitho.de an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If

                ' The login data is checked against the service before the wizard moves on; a
                ' result of -1 blocks the step and bMessage is shown as the dialog text.
                REST_Ornitho = New clsREST_Ornitho(_App)
                If REST_Ornitho.CheckLoginData(txtEMail.Value, Password, bMessage) = -1 Then
                    ShowTaskDialog(Me, _App.Version.AppTitle, bMessage, TaskDialogIcon.Warning, "Bitte geben Sie gültige Zugangsdaten für das Portal ornitho.de an.", , , &HD2, , TaskDialogIcon.Information)
                    e.Cancel = True
                    Exit Sub
                End If

                ' When storing is not wanted, previously stored login data is overwritten with
                ' empty values, so the next start does not refill it from this section.
                If chkStoreLoginData.Checked Then
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtEMail.Value)
                    _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
                Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                    _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
                End If
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", CStr(IIf(chkStoreLoginData.Checked, "1", "0")))
        End Select
    End Sub
    ''' <summary>
    ''' Both date boxes share this handler so each change updates the bounds of the other.
    ''' </summary>
    Private Sub txtDatum_ValueChanged(Sender As Object) Handles txtDatumStart.ValueChanged, txtDatumEnde.ValueChanged
        DatumsgrenzenNachfuehren()
    End Sub

    ''' <summary>
    ''' Configures the open dialog of the file box; the filter accepts both XML and JSON files,
    ''' matching what CheckXMLFile reads.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        Cancel = False

        DialogType = Eingabe.eDialogType.OpenFileDialog
        Title = "XML-Datei aus dem Portal ornitho.de auswählen"
        FileFilter = "Extensible Markup Language-Dateien|*.xml;*.json"
        FilterIndex = 1
    End Sub

    ''' <summary>
    ''' Opens the import help with a topic chosen by the current mode.
    ''' </summary>
    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        Select Case _Modus
            Case eImport_Ornitho_Modus.Webservice : _App.System.ShowHelp(eHelpContext.Import_Ornitho, "api")
            Case eImport_Ornitho_Modus.XMLDatei : _App.System.ShowHelp(eHelpContext.Import_Ornitho, "xml")
        End Select
    End Sub

    ''' <summary>
    ''' The Delete key removes the assignments of all selected rows, both in memory and in the
    ''' registry, then rebuilds the grid so those observers show as to be created.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_TasteGedrueckt(e As KeyEventArgs) Handles DataGrid_ValueMapping.TasteGedrueckt
        Dim sKey As String

        Select Case e.KeyCode
            Case Keys.Delete
                For Each Zeile In DataGrid_ValueMapping.AusgewaehlteZeilen
                    sKey = NZ(Zeile("Key"), "")
                    ' Grid keys are already lower-cased by CheckXMLFile, so the ToLower here
                    ' matches the dictionary keys.
                    If BeobachterMapping.ContainsKey(sKey.Trim.ToLower) Then BeobachterMapping.Remove(sKey.Trim.ToLower)

                    _App.NetObjects.Registry.Delete34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiImportOrnitho_Mapping", sKey)
                Next
                RefreshTable_ValueMapping()
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking the observer cell of a data row lets the user pick an observer for that one
    ''' row. Header clicks give a negative row index and are ignored, as are clicks in other
    ''' columns.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_ValueMapping.CellDoubleClick
        Dim MultiBaseRecords() As DataRow
        Dim Mapping As clsREST_Ornitho.udtMappingData

        Dim sKey As String
        Dim sGUID_Beobachter As String = ""
        Dim sBeobachter As String = ""
        Dim sOrt As String = ""

        If RowIndex < 0 Then Exit Sub
        If DataGrid_ValueMapping.ColumnName(ColumnIndex).Trim.ToLower <> "beobachter" Then Exit Sub

        sKey = NZ(DataGrid_ValueMapping.Wert(RowIndex, "Key"), "")

        ' ShowDialog and SelectedValue both go through the ListSearch property, which re-applies
        ' its display settings and resets filter and sort on each access.
        If ListSearch.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        sGUID_Beobachter = NZ(ListSearch.SelectedValue.ToString, "")

        ' The chosen GUID is looked up again to get the name and place for the grid caption; if no
        ' row matches, the mapping keeps an empty name and place.
        MultiBaseRecords = DataTable_Beobachter.Select("GUID_Beobachter='" & clsGlobalFunctions.FormatGUID_DataTable(sGUID_Beobachter, _App.Database.DBMS) & "'")
        If MultiBaseRecords.Count > 0 Then
            sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
            sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
            sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
        End If

        sGUID_Beobachter = clsGlobalFunctions.FormatGUID_Std(sGUID_Beobachter)
        If sGUID_Beobachter.Trim <> "" Then
            Mapping = New clsREST_Ornitho.udtMappingData
            Mapping.GUID_Beobachter = sGUID_Beobachter
            Mapping.Beobachter = sBeobachter
            Mapping.Ort = sOrt

            ' Any existing entry is replaced, and the choice is saved to the mapping registry
            ' section so Init_ValueMapping finds it for later files.
            If BeobachterMapping.ContainsKey(sKey) Then BeobachterMapping.Remove(sKey)
            BeobachterMapping.Add(sKey, Mapping)

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiImportOrnitho_Mapping", sKey, sGUID_Beobachter)
        End If

        RefreshTable_ValueMapping()
    End Sub
#End Region

#Region "Ereignismethoden der Form"
    ''' <summary>
    ''' Releases the cached dialog and tables; setting the fields to Nothing means the lazy
    ''' properties would load fresh data if used again.
    ''' </summary>
    Private Sub frmAssiImportOrnitho_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If _ListSearch IsNot Nothing Then
            _ListSearch.Dispose()
            _ListSearch = Nothing
        End If
        If _DataTable_ValueMapping IsNot Nothing Then
            _DataTable_ValueMapping.Dispose()
            _DataTable_ValueMapping = Nothing
        End If
        If _DataTable_Beobachter IsNot Nothing Then
            _DataTable_Beobachter.Dispose()
            _DataTable_Beobachter = Nothing
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Removes the stored assignment of every selected row. Because the registry entry is deleted
    ''' too, a later file check falls back to the external key and name matching, which may assign
    ''' the same observer again.
    ''' </summary>
    Private Sub BeobachterZuordnungEntfernen()
        Dim sKey As String

        For Each Zeile In DataGrid_ValueMapping.AusgewaehlteZeilen
            sKey = NZ(Zeile("Key"), "")
            If BeobachterMapping.ContainsKey(sKey.Trim.ToLower) Then BeobachterMapping.Remove(sKey.Trim.ToLower)

            _App.NetObjects.Registry.Delete34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiImportOrnitho_Mapping", sKey)
        Next
        RefreshTable_ValueMapping()
    End Sub

    ''' <summary>
    ''' Assigns one observer chosen in the search dialog to all selected rows at once and saves each
    ''' assignment to the mapping registry section.
    ''' </summary>
    Private Sub BeobachterZuordnen()
        Dim sGUID_Beobachter As String = ""
        Dim MultiBaseRecords() As DataRow
        Dim sBeobachter As String = ""
        Dim sOrt As String = ""
        Dim Mapping As clsREST_Ornitho.udtMappingData
        Dim sKey As String = ""

        ' Without a selected row the search dialog is not opened at all.
        If DataGrid_ValueMapping.AnzahlAusgewaehlt = 0 Then Exit Sub

        If ListSearch.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        sGUID_Beobachter = NZ(ListSearch.SelectedValue.ToString, "")

        MultiBaseRecords = DataTable_Beobachter.Select("GUID_Beobachter='" & clsGlobalFunctions.FormatGUID_DataTable(sGUID_Beobachter, _App.Database.DBMS) & "'")
        If MultiBaseRecords.Count > 0 Then
            sGUID_Beobachter = NZ(MultiBaseRecords(0)("GUID_Beobachter").ToString(), "")
            sBeobachter = NZ(MultiBaseRecords(0)("Beobachter"), "")
            sOrt = NZ(MultiBaseRecords(0)("Ort"), "")
        End If

        ' After formatting, a blank GUID aborts the assignment; the grid is still rebuilt so it
        ' shows the unchanged mapping.
        sGUID_Beobachter = clsGlobalFunctions.FormatGUID_Std(sGUID_Beobachter)
        If sGUID_Beobachter.Trim = "" Then
            RefreshTable_ValueMapping()
            Exit Sub
        End If

        Mapping = New clsREST_Ornitho.udtMappingData
        Mapping.GUID_Beobachter = sGUID_Beobachter
        Mapping.Beobachter = sBeobachter
        Mapping.Ort = sOrt

        ' The same mapping value is stored under every selected code, replacing any earlier entry.
        For Each Zeile In DataGrid_ValueMapping.AusgewaehlteZeilen
            sKey = NZ(Zeile("Key"), "")

            If BeobachterMapping.ContainsKey(sKey) Then BeobachterMapping.Remove(sKey)
            BeobachterMapping.Add(sKey, Mapping)

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "Assistents.frmAssiImportOrnitho_Mapping", sKey, sGUID_Beobachter)
        Next

        RefreshTable_ValueMapping()
    End Sub

    ''' <summary>
    ''' FormClosing normally releases the cached dialog already and sets it to Nothing; this covers
    ''' a form disposed without passing through FormClosing.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        If _ListSearch IsNot Nothing Then _ListSearch.Dispose()
    End Sub
End Class
End Namespace

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class ctlOptions

#Region "Benötigt ein anderes Control als Vorlage."

    Inherits DevEx.ctlOptionsseite
    ''' <summary>
    ''' Stays Nothing until the first LoadData, which is why Store and the event handlers check it.
    ''' </summary>
    Private _Options As clsOptions = Nothing
    Private _Gelesen As Boolean = False

#End Region

#Region "Eigenschaften"

    Public Overrides ReadOnly Property Titel() As String
        Get
            Return "Allgemeine Einstellungen"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol() As eIcons32
        Get
            Return eIcons32.DatabaseSettings
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel() As eHelpContext
        Get
            Return eHelpContext.Optionen_Allgemeine_Einstellungen
        End Get
    End Property

    ''' <summary>
    ''' The content is read later through LoadData, not when the application is assigned.
    ''' </summary>
    Protected Overrides ReadOnly Property LaedtBeimZuweisen() As Boolean
        Get
            ' Der Seite wird beim Zuweisen der Anwendung nicht gleich der Inhalt eingelesen, sondern später. 
            Return False
        End Get
    End Property

#End Region

#Region "Erzeugen / Zerstören"

    ''' <summary>
    ''' Konstruktor, den der Designer benötigt.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Wird vom Programm benutzt.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        Me.Application = Application
        ' In the BirdBase edition the change log option is disabled here.
        If App IsNot Nothing AndAlso App.Version.AppEdition = eAppEdition.BirdBase Then
            ' Im Angebot nicht vorhanden:
            chkLogForDaten.Enabled = False
        End If

    End Sub

#End Region

#Region "Steuern"

    ''' <summary>
    ''' Lädt die Daten für die Seite.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub LoadData()
        If App Is Nothing Then Exit Sub

        ' Leeres Options-Objekt anlegen
        If _Options Is Nothing Then
            _Options = New clsOptions(App)
        Else
            _Options.Application = App
        End If
        SetzeBedienbarkeit()

        ' Zahlen-Eingabefelder auf Ziffern beschränken.
        txtDeleteRows.AllowedChars = "0123456789"
        ' AllowedChars excludes the minus sign, but an empty or all-zero entry can still reach
        ' WertGeaendert and Pruefen.
        txtWorkerItemsSplitterCount.AllowedChars = "0123456789"

        ' FillCombos runs with Laedt set because SetDataSource and the Value assignments raise
        ' ValueChanged. Without the flag, WertGeaendert would mark the page as changed during
        ' loading. It also runs before ReadSettings, so the stored IDs can be selected in lists
        ' that are already filled.
        Laedt = True
        ' Combo-Box-Einträge mit Daten füllen
        FillCombos()
        Laedt = False

        ' Einstellungen lesen
        ReadSettings()
    End Sub

    ''' <summary>
    ''' Passt verfügbare Felder an die Nutzerberechtigung an.
    ''' </summary>
    Private Sub SetzeBedienbarkeit()
        ' These three start out editable on every call (the change log only outside BirdBase), so a
        ' reload starts from that state before the admin check restricts them.
        cboBundesland.Enabled = True
        cboBiotoptyp.IsReadOnly = False
        chkLogForDaten.Enabled = (App.Version.AppEdition <> eAppEdition.BirdBase)
        ' User groups with a numeric value of 4 or more count as admin.
        Dim IsAdmin As Boolean = (CInt(App.User.UserGroup) >= 4)
        Dim IsHome As Boolean = (App.Version.AppType = eAppType.Home)
        If Not IsAdmin Then
            ' Datenbankweite Einstellungen sind nur für Admins verfügbar:
            '   Bundesland vorgabe
            cboBundesland.Enabled = False
            '   Biotoptypenliste Vorgabe
            cboBiotoptyp.IsReadOnly = True
            '   Tabellenlog
            chkLogForDaten.Enabled = False
        End If

        ' Der Infotext weist darauf hin, dass die Option(en) nur für Admins zur Verfügung stehen.
        itemHinweisAenderung.Visibility = ZeigeWenn(Not IsAdmin)
        ' In the Home edition the hint is shown to every user. Otherwise it is shown only to
        ' non-admins.
        If IsHome Then
            ' Die Information steht jetzt besonders für die Home-Edition.
            lblHinweisWeitere.Text = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
            itemHinweisWeitere.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            ' Die Information weist darauf hin, dass Teile dieser Optionen nur für Admins zur Verfügung stehen.
            lblHinweisWeitere.Text = "Einige Optionen sind nur unter dem Admin-Login verfügbar."
            itemHinweisWeitere.Visibility = ZeigeWenn(Not IsAdmin)
        End If

    End Sub

    Private Shared Function ZeigeWenn(ByVal Bedingung As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Bedingung Then
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Function

    ''' <summary>
    ''' Liest die Einstellungen gemäß Objekt ein.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadSettings()
        Laedt = True
        chkCheckUpdate.Checked = _Options.IsCheckUpdate
        chkInfoBackup.Checked = _Options.IsInfoBackupDataBase
        chkSchreibschutz.Checked = _Options.IsOpenDataBaseWithWriteProtection
        chkLogForDaten.Checked = _Options.IsLogForDaten

        ' Datenbank:
        ' Bundesland: Standard der Datenbank
        cboBundesland.Bundesland = _Options.Bundesland
        ' Biotop-Liste: Standard der Datenbank
        cboBiotoptyp.Value = CStr(_Options.ID_Biotop)
        ' Artenfilter - zugelassene Artentypen
        cboArtenTypMin.Value = CStr(_Options.Min_ID_Artentyp)
        cboArtenTypMax.Value = CStr(_Options.Max_ID_Artentyp)

        ' Synonyme zulassen.
        chkIsShowTaxaSynonyme.Checked = _Options.IsShowTaxaSynonyme
        ' Ungültige Taxa zulassen.
        chkIsShowTaxaUngueltig.Checked = _Options.IsShowTaxaUngueltig
        ' Löschgeschwindigkeit
        txtDeleteRows.Value = CStr(_Options.Delete_Rows)


        ' Hintergrundbearbeitung
        txtWorkerItemsSplitterCount.Value = CStr(_Options.WorkerItem_SplitterRows)


        ' Liste formatieren
        chkIsUseListItemStyles.Checked = _Options.IsUseListItemStyles
        ' Nur Bundeslandarten
        chkIsShowOnlyBundeslandArten.Checked = _Options.IsOnlyBundeslandArten
        chkIsAlertBundeslandArten.Checked = _Options.IsAlertBundeslandArten

        ' Anzeige Artenauswahl
        cboAnzeigeArtenauswahl.Value = CStr(CInt(_Options.ArtDisplayModus))

        Laedt = False
        ' Pruefen is enabled only from here on.
        _Gelesen = True
    End Sub

    ''' <summary>
    ''' Speichert die Einstellungen, wenn eine Änderung stattgefunden hat.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Store()
        If _Options Is Nothing Then Exit Sub

        ' Nothing is written unless a handler called MerkeAenderung. VergissAenderung resets the
        ' flag, so a second Store without new edits writes nothing.
        If HasChanged Then
            ' Speichert den Status.
            _Options.Store()
            VergissAenderung()
        End If
    End Sub

#End Region

#Region "Füllt ComboBoxen"

    Private Sub FillCombos()
        If App Is Nothing Then Exit Sub

        ' Biotoptypenlisten
        FuelleBiotoptypen()
        ' Artenfilter - min / max Artentyp
        FuelleErfassungstiefe(cboArtenTypMin, _Options.Min_ID_Artentyp, 120)
        FuelleErfassungstiefe(cboArtenTypMax, _Options.Max_ID_Artentyp, 140)
        ' Artenfilter - Anzeigeform
        FuelleAnzeigeArtenauswahl()

    End Sub

    Private Sub FuelleBiotoptypen()
        Dim Typen As DataTable = App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen, True, 0, eAddInType.Unbekannt, "", "")
        ' A table with one row is treated like an empty one. The placeholder item then carries
        ' value 0.
        If Not Typen Is Nothing AndAlso Typen.Rows.Count > 1 Then
            ' Einträge laden.
            cboBiotoptyp.SetDataSource(Typen, App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen), App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen))
            cboBiotoptyp.Value = CStr(_Options.ID_Biotop)
        Else
            ' Nur bei leerem Import/Export-Addin
            cboBiotoptyp.Clear()
            cboBiotoptyp.AddItem(0, "- Bitte importieren Sie das aktuelle Referenzlisten-Update. -")
            cboBiotoptyp.Value = CStr(0)
        End If
    End Sub

    ''' <summary>
    ''' Füllt eine ListBox mit allen möglichen Erfassungstiefen.
    ''' </summary>
    ''' <param name="Auswahl"></param>
    ''' <param name="Wert"></param>
    ''' <param name="Vorgabe"></param>
    ''' <remarks></remarks>
    Private Sub FuelleErfassungstiefe(ByVal Auswahl As EingabeComboListBox, ByVal Wert As Integer, ByVal Vorgabe As Integer)
        ' Both lists only offer Artentyp IDs of 50 and above. An option value below that has no
        ' matching item.
        Dim DtErf As DataTable = App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp, False, 0, eAddInType.Unbekannt, "ID_Artentyp >= 50", "")
        If Not DtErf Is Nothing Then
            ' Erfassungstiefen laden.
            Auswahl.SetDataSource(DtErf, App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp), App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp))
        End If

        ' Wert is the option value at fill time. Vorgabe (120 for min, 140 for max) applies only
        ' when no options object exists.
        If Not _Options Is Nothing Then
            Auswahl.Value = CStr(Wert)
        Else
            Auswahl.Value = CStr(Vorgabe)
        End If
    End Sub

    ''' <summary>
    ''' Füllt die Liste für die Artenanzeige mit Einträgen und legt einen Vorgabewert fest.
    ''' </summary>
    Private Sub FuelleAnzeigeArtenauswahl()
        cboAnzeigeArtenauswahl.Clear()
        ' These defaults hold only until ReadSettings sets the value from ArtDisplayModus.
        ' BirdBase offers two modes, the other editions five.
        If App.Version.AppEdition = eAppEdition.BirdBase Then
            ' Deutsch, wiss. Name
            FuegeAnzeigeform(eArtDisplayModus.Art_German)
            FuegeAnzeigeform(eArtDisplayModus.Art_BirdBase)
            cboAnzeigeArtenauswahl.Value = CStr(7)
        Else
            FuegeAnzeigeform(eArtDisplayModus.Art_Deutsch)
            FuegeAnzeigeform(eArtDisplayModus.Art_Wissenschaftlich)
            FuegeAnzeigeform(eArtDisplayModus.Art_Wissenschaftlich_Autor)
            FuegeAnzeigeform(eArtDisplayModus.Art_Subgenus)
            FuegeAnzeigeform(eArtDisplayModus.Art_Subgenus_Autor)
            cboAnzeigeArtenauswahl.Value = CStr(2)
        End If
    End Sub

    Private Sub FuegeAnzeigeform(ByVal Modus As eArtDisplayModus)
        ' The item value is the enum's integer, which ReadSettings writes as CStr(CInt(...)) and
        ' WertGeaendert converts back with CType.
        cboAnzeigeArtenauswahl.AddItem(CInt(Modus), clsEnums.GetEnumDescription(Modus))
    End Sub

    ''' <summary>
    ''' Liefert Suchbegriffe, mit denen die Seite zu finden ist.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Function Synonyme() As Generic.Dictionary(Of String, String)
        ' Keys are control names. Dictionary.Add throws if the base list already contains one of
        ' them.
        Dim Liste As Generic.Dictionary(Of String, String) = MyBase.Synonyme
        ' Selbstdefinierte Suchbegriffe
        ' Startoptionen
        Liste.Add("chkCheckUpdate", "Aktualisierung Version neue Fassung pruefen")
        Liste.Add("chkInfoBackup", "Sicherung Backup Erinnerung Datensicherung")
        Liste.Add("chkSchreibschutz", "nur lesen readonly Schreibschutz")
        Liste.Add("chkLogForDaten", "Protokoll Historie Aenderungsverfolgung Audit")
        ' Weitere Programmoptionen
        Liste.Add("cboBundesland", "Land Region Vorgabe Datenbank")
        Liste.Add("cboBiotoptyp", "Biotop Lebensraum Liste Vorgabe")
        Liste.Add("txtDeleteRows", "Loeschen Stapel Batch Datensaetze Geschwindigkeit")
        Liste.Add("txtWorkerItemsSplitterCount", "Hintergrund Arbeitspaket Worker Stapel")
        ' Optionen für die Artenauswahl
        Liste.Add("cboAnzeigeArtenauswahl", "Artname wissenschaftlich deutsch Autor Subgenus")
        Liste.Add("cboArtenTypMin", "Erfassungstiefe Taxonomie Rang Gattung Art")
        Liste.Add("cboArtenTypMax", "Erfassungstiefe Taxonomie Rang Gattung Art")
        Liste.Add("chkIsShowTaxaSynonyme", "Synonym Schreibweise Artenauswahl")
        Liste.Add("chkIsShowTaxaUngueltig", "ungueltig veraltet Taxon Artenauswahl")
        Return Liste
    End Function

#End Region

#Region "Ereignisse behandeln"

    Private Sub ControlChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCheckUpdate.CheckedChanged, chkInfoBackup.CheckedChanged, chkSchreibschutz.CheckedChanged, chkLogForDaten.CheckedChanged, chkIsUseListItemStyles.CheckedChanged, chkIsShowOnlyBundeslandArten.CheckedChanged, chkIsAlertBundeslandArten.CheckedChanged,
        chkIsShowTaxaUngueltig.CheckedChanged, chkIsShowTaxaSynonyme.CheckedChanged
        ' ReadSettings and FillCombos set Laedt while they assign the editors, so those
        ' assignments do not mark the page as changed. Any single change then copies all nine
        ' check boxes into _Options, not just the sender.
        If Laedt OrElse _Options Is Nothing Then Exit Sub

        MerkeAenderung()

        ' Werte aktualisieren.
        _Options.IsCheckUpdate = chkCheckUpdate.Checked
        _Options.IsInfoBackupDataBase = chkInfoBackup.Checked
        _Options.IsOpenDataBaseWithWriteProtection = chkSchreibschutz.Checked

        _Options.IsLogForDaten = chkLogForDaten.Checked

        _Options.IsShowTaxaSynonyme = chkIsShowTaxaSynonyme.Checked
        _Options.IsShowTaxaUngueltig = chkIsShowTaxaUngueltig.Checked

        _Options.IsUseListItemStyles = chkIsUseListItemStyles.Checked
        _Options.IsOnlyBundeslandArten = chkIsShowOnlyBundeslandArten.Checked
        _Options.IsAlertBundeslandArten = chkIsAlertBundeslandArten.Checked
    End Sub

    ''' <summary>
    ''' Übernimmt das gewählte Bundesland.
    ''' </summary>
    Private Sub cboBundesland_BundeslandChanged() Handles cboBundesland.BundeslandChanged
        If Laedt OrElse _Options Is Nothing Then Exit Sub

        MerkeAenderung()

        ' Bundesland übernehmen
        _Options.Bundesland = cboBundesland.Bundesland
    End Sub

    Private Sub WertGeaendert(ByVal Sender As Object) Handles cboBiotoptyp.ValueChanged, txtWorkerItemsSplitterCount.ValueChanged, txtDeleteRows.ValueChanged,
        cboArtenTypMin.ValueChanged, cboArtenTypMax.ValueChanged, cboAnzeigeArtenauswahl.ValueChanged
        If Laedt OrElse _Options Is Nothing Then Exit Sub

        MerkeAenderung()
        Dim i As Integer

        ' A non-numeric, empty or zero entry still calls MerkeAenderung but leaves the previous
        ' value in _Options. Pruefen then reports the field as invalid.
        If Sender Is txtWorkerItemsSplitterCount Then
            ' Maximale Anzahl an Datensätzen pro Worker-Item
            If Integer.TryParse(txtWorkerItemsSplitterCount.Value, i) AndAlso i > 0 Then _Options.WorkerItem_SplitterRows = i
        ElseIf Sender Is txtDeleteRows Then
            ' Geschwindigkeit der Löschung
            If Integer.TryParse(txtDeleteRows.Value, i) AndAlso i > 0 Then _Options.Delete_Rows = i
        ElseIf Sender Is cboBiotoptyp Then
            ' Biotoptypenliste
            If Integer.TryParse(CStr(clsGlobalFunctions.NZ(cboBiotoptyp.Value, "")), i) Then _Options.ID_Biotop = i
        ElseIf Sender Is cboArtenTypMin Then
            ' min. Erfassungstiefe
            If Integer.TryParse(CStr(clsGlobalFunctions.NZ(cboArtenTypMin.Value, "")), i) Then _Options.Min_ID_Artentyp = i
        ElseIf Sender Is cboArtenTypMax Then
            ' max. Erfassungstiefe
            If Integer.TryParse(CStr(clsGlobalFunctions.NZ(cboArtenTypMax.Value, "")), i) Then _Options.Max_ID_Artentyp = i
        ElseIf Sender Is cboAnzeigeArtenauswahl Then
            ' Anzeigemodus Artenauswahl - deutsch, wiss. Name, Autoren
            If Integer.TryParse(CStr(clsGlobalFunctions.NZ(cboAnzeigeArtenauswahl.Value, "")), i) Then _Options.ArtDisplayModus = CType(i, eArtDisplayModus)
        End If
    End Sub

#End Region

#Region "Prüft die Eingabe"

    ''' <summary>
    ''' Pruefen returns an empty string until ReadSettings has run once. Otherwise it checks fields
    ''' that hold no values yet. Only the first failing field is returned through Feld.
    ''' </summary>
    Public Overrides Function Pruefen(ByRef Feld As Control) As String
        ' Erst prüfen, wenn schon geladen wurde.
        If Not _Gelesen Then Return ""

        Dim Wert As Integer

        If Not Integer.TryParse(txtDeleteRows.Value.Trim, Wert) OrElse Wert < 1 Then
            Feld = txtDeleteRows
            Return "Bitte geben Sie die Anzahl zu löschender Datensätze pro Batch als ganze Zahl über 0 an."

        ElseIf Not Integer.TryParse(txtWorkerItemsSplitterCount.Value.Trim, Wert) OrElse Wert < 1 Then
            Feld = txtWorkerItemsSplitterCount
            Return "Bitte geben Sie die Anzahl der Datensätze je Worker-Item als ganze Zahl über 0 an."

        Else
            Return ""
        End If
    End Function

#End Region

End Class
End Namespace

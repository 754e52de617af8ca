' Shows and edits the literature citations mapped to one subject: a species (clsArt), an
' observation (clsBeobachtung) or a ring number (clsBatBaseBeobachtungen). Each subject setter
' clears the other two contexts. RefreshGrid then takes the first non-empty one in the order
' species, observation, ring number. It loads that subject's mapping dataset into the grid, fills
' the info bar and shows or hides the add and delete buttons. The constructor creates three header
' buttons whose clicks go through one dispatcher to add (via a search list), remove (after
' confirmation) or export to Excel. Application must be assigned before the subject and before the
' form is shown, because images, grid settings and data loading depend on it. OK stores the
' mappings only for a species or an observation.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
    Public Class frmEditLiteraturMapping

#Region "Declarationen"

#Region "Konstanten"

        ''' <summary>
        ''' Registry key shared by the grid layout, the saved form size and position, and the last
        ''' Excel export path.
        ''' </summary>
        Private Const cRegistryName As String = "Forms.frmEditLiteraturMapping"

#End Region

#Region "Variablen"

        ''' <summary>
        ''' Subject context fields. Each public subject setter resets the others to Nothing, "" or
        ''' 0, so RefreshGrid's species &gt; observation &gt; ring number precedence sees a single
        ''' context.
        ''' </summary>
        Private _ID_Art As Integer = 0
        Private _Art As clsArt = Nothing
        Private _GUID_Daten As String = ""
        Private _Beobachtung As clsBeobachtung = Nothing
        Private _Ringnummer As String = ""
        Private _BatBaseBeringungen As clsBatBaseBeobachtungen = Nothing
        Private _App As clsApplication

        ''' <summary>
        ''' Set by InitControl so that grid settings and button images are applied only once, even
        ''' if Application is assigned repeatedly.
        ''' </summary>
        Private _IsInit As Boolean = False

        ''' <summary>
        ''' Defaults to editable; RefreshButtons turns it into add/delete enablement and OK button
        ''' visibility.
        ''' </summary>
        Private _CanEdit As Boolean = True
        ''' <summary>
        ''' Created once in Kopfschaltflaechen_Init; RefreshButtons uses a Nothing check on the add
        ''' button to detect that they do not exist yet.
        ''' </summary>
        Private _cmdAddLiteratur As GroupBoxButton = Nothing
        Private _cmdDeleteLiteratur As GroupBoxButton = Nothing
        Private _cmdExportExcel As GroupBoxButton = Nothing

#End Region

#End Region

#Region "Propertys"

        ''' <summary>
        ''' The setter applies the new state to the buttons immediately; the add and remove routines
        ''' also check it, so read-only mode holds even if a button stays reachable.
        ''' </summary>
        Public Property CanEdit() As Boolean
            Get
                Return _CanEdit
            End Get
            Set(ByVal Value As Boolean)
                _CanEdit = Value
                RefreshButtons()
            End Set
        End Property

        ''' <summary>
        ''' Assigning Nothing is ignored, so an existing application object is never cleared. A real
        ''' value runs InitControl, which relies on the header buttons already created by the
        ''' constructor.
        ''' </summary>
        Public Property Application() As clsApplication
            Get
                Return _App
            End Get
            Set(ByVal Value As clsApplication)
                If Value Is Nothing Then Exit Property
                _App = Value
                InitControl()
            End Set
        End Property

        ''' <summary>
        ''' The number is always stored, but the ring data is loaded and the other contexts cleared
        ''' only when Application is already set. Otherwise an earlier species or observation would
        ''' still win in RefreshGrid.
        ''' </summary>
        Public Property Ringnummer() As String
            Get
                Return _Ringnummer
            End Get
            Set(ByVal Value As String)
                _Ringnummer = Value
                If _App Is Nothing Then Exit Property
                _BatBaseBeringungen = New clsBatBaseBeobachtungen(_App, _Ringnummer)
                _Art = Nothing
                _Beobachtung = Nothing
                _GUID_Daten = ""
                _ID_Art = 0
            End Set
        End Property

        ''' <summary>
        ''' Takes the ring number from the passed object, so a Nothing value cannot be assigned
        ''' here. Species and observation contexts are cleared.
        ''' </summary>
        Public Property BatBaseBeringungen() As clsBatBaseBeobachtungen
            Get
                Return _BatBaseBeringungen
            End Get
            Set(ByVal value As clsBatBaseBeobachtungen)
                _BatBaseBeringungen = value
                _Ringnummer = _BatBaseBeringungen.Ringnummer
                _Art = Nothing
                _Beobachtung = Nothing
                _GUID_Daten = ""
                _ID_Art = 0
            End Set
        End Property

        ''' <summary>
        ''' Like Ringnummer, the species is loaded by id, and the competing contexts cleared, only
        ''' when Application is already set.
        ''' </summary>
        Public Property ID_Art() As Integer
            Get
                Return _ID_Art
            End Get
            Set(ByVal Value As Integer)
                _ID_Art = Value
                If _App Is Nothing Then Exit Property
                _Art = New clsArt(_App, _ID_Art)
                _Beobachtung = Nothing
                _GUID_Daten = ""
                _Ringnummer = ""
                _BatBaseBeringungen = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Derives the id from the passed object and clears the observation and ring number
        ''' contexts.
        ''' </summary>
        Public Property Art() As clsArt
            Get
                Return _Art
            End Get
            Set(ByVal Value As clsArt)
                _Art = Value
                _ID_Art = _Art.ID_Art
                _Beobachtung = Nothing
                _GUID_Daten = ""
                _Ringnummer = ""
                _BatBaseBeringungen = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Builds the observation from _App right away, so Application should be assigned first.
        ''' Species and ring number contexts are cleared.
        ''' </summary>
        Public Property GUID_Daten() As String
            Get
                Return _GUID_Daten
            End Get
            Set(ByVal Value As String)
                _GUID_Daten = Value
                _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
                _Art = Nothing
                _ID_Art = 0
                _Ringnummer = ""
                _BatBaseBeringungen = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The getter creates an observation from the current GUID when none is held, so reading it
        ''' never yields Nothing. The setter derives the GUID from the passed object.
        ''' </summary>
        Public Property Beobachtung() As clsBeobachtung
            Get
                If _Beobachtung Is Nothing Then _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
                Return _Beobachtung
            End Get
            Set(ByVal Value As clsBeobachtung)
                _Beobachtung = Value
                _GUID_Daten = _Beobachtung.GUID_Daten
                _Art = Nothing
                _ID_Art = 0
                _Ringnummer = ""
                _BatBaseBeringungen = Nothing
            End Set
        End Property

#End Region

#Region "Konstruktors"

        ''' <summary>
        ''' Header buttons are created before anything else can touch them. Add and delete stay
        ''' hidden until RefreshGrid shows them for a species or observation; export remains
        ''' visible.
        ''' </summary>
        Public Sub New()
            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            Kopfschaltflaechen_Init()

            _cmdAddLiteratur.Visible = False
            _cmdDeleteLiteratur.Visible = False

        End Sub

#End Region

#Region "Methoden/Funktionen"

        ''' <summary>
        ''' The guard makes this idempotent, so buttons and the click handler are added only once
        ''' and a click cannot be dispatched twice.
        ''' </summary>
        Private Sub Kopfschaltflaechen_Init()

            If Not _cmdAddLiteratur Is Nothing Then Exit Sub

            _cmdAddLiteratur = NeuerKopfknopf("Literaturquelle hinzufügen")
            _cmdDeleteLiteratur = NeuerKopfknopf("Ausgewählte Literatureinträge entfernen")
            _cmdExportExcel = NeuerKopfknopf("Literaturliste als Excel-Datei speichern")

            Root.CustomHeaderButtons.Add(_cmdAddLiteratur)
            Root.CustomHeaderButtons.Add(_cmdDeleteLiteratur)
            Root.CustomHeaderButtons.Add(_cmdExportExcel)

            AddHandler Root.CustomButtonClick, AddressOf Kopfschaltflaeche_Click

        End Sub

        ''' <summary>
        ''' Only the image is displayed because UseCaption is False; the hint text reaches the user
        ''' through the tooltip. Images are set later in InitControl because they need the
        ''' application's resources.
        ''' </summary>
        Private Function NeuerKopfknopf(Hinweis As String) As GroupBoxButton

            Dim Button As New GroupBoxButton

            With Button
                .Caption = Hinweis
                .ToolTip = Hinweis
                .UseCaption = False
                .UseImage = True
                .Visible = True
            End With

            Return Button

        End Function

        ''' <summary>
        ''' Does nothing before the header buttons exist. Export is left untouched, so read-only
        ''' users can still export. Hiding OK leaves only Cancel, so no mapping is stored in
        ''' read-only mode.
        ''' </summary>
        Private Sub RefreshButtons()

            If _cmdAddLiteratur Is Nothing Then Exit Sub

            If CanEdit Then
                _cmdAddLiteratur.Enabled = True
                _cmdDeleteLiteratur.Enabled = True
                FormFooter.OKButtonVisible = True
            Else
                _cmdAddLiteratur.Enabled = False
                _cmdDeleteLiteratur.Enabled = False
                FormFooter.OKButtonVisible = False
            End If

        End Sub

        ''' <summary>
        ''' Runs once per form. The grid is read-only because mappings change only through the
        ''' header buttons. GUID_Literatur is kept out of the visible columns, while the removal
        ''' code still reads it from the selected rows.
        ''' </summary>
        Public Sub InitControl()

            If _IsInit Then Exit Sub

            Text = "Literaturzitate zuordnen"

            With GridLiteratur
                .ExcludeColumns.Add("GUID_Literatur")
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                .IsReadOnly = True
            End With

            ' Icons come from the application's resource files, which is why they are assigned
            ' here and not in the constructor.
            _cmdExportExcel.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetMimeImage(".xlsx")
            _cmdDeleteLiteratur.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eDocumentDelete)
            _cmdAddLiteratur.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eTextReplace02)

            _IsInit = True

        End Sub

#End Region

#Region "Eventhandlers"

#Region "Allgemein"

        ''' <summary>
        ''' Loading is deferred to Shown, so every subject property set between construction and
        ''' ShowDialog is taken into account.
        ''' </summary>
        Private Sub frmEditLiteraturMapping_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

            RefreshGrid()

        End Sub

#End Region

#Region "Objekteigenschaften"

        ''' <summary>
        ''' Restores size and position under cRegistryName, falling back to a centred, normal
        ''' window. Without an application object nothing is restored.
        ''' </summary>
        Private Sub frmEditLiteraturMapping_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

            If _App Is Nothing Then Exit Sub
            _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, Width, Height, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        End Sub

        ''' <summary>
        ''' Counterpart of the Load handler: it saves the form status under the same registry name
        ''' so the next opening restores it.
        ''' </summary>
        Private Sub frmEditLiteraturMapping_Closing(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles Me.Closing

            If _App Is Nothing Then Exit Sub
            _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        End Sub

#End Region

#End Region

#Region "Allgemeine Methoden"

        ''' <summary>
        ''' If no subject is set, DS stays Nothing: the grid keeps its previous data and the caption
        ''' is unchanged. The final RefreshButtons reapplies CanEdit after the branches have changed
        ''' button visibility.
        ''' </summary>
        Private Sub RefreshGrid()

            Dim DS As DataSet = Nothing

            Cursor = Cursors.WaitCursor

            If Not _Art Is Nothing Then

                ' Datensätze laden / zeigen Literaturzitate, die einer Art zugeordnet sind
                DS = _Art.Mapping_Literatur_Dataset

                ' The header caption set in each branch is also copied to AccessibleName after the
                ' branches.
                Root.Text = "Literaturzitate zu einer Art"

                ' Layout is suspended while several texts are set, so the bar is laid out once.
                ' The first SetText argument selects one of three panels, the same indices
                ' InfoBar_Resize sizes; the second selects a line within it.
                InfoBar.SuspendLayout()
                With InfoBar
                    .Title = _Art.Art_Wissenschaftlich_Autor & " / " & _Art.Art_Deutsch
                    .SetText(0, 0, "FFH", _Art.FFH)
                    .SetText(1, 0, "Natura 2000", _Art.BNatSchG)
                    ' The red list status depends on the federal state configured in the
                    ' application's system settings.
                    .SetText(2, 0, "Rote Liste", _Art.RoteListe(_App.System.Bundesland))
                    .Refresh()
                End With
                InfoBar.ResumeLayout()

                ' Adding and removing are offered in the species context.
                _cmdAddLiteratur.Visible = True
                _cmdDeleteLiteratur.Visible = True

            ElseIf Not _Beobachtung Is Nothing Then

                ' Datensätze laden / zeigt die Literaturzitate, die einer Beobachtung zugeornet sind
                DS = _Beobachtung.Mapping_Literatur_Dataset

                Root.Text = "Literaturzitate zu einer Beobachtung"

                InfoBar.SuspendLayout()
                With InfoBar
                    .Title = _Beobachtung.Art.Art_Wissenschaftlich_Autor & " / " & _Beobachtung.Art.Art_Deutsch
                    ' Date fallback: a full date is shown as dd.MM.yyyy. Otherwise a month above 0
                    ' gives month/year, e.g. Monat 5, Jahr 2019 gives "5/2019". Otherwise a year
                    ' above 0 is shown alone. If none applies, that line is not set and keeps its
                    ' earlier text.
                    If _Beobachtung.Datum.HasValue = True Then
                        .SetText(0, 0, "Datum", _Beobachtung.Datum.Value.ToString("dd.MM.yyyy"))
                    ElseIf _Beobachtung.Monat > 0 Then
                        .SetText(0, 0, "Monat/Jahr", _Beobachtung.Monat & "/" & _Beobachtung.Jahr)
                    ElseIf _Beobachtung.Jahr > 0 Then
                        .SetText(0, 0, "Jahr ", _Beobachtung.Jahr)
                    End If
                    ' Each field is written explicitly, even when blank, so text from a previously
                    ' shown subject cannot remain. The Trim calls expect these properties to be
                    ' non-Nothing strings.
                    If _Beobachtung.Ortsbezeichnung.Trim <> "" Then
                        .SetText(0, 1, "Fundort", _Beobachtung.Ortsbezeichnung)
                    Else
                        .SetText(0, 1, "Fundort", "")
                    End If
                    If _Beobachtung.Nachweistyp.Trim <> "" Then
                        .SetText(0, 2, "Nachweistyp", _Beobachtung.Nachweistyp)
                    Else
                        .SetText(0, 2, "Nachweistyp", "")
                    End If
                    If _Beobachtung.Beobachter.Trim <> "" Then
                        .SetText(1, 0, "Beobachter", _Beobachtung.Beobachter)
                    Else
                        .SetText(1, 0, "Beobachter", "")
                    End If
                    If _Beobachtung.Region.Trim <> "" Then
                        .SetText(1, 1, "Region", _Beobachtung.Region)
                    Else
                        .SetText(1, 1, "Region", "")
                    End If
                    If _Beobachtung.Reproduktion.Trim <> "" Then
                        .SetText(1, 2, "Reproduktion", _Beobachtung.Reproduktion)
                    Else
                        .SetText(1, 2, "Reproduktion", "")
                    End If
                    If _Beobachtung.Bestimmer.Trim <> "" Then
                        .SetText(2, 0, "Bestimmer", _Beobachtung.Bestimmer)
                    Else
                        .SetText(2, 0, "Bestimmer", "")
                    End If
                    If _Beobachtung.Biotop.Trim <> "" Then
                        .SetText(2, 1, "Biotop", _Beobachtung.Biotop)
                    Else
                        .SetText(2, 1, "Biotop", "")
                    End If
                    ' The count text and unit are joined and trimmed. E.g. "12" and "" give "12 ",
                    ' shown as "12"; both empty give " ", which trims to "" and falls to the blank
                    ' branch.
                    If (_Beobachtung.AnzahlDisplayText() & " " & _Beobachtung.Einheit).Trim <> "" Then
                        .SetText(2, 2, "Anzahl", (_Beobachtung.AnzahlDisplayText() & " " & _Beobachtung.Einheit).Trim)
                    Else
                        .SetText(2, 2, "Anzahl", "")
                    End If
                    .Refresh()
                End With
                InfoBar.ResumeLayout()

                ' Adding and removing are offered in the observation context.
                _cmdAddLiteratur.Visible = True
                _cmdDeleteLiteratur.Visible = True

            ElseIf _Ringnummer.Trim <> "" Then

                'Datensätze laden / zeigt die Literaturzitate, die einer Ringnummer zugeordnet sind
                DS = _BatBaseBeringungen.Mapping_Literatur_Dataset

                Root.Text = "Literaturzitate zu einer Ringnummer"

                InfoBar.SuspendLayout()
                With InfoBar
                    .Title = "Ringnummer: " + _BatBaseBeringungen.Ringnummer
                    If _BatBaseBeringungen.Beringung_Data.Datum.HasValue = True Then
                        .SetText(0, 0, "Beringung", _BatBaseBeringungen.Beringung_Data.Datum.Value.ToString("dd.MM.yyyy"))
                    Else
                        .SetText(0, 0, "Beringung", "")
                    End If
                    .SetText(1, 0, "Beringungsort", _BatBaseBeringungen.Beringung_Data.Ortsbezeichnung)
                    ' The third panel shows how many recoveries exist for the ring number.
                    .SetText(2, 0, "Wiederfunde", _BatBaseBeringungen.Wiederfunde_Count)
                    .Refresh()
                End With
                InfoBar.ResumeLayout()

                ' Ring number mappings are display-only here: add and delete are hidden, and the
                ' OK handler has no store call for this context.
                _cmdAddLiteratur.Visible = False
                _cmdDeleteLiteratur.Visible = False

            End If

            ' AccessibleName mirrors the header caption chosen above.
            AccessibleName = Root.Text

            ' Only the first table of the mapping dataset is bound to the grid.
            If DS IsNot Nothing Then
                GridLiteratur.SetDataSource(DS.Tables(0), True, True)
            End If

            Cursor = Cursors.Default

            RefreshButtons()
        End Sub

#End Region

#Region "Eventhandlers"

#Region "Fußleiste"

#Region "Infoleiste"

        ''' <summary>
        ''' For a species the first panel gets 80 and the others 10 each, since each carries only
        ''' one value. An observation gets three equal thirds. In the ring number context the widths
        ''' stay as they are.
        ''' </summary>
        Private Sub InfoBar_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles InfoBar.Resize

            If Not _Art Is Nothing Then
                ' Infoleiste
                With InfoBar
                    .SetPanelWidth(0, 80)
                    .SetPanelWidth(1, 10)
                    .SetPanelWidth(2, 10)
                    .RefreshDesign()
                End With
            ElseIf Not _Beobachtung Is Nothing Then
                ' Infoleiste
                With InfoBar
                    .SetPanelWidth(0, 33)
                    .SetPanelWidth(1, 33)
                    .SetPanelWidth(2, 33)
                    .RefreshDesign()
                End With
            End If

        End Sub

#End Region

#Region "Schaltflächen"

        ''' <summary>
        ''' Closes with Cancel without calling any store method, so mapping changes made in this
        ''' session are not persisted by this form.
        ''' </summary>
        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

            ' Beenden ohne Speichern
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Close()

        End Sub

        ''' <summary>
        ''' Persists the mappings of the active species or observation before closing with OK. The
        ''' ring number context has nothing to store. The button is visible only while CanEdit is
        ''' true.
        ''' </summary>
        Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

            If Not _Art Is Nothing Then
                _Art.Store_Mapping_Literatur()
            ElseIf Not _Beobachtung Is Nothing Then
                _Beobachtung.StoreMappingLiteratur()
            End If
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()

        End Sub

#End Region

#End Region

#Region "Kopfschaltflächen"

        ''' <summary>
        ''' Dispatches by reference comparison against the three stored buttons; any other button,
        ''' or a missing event argument, is ignored.
        ''' </summary>
        Private Sub Kopfschaltflaeche_Click(Sender As Object, e As BaseButtonEventArgs)

            If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

            If e.Button Is _cmdAddLiteratur Then
                LiteraturHinzufuegen()
            ElseIf e.Button Is _cmdDeleteLiteratur Then
                LiteraturEntfernen()
            ElseIf e.Button Is _cmdExportExcel Then
                NachExcelSpeichern()
            End If

        End Sub

        ''' <summary>
        ''' Lets the user pick literature from the full table and maps every selected, non-blank
        ''' GUID to the active species or observation. The ring number context is skipped by the
        ''' branch. The grid is reloaded only when the dialog returns OK.
        ''' </summary>
        Private Sub LiteraturHinzufuegen()

            If Not CanEdit Then Exit Sub

            Using SearchList As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")

                With SearchList
                    ' Reads the whole literature table on every call; entries already mapped are
                    ' not filtered out here.
                    Dim Literatur As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur, " &
                                                                                                                          "Titel AS Titel, " &
                                                                                                                          "Untertitel AS Untertitel, " &
                                                                                                                          "Autor AS Autor, " &
                                                                                                                          "Jahr AS Jahr, " &
                                                                                                                          "Zeitschrift AS Zeitschrift, " &
                                                                                                                          "Verlag AS Verlag, " &
                                                                                                                          "Schlagwort AS Schlagwort, " &
                                                                                                                          "Journal AS Journal, " &
                                                                                                                          "Vermerk AS Vermerk, " &
                                                                                                                          "BandNr AS BandNr, " &
                                                                                                                          "Jahrgang AS Jahrgang, " &
                                                                                                                          "Heft AS Heft, " &
                                                                                                                          "Seiten AS Seiten " &
                                                                                                                 "FROM tblLiteratur",
                                                                                                                 _App.Database.CommandTimeOut,
                                                                                                                 False,
                                                                                                                 _App.Database.OLEDBTransaction,
                                                                                                                 True,
                                                                                                                 0)

                    ' The application's list search style is applied first, then the texts and
                    ' columns below are set on the search form.
                    _App.NetObjects.Functions.SetStyle_ListSearch(Of NORNERIO.Standard.Components.Forms.DevEx.frmListSearch)(SearchList, _App)

                    .Text = "Literaturquelle hinzufügen"
                    .HeaderTitle = ("Literaturquelle hinzufügen")
                    .Datatable = Literatur.Tables(0)
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("Titel")
                    .VisibleColumns.Add("Autor")
                    .VisibleColumns.Add("Jahr")
                    .VisibleColumns.Add("Zeitschrift")
                    .MultiSelect = True
                    ' The index column is the GUID, so SelectedValues in the loop below holds
                    ' literature GUIDs.
                    .IndexColumn = "GUID_Literatur"

                    If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                        For Each Literatur_ID In .SelectedValues
                            If Literatur_ID.ToString.Trim <> "" Then
                                If Not _Art Is Nothing Then
                                    _Art.Mapping_Literatur_Add(Literatur_ID.ToString)
                                ElseIf Not _Beobachtung Is Nothing Then
                                    _Beobachtung.Mapping_Literatur_Add(Literatur_ID.ToString)
                                End If
                            End If
                        Next

                        RefreshGrid()

                    End If
                End With
            End Using

        End Sub

        ''' <summary>
        ''' Asks for confirmation with singular wording for one selected row and plural wording for
        ''' two or more. With no selection it returns at once. Any answer other than Yes cancels the
        ''' removal.
        ''' </summary>
        Private Sub LiteraturEntfernen()

            If Not CanEdit Then Exit Sub

            Select Case GridLiteratur.AnzahlAusgewaehlt
                Case 0
                    ' Keine Auswählt/Abbrechen
                    Exit Sub
                Case 1
                    ' Wenn einer/Alle gelöscht werden soll/en, muß nachgefragt werden.

                    Dim lResult As DialogResult = clsTaskDialog.ZeigeMeldung(Nothing,
                                                                        "Literatureintrag entfernen?",
                                                                        "Möchten Sie diesen Literatureintrag wirklich entfernen?",
                                                                        _App.Version.AppTitle,
                                                                        MessageBoxButtons.YesNo,
                                                                        MessageBoxIcon.Question,
                                                                        MessageBoxDefaultButton.Button1)

                    If lResult <> DialogResult.Yes Then Exit Sub

                Case Is >= 2
                    ' Wenn einer/Alle gelöscht werden soll/en, muß nachgefragt werden.

                    Dim lResult As DialogResult = clsTaskDialog.ZeigeMeldung(Nothing,
                                                                        "Literatureinträge entfernen?",
                                                                        "Möchten Sie diese Literatureinträge wirklich entfernen?",
                                                                        _App.Version.AppTitle,
                                                                        MessageBoxButtons.YesNo,
                                                                        MessageBoxIcon.Question,
                                                                        MessageBoxDefaultButton.Button1)

                    If lResult <> DialogResult.Yes Then Exit Sub

            End Select

            Dim Literatur_ID As String
            ' Each selected row's GUID is removed from the active species or observation, skipping
            ' blank values. The grid is reloaded once after the loop, not per row.
            For Each rows In GridLiteratur.AusgewaehlteZeilen
                Literatur_ID = NZ(rows.Item("GUID_Literatur").ToString, "")
                If Literatur_ID.Trim <> "" Then
                    If Not _Art Is Nothing Then
                        _Art.Mapping_Literatur_Delete(Literatur_ID)
                    ElseIf Not _Beobachtung Is Nothing Then
                        _Beobachtung.Mapping_Literatur_Delete(Literatur_ID)
                    End If
                End If
            Next

            RefreshGrid()

        End Sub

        ''' <summary>
        ''' Exports the grid to an .xlsx file. The dialog starts in the folder of the last export.
        ''' An existing target is deleted first, so the file's existence after export is a reliable
        ''' success signal.
        ''' </summary>
        Private Sub NachExcelSpeichern()

            Dim SaveFiledialog As New SaveFileDialog
            Dim Registry As New NORNERIO.Standard.BaseClasses.clsRegistry
            Dim Pfad As String

            Using SaveFiledialog
            With SaveFiledialog
                .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx"
                .FilterIndex = 1
                ' The stored value is a full file path; only its directory is used as the starting
                ' folder.
                Pfad = Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportXLSFile", "")
                If Pfad <> "" Then
                    Dim FileInfo As New System.IO.FileInfo(Pfad)
                    Pfad = FileInfo.DirectoryName
                End If
                .InitialDirectory = Pfad
                .Title = "Daten speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "xlsx"

                ' Leaving early inside the Using block still disposes the dialog.
                If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                Pfad = .FileName
                If Pfad = "" Then Exit Sub
            End With
            End Using

            ' The path is remembered as soon as it is chosen, even if the export below fails.
            Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportXLSFile", Pfad)

            ' A failed delete is swallowed. If the old file still exists afterwards, the export is
            ' abandoned with a warning rather than risking a stale file being reported as success.
            If System.IO.File.Exists(Pfad) Then
                Try
                    System.IO.File.Delete(Pfad)
                Catch ex As System.IO.IOException
                End Try
                If System.IO.File.Exists(Pfad) Then
                    Call clsTaskDialog.ZeigeMeldung(Nothing,
                                                    "Literaturliste nicht exportiert",
                                                    "Die Literaturliste konnte nicht exportiert werden.",
                                                    _App.Version.AppTitle,
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Warning,
                                                    MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' Writes the grid contents to the chosen path in a sheet named "Literatur".
            GridLiteratur.ExportToXLSX(Pfad, "Literatur")

            ' Success is judged only by whether the file exists after the export call.
            If System.IO.File.Exists(Pfad) Then
                Call clsTaskDialog.ZeigeMeldung(Nothing,
                                                "Literaturliste exportiert",
                                                "Die Literaturliste wurde erfolgreich exportiert.",
                                                _App.Version.AppTitle,
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Information,
                                                MessageBoxDefaultButton.Button1)
            Else
                Call clsTaskDialog.ZeigeMeldung(Nothing,
                                                "Literaturliste nicht exportiert",
                                                "Die Literaturliste konnte nicht exportiert werden.",
                                                _App.Version.AppTitle,
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Warning,
                                                MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

        End Sub

#End Region

#End Region

    End Class
End Namespace

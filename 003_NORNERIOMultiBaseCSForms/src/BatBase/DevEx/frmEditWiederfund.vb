' A dialog for adding, duplicating or editing one observation record (clsBatBaseBeobachtung) tied
' to a ring number, always saved with fund type Ringfund_ohne_Meldekarte. The caller sets
' Application, which runs InitForm, then sets exactly one of Init_Ringnummer, GUID_Daten_Duplicate
' or GUID_Daten, since each setter clears the other two, and then calls LoadData. LoadData picks
' the mode, builds _Beringung and fills every lookup field through CheckCombo, which reads
' defaults from _Beringung. The value-changed handlers and RefreshButtons enable the fields only
' once a ring number is present and chain the focus from field to field. OK or Ctrl+Enter/O/S runs
' Store, which checks the input, rejects duplicates, copies the controls into _Beringung, runs the
' plausibility check and saves.
#Region " Imports "

Imports NORNERIO.MultiBaseCS.BaseClasses

#End Region

Namespace BatBase.DevEx

Partial Public Class frmEditWiederfund
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region " Konstanten und Strukturen "

    Private Const cID_Modul As Integer = 13   'Wird für die Abfrage der Daten benötigt.
    ''' <summary>
    ''' Identifier of the header button created in the constructor; InitForm looks it up by this
    ''' text to set its icon, and grpWiederfund_CustomButtonClick compares the clicked button's
    ''' identifier against it to run RefreshCombos.
    ''' </summary>
    Private Const cKnopf_Refresh As String = "Refresh"  'Kennzeichnet die eigene Schaltfläche.

#End Region

#Region " Eigenschaften "

    ''' <summary>
    ''' Application context used for every data, cache, option and resource access. The default
    ''' instance is replaced through the Application property, whose setter also resets the cached
    ''' helper and runs InitForm.
    ''' </summary>
    Private _App As New clsApplication

    ''' <summary>
    ''' Lazily built by the BatBaseFunctions property; set back to Nothing when Application changes
    ''' so the next access builds it again with the new context.
    ''' </summary>
    Private _BatBaseFunctions As clsBatBaseFunctions = Nothing

    ''' <summary>
    ''' The three fields below are mutually exclusive start parameters: each public setter clears
    ''' the other two, and LoadData checks Init_Ringnummer first, then the duplicate GUID, and
    ''' otherwise edits by _GUID_Daten. After a successful Store, _GUID_Daten receives the saved
    ''' record's GUID.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Private _GUID_Daten_Duplicate As String = ""
    Private _Init_Ringnummer As String = ""

    ''' <summary>
    ''' The record bound to the form. It is created by LoadData and read by CheckCombo,
    ''' CheckRingnummer, RefreshButtons and Store, so LoadData must run before any of them; only
    ''' RefreshButtons tolerates Nothing.
    ''' </summary>
    Private _Beringung As clsBatBaseBeobachtung = Nothing
    Private _CheckBeobachtung As clsCheckBatBaseBeobachtung = Nothing

    ''' <summary>
    ''' Only stored by the ArtDisplayModus property in this class; nothing shown here reads it.
    ''' </summary>
    Private _ArtDisplayModus As clsEnums.eArtDisplayModus = clsEnums.eArtDisplayModus.Wissenschaftlich
    ''' <summary>
    ''' Species preset for the add mode; LoadData passes it to CheckCombo, where the Integer is
    ''' converted to String, so the default 0 arrives as "0" and still overrides the record's value.
    ''' </summary>
    Public Property Init_ID_Art As Integer = 0
    ''' <summary>
    ''' Sex preset for the add mode; LoadData uses it only when greater than 0, otherwise the
    ''' remembered sex or the record's value applies.
    ''' </summary>
    Public Property Init_ID_Geschlecht As Integer = 0

    ''' <summary>
    ''' Created on first use with the _App of that moment and kept afterwards; DoCheckBeobachtung
    ''' resets and reuses it on every save attempt.
    ''' </summary>
    Private ReadOnly Property CheckBeobachtung() As clsCheckBatBaseBeobachtung
        Get
            If _CheckBeobachtung Is Nothing Then _CheckBeobachtung = New clsCheckBatBaseBeobachtung(_App)
            Return _CheckBeobachtung
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the form's fields may be changed. RefreshButtons reads it for every field,
    ''' so a lock taken on the record after loading makes the fields read-only at the next refresh.
    ''' </summary>
    Public ReadOnly Property CanEdit() As Boolean
        Get
            If Not _App.CanEditFileDataBase Then Return False

            ' An empty GUID means the record is not saved yet (add or duplicate mode), so there is
            ' nothing to check against the lock list.
            If _GUID_Daten.Trim = "" Then
                Return True
            ElseIf Application.NetObjects.LockItems.Item_Locked(_GUID_Daten) Then
                Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' True only when the date editor holds a value other than Date.MinValue; CheckStoreData uses
    ''' it to reject a missing date and Store uses it to decide between setting a date and Nothing.
    ''' </summary>
    Private ReadOnly Property HatDatum() As Boolean
        Get
            If txtBeringungsdatum.EditValue Is Nothing Then Return False
            If txtBeringungsdatum.DateTime = Date.MinValue Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Liest auf Null geprüft den Wert eines Combofeldes aus
    ''' </summary>
    ''' <param name="Feld">Feld, aus dem der Wert ausgelesen werden soll</param>
    ''' <remarks>Hilfsfunktion, damit in den bisherigen Code möglichst wenig eingegriffen werden muss.</remarks>
    Private Shared Function Wert(ByVal Feld As Standard.Controls.DevEx.FilterTextBox) As String
        ' Both a missing control and a control whose Value is Nothing yield "", so callers such as
        ' CheckCombo treat them as "no value given" and fall back to the record's own field.
        If Feld Is Nothing Then Return ""
        Return If(Feld.Value?.ToString, "")
    End Function

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Provides the ring-number lookups used by CheckRingnummer and Store.
    ''' </summary>
    Private ReadOnly Property BatBaseFunctions() As clsBatBaseFunctions
        Get
            If _BatBaseFunctions Is Nothing Then _BatBaseFunctions = New clsBatBaseFunctions(_App)
            Return _BatBaseFunctions
        End Get
    End Property

    ''' <summary>
    ''' This member hides System.Windows.Forms.Application inside the class, which is why the
    ''' DoEvents calls below are written fully qualified. Setting it swaps the context, drops the
    ''' cached helper and reruns InitForm.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' The helper was built with the old context, so it is discarded and recreated lazily
            ' with the new one. _CheckBeobachtung is left as it is.
            _BatBaseFunctions = Nothing
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Selects edit mode for the record with this GUID.
    ''' </summary>
    Public Property GUID_Daten() As String
        Get
            Return _GUID_Daten
        End Get
        Set(ByVal Value As String)

            ' Value must not be Nothing, since Trim is called on it. The other two start
            ' parameters are cleared so LoadData takes the edit branch.
            _GUID_Daten = Value.Trim

            _GUID_Daten_Duplicate = ""
            _Init_Ringnummer = ""

        End Set
    End Property

    ''' <summary>
    ''' Selects duplicate mode: LoadData reads the record with this GUID only as a template and
    ''' fills a new, empty record with its values.
    ''' </summary>
    Public Property GUID_Daten_Duplicate() As String
        Get
            Return _GUID_Daten_Duplicate
        End Get
        Set(ByVal Value As String)

            _GUID_Daten_Duplicate = Value.Trim

            _GUID_Daten = ""
            _Init_Ringnummer = ""

        End Set
    End Property

    ''' <summary>
    ''' Selects add mode for a new record with this ring number; the value becomes the ring number
    ''' shown and, once set, keeps the ring number field read-only in RefreshButtons.
    ''' </summary>
    Public Property Init_Ringnummer() As String
        Get
            Return _Init_Ringnummer
        End Get
        Set(ByVal Value As String)

            _Init_Ringnummer = Value.Trim

            _GUID_Daten = ""
            _GUID_Daten_Duplicate = ""

        End Set
    End Property

    ''' <summary>
    ''' The setter returns early when the value is unchanged; otherwise it only stores the new
    ''' value.
    ''' </summary>
    Public Property ArtDisplayModus() As clsEnums.eArtDisplayModus
        Get
            Return _ArtDisplayModus
        End Get
        Set(value As clsEnums.eArtDisplayModus)
            If _ArtDisplayModus = value Then Exit Property

            _ArtDisplayModus = value
        End Set
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' The header button receives its identifier here but no image, because the image comes from
    ''' _App's resources and is set in InitForm once Application is assigned.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Kennzeichnen der Schaltflächen.
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpWiederfund, Nothing, "Auswahllisten neu laden", cKnopf_Refresh)

        ' Two fixed entries, 1 = "Ja" and 2 = "Nein", with "Nein" preselected; Store turns the
        ' value "1" into Flag_Benachrichtigt = True and LoadData maps that flag back to "1" or
        ' "2".
        With txtKarteSended

            Call .Clear()
            Call .AddItem(1, "Ja", "", Nothing)
            Call .AddItem(2, "Nein", "", Nothing)
            .IsButtonVisible = False

            .Value = CStr(2)

        End With

    End Sub

    ''' <summary>
    ''' When the ring number is fixed (add mode with a given number, duplicate or edit), focus goes
    ''' straight to the observer field, provided that field is editable.
    ''' </summary>
    Private Sub frmEditWiederfund_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If txtRingnummer.IsReadOnly Then

            If Not txtBeringer.IsReadOnly Then txtBeringer.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Only direct children of LayoutMain are visited; for each lookup field its popup is closed
    ''' and its data table cleared before the base class disposes the form.
    ''' </summary>
    Public Overloads Sub Dispose()

        For Each tmpControl As Control In LayoutMain.Controls
            If TypeOf tmpControl Is Standard.Controls.DevEx.FilterTextBox Then

                With CType(tmpControl, Standard.Controls.DevEx.FilterTextBox)
                    .ClosePopup(False)
                    .ClearDataTable()
                End With

            End If
        Next

        MyBase.Dispose()

    End Sub

    ''' <summary>
    ''' Runs from the Application setter. Without a context there is no resource access, so it
    ''' returns early and the button keeps no image.
    ''' </summary>
    Private Sub InitForm()

        If _App Is Nothing Then Exit Sub

        'Befüllen der Schaltflächen.
        With Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(grpWiederfund, cKnopf_Refresh)
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Refresh)
        End With

        'Tastenvorschau einschalten um ENTER- und ESC-Tasten abzufangen.
        MyBase.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Bound to the header refresh button. It reloads the shared lookup datasets and rebuilds
    ''' twelve lookup fields from them; sex, age class and unclear report are neither refreshed nor
    ''' rebuilt here. It relies on _Beringung being set, because CheckCombo falls back to its
    ''' fields.
    ''' </summary>
    Public Sub RefreshCombos(Optional ByVal ReloadCombos As Boolean = True)
        Dim tmpComboboxDatasets As clsComboBoxDatasets

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        'Aktualisieren der Container.
        tmpComboboxDatasets = _App.NetObjects.ComboBoxDatasets

        ' Each Refresh updates the shared dataset cache in _App.NetObjects, which CheckCombo later
        ' reads through StdDataTable.
        With tmpComboboxDatasets

            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeArt_BatBase)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeReproduktion_BatBase)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeNachweis_BatBase)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartier_BatBase)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeHabitat_BatBase)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_Biotop)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerhalten_BatBase)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerletzung_BatBase)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartierKoerperseite_BatBase)
            Call .Refresh(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAktuellerZustand_BatBase)

        End With

        'Leeren der Auswahllisten.
        txtBeringer.DataTable = Nothing
        ' Setting DataTable to Nothing on txtBeringer and these controls makes CheckCombo take its
        ' "no table yet" branch and build a new table from the refreshed cache instead of only
        ' clearing the old one.
        txtOrt.DataTable = Nothing
        txtArt.DataTable = Nothing
        txtReproduktion.DataTable = Nothing
        txtQuartier.DataTable = Nothing
        txtHabitat.DataTable = Nothing
        txtBiotop.DataTable = Nothing
        txtVerletzung.DataTable = Nothing
        txtAktuellerZustand.DataTable = Nothing
        txtKoerperseite.DataTable = Nothing
        txtZustand.DataTable = Nothing
        txtNachweistyp.DataTable = Nothing
        'Aktualisieren der Auswahllisten.
        Call CheckCombo(txtBeringer, Wert(txtBeringer))
        ' Each field gets the value Wert reads from it at this point; an empty result makes
        ' CheckCombo fall back to the value stored in _Beringung.
        Call CheckCombo(txtOrt, Wert(txtOrt))
        Call CheckCombo(txtArt, Wert(txtArt))
        Call CheckCombo(txtReproduktion, Wert(txtReproduktion))
        Call CheckCombo(txtQuartier, Wert(txtQuartier))
        Call CheckCombo(txtHabitat, Wert(txtHabitat))
        Call CheckCombo(txtBiotop, Wert(txtBiotop))
        Call CheckCombo(txtVerletzung, Wert(txtVerletzung))
        Call CheckCombo(txtAktuellerZustand, Wert(txtAktuellerZustand))
        Call CheckCombo(txtKoerperseite, Wert(txtKoerperseite))
        Call CheckCombo(txtZustand, Wert(txtZustand))
        Call CheckCombo(txtNachweistyp, Wert(txtNachweistyp))

        ' Restores the cursor set at the start; there is no error handling, so an exception above
        ' would leave the wait cursor on.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds _Beringung for the selected mode, clears the form, fills all fields, refreshes
    ''' enabled/read-only states and sets the captions. The branch is chosen in order: a ring number
    ''' given means add, otherwise a duplicate GUID means duplicate, otherwise edit by _GUID_Daten,
    ''' which also runs when all three are empty.
    ''' </summary>
    Public Sub LoadData()
        Dim tmpWiederfundDataNotice As clsBatBaseDataNotice
        Dim tmpWiederfund As clsBatBaseBeobachtung

        ' Holds the values remembered from the last recapture; the add branch uses them when the
        ' matching option in BatBaseSettings is switched on.
        tmpWiederfundDataNotice = New clsBatBaseDataNotice(_App)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Add mode: a new, empty record is created and the given ring number and species are
        ' shown.
        If Not _Init_Ringnummer.Trim = "" Then

            'Hinzufügen eines Wiederfundes.
            Text = "Wiederfund hinzufügen"

            'Erstellen eines neunen leeren Wiederfundes.
            _Beringung = New clsBatBaseBeobachtung(_App, "", "")

            'Löschen der Anzeige.
            Me.ClearForm()

            'Anzeige der angegebenen Daten.
            Me.CheckCombo(txtArt, Init_ID_Art)
            txtRingnummer.Value = _Init_Ringnummer.Trim
            Me.RefreshButtons()

            'Aktivieren des Beobachters.
            txtBeringer.FocusEditor()

            ' IIf evaluates both arguments, so the remembered value is always read; with the
            ' option off the empty string makes CheckCombo use the new record's default instead.
            Me.CheckCombo(txtBeringer, IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememFinder, tmpWiederfundDataNotice.Wiederfund_GUID_Beobachter, ""))
            Me.CheckCombo(txtOrt, IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememOrt, tmpWiederfundDataNotice.Wiederfund_GUID_Ort, ""))
            Me.CheckCombo(txtQuartier, IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememQuartier, tmpWiederfundDataNotice.Wiederfund_ID_Quartiertyp, ""))

            ' With the option on, a stored date is shown and a missing one clears the field; with
            ' the option off the date stays as ClearForm left it, that is empty.
            If _App.Optionen.BatBaseSettings.IsWiederfundRememDatum Then

                If Not tmpWiederfundDataNotice.Wiederfund_Datum.HasValue Then 'Wenn nichts gefunden wurde, alles löschen.

                    txtBeringungsdatum.EditValue = Nothing

                Else

                    txtBeringungsdatum.EditValue = tmpWiederfundDataNotice.Wiederfund_Datum.Value

                End If

            End If

            ' An explicit sex preset wins over the remembered value; only a preset of 0 or less
            ' lets the option decide.
            If Init_ID_Geschlecht > 0 Then

                Call CheckCombo(txtGeschlecht, CStr(Init_ID_Geschlecht))

            Else

                Call CheckCombo(txtGeschlecht, IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememGeschlecht, tmpWiederfundDataNotice.Wiederfund_ID_Geschlecht, ""))

            End If

            Me.CheckCombo(txtAlter, "")
            ' The same detection-type default that ClearForm assigns; every other lookup gets ""
            ' and so the new record's default value.
            Me.CheckCombo(txtNachweistyp, "83")
            Me.CheckCombo(txtReproduktion, "")
            Me.CheckCombo(txtHabitat, "")
            Me.CheckCombo(txtBiotop, "")
            Me.CheckCombo(txtZustand, "")
            Me.CheckCombo(txtKoerperseite, "")
            Me.CheckCombo(txtVerletzung, "")
            Me.CheckCombo(txtAktuellerZustand, "")
            Me.CheckCombo(txtUnklareMeldung, "")

        ElseIf Not _GUID_Daten_Duplicate.Trim = "" Then

            'Duplizieren eines bestehenden Wiederfundes.
            Text = "Wiederfund duplizieren"

            ' The source record is only read; its values go into the controls while _Beringung
            ' becomes a new, empty record, so Store later saves a separate record, not the source.
            tmpWiederfund = New clsBatBaseBeobachtung(_App, _GUID_Daten_Duplicate, "")

            'Erstellen eines neunen leeren Wiederfundes.
            _Beringung = New clsBatBaseBeobachtung(_App, "", "")

            'Löschen der Anzeige.
            Call ClearForm()

            'Anzeige der angegebenen Daten.

            With tmpWiederfund

                ' The ring number field is filled here, and because _GUID_Daten_Duplicate is not
                ' empty RefreshButtons keeps it read-only.
                txtRingnummer.Value = .Ringnummer


                txtBeringungsdatum.EditValue = Nothing
                If .Datum.HasValue Then txtBeringungsdatum.EditValue = .Datum.Value

                ' NZ turns a missing measurement into "" so the text field shows nothing instead
                ' of failing on Nothing.
                txtMasse.Value = Standard.Components.clsGlobalFunctions.NZ(.Masse, "")
                txtUnterarmlaenge.Value = Standard.Components.clsGlobalFunctions.NZ(.LenUnterarm, "")
                txtLaenge5Finger.Value = Standard.Components.clsGlobalFunctions.NZ(.Len5Finger, "")
                txtBemerkung.Value = .Bemerkung

                CheckCombo(txtBeringer, .GUID_Beobachter)
                CheckCombo(txtOrt, .GUID_Ort)
                CheckCombo(txtArt, .ID_Art)
                'Zusatz wird erst beim Laden gelesen -> muss vorhanden sein. 
                CheckCombo(txtGeschlecht, .Zusatz.Geschlecht)
                CheckCombo(txtAlter, .ID_Alter)

                CheckCombo(txtReproduktion, .ID_Reproduktion)
                CheckCombo(txtNachweistyp, .ID_Nachweistyp)
                CheckCombo(txtQuartier, .ID_Quartiertyp)
                CheckCombo(txtHabitat, .ID_Habitat)
                'Zusatz wird erst beim Laden gelesen -> muss vorhanden sein. 
                CheckCombo(txtBiotop, .Zusatz.ID_Biotop)
                CheckCombo(txtZustand, .ID_Verhalten)
                'Zusatz wird erst beim Laden gelesen -> muss vorhanden sein. 
                CheckCombo(txtKoerperseite, .Zusatz.ID_Koerperseite)
                CheckCombo(txtVerletzung, .Zusatz.ID_Verletzung)
                CheckCombo(txtAktuellerZustand, .Zusatz.ID_AktuellerZustand)
                CheckCombo(txtUnklareMeldung, .Zusatz.ID_UnklareMeldung)

                ' Maps the stored flag to the fixed entries created in the constructor: True to
                ' "1" (Ja), False to "2" (Nein).
                txtKarteSended.Value = If(.Zusatz.Flag_Benachrichtigt, CStr(1), CStr(2))

                Call RefreshButtons()

                'Aktivieren des Beobachters.
                txtBeringer.FocusEditor()

            End With

        Else

            'Bearbeiten eines bestehenden Wiederfundes.
            Text = "Wiederfund bearbeiten"

            'Laden des bestehenden Wiederfundes.
            _Beringung = New clsBatBaseBeobachtung(_App, _GUID_Daten, "")

            'Löschen der Anzeige.
            Call ClearForm()

            'Anzeige der angegebenen Daten.

            With _Beringung

                ' Edit mode: the record is loaded into _Beringung and its plain values are copied
                ' into the text fields.
                txtRingnummer.Value = .Ringnummer


                txtBeringungsdatum.EditValue = Nothing
                If .Datum.HasValue Then txtBeringungsdatum.EditValue = .Datum.Value

                txtMasse.Value = Standard.Components.clsGlobalFunctions.NZ(.Masse, "")
                txtUnterarmlaenge.Value = Standard.Components.clsGlobalFunctions.NZ(.LenUnterarm, "")
                txtLaenge5Finger.Value = Standard.Components.clsGlobalFunctions.NZ(.Len5Finger, "")
                txtBemerkung.Value = .Bemerkung

                ' Passing "" makes each CheckCombo branch take its value from the loaded
                ' _Beringung, including the Zusatz values, so no explicit value is needed here.
                CheckCombo(txtBeringer, "")
                CheckCombo(txtOrt, "")
                CheckCombo(txtArt, "")
                CheckCombo(txtGeschlecht, "")
                CheckCombo(txtAlter, "")
                CheckCombo(txtReproduktion, "")
                CheckCombo(txtNachweistyp, "")
                CheckCombo(txtQuartier, "")
                CheckCombo(txtHabitat, "")
                CheckCombo(txtBiotop, "")
                CheckCombo(txtZustand, "")
                CheckCombo(txtKoerperseite, "")
                CheckCombo(txtVerletzung, "")
                CheckCombo(txtAktuellerZustand, "")
                CheckCombo(txtUnklareMeldung, "")

                txtKarteSended.Value = If(.Zusatz.Flag_Benachrichtigt, CStr(1), CStr(2))

                Call RefreshButtons()

                'Aktivieren des Beobachters.
                txtBeringer.FocusEditor()

            End With

        End If

        ' Each branch above has just set a mode caption such as "Wiederfund bearbeiten", so that
        ' text moves to Root and the form caption is then reset to the short title.
        If Not Me.Text = "Wiederfund" Then Root.Text = Me.Text

        ' For example, ring number "X123" in edit mode gives "Wiederfund bearbeiten – Ringnummer
        ' X123".
        If Not txtRingnummer.Value.Trim = "" Then
            Root.Text &= " – Ringnummer " & txtRingnummer.Value.Trim
        End If

        'Titel des Dialoges setzen.
        Me.Text = "Wiederfund"

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

#Region " Speichern "

    ''' <summary>
    ''' Precondition check before saving: a ring number must exist and the date must be set and not
    ''' lie in the future. ShowMessage only suppresses the warning dialogs; focus still moves to the
    ''' offending field and False is returned.
    ''' </summary>
    Private Function CheckStoreData(Optional ByVal ShowMessage As Boolean = True) As Boolean

        'Angegebenen Daten prüfen.
        If txtRingnummer.Value.Replace(".", "").Trim = "" Then
            If ShowMessage Then

                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ringnummer angegeben", "Bitte geben Sie eine Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            End If

            txtRingnummer.Focus()

            Return False
        End If

        ' Dots are removed before the empty test above, so an entry of "..." counts as no ring
        ' number.
        Dim tmpOK As Boolean = True
        'Prüfen der Datumswerte.
        If Not HatDatum Then tmpOK = False

        If tmpOK Then

            ' Compared with Now, which includes the time of day, so a date later today still
            ' counts as future, while today's date without a time passes.
            If txtBeringungsdatum.DateTime > Now Then
                tmpOK = False
            End If

        End If

        If Not tmpOK Then

            If ShowMessage Then

                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Wiederfunddatum", "Bitte geben Sie ein gültiges Wiederfunddatum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            End If

            txtBeringungsdatum.Focus()

            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Resets every field to a neutral value: lookups to "0" or the empty GUID, text fields to "",
    ''' detection type to its default and the notification field to "Nein". Sex and age class are
    ''' not reset here; LoadData sets them afterwards through CheckCombo in every branch.
    ''' </summary>
    Private Sub ClearForm()

        With Me

            'Combos
            .txtArt.Value = CStr(0)
            .txtBemerkung.Value = ""
            .txtBeringer.Value = Guid.Empty.ToString
            .txtBeringungsdatum.EditValue = Nothing
            .txtHabitat.Value = CStr(0)
            .txtMasse.Value = ""
            .txtOrt.Value = Guid.Empty.ToString
            .txtQuartier.Value = CStr(0)
            .txtReproduktion.Value = CStr(0)
            ' The same default that the add branch of LoadData passes to CheckCombo.
            .txtNachweistyp.Value = CStr(83)
            .txtUnterarmlaenge.Value = ""
            .txtLaenge5Finger.Value = ""
            .txtRingnummer.Value = ""
            .txtZustand.Value = CStr(0)
            .txtBiotop.Value = CStr(0)
            .txtVerletzung.Value = CStr(0)
            .txtKoerperseite.Value = CStr(0)
            .txtAktuellerZustand.Value = CStr(0)
            .txtUnklareMeldung.Value = CStr(0)

            ' "2" is the "Nein" entry added in the constructor.
            .txtKarteSended.Value = CStr(2)

        End With

    End Sub

    ''' <summary>
    ''' Loads one lookup field and selects a value in it. Control is compared by reference, so only
    ''' the matching block runs and an unknown control does nothing. Each block takes the default
    ''' from _Beringung, replaces it with SelectedValue when that is not blank, builds the field's
    ''' data table on first use or otherwise resets it with ClearValues, adds the value to the table
    ''' if it is missing, and then sets it. _Beringung must not be Nothing.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, Optional ByVal SelectedValue As String = "")
        Dim tmpNames As New List(Of String)   'Wird zur Namensdefinition der Spalten im DataTable benötigt.

        ' Observer: when the record has no observer GUID, the empty GUID in the standard format
        ' from FormatGUID_Std is used as default.
        If Control Is txtBeringer Then 'Prüfen und Eintragen der Beringer.
            Dim tmpSelectedValue As String
            Dim tmpEmptyGUID As Guid

            ' _Beringung.GUID_Beobachter must not be Nothing, since Trim is called on it.
            If _Beringung.GUID_Beobachter.Trim = "" Then

                tmpEmptyGUID = Guid.Empty
                tmpSelectedValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std(tmpEmptyGUID.ToString)

            Else

                tmpSelectedValue = _Beringung.GUID_Beobachter

            End If

            ' A non-blank SelectedValue always wins, for example a remembered observer GUID in add
            ' mode.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtBeringer.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter) Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                ' The display column used for the search list; the table is built anew when the
                ' field has none or when the observer dataset is no longer in the cache.
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter))

                With txtBeringer

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter), tmpNames)

                End With

            Else

                ' Reached only when the field already has a table and the dataset is still cached;
                ' the existing table is reset with ClearValues instead of being rebuilt.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter)

            End If

            ' The selected value is added when the table lacks it, so an observer that is not in
            ' the loaded list can still be shown and kept.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter, tmpSelectedValue) Then

                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.CbD_Beobachter, tmpSelectedValue)

            End If

            txtBeringer.Refresh()
            ' Refresh runs first so the control sees the updated table before the value is
            ' assigned.
            txtBeringer.Value = tmpSelectedValue

        End If

        ' Place: same pattern as the observer block, with the empty GUID as default and a rebuild
        ' also when the place dataset has left the cache.
        If Control Is txtOrt Then 'Prüfen und Eintragen des Fundortes.
            Dim tmpSelectedValue As String

            Dim tmpEmptyGUID As Guid

            If _Beringung.GUID_Ort.Trim = "" Then

                tmpEmptyGUID = Guid.Empty
                tmpSelectedValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std(tmpEmptyGUID.ToString)

            Else

                tmpSelectedValue = _Beringung.GUID_Ort

            End If

            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtOrt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort) Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort))

                With txtOrt

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort), tmpNames)

                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort, tmpSelectedValue) Then

                _App.NetObjects.ComboBoxDatasets.AddValue(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.CbD_Ort, tmpSelectedValue)

            End If

            txtOrt.Refresh()
            txtOrt.Value = tmpSelectedValue

        End If

        ' Species: unlike observer and place, the table is rebuilt only when none exists; the
        ' cache state is not checked here, which is why RefreshCombos clears the table first.
        If Control Is txtArt Then 'Prüfen und Eintragen der Art.
            Dim tmpSelectedValue As String

            'Abfragen der Art, die angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.ID_Art)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtArt.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                ' Two columns are shown in the search list, the user display name and the short
                ' code.
                tmpNames.Add("Art_User_Display")
                tmpNames.Add("Art_Kuerzel_BatBase")

                With txtArt

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeArt_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeArt_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeArt_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeArt_BatBase)

            End If

            ' Adds the species ID to the table when missing, for example an ID passed through
            ' Init_ID_Art that the loaded list does not contain.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeArt_BatBase, tmpSelectedValue) Then

                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeArt_BatBase, tmpSelectedValue)

            End If

            'Anzeigen der angegebenen Art.
            txtArt.Refresh()
            txtArt.Value = tmpSelectedValue

        End If

        ' Sex comes from the record's Zusatz part; RefreshCombos does not clear this field's
        ' table, so its list is only built once.
        If Control Is txtGeschlecht Then 'Prüfen und Eintragen des Geschlechts.
            Dim tmpSelectedValue As String

            'Abfragen des Geschlechts, das angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.Zusatz.Geschlecht)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtGeschlecht.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeGeschlecht))

                With txtGeschlecht

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeGeschlecht, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeGeschlecht), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeGeschlecht), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtGeschlecht.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeGeschlecht)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGeschlecht.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeGeschlecht, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtGeschlecht.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeGeschlecht, tmpSelectedValue)
            End If

            'Anzeigen des angegebenen Geschlechts.
            txtGeschlecht.Refresh()
            txtGeschlecht.Value = tmpSelectedValue

        End If

        ' Age class: same pattern; a value of 0 on a new record becomes "0" through CStr and is
        ' added to the list if missing.
        If Control Is txtAlter Then 'Prüfen und Eintragen der Altersklasse.

            'Abfragen der Altersklasse, die angezeigt werden soll.
            Dim tmpSelectedValue As String = CStr(_Beringung.ID_Alter)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtAlter.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAlter_BatBase))

                With txtAlter

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAlter_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAlter_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAlter_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAlter_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAlter_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAlter_BatBase, tmpSelectedValue)
            End If

            'Anzeigen der angegebenen Altersklasse.
            txtAlter.Refresh()
            txtAlter.Value = tmpSelectedValue

        End If

        If Control Is txtReproduktion Then 'Prüfen und Eintragen der Reproduktion.
            Dim tmpSelectedValue As String

            'Abfragen der Reproduktion, die angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.ID_Reproduktion)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtReproduktion.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeReproduktion_BatBase))

                With txtReproduktion

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeReproduktion_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeReproduktion_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeReproduktion_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeReproduktion_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeReproduktion_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeReproduktion_BatBase, tmpSelectedValue)
            End If

            'Anzeigen der angegebenen Reproduktion.
            txtReproduktion.Refresh()
            txtReproduktion.Value = tmpSelectedValue

        End If

        If Control Is txtNachweistyp Then 'Prüfen und Eintragen des Nachweistyps.
            Dim tmpSelectedValue As String

            'Abfragen des Nachweistyps, der angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.ID_Nachweistyp)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtNachweistyp.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeNachweis_BatBase))

                With txtNachweistyp

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeNachweis_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeNachweis_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeNachweis_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeNachweis_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeNachweis_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeNachweis_BatBase, tmpSelectedValue)
            End If

            'Anzeigen des angegebenen Nachweistyps.
            txtNachweistyp.Refresh()
            txtNachweistyp.Value = tmpSelectedValue

        End If

        If Control Is txtQuartier Then 'Prüfen und Eintragen des Quartiertyps.
            Dim tmpSelectedValue As String

            'Abfragen des Quartiertyps, der angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.ID_Quartiertyp)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtQuartier.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartier_BatBase))

                With txtQuartier

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartier_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartier_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartier_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartier_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartier_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartier_BatBase, tmpSelectedValue)
            End If

            'Anzeigen des angegebenen Quartiertyps.
            txtQuartier.Refresh()
            txtQuartier.Value = tmpSelectedValue

        End If

        If Control Is txtHabitat Then 'Prüfen und Eintragen des Habitats.
            Dim tmpSelectedValue As String

            'Abfragen des Habitats, das angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.ID_Habitat)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtHabitat.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeHabitat_BatBase))

                With txtHabitat

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeHabitat_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeHabitat_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeHabitat_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeHabitat_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeHabitat_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeHabitat_BatBase, tmpSelectedValue)
            End If

            'Anzeigen des angegebenen Habitats.
            txtHabitat.Refresh()
            txtHabitat.Value = tmpSelectedValue

        End If

        ' Biotope, body side, injury, current state and unclear report all read their default from
        ' _Beringung.Zusatz; the other lookup blocks read fields of _Beringung directly.
        If Control Is txtBiotop Then 'Prüfen und Eintragen des Biotops.
            Dim tmpSelectedValue As String

            'Abfragen des Biotops, das angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.Zusatz.ID_Biotop)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtBiotop.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_Biotop))

                With txtBiotop

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_Biotop, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_Biotop), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_Biotop), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_Biotop)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_Biotop, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_Biotop, tmpSelectedValue)
            End If

            'Anzeigen des angegebenen Biotops.
            txtBiotop.Refresh()
            txtBiotop.Value = tmpSelectedValue

        End If

        If Control Is txtZustand Then 'Prüfen und Eintragen des Verhaltens.
            Dim tmpSelectedValue As String

            'Abfragen des Verhaltens, das angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.ID_Verhalten)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtZustand.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerhalten_BatBase))

                With txtZustand

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerhalten_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerhalten_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerhalten_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerhalten_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerhalten_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerhalten_BatBase, tmpSelectedValue)
            End If

            'Anzeigen des angegebenen Verhaltens.
            txtZustand.Refresh()
            txtZustand.Value = tmpSelectedValue

        End If

        If Control Is txtVerletzung Then 'Prüfen und Eintragen der Verletzung.
            Dim tmpSelectedValue As String

            'Abfragen der Verletzung, die angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.Zusatz.ID_Verletzung)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtVerletzung.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerletzung_BatBase))

                With txtVerletzung

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerletzung_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerletzung_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerletzung_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerletzung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerletzung_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerletzung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerletzung_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerletzung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeVerletzung_BatBase, tmpSelectedValue)
            End If

            'Anzeigen der angegebenen Verletzung.
            txtVerletzung.Refresh()
            txtVerletzung.Value = tmpSelectedValue

        End If

        If Control Is txtKoerperseite Then 'Prüfen und Eintragen der Körperseite.
            Dim tmpSelectedValue As String

            'Abfragen der Körperseite, die angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.Zusatz.ID_Koerperseite)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtKoerperseite.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartierKoerperseite_BatBase))

                With txtKoerperseite

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartierKoerperseite_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartierKoerperseite_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartierKoerperseite_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtKoerperseite.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartierKoerperseite_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtKoerperseite.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartierKoerperseite_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtKoerperseite.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeQuartierKoerperseite_BatBase, tmpSelectedValue)
            End If

            'Anzeigen der angegebenen Körperseite.
            txtKoerperseite.Refresh()
            txtKoerperseite.Value = tmpSelectedValue

        End If

        If Control Is txtAktuellerZustand Then 'Prüfen und Eintragen des aktuellen Zustandes.
            Dim tmpSelectedValue As String

            'Abfragen des aktuellen Zustandes, der angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.Zusatz.ID_AktuellerZustand)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtAktuellerZustand.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAktuellerZustand_BatBase))

                With txtAktuellerZustand

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAktuellerZustand_BatBase, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAktuellerZustand_BatBase), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAktuellerZustand_BatBase), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAktuellerZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAktuellerZustand_BatBase)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAktuellerZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAktuellerZustand_BatBase, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtAktuellerZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeAktuellerZustand_BatBase, tmpSelectedValue)
            End If

            'Anzeigen des angegebenen Zustandes.
            txtAktuellerZustand.Refresh()
            txtAktuellerZustand.Value = tmpSelectedValue

        End If

        ' Unclear report: its dataset is not refreshed by RefreshCombos, so only the first build
        ' loads it.
        If Control Is txtUnklareMeldung Then 'Prüfen und Eintragen der unklaren Meldungen.
            Dim tmpSelectedValue As String

            'Abfragen der unklaren Meldung, die angezeigt werden soll.
            tmpSelectedValue = CStr(_Beringung.Zusatz.ID_UnklareMeldung)

            'Angegebenen Wert übernehmen.
            If Not SelectedValue.Trim = "" Then tmpSelectedValue = SelectedValue

            'Eintragen der Werte in das Bearbeitungsfeld.
            If txtUnklareMeldung.DataTable Is Nothing Then

                'Eintragen der Spaltenbezeichnung, die angezeigt werden soll.
                tmpNames.Clear()
                tmpNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeUnklareMeldung))

                With txtUnklareMeldung

                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeUnklareMeldung, True, 0, clsEnums.eAddInType.BatBase, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeUnklareMeldung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeUnklareMeldung), tmpNames)

                End With

            Else

                'Löschen der Combobox.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtUnklareMeldung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeUnklareMeldung)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtUnklareMeldung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeUnklareMeldung, tmpSelectedValue) Then
                'Eintragen der Werte in das Bearbeitungsfeld.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtUnklareMeldung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cbd_CodeUnklareMeldung, tmpSelectedValue)
            End If

            'Anzeigen der angegebenen unklaren Meldung.
            txtUnklareMeldung.Refresh()
            txtUnklareMeldung.Value = tmpSelectedValue

        End If

    End Sub

    ''' <summary>
    ''' Checks the typed ring number when the ring number field is editable. It returns False for an
    ''' empty entry or when the user declines to use a number without a ringing record; on True the
    ''' entry is upper-cased, for example "ab123" becomes "AB123".
    ''' </summary>
    Private Function CheckRingnummer(ByVal ShowOKMessage As Boolean) As Boolean
        Dim tmpRingnummer As String

        tmpRingnummer = txtRingnummer.Value.Trim

        'Prüfen, ob eine Ringnummer eingegeben wurde.
        If tmpRingnummer = "" Then Return False

        ' The database lookup runs only when the number is not fixed, that is when no
        ' Init_Ringnummer was given and the record has no ring number yet (a new or duplicated
        ' record); otherwise True is returned at once.
        If _Init_Ringnummer.Trim = "" And _Beringung.Ringnummer.Trim = "" Then

            'Ringnummer ist noch nicht in der Datenbank vorhanden.

            'Prüfen, ob Beringung vorhanden ist.
            If Not BatBaseFunctions.ExistBeringung(tmpRingnummer) Then

                ' Not binds weaker than the comparison, so this branch runs when the answer is
                ' anything but Yes; the entry is then cleared and False keeps the focus on the
                ' ring number field.
                If Not Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Beringung zur Ringnummer", "Für die eingegebene Ringnummer ist in der Datenbank keine Beringung vorhanden." & vbNewLine & "Möchten Sie die eingegebene Ringnummer trotzdem verwenden?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                    'Setzen des Eingabefeldes.
                    txtRingnummer.Value = ""

                    Return False
                Else
                    ' The user chose Yes, so the number is accepted without a ringing record.
                    txtRingnummer.Value = txtRingnummer.Value.ToUpper

                    Return True
                End If

            Else

                ' ShowOKMessage only controls this confirmation; both callers pass True.
                If ShowOKMessage Then Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer vorhanden", "Die eingegebene Ringnummer ist in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                txtRingnummer.Value = txtRingnummer.Value.ToUpper

                Return True
            End If
        Else

            ' A fixed ring number from the record or the start parameter needs no check.
            Return True

        End If

    End Function

    ''' <summary>
    ''' Sets enabled, read-only and button states of every field. The ring number is editable only
    ''' for a free new entry; all other fields are enabled only while the ring number text is not
    ''' blank; read-only and button states follow CanEdit. The value-changed handlers call it after
    ''' each change.
    ''' </summary>
    Public Sub RefreshButtons()

        If _Beringung Is Nothing Then Exit Sub

        ' All three empty means a new record without a preset ring number; a record loaded for
        ' editing, a preset or a duplicate fixes the number.
        If _Beringung.Ringnummer.Trim = "" And _Init_Ringnummer.Trim = "" And _GUID_Daten_Duplicate.Trim = "" Then

            'Wenn eine neue Ringnummer eingetragen werden soll.
            txtRingnummer.IsReadOnly = Not Me.CanEdit
            txtRingnummer.IsButtonVisible = Me.CanEdit

        Else

            txtRingnummer.IsReadOnly = True
            txtRingnummer.IsButtonVisible = False

        End If

        ' Example: in add mode without a ring number every field below stays disabled until a
        ' number is typed and RefreshButtons runs again.
        txtBeringer.Enabled = Not txtRingnummer.Value.Trim = ""
        txtOrt.Enabled = Not txtRingnummer.Value.Trim = ""
        txtArt.Enabled = Not txtRingnummer.Value.Trim = ""
        txtAktuellerZustand.Enabled = Not txtRingnummer.Value.Trim = ""
        txtBemerkung.Enabled = Not txtRingnummer.Value.Trim = ""
        txtBeringungsdatum.Enabled = Not txtRingnummer.Value.Trim = ""
        txtHabitat.Enabled = Not txtRingnummer.Value.Trim = ""
        txtKoerperseite.Enabled = Not txtRingnummer.Value.Trim = ""
        txtMasse.Enabled = Not txtRingnummer.Value.Trim = ""
        txtQuartier.Enabled = Not txtRingnummer.Value.Trim = ""
        txtReproduktion.Enabled = Not txtRingnummer.Value.Trim = ""
        txtNachweistyp.Enabled = Not txtRingnummer.Value.Trim = ""
        txtUnklareMeldung.Enabled = Not txtRingnummer.Value.Trim = ""
        txtUnterarmlaenge.Enabled = Not txtRingnummer.Value.Trim = ""
        txtLaenge5Finger.Enabled = Not txtRingnummer.Value.Trim = ""
        txtVerletzung.Enabled = Not txtRingnummer.Value.Trim = ""
        txtBiotop.Enabled = Not txtRingnummer.Value.Trim = ""
        txtZustand.Enabled = Not txtRingnummer.Value.Trim = ""
        txtGeschlecht.Enabled = Not txtRingnummer.Value.Trim = ""
        txtAlter.Enabled = Not txtRingnummer.Value.Trim = ""
        txtKarteSended.Enabled = Not txtRingnummer.Value.Trim = ""

        ' Read-only follows CanEdit only, independent of the ring number, so a locked record keeps
        ' its fields visible but not changeable.
        txtBeringer.IsReadOnly = Not Me.CanEdit
        txtOrt.IsReadOnly = Not Me.CanEdit
        txtArt.IsReadOnly = Not Me.CanEdit
        txtBemerkung.IsReadOnly = Not Me.CanEdit
        txtHabitat.IsReadOnly = Not Me.CanEdit
        txtMasse.IsReadOnly = Not Me.CanEdit
        txtQuartier.IsReadOnly = Not Me.CanEdit
        txtReproduktion.IsReadOnly = Not Me.CanEdit
        txtNachweistyp.IsReadOnly = Not Me.CanEdit
        txtUnterarmlaenge.IsReadOnly = Not Me.CanEdit
        txtLaenge5Finger.IsReadOnly = Not Me.CanEdit
        txtZustand.IsReadOnly = Not Me.CanEdit
        txtBiotop.IsReadOnly = Not Me.CanEdit
        txtGeschlecht.IsReadOnly = Not Me.CanEdit
        txtAlter.IsReadOnly = Not Me.CanEdit
        txtVerletzung.IsReadOnly = Not Me.CanEdit
        txtKoerperseite.IsReadOnly = Not Me.CanEdit
        txtAktuellerZustand.IsReadOnly = Not Me.CanEdit
        txtUnklareMeldung.IsReadOnly = Not Me.CanEdit
        txtKarteSended.IsReadOnly = Not Me.CanEdit

        ' The ring number button follows CanEdit even when the field itself is read-only; its
        ' visibility was set above.
        txtRingnummer.IsButtonEnabled = Me.CanEdit
        txtBeringer.IsButtonEnabled = Me.CanEdit
        txtOrt.IsButtonEnabled = Me.CanEdit
        txtArt.IsButtonEnabled = Me.CanEdit
        txtHabitat.IsButtonEnabled = Me.CanEdit
        txtQuartier.IsButtonEnabled = Me.CanEdit
        txtReproduktion.IsButtonEnabled = Me.CanEdit
        txtNachweistyp.IsButtonEnabled = Me.CanEdit
        txtZustand.IsButtonEnabled = Me.CanEdit
        txtBiotop.IsButtonEnabled = Me.CanEdit
        txtGeschlecht.IsButtonEnabled = Me.CanEdit
        txtAlter.IsButtonEnabled = Me.CanEdit
        txtVerletzung.IsButtonEnabled = Me.CanEdit
        txtKoerperseite.IsButtonEnabled = Me.CanEdit
        txtAktuellerZustand.IsButtonEnabled = Me.CanEdit
        txtUnklareMeldung.IsButtonEnabled = Me.CanEdit

    End Sub

    ''' <summary>
    ''' Leaves without saving; nothing is written to _Beringung or the database.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes every lookup popup that might still be open so Store reads the fields' values after
    ''' the popups are gone; Store calls this before any check.
    ''' </summary>
    Private Sub ClosePopup()

        'Prüfen, ob die Popupleisten beim Speichern noch sichtbar sind.
        txtAktuellerZustand.ClosePopup(False)
        txtAlter.ClosePopup(False)
        txtArt.ClosePopup(False)
        txtBeringer.ClosePopup(False)
        txtBiotop.ClosePopup(False)
        txtGeschlecht.ClosePopup(False)
        txtHabitat.ClosePopup(False)
        txtKoerperseite.ClosePopup(False)
        txtNachweistyp.ClosePopup(False)
        txtOrt.ClosePopup(False)
        txtQuartier.ClosePopup(False)
        txtReproduktion.ClosePopup(False)
        txtUnklareMeldung.ClosePopup(False)
        txtVerletzung.ClosePopup(False)
        txtZustand.ClosePopup(False)

    End Sub

    ''' <summary>
    ''' Builds a task dialog with expandable footer and returns the pressed button as an Integer. A
    ''' blank title falls back to the application title.
    ''' </summary>
    Private Function ShowTaskDialog(ByVal sWindowTitle As String, ByVal sMainInstruction As String, ByVal sContent As String, ByVal CommonButtons As Microsoft.Samples.TaskDialogCommonButtons, ByVal MainIcon As Microsoft.Samples.TaskDialogIcon, ByVal Width As Integer, ByVal Footer As String, ByVal ExpandFooterArea As Boolean) As Integer
        Dim tmpTaskDialog As New Microsoft.Samples.TaskDialog()
        Dim tmpResult As Integer

        If sWindowTitle.Trim = "" Then sWindowTitle = _App.Version.AppTitle

        With tmpTaskDialog

            .WindowTitle = sWindowTitle
            .MainInstruction = sMainInstruction
            .MainIcon = MainIcon
            .Content = sContent
            .CommonButtons = CommonButtons
            ' CUInt throws an OverflowException for a negative width; the only caller passes 250.
            .Width = CUInt(Width)
            .Footer = Footer
            .ExpandFooterArea = ExpandFooterArea
            .ExpandedControlText = "Weniger Informationen"
            .CollapsedControlText = "Mehr Informationen"
            .ExpandedByDefault = False
            .FooterIcon = Microsoft.Samples.TaskDialogIcon.Information

        End With

        ' Zeige shows the dialog with this form as owner and returns the result that the caller
        ' compares with DialogResult values.
        tmpResult = Standard.Components.clsThemenKontext.Zeige(tmpTaskDialog, Me)

        Return tmpResult

    End Function

    ''' <summary>
    ''' Runs the plausibility check on _Beringung after Store has copied the fields into it. Errors
    ''' that forbid saving end with an OK dialog and False; only when none exist are warnings that
    ''' allow saving offered with a Yes/No dialog, and True means the save may go on.
    ''' </summary>
    Private Function DoCheckBeobachtung() As Boolean
        Dim tmpMessageText As New System.Text.StringBuilder
        Dim tmpText As String = "Bei der Prüfung der eingegebenen Daten wurden folgende Fehler festgestellt:"
        Dim tmpFooter As String = "Bei diesen Fehlern kann der Datensatz nicht gespeichert werden." & vbNewLine & "Bitte korrigieren Sie die Fehler und speichern Sie anschließend den Datensatz."
        Dim tmpCommonButtons As Microsoft.Samples.TaskDialogCommonButtons = Microsoft.Samples.TaskDialogCommonButtons.OK
        Dim tmpResult As DialogResult

        'Prüfen der Daten.
        CheckBeobachtung.Reset()
        ' Reset first so results from an earlier save attempt are not mixed into this one.
        CheckBeobachtung.CheckBatBaseBeobachtung(_Beringung, False)

        'Prüfen, ob Sicherungsverhindernde Fehler vorliegen.
        tmpMessageText.Clear()
        ' First pass collects only the blocking items (CanStore False), one description per line.
        For Each tmpItem In CheckBeobachtung.KorrekturData
            If tmpItem.CanStore Then Continue For

            If tmpMessageText.Length > 0 Then tmpMessageText.Append(vbNewLine)
            tmpMessageText.Append(clsEnums.GetEnumDescription(tmpItem.ID_KorrekturTyp))
        Next

        ' Example: one blocking and one non-blocking item give a dialog listing only the blocking
        ' one and the result False; the warning is not shown in this attempt.
        If tmpMessageText.Length > 0 Then 'Fehler dieser Art vorhanden.

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            ' Store has switched on the wait cursor; it is reset and pending messages are
            ' processed so the dialog appears with a normal cursor.
            System.Windows.Forms.Application.DoEvents()

            Call ShowTaskDialog(_App.Version.AppTitle, tmpText, tmpMessageText.ToString, tmpCommonButtons, Microsoft.Samples.TaskDialogIcon.Warning, 250, tmpFooter, True)
            Return False
        Else

            tmpMessageText.Clear()
            ' Second pass, reached only when nothing blocks saving: it collects the remaining
            ' items, which are warnings only.
            For Each tmpItem In CheckBeobachtung.KorrekturData

                If Not tmpItem.CanStore Then Continue For

                If tmpMessageText.Length > 0 Then tmpMessageText.Append(vbNewLine)
                tmpMessageText.Append(clsEnums.GetEnumDescription(tmpItem.ID_KorrekturTyp))

            Next

            If tmpMessageText.Length > 0 Then

                tmpMessageText.Append(vbNewLine & vbNewLine & "Möchten Sie diesen Datensatz trotzdem speichern?")
                ' With warnings the user decides: Yes saves, the footer notes that the record may
                ' be marked for correction.
                tmpCommonButtons = Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No

                tmpFooter = "Bei diesen Fehlern kann der Datensatz trotzdem gespeichert werden." & vbNewLine & "Der Datensatz wird jedoch ggf. als korrekturpflichtig markiert."

                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()

                tmpResult = ShowTaskDialog(_App.Version.AppTitle, tmpText, tmpMessageText.ToString, tmpCommonButtons, Microsoft.Samples.TaskDialogIcon.Warning, 250, tmpFooter, True)

                ' tmpResult is a DialogResult that receives ShowTaskDialog's Integer; any answer
                ' other than Yes, including closing the dialog, cancels saving.
                If tmpResult = DialogResult.Yes Then

                    'Speichern der Daten.
                    Return True
                Else
                    Return False
                End If
            Else

                'Speichern der Daten.
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Saves the form's content. The order is: close popups, check required input, reject an
    ''' identical existing observation, copy all fields into _Beringung, run the plausibility check,
    ''' then store. Each failure resets the cursor and returns False; on success the wait cursor is
    ''' left on because the OK handler closes the form right after.
    ''' </summary>
    Private Function Store() As Boolean

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' Popups must be closed before any field is read.
        Call ClosePopup()

        ' With True the check shows its own warnings and focuses the offending field.
        If Not CheckStoreData(True) Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Return False
        End If

        'Prüfen, ob die Beringung existiert.
        If BatBaseFunctions.ExistOtherBeobachtung(txtRingnummer.Value.Trim, txtBeringungsdatum.DateTime, Standard.Components.clsGlobalFunctions.FormatGUID_Std(Wert(txtOrt)), Standard.Components.clsGlobalFunctions.FormatGUID_Std(Wert(txtBeringer)), txtArt.Value, clsEnums.eFundTyp.Ringfund_ohne_Meldekarte, _Beringung.GUID_Daten) Then
            ' ExistOtherBeobachtung found an entry matching ring number, date, place, observer,
            ' species and fund type; the record's own GUID is also passed, which is empty for a
            ' new or duplicated record.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Wiederfund bereits vorhanden", "Dieser Wiederfund ist bereits vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If

        ' From here on the field values are written into _Beringung even though the plausibility
        ' check may still reject the save; a later attempt overwrites them again.
        With _Beringung

            'Übernehmen der angegebenen Daten.
            .SetNewRingnummer(txtRingnummer.Value.Trim)
            If HatDatum Then
                .Datum = txtBeringungsdatum.DateTime
            Else
                .Datum = Nothing
            End If

            'Auslesen und Anzeigen der Masse.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMasse.Value) Then
                ' Dots are replaced by commas before CDbl_DE, so "12.5" and "12,5" both reach it
                ' as "12,5"; a non-numeric entry stores Nothing.
                .Masse = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtMasse.Value.Trim.Replace(".", ","))
            Else
                .Masse = Nothing
            End If

            'Auslesen und Anzeigen der Unterarmlaenge.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtUnterarmlaenge.Value) Then
                .LenUnterarm = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtUnterarmlaenge.Value.Trim.Replace(".", ","))
            Else
                .LenUnterarm = Nothing
            End If

            'Auslesen und Anzeigen des 5. Fingers.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtLaenge5Finger.Value) Then
                .Len5Finger = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtLaenge5Finger.Value.Trim.Replace(".", ","))
            Else
                .Len5Finger = Nothing
            End If

            .Bemerkung = txtBemerkung.Value.Trim
            .GUID_Beobachter = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Wert(txtBeringer))
            .GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Wert(txtOrt))

            ' IDs are only assigned when the field holds a number, so a non-numeric value leaves
            ' the record's previous ID unchanged.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then .ID_Art = CInt(txtArt.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtReproduktion.Value) Then .ID_Reproduktion = CInt(txtReproduktion.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtNachweistyp.Value) Then .ID_Nachweistyp = CInt(txtNachweistyp.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtQuartier.Value) Then .ID_Quartiertyp = CInt(txtQuartier.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHabitat.Value) Then .ID_Habitat = CInt(txtHabitat.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtZustand.Value) Then .ID_Verhalten = CInt(txtZustand.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBiotop.Value) Then .Zusatz.ID_Biotop = CInt(txtBiotop.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtKoerperseite.Value) Then .Zusatz.ID_Koerperseite = CInt(txtKoerperseite.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtVerletzung.Value) Then .Zusatz.ID_Verletzung = CInt(txtVerletzung.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAktuellerZustand.Value) Then .Zusatz.ID_AktuellerZustand = CInt(txtAktuellerZustand.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAlter.Value) Then .ID_Alter = CInt(txtAlter.Value)

            ' Only the entry "1" (Ja) sets the flag; "2" or anything else clears it.
            .Zusatz.Flag_Benachrichtigt = txtKarteSended.Value = CStr(1)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGeschlecht.Value) Then .Zusatz.Geschlecht = CInt(txtGeschlecht.Value)
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtUnklareMeldung.Value) Then .Zusatz.ID_UnklareMeldung = CInt(txtUnklareMeldung.Value)

            ' The fund type is fixed for this form and matches the type used in the duplicate
            ' check above.
            .ID_FundTyp = clsEnums.eFundTyp.Ringfund_ohne_Meldekarte

        End With

        'Prüfen der Daten.
        If Not DoCheckBeobachtung() Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Return False
        End If

        ' After a successful Store the record's GUID becomes the form's _GUID_Daten, so the caller
        ' can read it and CanEdit from then on checks the lock for this record.
        If _Beringung.Store(True) Then

            'Eintragen der Guid.
            _GUID_Daten = _Beringung.GUID_Daten

            Return True
        Else

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Return False
        End If

    End Function

    ''' <summary>
    ''' The dialog closes with OK only after a successful save; on any failure it stays open with
    ''' the user's input.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If Not Store() Then Exit Sub

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Focus chain for fast entry: when the mass field was disabled before the refresh and is
    ''' enabled afterwards, focus moves to it. Because enabling depends only on the ring number
    ''' text, this happens only in that transition.
    ''' </summary>
    Private Sub txtArt_ValueChanged() Handles txtArt.ValueChanged

        If Not txtMasse.Enabled Then

            'Bei einem Feld mit einer Eingabemöglichkeit die Eingabe aktivieren.
            RefreshButtons()
            If txtMasse.Enabled Then txtMasse.FocusEditor()

        Else
            RefreshButtons()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern: after the observer is chosen, focus moves to the place when that field has
    ''' just become enabled.
    ''' </summary>
    Private Sub txtBeringer_ValueChanged() Handles txtBeringer.ValueChanged

        If Not txtOrt.Enabled Then

            'Bei einem Feld mit einer Eingabemöglichkeit die Eingabe aktivieren.
            RefreshButtons()
            If txtOrt.Enabled Then txtOrt.FocusEditor()

        Else

            RefreshButtons()

        End If

    End Sub

    ''' <summary>
    ''' Place to date step of the focus chain.
    ''' </summary>
    Private Sub txtOrt_ValueChanged() Handles txtOrt.ValueChanged

        If Not txtBeringungsdatum.Enabled Then

            'Bei einem Feld mit einer Eingabemöglichkeit die Eingabe aktivieren.
            Me.RefreshButtons()
            If txtBeringungsdatum.Enabled Then txtBeringungsdatum.Focus()

        Else
            Me.RefreshButtons()
        End If

    End Sub

    ''' <summary>
    ''' Selecting the whole date text lets a typed date replace the old one.
    ''' </summary>
    Private Sub txtBeringungsdatum_GotFocus(sender As Object, e As EventArgs) Handles txtBeringungsdatum.GotFocus
        txtBeringungsdatum.SelectAll()
    End Sub

    ''' <summary>
    ''' Date to species step of the focus chain; every date change also refreshes the states through
    ''' RefreshButtons.
    ''' </summary>
    Private Sub txtBeringungsdatum_EditValueChanged() Handles txtBeringungsdatum.EditValueChanged

        If Not txtArt.Enabled Then
            'Bei einem Feld mit einer Eingabemöglichkeit die Eingabe aktivieren.
            RefreshButtons()
            If txtArt.Enabled Then txtArt.FocusEditor()

        Else
            RefreshButtons()
        End If

    End Sub

    ''' <summary>
    ''' The ring number button checks the entry with a confirmation message; on failure the states
    ''' are refreshed and focus returns to the ring number, on success focus moves to the observer.
    ''' </summary>
    Private Sub txtRingnummer_ButtonClick() Handles txtRingnummer.ButtonClick

        If Not CheckRingnummer(True) Then
            Me.RefreshButtons()
            txtRingnummer.Focus()
            Exit Sub
        End If

        Me.RefreshButtons()
        txtBeringer.FocusEditor()

    End Sub

    ''' <summary>
    ''' Enter and Tab run the same check as the button, so a number cannot be left without it being
    ''' checked; other keys pass through.
    ''' </summary>
    Private Sub txtRingnummer_ControlKeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs) Handles txtRingnummer.ControlKeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Tab
                If Not CheckRingnummer(True) Then
                    Me.RefreshButtons()
                    txtRingnummer.Focus()
                    Exit Sub
                End If

                Me.RefreshButtons()
                txtBeringer.FocusEditor()


        End Select
    End Sub

    ''' <summary>
    ''' KennungVon returns the identifier given at creation in the constructor; only the refresh
    ''' button is handled.
    ''' </summary>
    Private Sub grpWiederfund_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpWiederfund.CustomButtonClick

        'Überprüfung, welche Schaltfläche betätigt wurde.
        Select Case Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Refresh
                Call RefreshCombos()
        End Select

    End Sub

    ''' <summary>
    ''' Works because InitForm turns on KeyPreview, so the form sees the keys before the focused
    ''' field. Keys.Return has the same value as Keys.Enter; Ctrl+Enter, Ctrl+O and Ctrl+S all run
    ''' the OK handler, while the plain keys do nothing here.
    ''' </summary>
    Private Sub frmEditBatBaseWiederfund_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Return 'Wenn die Eingabetaste (ENTER) gedrückt wurde.
                If e.Control = True Then Call FormFooter_OKButtonClick()
            Case Keys.O, Keys.S
                If e.Control = True Then Call FormFooter_OKButtonClick()
        End Select

    End Sub
#End Region

#End Region

End Class

End Namespace

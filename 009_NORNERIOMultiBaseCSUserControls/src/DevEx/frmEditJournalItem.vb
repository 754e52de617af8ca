' Shows a dialog for editing one location journal entry of type Gefährdung, Konflikt or Maßnahme,
' or for creating a new one. Setting Application adds the header buttons and drops any cached
' record. GUID_GeometrieJournal selects the record, and an empty value means a new entry. On Shown
' the fields are filled from the lazily loaded OrtJournalData, read-only state is applied and the
' file viewer is bound. OK and Apply run SaveData, which validates input, writes it back and
' stores it; for a new entry it then adopts the stored GUID. Files can only be attached once the
' entry exists.
Imports NORNERIO.Standard.Controls.DevEx
Imports clsBaseClasses = NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class frmEditJournalItem
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' These identifiers are registered with Kopfschaltflaechen.Anlegen in InitForm and matched
    ''' again in grpDateien_CustomButtonClick, so each must stay unique.
    ''' </summary>
    Private Const cKnopf_FileAdd As String = "FileAdd"
    Private Const cKnopf_FileSelect As String = "FileSelect"
    Private Const cKnopf_FileSaveZip As String = "FileSaveZip"

    Private _App As clsBaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' An empty value marks an entry that has not been stored yet; after the first successful
    ''' Store, SaveData replaces it with the record's GUID.
    ''' </summary>
    Private _GUID_GeometrieJournal As String = ""
    Private _GUID_Ort As String = ""
    ''' <summary>
    ''' Used for new entries only; for existing ones SaveData and the field handling go by the type
    ''' stored in the loaded record.
    ''' </summary>
    Private _ID_JournalTyp As clsBaseClasses.clsEnums.eOrtJournalType = clsBaseClasses.clsEnums.eOrtJournalType.Gefährdung
    Private _OrtJournalData As clsBaseClasses.clsOrtJournalData 'Dient dem Halten der Daten in der Klasse selbst.
    ''' <summary>
    ''' Set by any successful Store, so OnFormClosing can report OK even after Apply followed by
    ''' Cancel.
    ''' </summary>
    Private _HasSaved As Boolean = False
    Property IsReadOnly As Boolean = False 'Steuert, ob das Formular editierbar ist.

    ''' <summary>
    ''' Costs are parsed and shown with German separators whatever the user's culture, so "1500,50"
    ''' and also "1.500,50" parse to 1500.5.
    ''' </summary>
    Private Shared ReadOnly _KulturKosten As New System.Globalization.CultureInfo("de-DE")

    Private ReadOnly Property OrtJournalData As clsBaseClasses.clsOrtJournalData
        Get
            ' Loads on first access and reloads when the held record's GUID no longer matches the
            ' current GUID. After a new entry is saved, the GUID is taken from the record itself,
            ' so the comparison matches and nothing is reloaded.
            If _OrtJournalData Is Nothing Then
                _OrtJournalData = New NORNERIO.MultiBaseCS.BaseClasses.clsOrtJournalData(_App, _GUID_GeometrieJournal)
            Else
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_OrtJournalData.GUID_GeometrieJournal, _GUID_GeometrieJournal) Then
                    _OrtJournalData = New NORNERIO.MultiBaseCS.BaseClasses.clsOrtJournalData(_App, _GUID_GeometrieJournal)
                End If
            End If
            Return _OrtJournalData
        End Get
    End Property

    Public Property Application As clsBaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As clsBaseClasses.clsApplication)
            ' Assigning the same instance again returns early, so InitForm does not add the header
            ' buttons a second time.
            If value Is _App AndAlso value IsNot Nothing Then Exit Property 'Dieselben Daten, da nichts tuen
            _App = value
            ' Forces the getter to load the record again through the new application.
            _OrtJournalData = Nothing 'Daten neu laden

            FileViewer.Application = _App
            InitForm()
        End Set
    End Property

    Public Property GUID_GeometrieJournal As String
        Get
            Return _GUID_GeometrieJournal
        End Get
        Set(value As String)
            ' Does not clear the cached record; the OrtJournalData getter notices the changed GUID
            ' on its next access.
            _GUID_GeometrieJournal = value.Trim
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            Return _GUID_Ort
        End Get
        Set(value As String)
            _GUID_Ort = value.Trim
        End Set
    End Property

    Public Property ID_JournalTyp As clsBaseClasses.clsEnums.eOrtJournalType
        Get
            Return _ID_JournalTyp
        End Get
        Set(value As clsBaseClasses.clsEnums.eOrtJournalType)
            _ID_JournalTyp = value
            ' The heading and the Maßnahme-only rows follow the type at once.
            RefreshDesign()
        End Set
    End Property

    Private ReadOnly Property DetailTypWert As String
        Get
            ' An empty combo value becomes "0", which ListenId turns into 0.
            Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(txtDetailTyp.Value, "0")).Trim
        End Get
    End Property

    Private ReadOnly Property StatusMassnahmeWert As String
        Get
            Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(txtStatusMaßnahme.Value, "0")).Trim
        End Get
    End Property


    ''' <summary>
    ''' Application is assigned first so its setter can build the buttons before the GUID is known.
    ''' The parameterless constructor leaves _App empty, so Application must be set before the form
    ''' is shown.
    ''' </summary>
    Public Sub New(Application As clsBaseClasses.clsApplication, GUID_GeometrieJournal As String)
        InitializeComponent()
        Me.Application = Application
        Me.GUID_GeometrieJournal = GUID_GeometrieJournal
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitForm()
        ' Only FileAdd and FileSelect are later hidden for read-only use; the ZIP export button
        ' stays visible.
        Kopfschaltflaechen.Anlegen(grpDateien, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FileAdd_16x16), "Neue Datei hinzufügen", cKnopf_FileAdd)
        Kopfschaltflaechen.Anlegen(grpDateien, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.OpenFile_16x16), "Vorhandene Datei zuordnen", cKnopf_FileSelect)
        Kopfschaltflaechen.Anlegen(grpDateien, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Zip_16x16), "Dateien als ZIP-Archiv exportieren", cKnopf_FileSaveZip)
    End Sub

    Private Sub RefreshDesign()
        ' End date, status and cost apply only to Maßnahme. RefreshDesign runs only when
        ' ID_JournalTyp is assigned.
        Dim Maßnahme = (ID_JournalTyp = clsBaseClasses.clsEnums.eOrtJournalType.Maßnahme)

        Ueberschrift()
        ZeileZeigen(itemDatumEnde, Maßnahme)
        ZeileZeigen(itemStatusMaßnahme, Maßnahme)
        ZeileZeigen(itemKostenMaßnahme, Maßnahme)
    End Sub

    Private Shared Sub ZeileZeigen(oItem As DevExpress.XtraLayout.LayoutControlItem, Sichtbar As Boolean)
        ' Passing Nothing is ignored rather than failing.
        If oItem Is Nothing Then Exit Sub
        If Sichtbar Then
            oItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            oItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Sub

    Private Shared Function Bezeichnung(Typ As clsBaseClasses.clsEnums.eOrtJournalType) As String
        Select Case Typ
            Case clsBaseClasses.clsEnums.eOrtJournalType.Gefährdung : Return "Gefährdung"
            Case clsBaseClasses.clsEnums.eOrtJournalType.Konflikt : Return "Konflikt"
            Case clsBaseClasses.clsEnums.eOrtJournalType.Maßnahme : Return "Maßnahme"
            ' Values outside the three known types get a generic label.
            Case Else : Return "Journaleintrag"
        End Select
    End Function

    Private Sub Ueberschrift()
        ' The flag is true while the GUID is empty, so the title setter gets the "Neue…" text for
        ' a new entry, together with the current description.
        BearbeitungTitelSetzen(Root, Bezeichnung(ID_JournalTyp), NeuKopf(ID_JournalTyp), _GUID_GeometrieJournal.Trim = "", txtBeschreibung.Value)
    End Sub

    Private Shared Function NeuKopf(Typ As clsBaseClasses.clsEnums.eOrtJournalType) As String
        Select Case Typ
            Case clsBaseClasses.clsEnums.eOrtJournalType.Gefährdung : Return "Neue Gefährdung"
            Case clsBaseClasses.clsEnums.eOrtJournalType.Konflikt : Return "Neuer Konflikt"
            Case clsBaseClasses.clsEnums.eOrtJournalType.Maßnahme : Return "Neue Maßnahme"
            Case Else : Return "Neuer Journaleintrag"
        End Select
    End Function

    Public Sub CloseCombos()
        ' Public so a caller can close open combo popups, as FormClosing also does.
        txtStatusMaßnahme.ClosePopup(False)
        txtDetailTyp.ClosePopup(False)
    End Sub

    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtBeschreibung.Value = ""
        txtDatum.EditValue = Nothing
        txtDatumEnde.EditValue = Nothing
        txtKostenMaßnahme.Value = ""
        ' "0" is the no-selection value that DetailTypWert and StatusMassnahmeWert fall back to.
        txtStatusMaßnahme.Value = CStr(0)
        txtDetailTyp.Value = CStr(0)
    End Sub

    Private Sub DetailTypenFuellen(Wert As String)
        Dim DatasetType As clsBaseClasses.clsComboBoxDatasets.eComboDatasetTyp

        ' Each journal type has its own detail list. An unknown type returns here and leaves the
        ' combo unfilled.
        Select Case ID_JournalTyp
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtJournalType.Gefährdung : DatasetType = clsBaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ort_Journal_Detail_Gefaehrdung
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtJournalType.Konflikt : DatasetType = clsBaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ort_Journal_Detail_Konflikt
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtJournalType.Maßnahme : DatasetType = clsBaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ort_Journal_Detail_Massnahme
            Case Else : Exit Sub
        End Select

        txtDetailTyp.IsSorted = True
        txtDetailTyp.ClearDataTable()
        ' Wert is passed as the value to preselect in the refilled list.
        _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(txtDetailTyp, DatasetType, Wert, 0, "", False)
    End Sub

    Private Shared Function ListenId(Wert As String) As Integer
        Dim Zahl As Integer
        ' Non-numeric or empty text yields 0; for example "12" gives 12 and "abc" gives 0.
        If Integer.TryParse(Wert, Zahl) Then Return Zahl Else Return 0
    End Function

    Private Shared Function DatumUebernehmen(Gespeichert As Date?, oFeld As DevExpress.XtraEditors.DateEdit) As Date?
        Dim Eingabe = DatumOderNichts(oFeld)
        ' Shown puts only the date part into the editor. If the user keeps the same day, the
        ' stored value with its time of day is kept. A different day takes the editor's value, and
        ' an empty editor clears the date.
        If Eingabe.HasValue AndAlso Gespeichert.HasValue AndAlso Eingabe.Value.Date = Gespeichert.Value.Date Then
            Return Gespeichert
        Else
            Return Eingabe
        End If
    End Function

    Private Shared Function DatumOderNichts(oFeld As DevExpress.XtraEditors.DateEdit) As Date?
        If oFeld.EditValue Is Nothing Then
            Return Nothing
        ElseIf oFeld.DateTime = Nothing Then
            Return Nothing
        Else
            Return oFeld.DateTime
        End If
    End Function

    ''' <summary>
    ''' Reads _OrtJournalData directly, so it relies on the record having been loaded through
    ''' OrtJournalData, as Shown does. Checks run in order: description, cost format, then date
    ''' range. The first failure shows a hint, focuses the field and returns False without storing
    ''' anything.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim NeuerSatz = False
        ' For an existing entry the stored type decides. For a new entry the record type is not
        ' set until later, so the form's _ID_JournalTyp is used instead.
        Dim IstMassnahme = (_OrtJournalData.ID_JournalTyp = clsBaseClasses.clsEnums.eOrtJournalType.Maßnahme) OrElse
                    (_GUID_GeometrieJournal.Trim = "" AndAlso _ID_JournalTyp = clsBaseClasses.clsEnums.eOrtJournalType.Maßnahme)
        Dim KostenMaßnahme As Double
        Dim KostenEingabe = txtKostenMaßnahme.Value.Trim
        Dim DatumEingabe = DatumOderNichts(txtDatum)
        Dim DatumEndeEingabe = DatumOderNichts(txtDatumEnde)

        If txtBeschreibung.Value.Trim = "" Then
            EingabeHinweis("Bitte geben Sie eine Bezeichnung für den Eintrag an.", txtBeschreibung)
            Return False
        End If

        If IstMassnahme Then
            If KostenEingabe <> "" AndAlso
               Not Double.TryParse(KostenEingabe, System.Globalization.NumberStyles.Number, _KulturKosten, KostenMaßnahme) Then
                EingabeHinweis("Bitte geben Sie die Kosten als Betrag in Euro an, etwa 1500 oder 1500,50.", txtKostenMaßnahme)
                Return False
            End If
            ' Only calendar days are compared, so an end on the start day passes.
            If DatumEingabe IsNot Nothing AndAlso DatumEndeEingabe IsNot Nothing AndAlso DatumEndeEingabe.Value.Date < DatumEingabe.Value.Date Then
                EingabeHinweis("Das Ende der Maßnahme liegt vor ihrem Beginn.", txtDatumEnde)
                Return False
            End If
        End If

        With _OrtJournalData

            ' Location and type are assigned only when creating; an existing entry keeps both.
            If _GUID_GeometrieJournal.Trim = "" Then 'Neuer Satz
                .GUID_Ort = _GUID_Ort
                .ID_JournalTyp = _ID_JournalTyp
                NeuerSatz = True
            End If

            .Bemerkung = txtBemerkung.Value.Trim
            .Beschreibung = txtBeschreibung.Value.Trim
            .Datum = DatumUebernehmen(.Datum, txtDatum)
            ' Fields that belong only to Maßnahme are written only for that type; other types keep
            ' their stored values. For a new entry the type was set just above.
            If _OrtJournalData.ID_JournalTyp = clsBaseClasses.clsEnums.eOrtJournalType.Maßnahme Then
                .Datum_Ende = DatumUebernehmen(.Datum_Ende, txtDatumEnde)
            End If
            .ID_DetailTyp = ListenId(DetailTypWert)
            If _OrtJournalData.ID_JournalTyp = clsBaseClasses.clsEnums.eOrtJournalType.Maßnahme Then
                .ID_Status_Massnahme = ListenId(StatusMassnahmeWert)
            End If
            If _OrtJournalData.ID_JournalTyp = clsBaseClasses.clsEnums.eOrtJournalType.Maßnahme Then
                ' Clearing the cost text removes a stored cost instead of saving 0.
                If KostenEingabe = "" Then
                    .Kosten_Massnahme = Nothing
                Else
                    .Kosten_Massnahme = KostenMaßnahme
                End If
            End If

            If .Store(True) Then
                _HasSaved = True
                ' A new entry only now has a GUID, so the file viewer is rebound to it and the
                ' heading drops its "Neue…" form.
                If NeuerSatz Then
                    _GUID_GeometrieJournal = .GUID_GeometrieJournal
                    FileViewer.SetGUIDParent(_GUID_GeometrieJournal, Not IsReadOnly)
                    FileViewer.RefreshData()
                    Ueberschrift()
                End If
            Else
                ' Returns False so the dialog stays open with the user's input intact.
                Application.ShowMsgBox_Error("Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.")
                Return False
            End If

        End With

        Return True
    End Function

    Private Sub EingabeHinweis(Text As String, oFeld As Control)
        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Eingabe", Text, _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        ' Focus moves to the offending field after the message is closed.
        oFeld.Focus()
    End Sub

    Private Function CheckFileAdd() As Boolean
        ' Files need an existing parent GUID. For an unsaved entry the user must agree to save
        ' first, and the description is checked before SaveData runs.
        If _GUID_GeometrieJournal.Trim = "" Then
            If clsTaskDialog.ZeigeMeldung(Nothing, "Eintrag speichern?", "Der Eintrag muss zunächst gespeichert werden, um Dateien zuordnen zu können." & ControlChars.NewLine & ControlChars.NewLine & "Möchten Sie den Eintrag jetzt speichern?",
                                      _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then Return False
            If txtBeschreibung.Value.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Bezeichnung angegeben",
                                       "Bitte geben Sie eine Bezeichnung für den Eintrag an.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                txtBeschreibung.Focus()
                Return False
            End If
            If Not SaveData() Then Return False
        End If
        Return True
    End Function

    Private Sub frmEditJournalItem_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes open popups and empties both combo tables before the form goes away.
        CloseCombos()
        txtDetailTyp.ClearDataTable()
        txtStatusMaßnahme.ClearDataTable()
    End Sub

    Private Sub frmEditJournalItem_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' Fields are reset first; then the combos are filled with the stored values preselected,
        ' and the record's values are copied in.
        ClearData()

        txtStatusMaßnahme.IsSorted = True
        _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(txtStatusMaßnahme, clsBaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ort_Journal_Status_Massnahme, CStr(OrtJournalData.ID_Status_Massnahme), 0, "", False)

        DetailTypenFuellen(CStr(OrtJournalData.ID_DetailTyp))

        With OrtJournalData 'Eingabefelder mit Daten füllen.
            txtBemerkung.Value = .Bemerkung
            txtBeschreibung.Value = .Beschreibung
            ' Only the date part goes into the editors; DatumUebernehmen later restores the stored
            ' time if the day is unchanged.
            If .Datum IsNot Nothing Then txtDatum.EditValue = .Datum.Value.Date
            If .Datum_Ende IsNot Nothing Then txtDatumEnde.EditValue = .Datum_Ende.Value.Date
            ' Formatted with the German culture so the same text parses again in SaveData.
            If .Kosten_Massnahme IsNot Nothing Then txtKostenMaßnahme.Value = .Kosten_Massnahme.Value.ToString(_KulturKosten)
        End With

        Ueberschrift()

        ' Read-only mode disables OK and Apply, shows the missing-permission notice and hides the
        ' required-field mark and the add and select buttons.
        FormFooter.OKButtonEnabled = Not IsReadOnly
        FormFooter.ApplyButtonEnabled = Not IsReadOnly
        KeinRechtAnzeigen(Not IsReadOnly, "", "Sie besitzen keine Berechtigung, diesen Eintrag zu bearbeiten.", False)

        Pflichtfelder.Kennzeichnen(txtBeschreibung, Not IsReadOnly)
        Kopfschaltflaechen.Zeigen(grpDateien, cKnopf_FileAdd, Not IsReadOnly)
        Kopfschaltflaechen.Zeigen(grpDateien, cKnopf_FileSelect, Not IsReadOnly)

        txtBeschreibung.Focus()

        txtBemerkung.IsReadOnly = IsReadOnly
        txtBeschreibung.IsReadOnly = IsReadOnly
        txtDatum.Properties.ReadOnly = IsReadOnly
        txtDatumEnde.Properties.ReadOnly = IsReadOnly
        txtKostenMaßnahme.IsReadOnly = IsReadOnly
        txtStatusMaßnahme.IsReadOnly = IsReadOnly
        txtDetailTyp.IsReadOnly = IsReadOnly

        'Dateien einsetzen.
        FileViewer.SetGUIDParent(_GUID_GeometrieJournal, Not IsReadOnly)
        FileViewer.RefreshData()
    End Sub
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Protected Overrides Sub OnFormClosing(e As System.Windows.Forms.FormClosingEventArgs)
        ' Once something has been stored, any close reports OK, so the caller can reload after
        ' Apply followed by Cancel or the window's close box.
        If _HasSaved AndAlso DialogResult <> DialogResult.OK Then DialogResult = DialogResult.OK
        MyBase.OnFormClosing(e)
    End Sub
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The dialog closes only after a successful save; on failure it stays open.
        If SaveData() Then
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        If SaveData() Then
            ' Refreshes the heading so it shows the new description after an existing entry is
            ' saved.
            Ueberschrift()
        End If
    End Sub

    Private Sub FileAdd()
        If IsReadOnly Then Exit Sub
        ' May save a new entry first; the files are added only when a stored GUID exists.
        If Not CheckFileAdd() Then Exit Sub

        FileViewer.AddFiles(Nothing)
    End Sub

    Private Sub FileSelect()
        If IsReadOnly Then Exit Sub
        If Not CheckFileAdd() Then Exit Sub

        FileViewer.SelectFile()
    End Sub

    Private Sub grpDateien_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpDateien.CustomButtonClick
        ' Maps the clicked header button back to its identifier. The ZIP export has no read-only
        ' or saved-entry check here.
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_FileAdd : FileAdd()
            Case cKnopf_FileSelect : FileSelect()
            Case cKnopf_FileSaveZip : FileViewer.SaveZip()
        End Select
    End Sub

End Class
End Namespace

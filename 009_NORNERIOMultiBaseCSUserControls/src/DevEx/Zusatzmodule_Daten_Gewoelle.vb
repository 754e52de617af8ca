' Edits one clsAufnahme as an eGewoelle entry. RefreshData loads the record into the editors, and
' every editor change is written back through WriteDataToAufnahme. Store saves the record and
' copies the shared values to the first tblDaten row of its group. Herkunft, Sammlung and
' Bestimmer are not kept on the Aufnahme: they live in the _GUID_ fields, are read from tblDaten
' on load and are written only to that clsBeobachtung on store. Changing the record or turning
' write protection on stores the current record first and shows a dialog if that fails. Callers
' set Application, then Aufnahme or GUID_Aufnahme, then call RefreshData.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobal
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Public Class Zusatzmodule_Daten_Gewoelle
    Inherits ctlBase

    Private Const cRegistryName As String = "UserControls.Zusatzmodule_Daten_Gewoelle"

#Region "Members"
    ''' <summary>
    ''' Changed only through IsWriteProtected. CanEdit returns False while this is True, so it makes
    ''' the whole control read-only.
    ''' </summary>
    Private _IsWriteProtected As Boolean = False
    ''' <summary>
    ''' Needed by nearly every member. CanEdit returns False while it is Nothing, and the
    ''' GUID_Aufnahme setter does nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' The record being edited. It is replaced by the Aufnahme and GUID_Aufnahme setters and
    ''' dropped, without storing, by the Application setter.
    ''' </summary>
    Private _Aufnahme As clsAufnahme = Nothing
    ''' <summary>
    ''' True while RefreshData fills the editors. The ValueChanged handlers fire during that time,
    ''' and this flag stops them from writing half-loaded or cleared values back into _Aufnahme.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' True when the sample had a full date when it was last loaded or stored.
    ''' </summary>
    Private _HadDatum As Boolean = False
    ''' <summary>
    ''' These three GUIDs are held here rather than on _Aufnahme. WriteDataToAufnahme fills them
    ''' from the combos, and RefreshData fills them from tblDaten when they are empty. Every change
    ''' of record clears them, so the next RefreshData reloads them. Store copies them to the
    ''' clsBeobachtung.
    ''' </summary>
    Private _GUID_Herkunft As String = ""
    Private _GUID_Bestimmer As String = ""
    Private _GUID_Sammlung As String = ""

#End Region

#Region "Events"
    ''' <summary>
    ''' Raised by the location button. This control never sets a location itself, yet CanStore
    ''' rejects an Aufnahme whose GUID_Ort is empty, so a handler must set it.
    ''' </summary>
    Public Event SearchOrt()
#End Region

#Region "Properties"

    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(value As Boolean)
            Dim Erg As Boolean = True
            Dim ErrorMsg As String = ""

            ' An unchanged value returns at once, so setting the same value again neither stores
            ' nor refreshes.
            If _IsWriteProtected = value Then Exit Property

            ' Store must run before _IsWriteProtected is set. Once it is True, CanEdit turns False
            ' and Store would return True without saving anything. False is passed so that a
            ' record without linked data rows is never deleted here.
            If value = True Then
                '----------------------------------------------------
                'Schreibschutz ist aktiviert, Daten noch speichern
                '----------------------------------------------------
                Erg = Store(False, ErrorMsg)
                ' A failed store is only reported. The protection is still switched on below.
                If Erg = False Then
                    ' Store can return False without filling ErrorMsg, for example when
                    ' _Aufnahme.Store fails, so a generic text stands in.
                    If ErrorMsg.Trim = "" Then ErrorMsg = "Die Daten der Aufnahme konnten nicht gespeichert werden."
                    clsTaskDialog.ZeigeMeldung(Nothing, _
                                               "Aufnahme nicht gespeichert", _
                                                ErrorMsg, _
                                                _App.Version.AppTitle, _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Exclamation, _
                                                MessageBoxDefaultButton.Button1)
                End If
            End If

            _IsWriteProtected = value
            ' Re-reads CanEdit, which now includes the new protection state, and sets each
            ' editor's read-only and button state.
            RefreshEnabled()
        End Set
    End Property

    ''' <summary>
    ''' The checks run in order and the first failing one returns False: application present, not
    ''' protected, database editable, record present, then user rights. A saved record (non-empty
    ''' GUID_Aufnahme) needs Owner rights on _Aufnahme.GUID_User. A new one needs AddBeobachtungen.
    ''' For example, a new record whose user lacks AddBeobachtungen gives False, and RefreshEnabled
    ''' then locks every editor.
    ''' </summary>
    Public ReadOnly Property CanEdit As Boolean
        Get
            If _App Is Nothing Then Return False
            If _IsWriteProtected = True Then Return False

            If _App.CanEditFileDataBase = False Then Return False
            If _Aufnahme Is Nothing Then Return False


            ' Receives the message from HasRights, but only the Boolean result is used.
            Dim ErrorString As String

            If _Aufnahme.GUID_Aufnahme.Trim <> "" Then
                '----------------------------------------
                'besteht bereits , Prüfung auf Owner
                '----------------------------------------
                If _App.User.HasRights(eUserRights.Owner, _Aufnahme.GUID_User, ErrorString) = False Then Return False
            Else
                '-----------------------------------------------------
                'neue Aufnahme, Prüfung ob neue Aufnahme erzeugt 
                'werden kann,
                '-----------------------------------------------------
                If _App.User.HasRights(eUserRights.AddBeobachtungen, "", ErrorString) = False Then Return False
            End If

            Return True
        End Get
    End Property

    Public ReadOnly Property GUID_Herkunft As String
        Get
            Return _GUID_Herkunft
        End Get
    End Property

    Public ReadOnly Property GUID_Bestimmer As String
        Get
            Return _GUID_Bestimmer
        End Get
    End Property

    Public ReadOnly Property GUID_Sammlung As String
        Get
            Return _GUID_Sammlung
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored. A new application discards the current record without storing
            ' it, so the caller must set Aufnahme or GUID_Aufnahme again.
            If value Is Nothing Then Exit Property
            _App = value
            _Aufnahme = Nothing
        End Set
    End Property

    Public Property Aufnahme As clsAufnahme
        Get
            Return _Aufnahme
        End Get
        Set(value As clsAufnahme)
            Dim Erg As Boolean = False
            Dim ErrorMsg As String = ""

            ' The outgoing record is stored only when a different object replaces a non-Nothing
            ' one. Store still works on the old _Aufnahme and takes its values from the editors,
            ' which still show the old record. A record with an empty GUID is dropped unsaved.
            If _Aufnahme Is value = False AndAlso _Aufnahme Is Nothing = False Then
                '----------------------------------------------
                'Anderer Datensatz wird neu verwendet
                'Daten des alten Datensatzes speichern
                '----------------------------------------------
                If _Aufnahme.GUID_Aufnahme.Trim <> "" Then
                    Erg = Store(False, ErrorMsg)
                    If Erg = False Then
                        If ErrorMsg.Trim = "" Then ErrorMsg = "Die Daten der Aufnahme konnten nicht gespeichert werden."
                        clsTaskDialog.ZeigeMeldung(Nothing, _
                                                   "Aufnahme nicht gespeichert", _
                                                    ErrorMsg, _
                                                    _App.Version.AppTitle, _
                                                    MessageBoxButtons.OK, _
                                                    MessageBoxIcon.Exclamation, _
                                                    MessageBoxDefaultButton.Button1)
                    End If
                End If
            End If

            ' Clearing the three GUIDs makes the next RefreshData read them from tblDaten for the
            ' new record. This setter does not refresh the editors itself.
            _GUID_Herkunft = ""
            _GUID_Bestimmer = ""
            _GUID_Sammlung = ""
            _Aufnahme = value

        End Set
    End Property

    Public Property GUID_Aufnahme As String
        Get
            If _Aufnahme Is Nothing Then Return ""
            Return _Aufnahme.GUID_Aufnahme
        End Get
        Set(value As String)
            Dim Erg As Boolean = False
            Dim ErrorMsg As String = ""

            ' Without an application nothing changes, not even the cached GUIDs.
            If _App Is Nothing Then Exit Property

            ' With no record yet, a new clsAufnahme is built from the GUID. Nothing is stored.
            If _Aufnahme Is Nothing Then
                '-----------------------------------------------------
                'neue Aufnahme anlegen, alter versuchen zu speichern
                '-----------------------------------------------------
                _Aufnahme = New clsAufnahme(_App, value)

            Else
                ' An equal GUID skips the store, but the cached GUIDs below are still cleared and
                ' will be reloaded by RefreshData.
                If GUID_Equal(_Aufnahme.GUID_Aufnahme, value) = False Then
                    '----------------------------------------
                    'Aufnahme ist bereits vorhanden
                    '----------------------------------------
                    If _Aufnahme.GUID_Aufnahme.Trim <> "" Then
                        '----------------------------------------------
                        'Anderer Datensatz wird neu verwendet
                        'Daten des alten Datensatzes speichern
                        '----------------------------------------------
                        Erg = Store(False, ErrorMsg)
                        If Erg = False Then
                            If ErrorMsg.Trim = "" Then ErrorMsg = "Die Daten der Aufnahme konnten nicht gespeichert werden."
                            clsTaskDialog.ZeigeMeldung(Nothing, _
                                                       "Aufnahme nicht gespeichert", _
                                                        ErrorMsg, _
                                                        _App.Version.AppTitle, _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Exclamation, _
                                                        MessageBoxDefaultButton.Button1)
                        End If
                    End If
                    ' The same object is reused with the new GUID, even when the store of the old
                    ' record failed.
                    _Aufnahme.GUID_Aufnahme = value
                End If
            End If


            _GUID_Herkunft = ""
            _GUID_Bestimmer = ""
            _GUID_Sammlung = ""
        End Set
    End Property

#End Region

#Region "Store"

    ''' <summary>
    ''' A cleared editor gives either a Nothing EditValue or a DateTime equal to the default Date
    ''' value, and both count as having no date.
    ''' </summary>
    Private ReadOnly Property HatDatum As Boolean
        Get
            If txtDatum.EditValue Is Nothing Then Return False
            If txtDatum.DateTime = Nothing Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' .Date drops the time part, so only the calendar day is written to the Aufnahme. With no date
    ''' the result is an empty Date?.
    ''' </summary>
    Private ReadOnly Property DatumWert As Date?
        Get
            If HatDatum = False Then Return Nothing
            Return txtDatum.DateTime.Date
        End Get
    End Property

    ''' <summary>
    ''' Collects every message instead of stopping at the first, so the user sees all missing inputs
    ''' at once. Store joins the messages into one text.
    ''' </summary>
    Private Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean
        Dim erg As Boolean = True

        If _Aufnahme Is Nothing Then Return False

        ' Without rights only the permission message is returned, and the field checks are
        ' skipped.
        If CanEdit = False Then
            If Errors IsNot Nothing Then Errors.Add("Sie besitzen keine Berechtigung für diese Aktion.")
            Return False
        End If

        If _Aufnahme.GUID_Ort.Trim = "" Then
            Errors.Add("Bitte wählen Sie einen Fundort aus.")
            erg = False
        End If
        ' A missing date always blocks a new record (empty GUID). A saved record is blocked only
        ' if it had a full date when it was last loaded or stored. For example, a record saved
        ' with only month and year loads with _HadDatum False and can be stored without a date. A
        ' record that had a date cannot have it removed.
        If HatDatum = False Then
            If GUID_Empty(_Aufnahme.GUID_Aufnahme) = True Then
                Errors.Add("Bitte wählen Sie ein Beobachtungsdatum aus.")
                erg = False
            Else
                If _HadDatum = True Then
                    Errors.Add("Bitte wählen Sie ein Beobachtungsdatum aus.")
                    erg = False
                End If
            End If
        End If


        Return erg
    End Function


#End Region

#Region "New"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Called before values are read in WriteDataToAufnahme and Store, so none of the five
    ''' dropdowns is left open while their values are used.
    ''' </summary>
    Public Sub CloseCombos()
        txtBeobachter.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtBeutegreifer.ClosePopup(False)
        txtBestimmer.ClosePopup(False)
        txtSammlung.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' Runs on every editor change and copies the editors into _Aufnahme. Nothing is saved here;
    ''' Store does that. It is skipped while loading and when there is no record.
    ''' </summary>
    Private Sub WriteDataToAufnahme()
        If _Aufnahme Is Nothing Then Exit Sub
        If _IsLoading = True Then Exit Sub

        CloseCombos()

        With _Aufnahme
            ' The record type is forced to eGewoelle on every write. Store later copies it to the
            ' linked row as ID_AddIn.
            .ID_Aufnahmetyp = eAddInType.eGewoelle
            .Datum = DatumWert
            ' A Nothing combo value becomes "". CheckCombo fills an empty selection with the
            ' formatted empty GUID, so "" appears only when Value is Nothing.
            .GUID_Beobachter = If(txtBeobachter.Value?.ToString, "")
            .Bemerkung = txtBemerkung.Value

            'Beutegreifer
            If IsNumber(txtBeutegreifer.Value) = True Then
                .ID_Art = txtBeutegreifer.Value
            End If

            'Herkunft,Sammlung,Bestimmer müssen ähnlich wie bei der Beobachtung im ctl_ flüchtig gespeichert 
            'und erst bei der Speicherung geschrieben werden.
            _GUID_Herkunft = If(txtHerkunft.Value?.ToString, "")
            _GUID_Sammlung = If(txtSammlung.Value?.ToString, "")
            _GUID_Bestimmer = If(txtBestimmer.Value?.ToString, "")
        End With
    End Sub

    ''' <summary>
    ''' Saves the sample and copies the shared values to its first linked observation. It returns
    ''' True without saving when the user may not edit, so a read-only record never raises a
    ''' warning. It returns False with ErrorMsg unchanged when the sample's own Store or that of its
    ''' linked observation fails.
    ''' </summary>
    Public Function Store(DeleteIfNoBeobachtungen As Boolean, ByRef ErrorMsg As String) As Boolean
        Dim GUID As String = ""
        Dim Beob As clsBeobachtung = Nothing
        Dim GUID_Ort As String = ""
        Dim Errors As New List(Of String)

        'Combos schließen
        CloseCombos()

        ' With no edit rights the call returns True without validating or writing, so callers
        ' raise no warning for read-only records.
        If CanEdit = False Then
            'Keine Berechtigung, Return=true!
            Return True
        End If

        ' Failed checks stop the call before anything is written. For example, a new record with
        ' neither location nor date gives two lines joined by vbCrLf.
        If CanStore(Errors) = False Then
            ErrorMsg = StringListToString(Errors, "", "", True, "", vbCrLf)
            Return False
        End If

        ' The editor values are copied once more before saving, so the latest state is stored even
        ' if no change event ran since the last edit.
        WriteDataToAufnahme()
        If _Aufnahme.Store = False Then Return False
        ' Updated only after a successful save, so the date rule in CanStore follows what is
        ' stored, not what was typed.
        _HadDatum = _Aufnahme.Datum.HasValue

        'Suche ersten datensatz in der Gewölle-Kette
        GUID = _App.NetObjects.Functions.GetFirstGUID_Daten_From_GUID_Group(_App, _Aufnahme.GUID_Aufnahme)


        If GUID.Trim <> "" Then
            '------------------------------------
            'Es existiert eine Beobachtung
            '------------------------------------
            Beob = New clsBeobachtung(_App, GUID)


            ' Only this first row receives the location, date, observer, the three cached GUIDs
            ' and the record type.
            With Beob
                .Set_GUID_Ort(_Aufnahme.GUID_Ort, False)
                .Datum = _Aufnahme.Datum
                .GUID_Beobachter = _Aufnahme.GUID_Beobachter
                .GUID_Herkunft = GUID_Herkunft
                .GUID_Bestimmer = GUID_Bestimmer
                .GUID_Sammlung = GUID_Sammlung
                .ID_AddIn = _Aufnahme.ID_Aufnahmetyp
                ' At this point the Aufnahme itself is already saved. A failure here returns False
                ' with ErrorMsg unchanged.
                If .Store(True) = False Then Return False
            End With


        Else
            '------------------------------------------------------------------------
            'Es existiert keine Beobachtung, Prüfung auf Löschung
            '------------------------------------------------------------------------
            If DeleteIfNoBeobachtungen = True Then
                'Aufnahme löschen

                With _Aufnahme
                    ' The location is read before Delete and written back after it, so the reset
                    ' record keeps it no matter what Delete does to the object.
                    GUID_Ort = .GUID_Ort

                    .Delete()
                    ' An empty GUID makes the object a new record. CanEdit then checks
                    ' AddBeobachtungen, and CanStore requires a date on the next store.
                    .GUID_Aufnahme = ""

                    'Neuen Datensatz, nur Ort Eintragen!
                    .GUID_Ort = GUID_Ort

                    'Werte neu schreiben 
                    .Datum = DatumWert
                    .GUID_Beobachter = If(txtBeobachter.Value?.ToString, "")
                    .Bemerkung = txtBemerkung.Value

                    'Beutegreifer
                    If IsNumber(txtBeutegreifer.Value) = True Then
                        ' As in WriteDataToAufnahme, a non-numeric Beutegreifer leaves ID_Art
                        ' unchanged.
                        .ID_Art = txtBeutegreifer.Value
                    End If

                    ' Reloads the editors from the reset record. The cached Herkunft, Sammlung and
                    ' Bestimmer GUIDs are not cleared, so the combos keep those selections.
                    RefreshData()
                End With


            End If

        End If

        Return True
    End Function

#End Region

#Region "Refresh"
    Private Sub RefreshEnabled()
        ' The local copy evaluates the CanEdit property, and its rights checks, only once per
        ' call.
        Dim CanEdit As Boolean = Me.CanEdit

        ' The location and month fields are display-only. The location changes only through its
        ' button, which raises SearchOrt, and that button follows CanEdit.
        txtOrtsbezeichnung.IsReadOnly = True
        txtMonat.IsReadOnly = True
        txtBemerkung.IsReadOnly = Not CanEdit
        txtBeobachter.IsReadOnly = Not CanEdit
        ' txtDatum is locked through its Properties.ReadOnly, while the other editors use
        ' IsReadOnly.
        txtDatum.Properties.ReadOnly = Not CanEdit
        txtHerkunft.IsReadOnly = Not CanEdit
        txtBeutegreifer.IsReadOnly = Not CanEdit
        txtSammlung.IsReadOnly = Not CanEdit
        txtBestimmer.IsReadOnly = Not CanEdit


        txtOrtsbezeichnung.IsButtonEnabled = CanEdit
        txtBeobachter.IsButtonEnabled = CanEdit
        txtHerkunft.IsButtonEnabled = CanEdit
        txtBeutegreifer.IsButtonEnabled = CanEdit
        txtBestimmer.IsButtonEnabled = CanEdit
        txtSammlung.IsButtonEnabled = CanEdit

    End Sub

    ''' <summary>
    ''' Blanks every editor. This runs inside RefreshData while _IsLoading is True, so the change
    ''' events it triggers do not write the blanks into _Aufnahme.
    ''' </summary>
    Private Sub ClearForm()
        txtBemerkung.Value = ""
        txtBeobachter.Value = ""
        txtBeutegreifer.Value = ""
        txtHerkunft.Value = ""
        txtSammlung.Value = ""
        txtBestimmer.Value = ""
        txtDatum.EditValue = Nothing
        txtMonat.Value = ""
        txtOrtsbezeichnung.Value = ""
        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' Loads _Aufnahme into the editors. The steps run in this order: set _IsLoading, note
    ''' _HadDatum, clear, fill, then set the enabled state. With no record the form stays blank and,
    ''' because CanEdit is False, read-only.
    ''' </summary>
    Public Sub RefreshData()
        Dim lngTemp As Integer
        Dim lngTemp2 As Integer

        _IsLoading = True
        ' Takes the date state as loaded, which is what CanStore compares against when the date is
        ' later cleared.
        _HadDatum = _Aufnahme IsNot Nothing AndAlso _Aufnahme.Datum.HasValue

        ClearForm()
        RefreshEnabled()

        If _Aufnahme Is Nothing Then
            _IsLoading = False
            Exit Sub
        End If

        Me.SuspendLayout()


        ' The tblDaten lookup runs only when the cached GUID is empty and the record is saved.
        ' After a record switch the first refresh reads the stored value, and later refreshes keep
        ' the user's unsaved pick. NZ turns a missing value into "".
        If _GUID_Herkunft.Trim = "" And _Aufnahme.GUID_Aufnahme.Trim <> "" Then

            _GUID_Herkunft = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Herkunft", "tblDaten", "GUID_Group=" & FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                                       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End If
        If _GUID_Sammlung.Trim = "" And _Aufnahme.GUID_Aufnahme.Trim <> "" Then

            _GUID_Sammlung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Sammlung", "tblDaten", "GUID_Group=" & FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                                       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End If
        If _GUID_Bestimmer.Trim = "" And _Aufnahme.GUID_Aufnahme.Trim <> "" Then

            _GUID_Bestimmer = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Bestimmer", "tblDaten", "GUID_Group=" & FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                                       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End If

        If _Aufnahme.Ort Is Nothing = False Then
            txtOrtsbezeichnung.Value = _Aufnahme.Ort.Ortsbezeichnung
        End If

        '---------------------------------------
        'Daten oder nur Monat/Jahr anzeigen
        '---------------------------------------
        If _Aufnahme.Datum.HasValue = True Then
            'Datum
            txtDatum.EditValue = _Aufnahme.Datum.Value
            txtMonat.Value = _Aufnahme.Datum.Value.Month & "/" & _Aufnahme.Datum.Value.Year
        Else
            'Monat/Jahr
            lngTemp = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Monat", "tblDaten", "GUID_Group=" & FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                                       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            lngTemp2 = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Jahr", "tblDaten", "GUID_Group=" & FormatGUID(_Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True),
                                                                       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

            ' The date editor is left empty, so HatDatum is False and a later Store writes no
            ' date.
            txtDatum.EditValue = Nothing
            If lngTemp2 > 0 Then
                If lngTemp > 0 Then
                    txtMonat.Value = lngTemp & "/" & lngTemp2
                Else
                    txtMonat.Value = CStr(lngTemp2)
                End If
            Else
                txtMonat.Value = ""
            End If


        End If

        '-----------------
        'Check Comboboxen
        '-----------------
        CheckCombo(txtBeobachter, _Aufnahme.GUID_Beobachter)
        ' ID_Art is converted to the String parameter here.
        CheckCombo(txtBeutegreifer, _Aufnahme.ID_Art)
        CheckCombo(txtHerkunft, _GUID_Herkunft)
        CheckCombo(txtSammlung, _GUID_Sammlung)
        CheckCombo(txtBestimmer, _GUID_Bestimmer)


        '-----------------------------------
        'noch nicht vorhandene Daten setzen
        '-----------------------------------
        txtBemerkung.Value = _Aufnahme.Bemerkung

        '----------------------------------
        'Focus auf erstes Steuerelement
        '----------------------------------
        txtOrtsbezeichnung.Focus()

        ' Runs again after the editors are filled, so the final read-only state matches CanEdit
        ' for the loaded record.
        RefreshEnabled()

        ' Cleared before ResumeLayout. From here on, user edits write back to _Aufnahme.
        _IsLoading = False

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Control is matched by reference against the five combos; any other control is ignored.
    ''' Beobachter, Bestimmer, Sammlung and Herkunft follow the same steps. An empty value becomes
    ''' the formatted empty GUID. The standard table is attached when the control has none or the
    ''' dataset cache no longer holds it; otherwise ClearValues is applied to the attached table.
    ''' The value is added if missing, the control refreshes if required, and the value is set.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim Columns As List(Of String) = New List(Of String)
        Dim sVisibleColumn As String = ""

        If Control Is txtBeobachter Then
            ' An empty selection becomes the formatted empty GUID, so the combo always holds a
            ' concrete value.
            If sValue.Trim = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            '---------------------------
            'Datatable zuordnen
            '---------------------------
            If txtBeobachter.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher) = False Then
                Columns.Clear()
                Columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher))

                With txtBeobachter
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher, True),
                                            _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher),
                                            _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher),
                                            Columns)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher)
            End If

            '-------------------------------------
            'Prüfung Beobachter_ID ob vorhanden
            '-------------------------------------
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher, sValue) = False Then
                '------------------------------
                'Beobachter hinzufügen
                '------------------------------
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher, sValue)
            End If

            ' Refreshes before Value is set, so the value is looked up in the current list.
            If txtBeobachter.MustRefresh = True Then txtBeobachter.Refresh()
            txtBeobachter.Value = sValue
        End If

        If Control Is txtBestimmer Then
            If sValue.Trim = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            '---------------------------
            'Datatable zuordnen
            '---------------------------
            If txtBestimmer.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher) = False Then
                Columns.Clear()
                Columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher))

                With txtBestimmer
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher, True),
                                            _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher),
                                            _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher),
                                            Columns)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher)
            End If

            '-------------------------------------
            'Prüfung Beobachter_ID ob vorhanden
            '-------------------------------------
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher, sValue) = False Then
                '------------------------------
                'Beobachter hinzufügen
                '------------------------------
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboBesucher, sValue)
            End If

            If txtBestimmer.MustRefresh = True Then txtBestimmer.Refresh()
            txtBestimmer.Value = sValue
        End If

        If Control Is txtSammlung Then
            If sValue.Trim = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            '---------------------------
            'Datatable zuordnen
            '---------------------------
            If txtSammlung.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.tblComboSammlung) = False Then
                Columns.Clear()
                Columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboSammlung))

                With txtSammlung
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.tblComboSammlung, True),
                                            _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboSammlung),
                                            _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboSammlung),
                                            Columns)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboSammlung)
            End If

            '-------------------------------------
            'Prüfung Beobachter_ID ob vorhanden
            '-------------------------------------
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboSammlung, sValue) = False Then
                '------------------------------
                'Beobachter hinzufügen
                '------------------------------
                _App.NetObjects.ComboBoxDatasets.AddValue(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboSammlung, sValue)
            End If

            If txtSammlung.MustRefresh = True Then txtSammlung.Refresh()
            txtSammlung.Value = sValue
        End If

        If Control Is txtHerkunft Then
            If sValue.Trim = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            '---------------------------
            'Datatable zuordnen
            '---------------------------
            If txtHerkunft.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.tblComboHerkunft) = False Then
                Columns.Clear()
                Columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboHerkunft))

                With txtHerkunft
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.tblComboHerkunft, True),
                                            _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboHerkunft),
                                            _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.tblComboHerkunft),
                                            Columns)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboHerkunft)
            End If

            '-------------------------------------
            'Prüfung Beobachter_ID ob vorhanden
            '-------------------------------------
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboHerkunft, sValue) = False Then
                '------------------------------
                'Beobachter hinzufügen
                '------------------------------
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.tblComboHerkunft, sValue)
            End If

            If txtHerkunft.MustRefresh = True Then txtHerkunft.Refresh()
            txtHerkunft.Value = sValue
        End If

        ' Beutegreifer differs from the other combos. An empty value is not replaced, the table is
        ' attached only when the control has none without asking the cache, and the display column
        ' is always forced to Art_User_Display.
        If Control Is txtBeutegreifer Then
            sVisibleColumn = "Art_User_Display"
            '---------------------------
            'Datatable zuordnen
            '---------------------------
            If txtBeutegreifer.DataTable Is Nothing = True Then
                Columns.Clear()
                Columns.Add(sVisibleColumn)

                With txtBeutegreifer
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.dtHubschrauber_Beutegreifer, True),
                                           sVisibleColumn,
                                          _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.dtHubschrauber_Beutegreifer),
                                          Columns)
                End With
            Else
                ' An existing table keeps its data, but its visible columns are reset to the
                ' single display column on every call.
                Columns.Clear()
                Columns.Add(sVisibleColumn)
                txtBeutegreifer.VisibleColumns = Columns
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeutegreifer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.dtHubschrauber_Beutegreifer)
            End If

            ' The display member is reassigned only when it differs from Art_User_Display.
            If txtBeutegreifer.DisplayMember <> sVisibleColumn Then
                txtBeutegreifer.DisplayMember = sVisibleColumn
            End If

            '-------------------------------------
            'Prüfung Beobachter_ID ob vorhanden
            '-------------------------------------
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeutegreifer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.dtHubschrauber_Beutegreifer, sValue) = False Then
                '------------------------------
                'Beobachter hinzufügen
                '------------------------------
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeutegreifer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.dtHubschrauber_Beutegreifer, sValue)
            End If

            With txtBeutegreifer
                ' Refreshes before the value is set, as for the other combos.
                If .MustRefresh = True Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
#End Region

#Region "Handles"
    Private Sub txtOrtsbezeichnung_ButtonClick(Sender As Object) Handles txtOrtsbezeichnung.ButtonClick
        ' Leaves choosing the location to the host. No location is set here.
        RaiseEvent SearchOrt
    End Sub

    Private Sub Aufnahme_ValueChanged(Sender As Object) Handles txtBestimmer.ValueChanged,
                                                                txtBeobachter.ValueChanged,
                                                                txtBeutegreifer.ValueChanged,
                                                                txtHerkunft.ValueChanged,
                                                                txtSammlung.ValueChanged,
                                                                txtBemerkung.ValueChanged
        ' Every combo or remark change is written back at once. This is a no-op while _IsLoading
        ' is True.
        WriteDataToAufnahme()
    End Sub

    Private Sub txtDatum_EditValueChanged(sender As Object, e As EventArgs) Handles txtDatum.EditValueChanged
        ' The date editor raises a different event signature, so it has its own handler that does
        ' the same write-back.
        WriteDataToAufnahme()
    End Sub

#End Region

End Class
End Namespace

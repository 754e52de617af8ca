' Edits one clsAufnahme record's survey fields: date, main and further fishers, device, current
' type, catch efficiency, survey type and remarks. RefreshData copies the record and its numbered
' details into the controls and fills empty fields from registry defaults when IsNeueAufnahme is
' set. WriteDataToAufnahme writes back the plain fields, StoreAufnahmeDetails writes back the
' numbered details, and CanStore collects German validation messages. Callers set Application and
' Aufnahme first, because the data methods exit or return early while the record is Nothing.
' CanEdit switches every editor between editable and read-only.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
''' <summary>
''' Every public member implements IFischkatasterBereich, so callers can drive the control through
''' that interface alone.
''' </summary>
Public Class Fischkataster_Befischung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase
    Implements IFischkatasterBereich

    ''' <summary>
    ''' Die Registry kann man für Standardwerte und letztes Formularsetting verwenden.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Fischkataster"

#Region "Membervariables and Properties"

    Private _App As clsApplication = Nothing
    Private _Aufnahme As clsAufnahme = Nothing
    Private _CanEdit As Boolean = False
    ''' <summary>
    ''' When True, RefreshData fills empty fields from registry defaults, and CanStore demands a
    ''' date and, if configured, a fisher.
    ''' </summary>
    Private _IsNeueAufnahme As Boolean = False
    Private _HatBeobachtungen As Boolean = False

    ''' <summary>
    ''' These properties are hidden from the designer and not serialized, so their values are only
    ''' set at run time.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Application As clsApplication Implements IFischkatasterBereich.Application
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Aufnahme As clsAufnahme Implements IFischkatasterBereich.Aufnahme
        Get
            Return _Aufnahme
        End Get
        Set(value As clsAufnahme)
            _Aufnahme = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CanEdit As Boolean Implements IFischkatasterBereich.CanEdit
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
            ' Read-only state is applied again at once, so changing CanEdit after loading takes
            ' effect without another RefreshData.
            RefreshEnabled()
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property IsNeueAufnahme As Boolean Implements IFischkatasterBereich.IsNeueAufnahme
        Get
            Return _IsNeueAufnahme
        End Get
        Set(value As Boolean)
            _IsNeueAufnahme = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property HatBeobachtungen As Boolean Implements IFischkatasterBereich.HatBeobachtungen
        Get
            Return _HatBeobachtungen
        End Get
        Set(value As Boolean)
            _HatBeobachtungen = value
        End Set
    End Property

    Private ReadOnly Property HatDatum As Boolean
        Get
            ' DateTime <> Nothing compares against DateTime's default value, so an editor that
            ' holds that default still counts as having no date.
            Return txtDatumBefischung.EditValue IsNot Nothing AndAlso txtDatumBefischung.DateTime <> Nothing
        End Get
    End Property

#End Region

#Region "Public/Friend code"

    Public Sub RefreshData(ReloadCombos As Boolean) Implements IFischkatasterBereich.RefreshData

        ' Clearing the three combo tables happens before the record check, so it runs even when no
        ' record is set.
        If ReloadCombos Then
            txtBefischer.ClearDataTable()
            txtStromart.ClearDataTable()
            txtErfassungstyp.ClearDataTable()
        End If

        ' With no record, the editors keep whatever they showed before.
        If _Aufnahme Is Nothing Then Exit Sub

        If _Aufnahme.Datum.HasValue Then
            txtDatumBefischung.EditValue = _Aufnahme.Datum.Value
        Else
            txtDatumBefischung.EditValue = Nothing
        End If

        Dim sGUID As String = _Aufnahme.GUID_Beobachter
        ' The registry default fisher is used only when the stored GUID is empty and the record is
        ' new; existing records keep their empty fisher.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID) AndAlso _IsNeueAufnahme Then
            sGUID = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Befischer", "")
        End If
        CheckCombo(txtBefischer, sGUID)

        txtWeitereBefischer.Value = _Aufnahme.WeitereBeobachter.Trim()

        ' Detail 124 holds the device text shown in txtGeraet, and StoreAufnahmeDetails writes it
        ' back under the same key.
        txtGeraet.Value = _Aufnahme.Details.GetWert(124)
        If txtGeraet.Value.Trim = "" AndAlso _IsNeueAufnahme Then
            txtGeraet.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Geraet", "")
        End If
        CheckCombo(txtStromart, _Aufnahme.Details.GetIDReferenz(122))

        ' A non-numeric stored value for detail 123 is shown as empty rather than as raw text.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_Aufnahme.Details.GetWert(123)) Then
            txtFangeffektivitaet.Value = _Aufnahme.Details.GetWert(123)
        Else
            txtFangeffektivitaet.Value = ""
        End If

        Dim iVal As Integer = _Aufnahme.Details.GetIDReferenz(120)
        ' A survey type reference of 0 counts as unset. For a new record the registry default ("0"
        ' if absent) is used only when it is numeric: a stored "5" selects 5, while "x" leaves 0.
        If iVal = 0 AndAlso _IsNeueAufnahme Then
            sGUID = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Erfassungstyp", "0")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sGUID) Then iVal = CInt(sGUID)
        End If
        ' The Integer is converted implicitly to CheckCombo's String parameter.
        CheckCombo(txtErfassungstyp, iVal)

        txtBemerkungen.Value = _Aufnahme.Bemerkung.Trim()

    End Sub

    ''' <summary>
    ''' Only the date, main fisher, further fishers and remarks are written here, so a full save
    ''' also needs StoreAufnahmeDetails.
    ''' </summary>
    Public Function WriteDataToAufnahme() As Boolean Implements IFischkatasterBereich.WriteDataToAufnahme
        If _Aufnahme Is Nothing Then Return False
        With _Aufnahme
            If HatDatum Then
                .Datum = txtDatumBefischung.DateTime
            Else
                ' Assigning Nothing clears the nullable date, so HasValue is False on the next
                ' RefreshData.
                .Datum = Nothing
            End If
            ' Wert yields "" when the combo has no value, and that empty string becomes the stored
            ' fisher GUID.
            .GUID_Beobachter = Wert(txtBefischer)
            .WeitereBeobachter = txtWeitereBefischer.Value.Trim
            .Bemerkung = txtBemerkungen.Value.Trim
        End With
        Return True
    End Function

    ''' <summary>
    ''' The combo values are read before the null check; with no record nothing changes and False is
    ''' returned.
    ''' </summary>
    Public Function StoreAufnahmeDetails() As Boolean Implements IFischkatasterBereich.StoreAufnahmeDetails
        Dim sStromart As String = Wert(txtStromart)
        Dim sErfassungstyp As String = Wert(txtErfassungstyp)

        If _Aufnahme Is Nothing Then Return False
        With _Aufnahme
            ' The device is always written, even as an empty string, with 0 as the third argument.
            .Details.Add(124, txtGeraet.Value.Trim, 0)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtFangeffektivitaet.Value.Trim) Then
                .Details.Add(123, txtFangeffektivitaet.Value.Trim, 0)
            Else
                .Details.Delete(123)
            End If

            ' The ID goes in the third argument, which RefreshData reads back through
            ' GetIDReferenz. A selection of "3" gives Add(122, "", "3"), while "0", "" or
            ' non-numeric text removes detail 122 instead.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sStromart) AndAlso sStromart <> "0" Then
                .Details.Add(122, "", sStromart)
            Else
                .Details.Delete(122)
            End If
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sErfassungstyp) AndAlso sErfassungstyp <> "0" Then
                .Details.Add(120, "", sErfassungstyp)
            Else
                .Details.Delete(120)
            End If

        End With
        Return True
    End Function

    ''' <summary>
    ''' Messages are appended to Errors, and a new list is created when Nothing is passed, which the
    ''' caller receives through ByRef. Returns False if any check failed; with no record, the result
    ''' is True.
    ''' </summary>
    Public Function CanStore(ByRef Errors As List(Of String)) As Boolean Implements IFischkatasterBereich.CanStore
        Dim bRec As Boolean = True

        If Errors Is Nothing Then Errors = New List(Of String)
        If _Aufnahme Is Nothing Then Return True

        If HatDatum Then
            ' The date is compared against the current local time, so a later time on the current
            ' day also fails.
            If txtDatumBefischung.DateTime > Now Then
                Errors.Add("Das Befischungsdatum darf nicht in der Zukunft liegen.")
                bRec = False
            End If
            If txtDatumBefischung.DateTime.Year < 1753 Then
                Errors.Add("Bitte geben Sie ein gültiges Datum für die Befischung an." & vbNewLine &
                           "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.")
                bRec = False
            End If
        Else
            ' Without a date, a new record always fails. An existing record fails only if it had a
            ' stored date, so an undated old record can be saved but a stored date cannot be
            ' removed.
            If _IsNeueAufnahme Then
                Errors.Add("Bitte geben Sie ein Datum für die Befischung an.")
                bRec = False
            ElseIf _Aufnahme.Datum.HasValue Then
                Errors.Add("Bitte geben Sie ein Datum für die Befischung an.")
                bRec = False
            End If
        End If

        ' The check reads the fisher stored in the record, not the combo, so it reflects the
        ' user's choice only after WriteDataToAufnahme has run; existing records are exempt.
        If _App.Optionen.RequiredFields.Beobachter AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_Aufnahme.GUID_Beobachter) AndAlso _IsNeueAufnahme Then
            Errors.Add("Bitte geben Sie einen Befischer an.")
            bRec = False
        End If

        Return bRec

    End Function

    ''' <summary>
    ''' Every editor is emptied, the fisher combo is reset to none and the other two to 0, and
    ''' read-only state is applied again; the record itself is untouched.
    ''' </summary>
    Public Sub ClearForm() Implements IFischkatasterBereich.ClearForm
        txtDatumBefischung.EditValue = Nothing
        txtWeitereBefischer.Value = ""
        txtGeraet.Value = ""
        txtFangeffektivitaet.Value = ""
        txtBemerkungen.Value = ""

        CheckCombo(txtBefischer, "")
        CheckCombo(txtStromart, "0")
        CheckCombo(txtErfassungstyp, "0")
        RefreshEnabled()
    End Sub

    Public Sub CloseCombos() Implements IFischkatasterBereich.CloseCombos
        txtBefischer.ClosePopup(False)
        txtStromart.ClosePopup(False)
        txtErfassungstyp.ClosePopup(False)
    End Sub

    Public Sub RefreshPflichtfelder() Implements IFischkatasterBereich.RefreshPflichtfelder

        ' Without an application, the required-field markers are left as they are.
        If _App Is Nothing Then Exit Sub

        Dim b As Boolean = _App.Optionen.ViewSettings.IsMarkRequiredControls

        Pflichtfelder.Kennzeichnen(txtDatumBefischung, b)

        ' The fisher is marked only when marking is on and the fisher option is required, which
        ' matches the condition used in CanStore.
        Pflichtfelder.Kennzeichnen(txtBefischer, b AndAlso _App.Optionen.RequiredFields.Beobachter)

    End Sub

#End Region

#Region "Protected Overrides"

    ''' <summary>
    ''' The layout rows are compacted first, then the remarks item gets two row heights with its
    ''' caption above it.
    ''' </summary>
    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()
        FischkatasterZeilen.Verdichten(LayoutMain, Font)
        clsLayoutZeilen.SetItemHeight(itemBemerkungen, FischkatasterZeilen.Zeilenhoehe(Font) * 2)
        clsLayoutZeilen.SetItemCaptionOben(itemBemerkungen)
    End Sub

#End Region

#Region "Private code"

    ''' <summary>
    ''' Combos get both read-only and button state, so their buttons are disabled too; the date
    ''' editor is set through its Properties.
    ''' </summary>
    Private Sub RefreshEnabled()
        txtBefischer.IsReadOnly = Not _CanEdit
        txtBefischer.IsButtonEnabled = _CanEdit
        txtDatumBefischung.Properties.ReadOnly = Not _CanEdit
        txtWeitereBefischer.IsReadOnly = Not _CanEdit
        txtGeraet.IsReadOnly = Not _CanEdit
        txtStromart.IsReadOnly = Not _CanEdit
        txtStromart.IsButtonEnabled = _CanEdit
        txtFangeffektivitaet.IsReadOnly = Not _CanEdit
        txtErfassungstyp.IsReadOnly = Not _CanEdit
        txtErfassungstyp.IsButtonEnabled = _CanEdit
        txtBemerkungen.IsReadOnly = Not _CanEdit
    End Sub

    ''' <summary>
    ''' Fills a combo from its dataset and selects sValue. The fisher combo uses GUIDs and turns
    ''' blank input into the formatted empty GUID; the other two use numeric IDs, with blank or
    ''' non-numeric input becoming "0". Nothing happens without an application or for any other
    ''' field.
    ''' </summary>
    Private Sub CheckCombo(oFeld As NORNERIO.Standard.Controls.DevEx.FilterTextBox, sValue As String)
        If _App Is Nothing Then Exit Sub
        If oFeld Is txtBefischer Then
            If sValue.Trim = "" Then
                Dim tmp As Guid = Guid.Empty
                sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(tmp.ToString)
            End If
            _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue, 0, "", True)
        Else
            If sValue.Trim = "" Then sValue = "0"
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"
            If oFeld Is txtStromart Then
                _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, clsComboBoxDatasets.eComboDatasetTyp.TYPE_Stromart, sValue, 0, "", False)
            ElseIf oFeld Is txtErfassungstyp Then
                _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, clsComboBoxDatasets.eComboDatasetTyp.TYPE_Erfassungstyp, sValue, 0, "", False)
            End If
        End If
    End Sub

    Private Shared Function Wert(oFeld As NORNERIO.Standard.Controls.DevEx.FilterTextBox) As String
        ' CObj with ?. turns a Nothing value into "" before trimming: Nothing gives "", and " 12 "
        ' gives "12".
        Return If(CObj(oFeld.Value)?.ToString(), "").Trim()
    End Function

#End Region

End Class
End Namespace

' Edits the approval block of an Aufnahme: an authority combo, an approval date, a file reference,
' an occasion combo and a free-text occasion. RefreshData copies values from the Aufnahme into the
' fields. WriteDataToAufnahme writes the date and file reference back onto the object, and
' StoreAufnahmeDetails writes the combo choices and free text into its Details under keys 127, 121
' and 125. Application must be set before the combos can be filled, because CheckCombo exits
' without it. Setting CanEdit switches every field's read-only state through RefreshEnabled.
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class Fischkataster_Genehmigung
    Inherits ctlBase
    Implements IFischkatasterBereich

    Private _App As BaseClasses.clsApplication = Nothing
    Private _Aufnahme As BaseClasses.clsAufnahme = Nothing
    Private _CanEdit As Boolean = False
    Private _IsNeueAufnahme As Boolean = False
    Private _HatBeobachtungen As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " direkte Funktionen  "

    <System.ComponentModel.Browsable(False),
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Application As BaseClasses.clsApplication Implements IFischkatasterBereich.Application
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False),
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Aufnahme As BaseClasses.clsAufnahme Implements IFischkatasterBereich.Aufnahme
        Get
            Return _Aufnahme
        End Get
        Set(ByVal value As BaseClasses.clsAufnahme)
            _Aufnahme = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False),
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CanEdit As Boolean Implements IFischkatasterBereich.CanEdit
        Get
            Return _CanEdit
        End Get
        Set(ByVal value As Boolean)
            _CanEdit = value
            ' Re-applies read-only state right away, so a permission change takes effect without a
            ' refresh.
            RefreshEnabled()
        End Set
    End Property

    <System.ComponentModel.Browsable(False),
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property IsNeueAufnahme As Boolean Implements IFischkatasterBereich.IsNeueAufnahme
        Get
            Return _IsNeueAufnahme
        End Get
        Set(ByVal value As Boolean)
            _IsNeueAufnahme = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False),
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property HatBeobachtungen As Boolean Implements IFischkatasterBereich.HatBeobachtungen
        Get
            Return _HatBeobachtungen
        End Get
        Set(ByVal value As Boolean)
            _HatBeobachtungen = value
        End Set
    End Property

    Public Sub RefreshData(ByVal ReloadCombos As Boolean) Implements IFischkatasterBereich.RefreshData
        If ReloadCombos Then
            ' Only the occasion combo's table is cleared here; the authority combo keeps whatever
            ' it holds.
            txtAnlass.ClearDataTable()
        End If

        ' Without an Aufnahme the fields keep their previous contents.
        If _Aufnahme Is Nothing Then Exit Sub

        ' Detail 127 carries the authority ID as its reference value; CheckCombo fills the combo
        ' and preselects that ID.
        Me.CheckCombo(txtObereFischereibehoerde, CStr(_Aufnahme.Details.GetIDReferenz(127)))

        If _Aufnahme.DatumGenehmigung.HasValue Then
            txtDatumGenehmigung.EditValue = _Aufnahme.DatumGenehmigung.Value
        Else
            txtDatumGenehmigung.EditValue = Nothing
        End If

        txtAktenzeichen.Value = _Aufnahme.Aktenzeichen.Trim()
        Me.CheckCombo(txtAnlass, CStr(_Aufnahme.Details.GetIDReferenz(121)))
        txtAnlassSonstiges.Value = _Aufnahme.Details.GetWert(125)

    End Sub

    Public Function WriteDataToAufnahme() As Boolean Implements IFischkatasterBereich.WriteDataToAufnahme
        If _Aufnahme Is Nothing Then Return False

        With _Aufnahme
            ' DateTime <> Nothing compares against DateTime.MinValue, so an editor showing the
            ' minimum date stores no date.
            If txtDatumGenehmigung.EditValue IsNot Nothing AndAlso txtDatumGenehmigung.DateTime <> Nothing Then
                .DatumGenehmigung = txtDatumGenehmigung.DateTime
            Else
                .DatumGenehmigung = Nothing
            End If

            .Aktenzeichen = txtAktenzeichen.Value.Trim
        End With

        Return True
    End Function

    Public Function StoreAufnahmeDetails() As Boolean Implements IFischkatasterBereich.StoreAufnahmeDetails
        ' Read before the Nothing check; Wert turns an empty field into "".
        Dim sObereFischereibehoerde As String = Me.Wert(txtObereFischereibehoerde)
        Dim sAnlass As String = Me.Wert(txtAnlass)

        If _Aufnahme Is Nothing Then Return False

        With _Aufnahme
            ' A non-numeric value or "0" means no selection, so the detail is deleted rather than
            ' stored with ID 0, e.g. "12" gives Add(127, "", 12) and "" gives Delete(127).
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sObereFischereibehoerde) AndAlso sObereFischereibehoerde <> "0" Then
                .Details.Add(127, "", CInt(sObereFischereibehoerde))
            Else
                .Details.Delete(127)
            End If

            ' Written on every store, even when empty, with reference 0.
            .Details.Add(125, txtAnlassSonstiges.Value.Trim, 0) ' Sonstiges

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sAnlass) AndAlso sAnlass <> "0" Then
                .Details.Add(121, "", CInt(sAnlass))
            Else
                .Details.Delete(121)
            End If
        End With

        Return True
    End Function

    Public Function CanStore(ByRef Errors As System.Collections.Generic.List(Of String)) As Boolean Implements IFischkatasterBereich.CanStore
        ' Errors is created if Nothing so callers get a usable list; this section adds no checks
        ' and always passes.
        If Errors Is Nothing Then Errors = New System.Collections.Generic.List(Of String)

        Return True
    End Function

    Public Sub ClearForm() Implements IFischkatasterBereich.ClearForm
        txtObereFischereibehoerde.Value = ""
        txtDatumGenehmigung.EditValue = Nothing
        txtAktenzeichen.Value = ""
        txtAnlassSonstiges.Value = ""
        ' The occasion is reset through CheckCombo with "0", which does nothing when Application
        ' is unset, while the other fields are cleared directly.
        CheckCombo(txtAnlass, "0")

        RefreshEnabled()
    End Sub

    Public Sub CloseCombos() Implements IFischkatasterBereich.CloseCombos
        txtObereFischereibehoerde.ClosePopup(False)
        txtAnlass.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' This section marks no fields as required.
    ''' </summary>
    Public Sub RefreshPflichtfelder() Implements IFischkatasterBereich.RefreshPflichtfelder
    End Sub

    Public Sub FokusErstesFeld()
        txtObereFischereibehoerde.Focus()
    End Sub

    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()
        ' Runs after the base layout so the compaction works on the finished rows of LayoutMain.
        FischkatasterZeilen.Verdichten(Me.LayoutMain, Me.Font)
    End Sub

#End Region

#Region " Funktionen "

    Private Sub RefreshEnabled()
        txtObereFischereibehoerde.IsReadOnly = Not _CanEdit
        txtDatumGenehmigung.Properties.ReadOnly = Not _CanEdit
        txtAktenzeichen.IsReadOnly = Not _CanEdit
        txtAnlass.IsReadOnly = Not _CanEdit
        ' The occasion's button is disabled too, so its popup can't be opened while read-only.
        txtAnlass.IsButtonEnabled = _CanEdit
        txtAnlassSonstiges.IsReadOnly = Not _CanEdit
    End Sub

#End Region

#Region " Finden und befüllen von Comboboxen "

    Private Sub CheckCombo(ByVal oFeld As FilterTextBox, ByVal sValue As String)
        If _App Is Nothing Then Exit Sub

        ' Empty or non-numeric input falls back to "0", e.g. " " or "abc" both become "0".
        If sValue.Trim = "" Then sValue = "0"
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

        ' The field is matched by reference to pick its dataset type; any other field is left
        ' untouched.
        If oFeld Is txtObereFischereibehoerde Then
            _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Obere_Fischereibehoerden, sValue, 0, "", False)

        ElseIf oFeld Is txtAnlass Then
            _App.NetObjects.ComboBoxDatasets.FuelleAuswahlfeld(oFeld, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Projekt_Anlass, sValue, 0, "", False)

        End If
    End Sub

    Private Shared Function Wert(ByVal oFeld As FilterTextBox) As String
        ' A Nothing value gives "" instead of failing, and surrounding spaces are removed.
        Return If(oFeld.Value?.ToString(), "").Trim()
    End Function

#End Region

End Class
End Namespace

' Provides a dialog for viewing, creating or editing one Biberrevierdetail entry that is held in a
' clsOrt object. Assigning the Ort property runs SetData, which loads both combo lists from the
' application's combo datasets, copies the object's fields into the editors and decides between
' add, edit and read-only mode. Confirming with OK runs SaveData, which validates the input,
' writes it back to the same Ort object and stores it; the dialog closes with DialogResult.OK only
' when storing succeeds.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx
Public Class frmEditBiberrevierItem
    Inherits Standard.Controls.DevEx.frmBase

#Region "Öffentliche Eigenschaften"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Must be assigned before Ort, because the Ort setter calls SetData, which reads the combo
    ''' datasets through _App.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    Private _Ort As clsOrt = Nothing
    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)

            ' Every assignment reloads the whole form from the new object, discarding any unsaved
            ' input in the editors.
            _Ort = value
            SetData()

        End Set
    End Property

#End Region

#Region "Private Hilfseigenschaften"

    ''' <summary>
    ''' The combo value is passed through clsGlobalFunctions.NZ with "0" as the second argument,
    ''' then converted to text and trimmed; "0" is the same value ClearData uses for no selection.
    ''' </summary>
    Private ReadOnly Property OrtsstatusWert As String
        Get
            Return CStr(clsGlobalFunctions.NZ(txtOrtsstatus.Value, "0")).Trim
        End Get
    End Property

    Private ReadOnly Property BiberrevierdetailWert As String
        Get
            Return CStr(clsGlobalFunctions.NZ(txtBiberrevierdetail.Value, "0")).Trim
        End Get
    End Property

#End Region

#Region "Erzeuger"

    Private _Schreibgeschuetzt As Boolean = False

    ''' <summary>
    ''' The write-protection flag and the application are set before Ort on purpose, since the Ort
    ''' setter immediately runs SetData, which needs both.
    ''' </summary>
    Public Sub New(Application As clsApplication,
                   Ort As clsOrt,
                   Optional Schreibgeschuetzt As Boolean = False)

        InitializeComponent()
        _Schreibgeschuetzt = Schreibgeschuetzt
        Me.Application = Application
        Me.Ort = Ort

    End Sub

    ''' <summary>
    ''' Leaves the form empty; a caller must set Application and then Ort to load any data.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

    End Sub

#End Region

#Region "Öffentliche Methoden"

    Public Sub CloseCombos()

        txtBiberrevierdetail.ClosePopup(False)
        txtOrtsstatus.ClosePopup(False)

    End Sub

#End Region

#Region "Private Methoden"

    ''' <summary>
    ''' Only Root gets the mode-specific caption (add, edit or show), while the window title stays
    ''' the same in every mode.
    ''' </summary>
    Private Sub Ueberschrift(Text As String)

        Root.Text = Text
        Me.Text = "Biberrevierdetail"

    End Sub

    Private Sub SetData()

        Dim Filter As New List(Of String)
        Dim Editierbar As Boolean = False

        ' Resetting first means a date missing on the object leaves its field empty instead of
        ' keeping a value from an earlier Ort.
        ClearData()

        Filter.Clear()
        Filter.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus))
        With txtOrtsstatus
            .IsSorted = True
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus),
                          Filter)
            .Refresh()
        End With

        Filter.Clear()
        Filter.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail))
        With txtBiberrevierdetail
            .IsSorted = True
            .ClearDataTable()
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail),
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail),
                          _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail),
                          Filter)
            .Refresh()
        End With

        With Ort

            txtOrtsbezeichnung.Value = .Ortsbezeichnung
            txtBemerkung.Value = .Bemerkung
            txtNummer.Value = .Nummer
            ' Only the date part is shown, so any time of day on the stored value is dropped.
            If .Gueltig_Ab IsNot Nothing Then txtGueltigAb.EditValue = .Gueltig_Ab.Value.Date
            If .Gueltig_Bis IsNot Nothing Then txtGueltigBis.EditValue = .Gueltig_Bis.Value.Date

            ' IDs are converted to text so they can be set as combo values; an ID of 0 gives "0",
            ' which SaveData treats as no selection.
            txtOrtsstatus.Value = CStr(.ID_Status)
            txtBiberrevierdetail.Value = CStr(.ID_Biberrevierdetail)

        End With

        ' Editing requires both that the form was not opened write-protected and that the Ort
        ' object allows it; the same test is repeated in SaveData.
        Editierbar = Not _Schreibgeschuetzt AndAlso Ort.CanEdit("")
        If Editierbar Then

            FormFooter.OKButtonVisible = True

            ' An empty GUID means the object has not been stored yet, so the caption says add
            ' instead of edit.
            If clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) Then
                Ueberschrift("Biberrevierdetail hinzufügen")
            Else
                Ueberschrift("Biberrevierdetail bearbeiten")
            End If
            txtOrtsbezeichnung.Focus()

        Else

            FormFooter.OKButtonVisible = False
            Ueberschrift("Biberrevierdetail anzeigen")
            txtOrtsbezeichnung.Focus()

        End If

        txtBemerkung.IsReadOnly = Not Editierbar
        txtOrtsbezeichnung.IsReadOnly = Not Editierbar
        txtNummer.IsReadOnly = Not Editierbar
        txtGueltigAb.Properties.ReadOnly = Not Editierbar
        txtGueltigBis.Properties.ReadOnly = Not Editierbar
        txtOrtsstatus.IsReadOnly = Not Editierbar
        txtBiberrevierdetail.IsReadOnly = Not Editierbar

    End Sub

    Private Sub ClearData()

        txtBemerkung.Value = ""
        txtOrtsbezeichnung.Value = ""
        txtNummer.Value = ""
        txtGueltigAb.EditValue = Nothing
        txtGueltigBis.EditValue = Nothing
        txtBiberrevierdetail.Value = CStr(0)
        txtOrtsstatus.Value = CStr(0)

    End Sub

    ''' <summary>
    ''' Returns Nothing both for an empty editor and for a DateTime equal to the default Date value,
    ''' so the object never receives that placeholder date.
    ''' </summary>
    Private Shared Function DatumOderNichts(oFeld As DevExpress.XtraEditors.DateEdit) As Date?

        If oFeld.EditValue Is Nothing Then Return Nothing

        Dim dt As Date = oFeld.DateTime
        If dt = Nothing Then
            Return Nothing
        Else
            Return dt
        End If

    End Function

    ''' <summary>
    ''' Returns True only after a successful Store; on any validation or storage failure it shows a
    ''' message and leaves the dialog open for correction.
    ''' </summary>
    Private Function SaveData() As Boolean

        Dim Editierbar As Boolean = False

        Editierbar = Not _Schreibgeschuetzt AndAlso Ort.CanEdit("")
        If Not Editierbar Then Return False

        If txtOrtsbezeichnung.Value.Trim = "" Then
            Application.ShowMsgBox_Error("Keine Bezeichnung angegeben",
                                         "Bitte geben Sie eine Bezeichnung für den Eintrag an.")
            Return False
        End If

        ' For example, if the combo value is still "0" from ClearData, the check fails and the
        ' entry is rejected before anything is written to Ort.
        If BiberrevierdetailWert = CStr(0) Then
            Application.ShowMsgBox_Error("Kein Biberrevierdetail ausgewählt",
                                         "Bitte wählen Sie ein Biberrevierdetail für den Eintrag aus.")
            Return False
        End If

        ' The fields are copied onto the Ort object before Store runs, so they remain changed on
        ' that object even if storing fails.
        With Ort
            .Bemerkung = txtBemerkung.Value.Trim
            .Ortsbezeichnung = txtOrtsbezeichnung.Value.Trim
            .Nummer = txtNummer.Value.Trim
            .Gueltig_Ab = DatumOderNichts(txtGueltigAb)
            .Gueltig_Bis = DatumOderNichts(txtGueltigBis)
            .ID_Status = CInt(OrtsstatusWert)
            .ID_Biberrevierdetail = CInt(BiberrevierdetailWert)
        End With

        If Ort.Store() Then
            Return True
        Else
            Application.ShowMsgBox_Error("Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.")
            Return False
        End If

    End Function

#End Region

#Region "Ereignisbehandlungsroutinen"

    Private Sub frmEditBiberrevierItem_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        CloseCombos()
        ' Detaches the combo data tables that SetData attached, after the open popups have been
        ' closed.
        txtOrtsstatus.ClearDataTable()
        txtBiberrevierdetail.ClearDataTable()

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        DialogResult = DialogResult.Cancel
        Close()

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' If saving fails, the handler returns without setting a result, so the dialog stays open.
        If Not SaveData() Then Exit Sub

        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub frmEditBiberrevierItem_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        txtOrtsbezeichnung.Focus()

    End Sub

#End Region

End Class
End Namespace

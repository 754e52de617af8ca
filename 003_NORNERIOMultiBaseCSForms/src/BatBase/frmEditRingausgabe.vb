' A dialog that creates or edits one ring-issue record (clsRingausgabe) and saves it through that
' object's Store call. The caller sets Application, and optionally GUID_Ausgabe and
' GUID_Beobachter, before showing the form. When the form is shown, it either builds an empty
' record or loads the one for GUID_Ausgabe, fills the inputs and prepares the state and
' ring-colour lookup fields. OK copies the inputs back and closes with DialogResult.OK only if
' storing succeeds. Cancel closes with DialogResult.Cancel.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

Namespace BatBase
Public Class frmEditRingausgabe

    Private Const cRegistryName As String = "Forms.BatBase.frmEditRingausgabe"
    ''' <summary>
    ''' A fresh instance is the default, so the caller is expected to replace it through Application
    ''' before the form is shown.
    ''' </summary>
    Private _App As clsApplication = New clsApplication
    ''' <summary>
    ''' Empty means a new record should be created; after a successful save it holds the key of the
    ''' stored record.
    ''' </summary>
    Private _GUID_Ausgabe As String = ""
    Private _Ringausgabe As clsRingausgabe
    ''' <summary>
    ''' Copied onto the record on OK; in edit mode it is overwritten with the loaded record's value.
    ''' </summary>
    Private _GUID_Beobachter As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub


    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    Public Property GUID_Ausgabe As String
        Get
            Return _GUID_Ausgabe
        End Get
        Set(value As String)
            ' Trim is called on the value, so setting Nothing throws; whitespace-only input
            ' becomes empty and is then treated as a new record.
            _GUID_Ausgabe = value.Trim
        End Set
    End Property

    Public Property GUID_Beobachter As String
        Get
            Return _GUID_Beobachter
        End Get
        Set(value As String)
            _GUID_Beobachter = value.Trim
        End Set
    End Property


    ''' <summary>
    ''' Only direct children of KryptonPanel are visited; for each FilterTextBox the popup is closed
    ''' and its table is cleared.
    ''' </summary>
    Private Sub frmEditRingausgabe_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        For Each controlObject As Object In KryptonPanel.Controls
            If TypeOf controlObject Is Standard.Controls.FilterTextBox Then
                Dim filterTextBox As Standard.Controls.FilterTextBox = TryCast(controlObject, Standard.Controls.FilterTextBox)
                filterTextBox.ClosePopup(False)
                filterTextBox.ClearDataTable()
            End If
        Next
    End Sub

    Private Sub frmEditAtlas_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' An empty key selects create mode; any other key loads that record before the controls
        ' are filled.
        If _GUID_Ausgabe.Trim = "" Then
            '--- Neuer Datensatz
            _Ringausgabe = New clsRingausgabe(_App)
            ClearData()
            KryptonHeader.Values.Heading = "Ringausgabe hinzufügen"
            txtAusgabedatum.Value = Now
        Else
            '--- Datensatz wurde übergeben
            _Ringausgabe = New clsRingausgabe(_App, _GUID_Ausgabe)
            KryptonHeader.Values.Heading = "Ringausgabe bearbeiten"
            ' Resets every input first, so the record's values below are written over known
            ' defaults.
            ClearData()

            With _Ringausgabe
                txtBemerkung.Value = .Bemerkung
                txtAusgabedatum.Value = .Ausgabedatum.Value
                txtMenge.Value = .Menge
                txtSerie.Value = .Serie
                txtSerienNr.Value = .SerienNr
                chkListeZurueck.Checked = .Flag_Liste
                txtFehlendeRinge.Value = .FehlendeRinge
                txtSummeFehlendeRinge.Value = .FehlendeRinge_Summe
                ' The loaded record's observer replaces any value the caller set before showing
                ' the form.
                _GUID_Beobachter = .GUID_Beobachter
            End With
        End If

        ' Must run after _Ringausgabe exists, because CheckCombo reads its ID_Bundesland and
        ' ID_Farbe.
        CheckCombo(txtBundesland)
        CheckCombo(txtRingfarbe)

        txtAusgabedatum.Focus()

    End Sub


    ''' <summary>
    ''' The argument is compared by reference to the two lookup fields; any other control is
    ''' ignored. On the first call a field is set up as a drop-down list bound to the standard
    ''' table. On later calls its existing table is reset with ClearValues instead.
    ''' </summary>
    Private Sub CheckCombo(Control As Object)

        Dim displayValues As List(Of String) = New List(Of String)
        Dim filterTextBox As Standard.Controls.FilterTextBox

        If Control Is txtBundesland Then
            Dim bundeslandID As String = _Ringausgabe.ID_Bundesland

            If txtBundesland.DataTable Is Nothing Then
                displayValues.Clear()
                displayValues.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Bundesland))
                filterTextBox = txtBundesland
                filterTextBox.Type = Standard.Controls.FilterTextBox.eType.DropDownList
                filterTextBox.OwnerForm = Me.ParentForm
                filterTextBox.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Bundesland, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Bundesland), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Bundesland), displayValues)
                filterTextBox.IsShowAllIfOnlyOneLeft = True
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBundesland.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Bundesland)
            End If
            ' Adds the record's current ID to the table when it is missing, so the assignment
            ' below can select it even if the standard table lacks that entry.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBundesland.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Bundesland, bundeslandID) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBundesland.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Bundesland, bundeslandID)
            End If

            txtBundesland.Refresh()
            txtBundesland.Value = bundeslandID
        End If

        If Control Is txtRingfarbe Then
            Dim farbeID As String = _Ringausgabe.ID_Farbe

            If txtRingfarbe.DataTable Is Nothing Then
                displayValues.Clear()
                displayValues.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Ringfarbe))
                filterTextBox = txtRingfarbe
                filterTextBox.Type = Standard.Controls.FilterTextBox.eType.DropDownList
                filterTextBox.OwnerForm = Me.ParentForm
                filterTextBox.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Ringfarbe, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Ringfarbe), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Ringfarbe), displayValues)
                filterTextBox.IsShowAllIfOnlyOneLeft = True
            Else
                ' Same steps as for the state field, using the ring-colour dataset type.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtRingfarbe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Ringfarbe)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRingfarbe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Ringfarbe, farbeID) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtRingfarbe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BatBase_Ringfarbe, farbeID)
            End If

            txtRingfarbe.Refresh()
            txtRingfarbe.Value = farbeID
        End If

    End Sub

    ''' <summary>
    ''' Text inputs become empty, the date becomes now, the lookup fields become 0 and the checkbox
    ''' is cleared.
    ''' </summary>
    Private Sub ClearData()

        txtBemerkung.Value = ""
        txtAusgabedatum.Value = Now
        txtMenge.Value = ""
        txtRingfarbe.Value = 0
        txtSerie.Value = ""
        txtSerienNr.Value = ""
        txtFehlendeRinge.Value = ""
        txtSummeFehlendeRinge.Value = 0
        txtRingfarbe.Value = 0
        txtBundesland.Value = 0
        chkListeZurueck.Checked = False

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the inputs back onto the record held since the form was shown; the save decides
    ''' whether the dialog closes.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        With _Ringausgabe
            .Bemerkung = txtBemerkung.Value.Trim
            .Ausgabedatum = txtAusgabedatum.Value
            ' A non-numeric lookup value leaves the record's previous ID unchanged rather than
            ' clearing it.
            If IsNumber(txtRingfarbe.Value) Then .ID_Farbe = txtRingfarbe.Value
            If IsNumber(txtBundesland.Value) Then .ID_Bundesland = txtBundesland.Value
            .GUID_Beobachter = _GUID_Beobachter
            .Flag_Liste = chkListeZurueck.Checked
            ' Non-numeric or empty quantity input is stored as 0; for example, "12" becomes 12 and
            ' "" becomes 0.
            If IsNumber(txtMenge.Value) Then .Menge = txtMenge.Value Else .Menge = 0
            .Serie = txtSerie.Value.Trim
            .SerienNr = txtSerienNr.Value.Trim
            ' If Store fails, the form stays open with the entered values so the user can retry or
            ' cancel.
            If .Store Then
                ' Read back after saving so the caller can get the new record's key from
                ' GUID_Ausgabe.
                _GUID_Ausgabe = .GUID_Ausgabe
                DialogResult = DialogResult.OK
                Me.Close()
            Else
                MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End With

    End Sub


End Class
End Namespace

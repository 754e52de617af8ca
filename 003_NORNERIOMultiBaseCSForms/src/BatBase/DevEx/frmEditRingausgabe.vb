' Provides a dialog that creates or edits one ring issue record. On Shown it either builds a fresh
' clsRingausgabe or loads one by the GUID set beforehand, fills the editors, prepares the state
' and colour filter boxes and derives the quantity from the serial number. The OK handler
' validates the quantity, copies the editors back into the record, recomputes the missing rings
' and stores it. On success the GUID is kept and the dialog closes with OK. Application and the
' GUIDs must be set before showing, because Shown reads _App and _GUID_Ausgabe directly.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx

Namespace BatBase.DevEx
Public Class frmEditRingausgabe
    Inherits frmBase

    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Blank means a new record; after a successful store it holds the stored record's GUID, so the
    ''' caller can read it through GUID_Ausgabe once the dialog returns OK.
    ''' </summary>
    Private _GUID_Ausgabe As String = ""

    ''' <summary>
    ''' Created only in Shown; the OK handler and CheckCombo dereference it, so they rely on Shown
    ''' having run first.
    ''' </summary>
    Private _Ringausgabe As clsRingausgabe

    ''' <summary>
    ''' Taken from the loaded record or from the caller and written back unchanged on OK, since no
    ''' editor on this form changes it.
    ''' </summary>
    Private _GUID_Beobachter As String = ""


    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    Public Property GUID_Ausgabe() As String
        Get
            Return _GUID_Ausgabe
        End Get
        Set(value As String)
            ' Stored trimmed, so a whitespace-only GUID is treated as a new record in Shown.
            _GUID_Ausgabe = value.Trim
        End Set
    End Property

    Public Property GUID_Beobachter() As String
        Get
            Return _GUID_Beobachter
        End Get
        Set(value As String)
            _GUID_Beobachter = value.Trim
        End Set
    End Property
#Region "Zugriff auf Daten"
    Private ReadOnly Property HatDatum() As Boolean
        Get
            ' Both an empty editor and Date.MinValue count as no date, and the OK handler then
            ' stores Nothing.
            Return txtAusgabedatum.EditValue IsNot Nothing AndAlso txtAusgabedatum.DateTime <> Date.MinValue
        End Get
    End Property
#End Region
#Region "Eventhandler der Steuerelemente"
    ''' <summary>
    ''' Closes popups and releases the data tables of the FilterTextBox controls placed directly in
    ''' LayoutMain; controls nested deeper are not visited.
    ''' </summary>
    Private Sub frmEditRingausgabe_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim Filter As FilterTextBox
        For Each Control As Control In LayoutMain.Controls
            Filter = TryCast(Control, FilterTextBox)
            If Filter Is Nothing Then Continue For

            Filter.ClosePopup(False)
            Filter.ClearDataTable()
        Next

    End Sub

    Private Sub frmEditRingausgabe_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If _GUID_Ausgabe.Trim = "" Then
            ' Neue Ringausgabe
            _Ringausgabe = New clsRingausgabe(_App)
            ClearData()

            BearbeitungTitelSetzen(Root, "Ringausgabe", "Neue Ringausgabe", True, "")

            txtAusgabedatum.EditValue = Now
        Else
            ' Vorhandene Ringausgabe laden 
            _Ringausgabe = New clsRingausgabe(_App, _GUID_Ausgabe)
            ' ClearData runs after the title is set and before the fields are filled, so defaults
            ' remain only where the record supplies nothing.
            BearbeitungTitelSetzen(Root, "Ringausgabe", "Neue Ringausgabe", False, _Ringausgabe.Serie & " " & _Ringausgabe.SerienNr)

            ClearData()

            With _Ringausgabe
                txtBemerkung.Value = .Bemerkung

                If .Ausgabedatum.HasValue Then
                    txtAusgabedatum.EditValue = .Ausgabedatum.Value
                Else
                    txtAusgabedatum.EditValue = Nothing
                End If

                txtMenge.Value = CStr(.Menge)
                txtSerie.Value = .Serie
                txtSerienNr.Value = .SerienNr

                ' The record's flag is turned into list value 1 or 2 by ListeZurueckSetzen.
                ListeZurueckSetzen(.Flag_Liste)

                txtFehlendeRinge.Value = .FehlendeRinge
                txtSummeFehlendeRinge.Value = CStr(.FehlendeRinge_Summe)

                _GUID_Beobachter = .GUID_Beobachter
            End With
        End If

        ' Runs for new and loaded records alike; for a new record the IDs come from the freshly
        ' constructed object.
        CheckCombo(txtBundesland)
        CheckCombo(txtRingfarbe)
        ' Called last so that a quantity derivable from the serial number overrides the loaded
        ' Menge and locks the field.
        MengeNachSerienNr()

        txtAusgabedatum.Focus()
    End Sub

    Private Sub txtSerienNr_ValueChanged(Sender As Object) Handles txtSerienNr.ValueChanged
        MengeNachSerienNr()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim Menge As Integer = 0
        ' Validation happens before any field is copied, so an invalid quantity leaves
        ' _Ringausgabe untouched and the dialog open.
        If MengeAusEingabe(Menge) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Menge",
                "Die Menge muss eine ganze Zahl ab 0 sein.",
                _App.Version.AppTitle,
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            txtMenge.FocusEditor()
            Return
        End If
        With _Ringausgabe
            .Bemerkung = txtBemerkung.Value.Trim

            If HatDatum Then
                .Ausgabedatum = txtAusgabedatum.DateTime
            Else
                .Ausgabedatum = Nothing
            End If

            ' A non-numeric selection leaves the previous ID on the record unchanged.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtRingfarbe.Value) Then
                .ID_Farbe = CInt(txtRingfarbe.Value)
            End If
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBundesland.Value) Then
                .ID_Bundesland = CInt(txtBundesland.Value)
            End If

            .GUID_Beobachter = _GUID_Beobachter

            ' Only list value "1" yields True; 2 or an empty value yields False.
            .Flag_Liste = CStr(txtListeZurueck.Value) = CStr(1)
            .Menge = Menge
            .Serie = txtSerie.Value.Trim
            .SerienNr = txtSerienNr.Value.Trim

            ' Computed before Store so the saved missing-ring values match the series and serial
            ' number just entered.
            .FehlendeRingeBerechnen()

            ' On failure the dialog stays open and the object keeps the edited values, so OK can
            ' be retried.
            If .Store Then
                _GUID_Ausgabe = .GUID_Ausgabe

                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert",
                "Die Daten konnten nicht gespeichert werden.",
                _App.Version.AppTitle,
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Handles txtBundesland or txtRingfarbe. The first call loads the standard table for the
    ''' dataset and later calls clear its values. The record's current ID is then made present, the
    ''' box is refreshed and the ID is selected. Any other control gives an empty value and nothing
    ''' happens. An ID of 0 becomes "0", which is not empty, so it is still processed.
    ''' </summary>
    Private Sub CheckCombo(Control As Object)
        Dim Filter As FilterTextBox = Nothing
        Dim Dataset As clsComboBoxDatasets.eComboDatasetTyp
        Dim Value As String
        Dim Spalten As List(Of String) = New List(Of String)

        If Control Is txtBundesland Then
            Filter = txtBundesland
            Dataset = clsComboBoxDatasets.eComboDatasetTyp.Bundesland
            Value = CStr(_Ringausgabe.ID_Bundesland)
        ElseIf Control Is txtRingfarbe Then
            Filter = txtRingfarbe
            Dataset = clsComboBoxDatasets.eComboDatasetTyp.Ringfarbe
            Value = CStr(_Ringausgabe.ID_Farbe)
        Else
            Value = ""
        End If
        If Value <> "" Then
            If Filter.DataTable Is Nothing Then
                Spalten.Clear()
                Spalten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(Dataset))
                With Filter
                    .Type = FilterTextBox.eType.Validation
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(Dataset, True, 0, clsEnums.eAddInType.BatBase, "", ""),
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(Dataset),
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(Dataset), Spalten)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(Filter.DataTable, Dataset)
            End If
            ' Adds the record's ID when the standard list lacks it, so a stored ID still shows as
            ' the selection.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(Filter.DataTable, Dataset, Value) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(Filter.DataTable, Dataset, Value)
            End If

            Filter.Refresh()

            Filter.Value = Value
        End If
    End Sub
#End Region
#Region "Hilfsfunktionen"
    Private Sub MengeNachSerienNr()
        Dim Menge As Integer

        ' When the serial number yields a quantity, the field is filled and locked; otherwise it
        ' becomes editable and keeps its current text.
        If clsRingausgabe.MengeAusSerienNr(txtSerienNr.Value, Menge) = True Then
            txtMenge.Value = CStr(Menge)
            txtMenge.IsReadOnly = True
        Else
            txtMenge.IsReadOnly = False
        End If

    End Sub

    ''' <summary>
    ''' Ermittelt aus dem Inhalt des Eingabefeldes die Menge. Ist das Eingabefeld leer, wird 0 zurückgegeben.
    ''' </summary>
    Private Function MengeAusEingabe(ByRef Menge As Integer) As Boolean
        Dim Text As String

        Text = txtMenge.Value.Trim
        If Text = "" Then
            Menge = 0
            Return True
        Else
            ' Example: " 12 " is trimmed and gives 12, "-3" parses but is rejected as negative,
            ' and "abc" fails to parse.
            If Integer.TryParse(Text, Menge) = False OrElse Menge < 0 Then
                Return False
            End If
            Return True
        End If
    End Function

    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtAusgabedatum.EditValue = Now
        txtMenge.Value = ""
        txtRingfarbe.Value = CStr(0)
        txtSerie.Value = ""
        txtSerienNr.Value = ""
        txtFehlendeRinge.Value = ""
        txtSummeFehlendeRinge.Value = CStr(0)
        txtBundesland.Value = CStr(0)

        ListeZurueckSetzen(False)
    End Sub

    ''' <summary>
    ''' Builds the flag table on the first call only, then selects 1 for True and 2 for False.
    ''' </summary>
    Private Sub ListeZurueckSetzen(Wert As Boolean)
        Dim Spalten As List(Of String) = New List(Of String)

        If txtListeZurueck.DataTable Is Nothing Then
            Spalten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Flag))
            With txtListeZurueck
                .Type = FilterTextBox.eType.Validation
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Flag, False, 0, clsEnums.eAddInType.None, "", ""),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Flag),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Flag), Spalten)
            End With
        End If

        ' Refreshes only when the control reports that its list needs it.
        If txtListeZurueck.MustRefresh Then txtListeZurueck.Refresh()

        txtListeZurueck.Value = CStr(If(Wert = True, 1, 2))
    End Sub

#End Region

End Class
End Namespace

' Edits the wolf count data of one observation. The total count, unit, details and remark are kept
' on the observation object, while the age and sex breakdowns are rows of a monitoring table, each
' matched to an input field by its ID_Parameter. RefreshData clears the fields, fills the unit
' dropdown and the observation values, then reloads the table and copies each row's Wert_Long into
' its field. Store closes the dropdown and validates through CanStore. Only if that passes does it
' save the observation, reload the table, write the fields back into the rows and save the table.
' Application must be set before any refresh or store, because options, dropdown data and
' monitoring data are all read through it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Namespace DevEx
Public Class Monitoring_Wolf_Anzahl
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Deklarationen"

    ''' <summary>
    ''' Set only through the Application property; Optionen, CheckCombo and MonitoringDaten
    ''' dereference it without a check.
    ''' </summary>
    Private _App As clsApplication = Nothing
    Private _Beobachtung As clsBeobachtung = Nothing
    ''' <summary>
    ''' Created lazily on first use and then reused for every later observation.
    ''' </summary>
    Private _MonitoringDaten As clsMonitoringDaten = Nothing
    Private ReadOnly Property Optionen As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property
    ''' <summary>
    ''' Holds the monitoring rows last loaded; it is disposed and replaced on every reload and
    ''' dropped whenever Beobachtung changes.
    ''' </summary>
    Private _Table As DataTable = Nothing

    Private _CanEdit As Boolean = False

#End Region

#Region "erzeugen / beenden / öffnen / schließen"

#End Region

#Region "Public Properties"

    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
            ' Setting the flag immediately reapplies the read-only state of every input.
            RefreshButtons()
        End Set
    End Property
    Public Property Beobachtung As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(value As clsBeobachtung)
            _Beobachtung = value
            ' The previous observation's rows are discarded, but the fields keep showing old
            ' values until RefreshData runs.
            If _Table IsNot Nothing Then
                _Table?.Dispose()
                _Table = Nothing
            End If
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Assigning Nothing is ignored, so the earlier application stays in use.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The getter reapplies GUID_Daten and the type on every access, so the object always targets
    ''' the current Beobachtung. It fails when Beobachtung is Nothing, which is why callers check
    ''' that first.
    ''' </summary>
    Private ReadOnly Property MonitoringDaten As clsMonitoringDaten
        Get
            If _MonitoringDaten Is Nothing Then _MonitoringDaten = New clsMonitoringDaten(_App)
            With _MonitoringDaten
                .GUID_Daten = Beobachtung.GUID_Daten
                .ID_MonitoringTyp = clsEnums.eAddInType.Wolf
            End With
            Return _MonitoringDaten
        End Get
    End Property

    ''' <summary>
    ''' Only acts for txtEinheit. Blank or non-numeric input becomes "0", which the rest of the
    ''' control treats as an empty unit.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim popupFields As New List(Of String)

        If Control Is txtEinheit Then
            If sValue.Trim = "" Then sValue = "0"
            If IsNumber(sValue.Trim) = False Then sValue = "0"

            ' The dropdown table is rebuilt when it is missing or when the shared dataset has
            ' changed since the Ticks stamped on the control.
            If txtEinheit.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Einheit, txtEinheit.Ticks) Then
                popupFields.Clear()
                popupFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))
                With txtEinheit
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), _
                                  popupFields)
                End With
            Else
                ' Otherwise the existing table is kept and ClearValues is called on it, so the
                ' table is not rebuilt on every refresh.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit)
            End If

            ' If a stored unit ID is not in the standard list, it is added so that the dropdown
            ' can still show it.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
            End If

            If txtEinheit.MustRefresh Then txtEinheit.Refresh()

            txtEinheit.Value = sValue
            ' Stamping the ticks lets the next call detect whether the shared dataset was updated.
            txtEinheit.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Einheit)
        End If
    End Sub

    ''' <summary>
    ''' Store calls this first, so an open popup is closed before any value is read.
    ''' </summary>
    Public Sub CloseCombos()
        txtEinheit.ClosePopup(False)
    End Sub

    Public Sub ClearData()
        txtAnzahl.Value = ""
        txtAdult.Value = ""
        txtJuvenil.Value = ""
        txtSubAdult.Value = ""
        txtAlterUnbekannt.Value = ""
        txtSubAdultMaennlich.Value = ""
        txtSubAdultWeiblich.Value = ""
        txtAdultMaennlich.Value = ""
        txtAdultWeiblich.Value = ""
        txtGeschlechtUnbekannt.Value = ""
        txtAnzahlDetails.Value = ""
        txtBemerkung.Value = ""

        ' Resets the unit to "0", the same value CheckCombo uses for blank input.
        CheckCombo(txtEinheit, "0")
    End Sub

    Public Sub RefreshData(Optional ReloadCombos As Boolean = False)
        If ReloadCombos Then
            ' Refreshes all shared datasets and drops the unit table, so the CheckCombo call below
            ' rebuilds it from fresh data.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.All)
            txtEinheit.ClearDataTable()
        End If

        ClearData()

        If _Beobachtung IsNot Nothing Then
            CheckCombo(txtEinheit, _Beobachtung.ID_Einheit)

            ' A null AnzahlMin leaves the count field empty.
            If _Beobachtung.AnzahlMin.HasValue Then txtAnzahl.Value = _Beobachtung.AnzahlMin.Value
            txtAnzahlDetails.Value = _Beobachtung.AnzahlDetails
            txtBemerkung.Value = _Beobachtung.Bemerkung
        End If

        ' The table is always discarded here, so without an observation _Table stays Nothing and
        ' the breakdown fields stay cleared.
        _Table?.Dispose()
        _Table = Nothing
        If _Beobachtung IsNot Nothing Then
        ' Reset is called before DataTable is read, the same order Store uses.
        MonitoringDaten.Reset()
        _Table = MonitoringDaten.DataTable

        For Each oRow As DataRow In _Table.Rows
            ' A null ID_Parameter becomes 0 and matches no case; rows with any unlisted ID are
            ' ignored. This mapping must stay identical to the one in Store.
            Select Case CInt(NZ(oRow("ID_Parameter"), 0))
                Case 222
                    txtAdult.Value = NZ(oRow("Wert_Long"), "")
                Case 224
                    txtJuvenil.Value = NZ(oRow("Wert_Long"), "")
                Case 223
                    txtSubAdult.Value = NZ(oRow("Wert_Long"), "")
                Case 226
                    txtAlterUnbekannt.Value = NZ(oRow("Wert_Long"), "")
                Case 218
                    txtAdultMaennlich.Value = NZ(oRow("Wert_Long"), "")
                Case 219
                    txtAdultWeiblich.Value = NZ(oRow("Wert_Long"), "")
                Case 220
                    txtSubAdultMaennlich.Value = NZ(oRow("Wert_Long"), "")
                Case 221
                    txtSubAdultWeiblich.Value = NZ(oRow("Wert_Long"), "")
                Case 217
                    txtGeschlechtUnbekannt.Value = NZ(oRow("Wert_Long"), "")
            End Select
        Next
        End If

        RefreshButtons()
        RefreshPflichtfelder()
    End Sub

    ''' <summary>
    ''' Runs every check instead of stopping at the first failure, so Errors collects all messages;
    ''' the list is created when the caller passes Nothing.
    ''' </summary>
    Public Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean

        Dim bReturn As Boolean = True
        Dim iAnzahl As Integer = 0
        Dim iWert As Integer = 0

        Dim sEinheit = If(txtEinheit.Value?.ToString(), "")

        If Errors Is Nothing Then Errors = New List(Of String)

        If Optionen.RequiredFields.Anzahl Then
            Dim AnzahlMin_alt = If(_Beobachtung IsNot Nothing AndAlso _Beobachtung.AnzahlMin.HasValue, _Beobachtung.AnzahlMin.Value.ToString(), "")
            ' An empty or "0" count fails only for an observation without GUID_Daten, or when it
            ' differs from the stored AnzahlMin. Example: a saved observation with AnzahlMin null
            ' and an empty field gives "" = "", so no error; a new observation with an empty field
            ' gets the error.
            If (txtAnzahl.Value.Trim = "" OrElse txtAnzahl.Value = "0") AndAlso (Beobachtung Is Nothing OrElse Beobachtung.GUID_Daten.Trim = "" OrElse AnzahlMin_alt <> txtAnzahl.Value.Trim) Then
                Errors.Add("Bitte geben Sie eine Anzahl an.")
                bReturn = False
            End If
        End If
        If Optionen.RequiredFields.Einheit Then
            Dim Einheit_Leer = sEinheit.Trim = "" OrElse sEinheit.Trim = "0"

            ' AndAlso binds tighter than OrElse, so the unit counts as changed for a new
            ' observation, or when the field is numeric and differs from ID_Einheit. Example:
            ' stored 5 and field "0" gives 5 <> 0, so the check fails.
            Dim Einheit_Change = Beobachtung Is Nothing OrElse Beobachtung.GUID_Daten.Trim = "" OrElse IsNumber(sEinheit) AndAlso Beobachtung.ID_Einheit <> CInt(sEinheit)
            If Einheit_Leer AndAlso Einheit_Change Then
                Errors.Add("Bitte geben Sie eine Einheit an.")
                bReturn = False
            End If
        End If

        ' A non-numeric count stays 0, so any positive age total below then fails.
        If IsNumber(txtAnzahl.Value.Trim) Then iAnzahl = CInt(txtAnzahl.Value.Trim)

        iWert = 0
        If IsNumber(txtAdult.Value.Trim) Then iWert += CInt(txtAdult.Value.Trim)
        If IsNumber(txtSubAdult.Value.Trim) Then iWert += CInt(txtSubAdult.Value.Trim)
        If IsNumber(txtJuvenil.Value.Trim) Then iWert += CInt(txtJuvenil.Value.Trim)
        If IsNumber(txtAlterUnbekannt.Value.Trim) Then iWert += CInt(txtAlterUnbekannt.Value.Trim)
        ' Example: count 5 with adult 3 and juvenile 3 gives 6 > 5 and an error; a sum equal to
        ' the count is allowed.
        If iWert > iAnzahl Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe im Feld Anzahl. Der Wert darf nicht kleiner als die Summe von [Anzahl Adult], [Anzahl Subadult], [Anzahl Juvenil] und [Anzahl Alter unbekannt] sein.")
            bReturn = False
        End If

        ' The sex totals are checked on their own against the same count; txtGeschlechtUnbekannt
        ' is not part of either sum.
        iWert = 0
        If IsNumber(txtSubAdultWeiblich.Value.Trim) Then iWert += CInt(txtSubAdultWeiblich.Value.Trim)
        If IsNumber(txtSubAdultMaennlich.Value.Trim) Then iWert += CInt(txtSubAdultMaennlich.Value.Trim)
        If IsNumber(txtAdultMaennlich.Value.Trim) Then iWert += CInt(txtAdultMaennlich.Value.Trim)
        If IsNumber(txtAdultWeiblich.Value.Trim) Then iWert += CInt(txtAdultWeiblich.Value.Trim)
        If iWert > iAnzahl Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe im Feld Anzahl. Der Wert darf nicht kleiner als die Summe von [Anzahl Adult Männlich], [Anzahl Adult Weiblich], [Anzahl SubAdult Männlich] und [Anzahl SubAdult Weiblich] sein.")
            bReturn = False
        End If

        Return bReturn
    End Function

    Public Function Store(Optional ByRef ErrorMessage As String = "") As Boolean
        Dim Errors As List(Of String) = Nothing

        CloseCombos()

        If CanStore(Errors) = False Then
            ' All collected messages are joined with line breaks into the single ErrorMessage.
            ErrorMessage = StringListToString(Errors, "", "", True, "", vbNewLine)
            Return False
        End If

        ' Without an observation, Store returns True after validation but writes nothing.
        If _Beobachtung IsNot Nothing Then
            ' A non-numeric unit leaves the previous ID_Einheit unchanged.
            If IsNumber(txtEinheit.Value) Then _Beobachtung.ID_Einheit = txtEinheit.Value
            If IsNumber(txtAnzahl.Value) Then
                _Beobachtung.AnzahlMin = txtAnzahl.Value
            Else
                _Beobachtung.AnzahlMin = Nothing
            End If
            _Beobachtung.AnzahlDetails = txtAnzahlDetails.Value
            _Beobachtung.Bemerkung = txtBemerkung.Value
            ' The observation is saved before the monitoring table is reloaded and written under
            ' its GUID_Daten.
            _Beobachtung.Store(True)

            _Table?.Dispose()
            _Table = Nothing
            MonitoringDaten.Reset()
            _Table = MonitoringDaten.DataTable

            ' Only rows already present in the reloaded table are updated; no row is added for a
            ' parameter that has none.
            For Each oRow As DataRow In _Table.Rows
                Select Case CInt(NZ(oRow("ID_Parameter"), 0))
                    Case 222
                        ZahlSchreiben(oRow, txtAdult)
                    Case 224
                        ZahlSchreiben(oRow, txtJuvenil)
                    Case 223
                        ZahlSchreiben(oRow, txtSubAdult)
                    Case 226
                        ZahlSchreiben(oRow, txtAlterUnbekannt)
                    Case 218
                        ZahlSchreiben(oRow, txtAdultMaennlich)
                    Case 219
                        ZahlSchreiben(oRow, txtAdultWeiblich)
                    Case 220
                        ZahlSchreiben(oRow, txtSubAdultMaennlich)
                    Case 221
                        ZahlSchreiben(oRow, txtSubAdultWeiblich)
                    Case 217
                        ZahlSchreiben(oRow, txtGeschlechtUnbekannt)
                End Select
            Next

            MonitoringDaten.StoreDataTable(_Table, Beobachtung.GUID_Daten)
        End If

        Return True
    End Function
    ''' <summary>
    ''' Writes the trimmed text only for a positive number; zero, negative or non-numeric input
    ''' becomes DBNull. Example: "0" is stored as DBNull, so RefreshData later shows an empty field.
    ''' </summary>
    Private Shared Sub ZahlSchreiben(oRow As DataRow, Feld As NORNERIO.Standard.Controls.DevEx.Eingabe)
        If IsNumber(Feld.Value) AndAlso CInt(Feld.Value) > 0 Then
            oRow("Wert_Long") = Feld.Value.Trim
        Else
            oRow("Wert_Long") = DBNull.Value
        End If
    End Sub

    ''' <summary>
    ''' Besides being read-only, the unit field also has its dropdown button disabled when editing
    ''' is off.
    ''' </summary>
    Private Sub RefreshButtons()
        txtEinheit.IsReadOnly = Not CanEdit
        txtEinheit.IsButtonEnabled = CanEdit
        txtAnzahl.IsReadOnly = Not CanEdit
        txtAnzahlDetails.IsReadOnly = Not CanEdit
        txtAdult.IsReadOnly = Not CanEdit
        txtJuvenil.IsReadOnly = Not CanEdit
        txtSubAdult.IsReadOnly = Not CanEdit
        txtAlterUnbekannt.IsReadOnly = Not CanEdit
        txtAdultMaennlich.IsReadOnly = Not CanEdit
        txtAdultWeiblich.IsReadOnly = Not CanEdit
        txtSubAdultMaennlich.IsReadOnly = Not CanEdit
        txtSubAdultWeiblich.IsReadOnly = Not CanEdit
        txtGeschlechtUnbekannt.IsReadOnly = Not CanEdit
        txtBemerkung.IsReadOnly = Not CanEdit
    End Sub

    ''' <summary>
    ''' Does nothing without an application. A field is marked only when the view setting asks for
    ''' marking and the options mark that field as required.
    ''' </summary>
    Public Sub RefreshPflichtfelder()
        If _App Is Nothing Then Exit Sub
        Dim iMarkieren = Optionen.ViewSettings.IsMarkRequiredControls

        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtAnzahl, iMarkieren AndAlso Optionen.RequiredFields.Anzahl)
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtEinheit, iMarkieren AndAlso Optionen.RequiredFields.Einheit)
    End Sub

End Class
End Namespace

' Edits how many wolves one Beobachtung records: total count with its unit, split by age class and
' by sex within each age class, plus count details and a remark. RefreshData fills the boxes from
' the Beobachtung and from the MonitoringDaten rows, matching each row to a box by its
' ID_Parameter code. Store first checks the input through CanStore, then writes the Beobachtung
' back and puts each breakdown value into the matching row's Wert_Long column. Application must be
' set before any method runs, because Optionen and MonitoringDaten read _App. MonitoringDaten also
' reads Beobachtung.GUID_Daten.
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Data
Imports Syncfusion.Grouping
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports GMap.NET

Public Class Monitoring_Wolf_Anzahl

#Region " Eigenschaften "

    ''' <summary>
    ''' Set only through Application, whose setter ignores Nothing, so once assigned it stays
    ''' assigned.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' The record being edited; RefreshData reads the count, unit, details and remark from it, and
    ''' Store writes them back.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing
    ''' <summary>
    ''' Created lazily on first access and kept for the life of the control; the MonitoringDaten
    ''' property re-points it at the current Beobachtung on every read.
    ''' </summary>
    Private _MonitoringDaten As clsMonitoringDaten = Nothing
    ''' <summary>
    ''' Holds the parameter rows last loaded by RefreshData or Store; it is disposed and dropped
    ''' whenever a different Beobachtung is assigned, so rows of one record are never written for
    ''' another.
    ''' </summary>
    Private _Table As DataTable = Nothing
    Private _CanEdit As Boolean = False

    Private ReadOnly Property Optionen As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(ByVal value As Boolean)
            ' Changing the flag immediately switches every input between read-only and editable.
            _CanEdit = value
            RefreshButtons()
        End Set
    End Property

    Public Property Beobachtung As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(value As clsBeobachtung)
            ' The old rows belong to the previous record, so they are released here; the next
            ' RefreshData or Store loads fresh ones.
            _Beobachtung = value
            ' Tabelle löschen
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
            ' Passing Nothing is ignored, keeping the previous application rather than leaving
            ' _App empty.
            If value Is Nothing Then Return
            _App = value ' clsApplication
        End Set
    End Property

    Private ReadOnly Property MonitoringDaten() As clsMonitoringDaten
        Get
            ' Each access copies the current Beobachtung's GUID_Daten into the shared instance, so
            ' a Beobachtung must be set before RefreshData or Store reach this property.
            If _MonitoringDaten Is Nothing Then _MonitoringDaten = New clsMonitoringDaten(_App)
            With _MonitoringDaten
                .GUID_Daten = Beobachtung.GUID_Daten
                .ID_MonitoringTyp = eAddInType.Wolf_Anzahl
            End With
            Return _MonitoringDaten
        End Get
    End Property

#End Region

#Region " Eigene Funktionen "

    ''' <summary>
    ''' Prepares the unit box and selects sValue in it; any other control passed in is left
    ''' untouched. Empty or non-numeric input becomes "0", e.g. "" or "abc" give "0" while "12"
    ''' stays "12".
    ''' </summary>
    Private Sub CheckCombo(Control As Object,
                           sValue As String)

        Dim DisplayMember As List(Of String) = New List(Of String)
        Dim ValueMember As String = ""
        Dim I As Integer

        If Control Is txtEinheit Then

            If sValue.Trim = "" Then sValue = "0"

            If Not IsNumber(sValue.Trim) Then
                sValue = "0"
            End If

            ' The unit list is rebuilt when it has no table yet or the Einheit dataset changed
            ' since the stored Ticks. Otherwise only the values added earlier are cleared.
            If txtEinheit.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Einheit, txtEinheit.Ticks) Then

                ' Listen initialisieren
                DisplayMember.Clear()
                ' Only the display column is searched; the value column identifies the chosen
                ' unit.
                ValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit)

                ' Spaltennamen und Werte, die in der Such-Combo gesucht & angezeigt werden sollen
                DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))

                ' Binds the fresh Einheit dataset to the box; the box's popup belongs to the
                ' parent form.
                With txtEinheit
                    .Type = FilterTextBox.eType.Normal
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit, True, 3, 0, "", ""),
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
                                  DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                    I = 1
                End With
            Else
                ' Reusing the existing table, values added by an earlier call are removed so they
                ' do not pile up across records.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtEinheit.DataTable,
                                                             clsComboBoxDatasets.eComboDatasetTyp.Einheit)
            End If
            ' Guarantees the value about to be assigned exists in the list, so "0" for no unit, or
            ' a stored unit ID the dataset lacks, can still be shown.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable,
                                                                  clsComboBoxDatasets.eComboDatasetTyp.Einheit,
                                                                  sValue) Then
                ' Wert der Tabelle hinzufügen
                _App.NetObjects.ComboBoxDatasets.AddValue(txtEinheit.DataTable,
                                                          clsComboBoxDatasets.eComboDatasetTyp.Einheit,
                                                          sValue)
            End If
            ' Redraws only when the box reports it needs to after the table changed.
            If txtEinheit.MustRefresh Then
                txtEinheit.Refresh()
            End If

            ' Wert zuweisen
            txtEinheit.Value = sValue

            ' Stored after binding so the next call's IsUpdated test compares against the dataset
            ' version used now.
            txtEinheit.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Einheit)
        End If

    End Sub

    ''' <summary>
    ''' Store calls this before validating, so no unit popup stays open while the values are checked
    ''' and saved.
    ''' </summary>
    Public Sub CloseCombos()

        txtEinheit.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' Blanks every field so that after RefreshData any field without a stored value shows empty.
    ''' </summary>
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

        ' Resets the unit to "0", which the rest of this control treats as no unit chosen.
        CheckCombo(txtEinheit, "0")

    End Sub

    ''' <summary>
    ''' Loads the control from the current Beobachtung and its parameter rows, then applies edit
    ''' state and colours. ReloadCombos also refreshes the shared dropdown datasets.
    ''' </summary>
    Public Sub RefreshData(Optional ReloadCombos as boolean = false)

        ' After the shared datasets are refreshed, the unit box's own table is cleared so
        ' CheckCombo binds the new data instead of reusing the old list.
        If ReloadCombos Then
            _App.NetObjects.ComboBoxDatasets.Refresh()
            txtEinheit.ClearDataTable()
        End If

        ClearData()

        ' Without a Beobachtung the record fields stay cleared, but the parameter rows below are
        ' still loaded through MonitoringDaten.
        If _Beobachtung IsNot Nothing Then
            CheckCombo(txtEinheit, _Beobachtung.ID_Einheit)
            ' A missing AnzahlMin leaves the count blank instead of showing 0.
            If _Beobachtung.AnzahlMin.HasValue Then txtAnzahl.Value = _Beobachtung.AnzahlMin.Value
            txtAnzahlDetails.Value = _Beobachtung.AnzahlDetails
            txtBemerkung.Value = _Beobachtung.Bemerkung
        End If

        ' Reset discards cached rows so the table reflects what is stored for the current
        ' GUID_Daten.
        MonitoringDaten.Reset()
        _Table = MonitoringDaten.DataTable

        For Each Row As DataRow In _Table.Rows
            ' A null ID_Parameter becomes 0 and so matches no case; rows with unlisted codes are
            ' skipped and a null Wert_Long shows as blank.
            Select Case BaseClasses.clsGlobalFunctions.NZ(Row("ID_Parameter"), 0)
                Case 222 ' Anzahl_Adult
                    txtAdult.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
                Case 224 ' Anzahl_Juvenil
                    txtJuvenil.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
                Case 223 ' Anzahl_SubAdult
                    txtSubAdult.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
                Case 226 ' Anzahl_AlterUnbekannt
                    txtAlterUnbekannt.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
                Case 218 ' Anzahl_AdultMaennlich
                    txtAdultMaennlich.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
                Case 219 ' Anzahl_AdultWeiblich
                    txtAdultWeiblich.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
                Case 220 ' Anzahl_SubAdultMaennlich
                    txtSubAdultMaennlich.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
                Case 221 ' Anzahl_SubAdultWeiblich
                    txtSubAdultWeiblich.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
                Case 217 ' Anzahl_GeschlechtUnbekannt
                    txtGeschlechtUnbekannt.Value = BaseClasses.clsGlobalFunctions.NZ(Row("Wert_Long"), "")
            End Select
        Next

        ' Buttons aktivieren / deaktivieren
        RefreshButtons()
        ' Runs last so colours follow the current option settings after every reload.
        RefreshBackColors()

    End Sub

    ''' <summary>
    ''' Collects every validation message and returns False if any check failed. If the caller
    ''' passes Nothing, a new list is created; it goes back through ByRef, which is how Store
    ''' receives the messages.
    ''' </summary>
    Public Function CanStore(Optional ByRef Errors As List(Of String) = Nothing) As Boolean

        Dim bOK As Boolean = True
        Dim iGesamtAnzahl As Integer = 0
        Dim iAnzahl As Integer = 0

        If Errors Is Nothing Then Errors = New List(Of String)

        ' ******************************************************************
        ' Incline Prüfungen
        ' ******************************************************************
        If Optionen.RequiredFields.Anzahl Then
            ' Fails only when the count is empty or "0" and the record is either new (empty
            ' GUID_Daten) or its stored AnzahlMin differs. A stored record with no AnzahlMin and
            ' an empty box compares "" to "" and passes; clearing a stored 5 compares "5" to ""
            ' and fails. Because And evaluates both sides, _Beobachtung is read even when the box
            ' is filled.
            If (txtAnzahl.Value.Trim = "" Or txtAnzahl.Value = "0") _
                And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.AnzahlMin.ToString <> txtAnzahl.Value.Trim) Then
                Errors.Add("Bitte geben Sie eine Anzahl an.")
                bOK = False
            End If
        End If

        If Optionen.RequiredFields.Einheit Then
            ' CheckCombo writes "0" for an empty or non-numeric unit, so "0" is how this control
            ' means no unit. An empty text counts as "0" (Val), so clearing the combo does not
            ' throw, and a stored record whose unit is already empty is not flagged again.
            If (txtEinheit.Value.Trim = "" OrElse txtEinheit.Value.Trim = "0") _
                AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse _Beobachtung.ID_Einheit <> CInt(Val(txtEinheit.Value))) Then
                Errors.Add("Bitte geben Sie eine Einheit an.")
                bOK = False
            End If
        End If


        ' Feldwerte extrachieren
        If IsNumber(txtAnzahl.Value.Trim) Then
            ' A non-numeric or empty total counts as 0, so any positive breakdown below then
            ' triggers an error.
            iGesamtAnzahl = CInt(txtAnzahl.Value.Trim)
        End If

        ' The age-class breakdown may not exceed the total. Example: total 5 with Adult 3 and
        ' Juvenil 3 gives 6 > 5 and fails; empty breakdown fields add nothing.
        iAnzahl = 0
        If IsNumber(txtAdult.Value.Trim) Then
            iAnzahl += CInt(txtAdult.Value.Trim)
        End If
        If IsNumber(txtSubAdult.Value.Trim) Then
            iAnzahl += CInt(txtSubAdult.Value.Trim)
        End If
        If IsNumber(txtJuvenil.Value.Trim) Then
            iAnzahl += CInt(txtJuvenil.Value.Trim)
        End If
        If IsNumber(txtAlterUnbekannt.Value.Trim) Then
            iAnzahl += CInt(txtAlterUnbekannt.Value.Trim)
        End If

        ' Equal sums pass; only a sum larger than the total is rejected.
        If iAnzahl > iGesamtAnzahl Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe im Feld Anzahl. Der Wert darf nicht kleiner als die Summe von [Anzahl Adult], [Anzahl Subadult], [Anzahl Juvenil] und [Anzahl Alter unbekannt] sein.")
            bOK = False
        End If

        ' Restarted at 0 so the sex breakdown is checked on its own; this sum covers only the four
        ' fields added below.
        iAnzahl = 0
        If IsNumber(txtSubAdultWeiblich.Value.Trim) Then
            iAnzahl += CInt(txtSubAdultWeiblich.Value.Trim)
        End If
        If IsNumber(txtSubAdultMaennlich.Value.Trim) Then
            iAnzahl += CInt(txtSubAdultMaennlich.Value.Trim)
        End If
        If IsNumber(txtAdultMaennlich.Value.Trim) Then
            iAnzahl += CInt(txtAdultMaennlich.Value.Trim)
        End If
        If IsNumber(txtAdultWeiblich.Value.Trim) Then
            iAnzahl += CInt(txtAdultWeiblich.Value.Trim)
        End If

        ' Both checks run independently, so both messages can be returned together.
        If iAnzahl > iGesamtAnzahl Then
            Errors.Add("Bitte prüfen Sie Ihre Angabe im Feld Anzahl. Der Wert darf nicht kleiner als die Summe von [Anzahl Adult Männlich], [Anzahl Adult Weiblich], [Anzahl SubAdult Männlich] und [Anzahl SubAdult Weiblich] sein.")
            bOK = False
        End If

        ' False if any single check above failed; Errors then holds one line per failed check.
        Return bOK

    End Function

    ''' <summary>
    ''' Checks the input, writes the Beobachtung, then writes the parameter rows. Returns False with
    ''' ErrorMessage filled if checking fails, in which case nothing is written.
    ''' </summary>
    Public Function Store(Optional ByRef ErrorMessage As String = "") As Boolean

        Dim Errors As List(Of String) = Nothing

        CloseCombos()
        If Not CanStore(Errors) Then
            ' Joins all messages into one text, one message per line.
            ErrorMessage = BaseClasses.clsGlobalFunctions.StringListToString(Errors, "", "", True, "", vbCrLf)
            Return False
        End If

        ' With no Beobachtung nothing is saved, yet True is still returned.
        If _Beobachtung IsNot Nothing Then
            ' A non-numeric unit leaves the stored unit unchanged, while a non-numeric count
            ' clears AnzahlMin.
            If IsNumber(txtEinheit.Value) Then _Beobachtung.ID_Einheit = txtEinheit.Value
            If IsNumber(txtAnzahl.Value) Then _Beobachtung.AnzahlMin = CInt(txtAnzahl.Value) Else _Beobachtung.AnzahlMin = Nothing
            _Beobachtung.AnzahlDetails = txtAnzahlDetails.Value
            _Beobachtung.Bemerkung = txtBemerkung.Value
            ' The Beobachtung is stored before the parameter rows, and GUID_Daten is read again
            ' afterwards, both by the MonitoringDaten property and by StoreDataTable.
            _Beobachtung.Store(True)

            ' Reloads the rows so values are written into what is currently stored, not into the
            ' table from the last RefreshData.
            MonitoringDaten.Reset()
            _Table = MonitoringDaten.DataTable

            ' Only rows already present in the table are updated; a breakdown whose parameter has
            ' no row is not saved, and rows with other codes are left as they are.
            For Each Row As DataRow In _Table.Rows
                Select Case BaseClasses.clsGlobalFunctions.NZ(Row("ID_Parameter"), 0)
                    Case 222 ' Anzahl_Adult
                        ' Only positive numbers are stored, as trimmed text; zero, negative, empty
                        ' or non-numeric input becomes NULL. Example: "3" is saved as "3", while
                        ' "0" and "" both become NULL.
                        If IsNumber(txtAdult.Value) Then
                            If CInt(txtAdult.Value) > 0 Then
                                Row("Wert_Long") = txtAdult.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                    Case 224 ' Anzahl_Juvenil
                        If IsNumber(txtJuvenil.Value) Then
                            If CInt(txtJuvenil.Value) > 0 Then
                                Row("Wert_Long") = txtJuvenil.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                    Case 223 ' Anzahl_SubAdult
                        If IsNumber(txtSubAdult.Value) Then
                            If CInt(txtSubAdult.Value) > 0 Then
                                Row("Wert_Long") = txtSubAdult.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                    Case 226 ' Anzahl_AlterUnbekannt
                        If IsNumber(txtAlterUnbekannt.Value) Then
                            If CInt(txtAlterUnbekannt.Value) > 0 Then
                                Row("Wert_Long") = txtAlterUnbekannt.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                    Case 218 ' Anzahl_AdultMaennlich
                        If IsNumber(txtAdultMaennlich.Value) Then
                            If CInt(txtAdultMaennlich.Value) > 0 Then
                                Row("Wert_Long") = txtAdultMaennlich.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                    Case 219 ' Anzahl_AdultWeiblich
                        If IsNumber(txtAdultWeiblich.Value) Then
                            If CInt(txtAdultWeiblich.Value) > 0 Then
                                Row("Wert_Long") = txtAdultWeiblich.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                    Case 220 ' Anzahl_SubAdultMaennlich
                        If IsNumber(txtSubAdultMaennlich.Value) Then
                            If CInt(txtSubAdultMaennlich.Value) > 0 Then
                                Row("Wert_Long") = txtSubAdultMaennlich.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                    Case 221 ' Anzahl_SubAdultWeiblich
                        If IsNumber(txtSubAdultWeiblich.Value) Then
                            If CInt(txtSubAdultWeiblich.Value) > 0 Then
                                Row("Wert_Long") = txtSubAdultWeiblich.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                    Case 217 ' Anzahl_GeschlechtUnbekannt
                        If IsNumber(txtGeschlechtUnbekannt.Value) Then
                            If CInt(txtGeschlechtUnbekannt.Value) > 0 Then
                                Row("Wert_Long") = txtGeschlechtUnbekannt.Value.Trim
                            Else
                                Row("Wert_Long") = DBNull.Value ' NULL
                            End If
                        Else
                            Row("Wert_Long") = DBNull.Value ' NULL
                        End If
                End Select
            Next
            ' Saves the edited rows under the Beobachtung's current GUID_Daten.
            MonitoringDaten.StoreDataTable(_Table, _Beobachtung.GUID_Daten)
        End If
        ' True means either everything was written or there was no Beobachtung to write.
        Return True

    End Function

    ''' <summary>
    ''' Called from the CanEdit setter and at the end of RefreshData so every input reflects the
    ''' current edit state.
    ''' </summary>
    Private Sub RefreshButtons()

        ' The unit box also disables its dropdown button, so a value cannot be picked from the
        ' list while editing is off.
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
    ''' Colours the required fields and sets the focus highlight from the current option settings;
    ''' it does not depend on the data shown.
    ''' </summary>
    Private Sub RefreshBackColors()

        ' Required fields are marked only when both this view option and the field's own required
        ' flag are on.
        Dim bMarkRequired As Boolean = Optionen.ViewSettings.IsMarkRequiredControls
        Dim bActive As Boolean = Optionen.ViewSettings.IsMarkActiveControl

        ' Falling back to white removes an earlier marking after the options change.
        If bMarkRequired And Optionen.RequiredFields.Anzahl Then
            txtAnzahl.TextBackColor = _App.System.EingabeRequiredFieldColor
        Else
            txtAnzahl.TextBackColor = Color.White
        End If


        If bMarkRequired And Optionen.RequiredFields.Einheit Then
            txtEinheit.TextBackColor = _App.System.EingabeRequiredFieldColor
        Else
            txtEinheit.TextBackColor = Color.White
        End If

        ' -------------------------

        txtAnzahl.IsShowActiveBackColor = bActive
        ' The active colour is assigned to every input each time, while IsShowActiveBackColor
        ' decides whether it is shown.
        txtAnzahl.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAlterUnbekannt.IsShowActiveBackColor = bActive
        txtAlterUnbekannt.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAdult.IsShowActiveBackColor = bActive
        txtAdult.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtJuvenil.IsShowActiveBackColor = bActive
        txtJuvenil.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtEinheit.IsShowActiveBackColor = bActive
        txtEinheit.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahlDetails.IsShowActiveBackColor = bActive
        txtAnzahlDetails.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtBemerkung.IsShowActiveBackColor = bActive
        txtBemerkung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAdultMaennlich.IsShowActiveBackColor = bActive
        txtAdultMaennlich.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAdultWeiblich.IsShowActiveBackColor = bActive
        txtAdultWeiblich.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtSubAdult.IsShowActiveBackColor = bActive
        txtSubAdult.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtSubAdultMaennlich.IsShowActiveBackColor = bActive
        txtSubAdultMaennlich.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtSubAdultWeiblich.IsShowActiveBackColor = bActive
        txtSubAdultWeiblich.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtGeschlechtUnbekannt.IsShowActiveBackColor = bActive
        txtGeschlechtUnbekannt.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    End Sub

#End Region

End Class

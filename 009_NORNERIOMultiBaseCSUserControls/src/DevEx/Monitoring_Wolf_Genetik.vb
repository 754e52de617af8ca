' Shows and edits the genetic-sample monitoring values of one record, identified by GUID_Daten, as
' text fields and three drop-down filter boxes. RefreshData loads that record's parameter rows
' from the monitoring data object and routes each row to a field by its ID_Parameter. Store
' reloads the same rows, writes the field values back by the same IDs and hands the table to
' StoreDataTable. Both share the cached _Table, which is disposed and rebuilt on each call and
' whenever GUID_Daten changes, and both rely on Application having been set first.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class Monitoring_Wolf_Genetik
    Inherits ctlBase

#Region " Deklarationen "

    Private _App As BaseClasses.clsApplication = Nothing

    ' Die Applikation festlegen
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set
            ' A Nothing value is ignored, so once an application is assigned it cannot be cleared
            ' through this property.
            If Value Is Nothing Then
                Exit Property
            End If
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily by the MonitoringDaten property and reused for every later load and store.
    ''' </summary>
    Private _MonitoringDaten As BaseClasses.clsMonitoringDaten = Nothing

    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' Table last loaded by RefreshData or Store; it is disposed and replaced by each of them and
    ''' dropped when GUID_Daten changes.
    ''' </summary>
    Private _Table As DataTable = Nothing

    Private _CanEdit As Boolean = False

#End Region

#Region " Verwaltungsfunktionen "

    Private ReadOnly Property MonitoringDaten As BaseClasses.clsMonitoringDaten
        Get
            ' Grunddaten eintragen
            If _MonitoringDaten Is Nothing Then
                ' Built with the _App current at first access, so Application must already be set;
                ' a later Application change does not reach this existing instance.
                _MonitoringDaten = New BaseClasses.clsMonitoringDaten(_App)
            End If

            ' Every access re-applies the current GUID_Daten and the monitoring type, so the
            ' object always targets the record currently set on the control.
            With _MonitoringDaten
                .GUID_Daten = GUID_Daten
                .ID_MonitoringTyp = eAddInType.Monitoring_Wolf
            End With

            Return _MonitoringDaten
        End Get
    End Property

    ''' <summary>
    ''' Fills one of the three drop-down boxes with the CB_Stamm entries for its parameter ID and
    ''' selects sValue; any other control or box leaves the method without effect.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim TickFilter As List(Of String) = New List(Of String)

        Dim Box = TryCast(Control, FilterTextBox)

        If Box Is Nothing Then Exit Sub

        ' Combo 'Status_Genetikprobe'
        Dim ID_Parameter_ = -1
        ' These parameter IDs match the cases RefreshData and Store use for the same boxes.
        If Box Is txtStatusGenetikprobe Then
            ID_Parameter_ = 93
            ' Combo 'genetik_haplotyp'
        ElseIf Box Is txtHaplotyp Then
            ID_Parameter_ = 98
        ElseIf Box Is txtGenetikprobe Then
            ID_Parameter_ = 215
        Else
            Exit Sub
        End If

        ' Wenn Eintrag leer oder ungültig.... 'Nicht gewählt'
        If sValue.Trim = "" Then sValue = "0"
        ' Blank or non-numeric input such as "abc" becomes "0", the value ClearData also uses for
        ' no selection.
        If Not Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

        ' The list is rebuilt only when the box has no table yet or the shared CB_Stamm dataset
        ' changed since the ticks stored on the box; otherwise the existing table is only cleared
        ' of values.
        If Box.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm, Box.Ticks) Then
            TickFilter.Clear()
            TickFilter.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm))

            With Box
                .Type = FilterTextBox.eType.DropDown
                .OwnerForm = Me.ParentForm
                ' The filter restricts entries to this box's parameter, e.g. "ID_Parameter=98" for
                ' the haplotype box.
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm, True, 0, eAddInType.Ohne, "ID_Parameter=" & ID_Parameter_, ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm), TickFilter)
            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(Box.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm)
        End If

        ' Wert nicht vorhanden? Auf Nicht erfasst setzen!
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Box.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm, sValue) Then
            ' A stored ID that is missing from the list is added, so the box can still show the
            ' loaded value.
            _App.NetObjects.ComboBoxDatasets.AddValue(Box.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm, sValue)
        End If

        If Box.MustRefresh Then Box.Refresh()
        Box.Value = sValue

        ' Stores the dataset's current tick stamp so the next call can tell whether the list must
        ' be rebuilt.
        Box.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CB_Stamm)
    End Sub

    ''' <summary>
    ''' Store calls this first so no drop-down is still open while its value is read.
    ''' </summary>
    Public Sub CloseCombos()
        txtHaplotyp.ClosePopup(False)
        txtStatusGenetikprobe.ClosePopup(False)
        txtGenetikprobe.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' Empties every field; the combos get "0" through CheckCombo, which may also build their
    ''' lists.
    ''' </summary>
    Public Sub ClearData()

        txtGenetikID.Value = ""
        txtIndividuum.Value = ""
        txtMutter.Value = ""
        txtProtokollNr.Value = ""
        txtVater.Value = ""
        txtErgebnis.Value = ""
        txtBemerkung.Value = ""
        txtAnzahlProben.Value = ""
        txtKoerperstellen.Value = ""

        CheckCombo(txtStatusGenetikprobe, "0")
        CheckCombo(txtHaplotyp, "0")
        CheckCombo(txtGenetikprobe, "0")
    End Sub

    Public Sub RefreshData(Optional ReloadCombos As Boolean = False)

        ' Refreshes all combo datasets and empties the box tables, so each following CheckCombo
        ' rebuilds its list.
        If ReloadCombos Then
            ' Alle Combo-Datasets entladen
            _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.None)
            txtStatusGenetikprobe.ClearDataTable()
            txtHaplotyp.ClearDataTable()
            txtGenetikprobe.ClearDataTable()
        End If

        ' Clearing first leaves a field empty when no row for its parameter exists.
        ClearData()

        ' Tabelle ggf. freigeben
        If _Table IsNot Nothing Then
            _Table.Dispose()
            _Table = Nothing
        End If

        MonitoringDaten.Reset()
        ' Reset is called after MonitoringDaten has re-applied GUID_Daten, so the rows belong to
        ' the current record.
        _Table = MonitoringDaten.DataTable

        ' Combo rows use ID_Referenz, the sample count uses Wert_Long and all others use Wert; a
        ' null ID_Parameter becomes 0 and matches no case, and unlisted IDs are skipped.
        For Each LDr As DataRow In _Table.Rows
            ' Wert aus Tabelle nach ID einordnen....

            Select Case CInt(NZ(LDr.Item("ID_Parameter"), 0))

                Case 93
                    CheckCombo(txtStatusGenetikprobe, NZ(LDr.Item("ID_Referenz"), 0))
                Case 215
                    CheckCombo(txtGenetikprobe, NZ(LDr.Item("ID_Referenz"), 0))
                Case 100
                    txtProtokollNr.Value = NZ(LDr.Item("Wert"), "")
                Case 99
                    txtGenetikID.Value = NZ(LDr.Item("Wert"), "")
                Case 164
                    txtAnzahlProben.Value = NZ(LDr.Item("Wert_Long"), "")
                Case 163
                    txtKoerperstellen.Value = NZ(LDr.Item("Wert"), "")
                Case 98
                    CheckCombo(txtHaplotyp, NZ(LDr.Item("ID_Referenz"), 0))
                Case 96
                    txtIndividuum.Value = NZ(LDr.Item("Wert"), "")
                Case 95
                    txtMutter.Value = NZ(LDr.Item("Wert"), "")
                Case 94
                    txtVater.Value = NZ(LDr.Item("Wert"), "")
                Case 97
                    txtErgebnis.Value = NZ(LDr.Item("Wert"), "")
                Case 162
                    txtBemerkung.Value = NZ(LDr.Item("Wert"), "")
            End Select

        Next

        ' Re-applies the read-only state for the current CanEdit value after loading.
        RefreshButtons()

    End Sub

#Region " Schreibfunktionen "

    ''' <summary>
    ''' Returns True on every path that reaches the end.
    ''' </summary>
    Public Function Store(Optional ByRef ErrorMessage As String = "") As Boolean

        CloseCombos()

        ' Tabelle ggf. freigeben
        If _Table IsNot Nothing Then
            _Table.Dispose()
            _Table = Nothing
        End If

        ' Rows are reloaded rather than taken from the table RefreshData showed, so values are
        ' written only into rows the data object returns for this record.
        MonitoringDaten.Reset()
        _Table = MonitoringDaten.DataTable

        For Each LDr As DataRow In _Table.Rows
            ' Wert aus Tabelle nach ID einordnen....

            Select Case CInt(NZ(LDr.Item("ID_Parameter"), 0))

                Case 93
                    ReferenzSchreiben(LDr, txtStatusGenetikprobe)
                Case 98
                    ReferenzSchreiben(LDr, txtHaplotyp)
                Case 215
                    ReferenzSchreiben(LDr, txtGenetikprobe)
                Case 100
                    TextSchreiben(LDr, txtProtokollNr)
                Case 99
                    TextSchreiben(LDr, txtGenetikID)
                Case 96
                    TextSchreiben(LDr, txtIndividuum)
                Case 95
                    TextSchreiben(LDr, txtMutter)
                Case 94
                    TextSchreiben(LDr, txtVater)
                Case 164
                    ' Zahlen kleiner als 1 ins Null-Objekt schreiben
                    If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlProben.Value) AndAlso CInt(txtAnzahlProben.Value) > 0 Then
                        LDr.Item("Wert_Long") = txtAnzahlProben.Value.Trim
                    Else
                        LDr.Item("Wert_Long") = DBNull.Value
                    End If

                Case 163
                    TextSchreiben(LDr, txtKoerperstellen)
                Case 97
                    TextSchreiben(LDr, txtErgebnis)
                Case 162
                    TextSchreiben(LDr, txtBemerkung)
            End Select
        Next

        ' Saves the edited rows under the current formatted GUID.
        MonitoringDaten.StoreDataTable(_Table, GUID_Daten)

        Return True
    End Function

    ''' <summary>
    ''' Writes the selected ID; a non-numeric value stores 0, the same "not chosen" value CheckCombo
    ''' uses.
    ''' </summary>
    Private Shared Sub ReferenzSchreiben(oRow As DataRow, Feld As FilterTextBox)
        If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Feld.Value) Then
            oRow.Item("ID_Referenz") = CInt(Feld.Value)
        Else
            oRow.Item("ID_Referenz") = 0
        End If
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only input stores DBNull; other text is stored trimmed.
    ''' </summary>
    Private Shared Sub TextSchreiben(oRow As DataRow, Feld As Eingabe)
        If Feld.Value.Trim <> "" Then
            oRow.Item("Wert") = Feld.Value.Trim
        Else
            oRow.Item("Wert") = DBNull.Value
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Each field becomes read-only when CanEdit is False, and the three drop-downs also disable
    ''' their buttons.
    ''' </summary>
    Private Sub RefreshButtons()
        txtGenetikID.IsReadOnly = Not CanEdit
        txtIndividuum.IsReadOnly = Not CanEdit
        txtVater.IsReadOnly = Not CanEdit
        txtMutter.IsReadOnly = Not CanEdit
        txtProtokollNr.IsReadOnly = Not CanEdit

        txtStatusGenetikprobe.IsReadOnly = Not CanEdit
        txtStatusGenetikprobe.IsButtonEnabled = CanEdit

        txtHaplotyp.IsReadOnly = Not CanEdit
        txtHaplotyp.IsButtonEnabled = CanEdit

        txtGenetikprobe.IsReadOnly = Not CanEdit
        txtGenetikprobe.IsButtonEnabled = CanEdit

        txtAnzahlProben.IsReadOnly = Not CanEdit
        txtKoerperstellen.IsReadOnly = Not CanEdit
        txtBemerkung.IsReadOnly = Not CanEdit
        txtErgebnis.IsReadOnly = Not CanEdit
    End Sub

    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
            ' Applies the new state to the fields at once, not only on the next RefreshData.
            RefreshButtons()
        End Set
    End Property

    Public Property GUID_Daten As String
        Get
            ' Returns the value formatted by FormatGUID_Std, so it may differ from the string that
            ' was assigned.
            Return FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            _GUID_Daten = value
            ' Switching records discards the cached table; the next RefreshData or Store loads
            ' rows for the new GUID.
            If _Table IsNot Nothing Then
                _Table.Dispose()
                _Table = Nothing
            End If
        End Set
    End Property


End Class
End Namespace

' A user control that loads, shows and saves one record's set of monitoring parameter rows,
' identified by GUID_Daten. RefreshData gets the rows through a lazily created clsMonitoringDaten
' and sends each row, by its ID_Parameter, to a text box or to one of three drop-down lists set up
' by CheckCombo. Store walks the same rows the other way, writing the control values back before
' passing the table to StoreDataTable. Application must be set before loading, storing or reading
' Optionen, because all of them go through _App. CanEdit drives read-only state via
' RefreshButtons, and changing GUID_Daten drops the cached table.
Imports System.ComponentModel
Imports System.Data
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Monitoring_Wolf_Genetik
#Region "======> Attributes"
    ''' <summary>
    ''' The Application setter ignores Nothing, so once assigned this reference can't be cleared
    ''' through the property.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Built on first access of MonitoringDaten with the _App current at that moment, then reused;
    ''' assigning Application later does not rebuild it.
    ''' </summary>
    Private _MonitoringDaten As clsMonitoringDaten = Nothing

    ''' <summary>
    ''' Kept exactly as assigned; the GUID_Daten getter returns it passed through FormatGUID_Std.
    ''' </summary>
    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' Replaced by MonitoringDaten.DataTable on each RefreshData and Store call, and disposed and
    ''' set to Nothing whenever GUID_Daten is assigned.
    ''' </summary>
    Private _Table As DataTable = Nothing

    ''' <summary>
    ''' Starts False, so every field is read-only once RefreshButtons runs, until CanEdit is set to
    ''' True.
    ''' </summary>
    Private _CanEdit As Boolean = False
#End Region

#Region "======> Properties"
    Private ReadOnly Property Optionen As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

    ''' <summary>
    ''' The setter reapplies read-only and button state at once, so editing can be switched on or
    ''' off while the control is showing data.
    ''' </summary>
    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
            RefreshButtons()
        End Set
    End Property
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored silently and keeps the previous application.
            If IsNothing(value) Then Exit Property
            _App = value
        End Set
    End Property
    Public Property GUID_Daten As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' Assigning a new key discards the table loaded for the previous key; the next
            ' RefreshData or Store reads a fresh one.
            _GUID_Daten = value
            If Not _Table Is Nothing Then
                _Table?.Dispose()
                _Table = Nothing
            End If
        End Set
    End Property
    Private ReadOnly Property MonitoringDaten As clsMonitoringDaten
        Get
            ' Each access pushes the current GUID_Daten and the monitoring type into the shared
            ' object, so it follows a changed key without being recreated.
            If IsNothing(_MonitoringDaten) Then _MonitoringDaten = New clsMonitoringDaten(_App)
            With _MonitoringDaten
                .GUID_Daten = Me.GUID_Daten
                .ID_MonitoringTyp = clsEnums.eAddInType.Wolf_Genetik
            End With
            Return _MonitoringDaten
        End Get
    End Property

#End Region

#Region "======> Methods"
#Region "    ======> Private"
    ''' <summary>
    ''' Sets up one of three drop-downs and selects sValue in it. The three blocks are identical
    ''' except for the control and the ID_Parameter filter; any other control leaves the method
    ''' without effect. A blank or non-numeric value becomes "0", so "" and "abc" both select "0".
    ''' The list is rebuilt when the control has no table yet or the shared MonitoringReferenz
    ''' dataset changed since the control's stored Ticks; otherwise ClearValues is run on the
    ''' existing table.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        ' Holds the display-member column name passed to AddDataTable as its sub-list; the list is
        ' filled again inside each branch.
        Dim ListSubList As New List(Of String)
        Dim Filtervalue As String = ""
        If Control Is txtStatusGenetikprobe Then
            If sValue.Trim = "" Then sValue = "0"
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"
            ' Or evaluates both operands, so IsUpdated is called with the control's Ticks even
            ' when no table exists yet.
            If txtStatusGenetikprobe.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, txtStatusGenetikprobe.Ticks) Then
                ListSubList.Clear()
                ListSubList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz))
                With txtStatusGenetikprobe
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' The filter restricts the shared MonitoringReferenz dataset to entries of one
                    ' parameter; here "ID_Parameter=" followed by the Genetikprobe value, so only
                    ' status entries appear.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=" & clsEnums.eMonitoringWolfGenetik.Genetikprobe & ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), ListSubList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtStatusGenetikprobe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz)
            End If
            ' A value not in the list, such as "0" or a stored reference the dataset no longer
            ' holds, is added so that assigning Value below can find it.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtStatusGenetikprobe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtStatusGenetikprobe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, sValue)
            End If
            If txtStatusGenetikprobe.MustRefresh Then txtStatusGenetikprobe.Refresh()
            txtStatusGenetikprobe.Value = sValue
            ' Recording the dataset's Ticks lets the next call skip the rebuild unless the dataset
            ' has changed since.
            txtStatusGenetikprobe.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz)
        End If

        If Control Is txtHaplotyp Then
            If sValue.Trim = "" Then sValue = "0"
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"
            If txtHaplotyp.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, txtHaplotyp.Ticks) Then
                ListSubList.Clear()
                ListSubList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz))
                With txtHaplotyp
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Same as the status list, filtered to the Haplotyp parameter.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=" & clsEnums.eMonitoringWolfGenetik.Haplotyp & ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), ListSubList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHaplotyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHaplotyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHaplotyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, sValue)
            End If
            If txtHaplotyp.MustRefresh Then txtHaplotyp.Refresh()
            txtHaplotyp.Value = sValue
            txtHaplotyp.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz)
        End If

        If Control Is txtGenetikprobe Then
            If sValue.Trim = "" Then sValue = "0"
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"
            If txtGenetikprobe.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, txtGenetikprobe.Ticks) Then
                ListSubList.Clear()
                ListSubList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz))
                With txtGenetikprobe
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Filtered to MaterialGenetikprobe, not Genetikprobe; the status list above
                    ' uses the latter.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=" & clsEnums.eMonitoringWolfGenetik.MaterialGenetikprobe & ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), ListSubList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtGenetikprobe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGenetikprobe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtGenetikprobe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, sValue)
            End If
            If txtGenetikprobe.MustRefresh Then txtGenetikprobe.Refresh()
            txtGenetikprobe.Value = sValue
            txtGenetikprobe.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz)
        End If
    End Sub
#End Region
#Region "    ======> Public"
    ''' <summary>
    ''' Store calls this first, so no drop-down popup is left open while values are read and saved.
    ''' </summary>
    Public Sub CloseCombos()
        txtHaplotyp.ClosePopup(False)
        txtStatusGenetikprobe.ClosePopup(False)
        txtGenetikprobe.ClosePopup(False)
    End Sub
    ''' <summary>
    ''' Text fields get "", and each drop-down gets "0" through CheckCombo, which also builds its
    ''' list on the first call.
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
        ' Refreshes the shared datasets and empties each drop-down's table, so the CheckCombo
        ' calls made by ClearData take the rebuild branch.
        If ReloadCombos Then
            _App.NetObjects.ComboBoxDatasets.Refresh()
            txtStatusGenetikprobe.ClearDataTable()
            txtHaplotyp.ClearDataTable()
            txtGenetikprobe.ClearDataTable()
        End If

        ' Clears first so that a parameter with no row in the table shows an empty field or "0"
        ' instead of the previous record's value.
        ClearData()

        ' Reset runs before each read of DataTable, in the same order Store uses.
        MonitoringDaten.Reset()
        _Table = MonitoringDaten.DataTable
        For Each row As DataRow In _Table.Rows
            ' A missing ID_Parameter counts as 0 through NZ; a value matching no Case is skipped.
            Select Case Standard.Components.clsGlobalFunctions.NZ(row.Item("ID_Parameter"), 0)
                Case clsEnums.eMonitoringWolfGenetik.Genetikprobe
                    ' Drop-down parameters take ID_Referenz, with 0 for DBNull, and go through
                    ' CheckCombo so the value is added to the list if it is missing.
                    CheckCombo(txtStatusGenetikprobe, Standard.Components.clsGlobalFunctions.NZ(row.Item("ID_Referenz"), 0))
                Case clsEnums.eMonitoringWolfGenetik.MaterialGenetikprobe
                    CheckCombo(txtGenetikprobe, Standard.Components.clsGlobalFunctions.NZ(row.Item("ID_Referenz"), 0))
                Case clsEnums.eMonitoringWolfGenetik.Protokoll_Nr
                    txtProtokollNr.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert"), "")
                Case clsEnums.eMonitoringWolfGenetik.Genetik_ID
                    txtGenetikID.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert"), "")
                Case clsEnums.eMonitoringWolfGenetik.Anzahl_Proben
                    ' The sample count is read from Wert_Long; every other text parameter is read
                    ' from Wert.
                    txtAnzahlProben.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert_Long"), "")
                Case clsEnums.eMonitoringWolfGenetik.Koerperstellen
                    txtKoerperstellen.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert"), "")
                Case clsEnums.eMonitoringWolfGenetik.Haplotyp
                    CheckCombo(txtHaplotyp, Standard.Components.clsGlobalFunctions.NZ(row.Item("ID_Referenz"), 0))
                Case clsEnums.eMonitoringWolfGenetik.Individuum
                    txtIndividuum.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert"), "")
                Case clsEnums.eMonitoringWolfGenetik.Elterntier_Mutter
                    txtMutter.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert"), "")
                Case clsEnums.eMonitoringWolfGenetik.Elterntier_Vater
                    txtVater.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert"), "")
                Case clsEnums.eMonitoringWolfGenetik.Ergebnis
                    txtErgebnis.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert"), "")
                Case clsEnums.eMonitoringWolfGenetik.Bemerkung
                    txtBemerkung.Value = Standard.Components.clsGlobalFunctions.NZ(row.Item("Wert"), "")
            End Select
        Next
        ' Run after loading so read-only state and active-field colours apply to the freshly
        ' filled fields.
        RefreshButtons()
        RefreshBackColors()
    End Sub
    ''' <summary>
    ''' Writes the control values into the rows of a freshly read table and saves them under
    ''' GUID_Daten. Only parameters that already have a row are written, since nothing adds rows.
    ''' Every path returns True, and ErrorMessage is never assigned.
    ''' </summary>
    Public Function Store(Optional ByRef ErrorMessage As String = "") As Boolean
        CloseCombos()
        MonitoringDaten.Reset()
        _Table = MonitoringDaten.DataTable
        For Each row As DataRow In _Table.Rows
            Select Case Standard.Components.clsGlobalFunctions.NZ(row.Item("ID_Parameter"), 0)
                Case clsEnums.eMonitoringWolfGenetik.Genetikprobe
                    ' A numeric drop-down value is stored as an Integer ID_Referenz; anything
                    ' else, including an empty value, stores 0.
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtStatusGenetikprobe.Value) Then row.Item("ID_Referenz") = CType(txtStatusGenetikprobe.Value, Integer) Else row.Item("ID_Referenz") = 0
                Case clsEnums.eMonitoringWolfGenetik.Haplotyp
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHaplotyp.Value) Then row.Item("ID_Referenz") = CType(txtHaplotyp.Value, Integer) Else row.Item("ID_Referenz") = 0
                Case clsEnums.eMonitoringWolfGenetik.MaterialGenetikprobe
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGenetikprobe.Value) Then row.Item("ID_Referenz") = CType(txtGenetikprobe.Value, Integer) Else row.Item("ID_Referenz") = 0
                Case clsEnums.eMonitoringWolfGenetik.Protokoll_Nr
                    ' Text is trimmed, and an empty or whitespace-only entry is saved as DBNull,
                    ' not as an empty string.
                    If Not txtProtokollNr.Value.Trim = "" Then row.Item("Wert") = txtProtokollNr.Value.Trim Else row.Item("Wert") = DBNull.Value
                Case clsEnums.eMonitoringWolfGenetik.Genetik_ID
                    If Not txtGenetikID.Value.Trim = "" Then row.Item("Wert") = txtGenetikID.Value.Trim Else row.Item("Wert") = DBNull.Value
                Case clsEnums.eMonitoringWolfGenetik.Individuum
                    If Not txtIndividuum.Value.Trim = "" Then row.Item("Wert") = txtIndividuum.Value.Trim Else row.Item("Wert") = DBNull.Value
                Case clsEnums.eMonitoringWolfGenetik.Elterntier_Mutter
                    If Not txtMutter.Value.Trim = "" Then row.Item("Wert") = txtMutter.Value.Trim Else row.Item("Wert") = DBNull.Value
                Case clsEnums.eMonitoringWolfGenetik.Elterntier_Vater
                    If Not txtVater.Value.Trim = "" Then row.Item("Wert") = txtVater.Value.Trim Else row.Item("Wert") = DBNull.Value
                Case clsEnums.eMonitoringWolfGenetik.Anzahl_Proben
                    ' Wert_Long is set only for a number above zero, saved as the trimmed text;
                    ' for example "5" stores "5", while "0", "-3" and "abc" all store DBNull.
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlProben.Value) Then If CType(txtAnzahlProben.Value, Integer) > 0 Then row.Item("Wert_Long") = txtAnzahlProben.Value.Trim Else row.Item("Wert_Long") = DBNull.Value Else row.Item("Wert_Long") = DBNull.Value
                Case clsEnums.eMonitoringWolfGenetik.Koerperstellen
                    If Not txtKoerperstellen.Value.Trim = "" Then row.Item("Wert") = txtKoerperstellen.Value.Trim Else row.Item("Wert") = DBNull.Value
                Case clsEnums.eMonitoringWolfGenetik.Ergebnis
                    If Not txtErgebnis.Value.Trim = "" Then row.Item("Wert") = txtErgebnis.Value.Trim Else row.Item("Wert") = DBNull.Value
                Case clsEnums.eMonitoringWolfGenetik.Bemerkung
                    If Not txtBemerkung.Value.Trim = "" Then row.Item("Wert") = txtBemerkung.Value.Trim Else row.Item("Wert") = DBNull.Value
            End Select
        Next
        ' Saved under the formatted GUID_Daten, the same key the MonitoringDaten getter assigned
        ' before Reset.
        MonitoringDaten.StoreDataTable(_Table, Me.GUID_Daten)
        Return True
    End Function
#End Region
#Region "    ======> Designer"
    ''' <summary>
    ''' Applies CanEdit to every field. The three drop-downs also get their popup button enabled or
    ''' disabled, so a locked list can't be opened.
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

    ''' <summary>
    ''' The active-field highlight is on only when the view option IsMarkActiveControl is set. Every
    ''' field takes its highlight colour from the application's system settings, so _App must be set
    ''' before this runs.
    ''' </summary>
    Private Sub RefreshBackColors()
        Dim blnIsShowActive As Boolean = Optionen.ViewSettings.IsMarkActiveControl
        txtAnzahlProben.IsShowActiveBackColor = blnIsShowActive
        txtAnzahlProben.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtBemerkung.IsShowActiveBackColor = blnIsShowActive
        txtBemerkung.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtErgebnis.IsShowActiveBackColor = blnIsShowActive
        txtErgebnis.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtGenetikID.IsShowActiveBackColor = blnIsShowActive
        txtGenetikID.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtHaplotyp.IsShowActiveBackColor = blnIsShowActive
        txtHaplotyp.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtIndividuum.IsShowActiveBackColor = blnIsShowActive
        txtIndividuum.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtGenetikprobe.IsShowActiveBackColor = blnIsShowActive
        txtGenetikprobe.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtKoerperstellen.IsShowActiveBackColor = blnIsShowActive
        txtKoerperstellen.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtMutter.IsShowActiveBackColor = blnIsShowActive
        txtMutter.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtProtokollNr.IsShowActiveBackColor = blnIsShowActive
        txtProtokollNr.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtStatusGenetikprobe.IsShowActiveBackColor = blnIsShowActive
        txtStatusGenetikprobe.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtVater.IsShowActiveBackColor = blnIsShowActive
        txtVater.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    End Sub
#End Region
#End Region

End Class

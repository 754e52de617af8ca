' Keeps an observation's list of monitoring parameters in an editable grid, with one grid row per
' row of the in-memory `_DataTable`. Stored columns (Wert, Wert_Long, ID_Referenz, Data_1 to
' Data_4) are copied into the display columns Eingabe_1 to Eingabe_4, and the cell editors are
' picked per data type. `AddParameter_Standard` and `RemoveParameter_Standard` change the table
' and renumber "Zeile" from 1. Both then call `RefreshDataGrid`, which rebinds the grid, lays out
' the columns, rebuilds the editors and fills the rows in that order. The "Zeile" value is the row
' key used by the add and delete paths, so it must stay contiguous after every insert or removal.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx
Partial Public Class Monitoring
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Fixed pixel width shared by the "Zeile" column and the "CreateNewItem" button column.
    ''' </summary>
    Private Const cBreiteZeilenspalte As Integer = 40
    ''' <summary>
    ''' Fill weights are relative shares of the leftover width: Parameter 50, Eingabe_1 and
    ''' Eingabe_2 25 each, Eingabe_3 and Eingabe_4 10 each.
    ''' </summary>
    Private Const cGewicht_Parameter As Integer = 50
    Private Const cGewicht_Eingabe As Integer = 25
    Private Const cGewicht_Eingabe_Schmal As Integer = 10

    ''' <summary>
    ''' Editor names are keys registered on the grid in `EditorenAufbauen` and handed back by name
    ''' in `DataGridMonitoring_ZellEditorGesucht`, so both places must use the same strings.
    ''' </summary>
    Private Const cEditor_Zahl As String = "Zahl"
    Private Const cEditor_Kaestchen As String = "Kaestchen"
    Private Const cEditor_Plus As String = "Plus"
    Private Const cEditor_Minus As String = "Minus"
    Private Const cEditor_Abdruckposition As String = "Abdruckposition"

    ''' <summary>
    ''' Parameter ID whose reference list backs the gait editor; its list is built even when no row
    ''' in the table carries this ID.
    ''' </summary>
    Private Const cParameter_Gangart As Integer = 85

#Region "Daten zurücksetzen"
    ''' <summary>
    ''' Resets the general-data fields, the find point and the place GUID; the monitoring table
    ''' itself is not touched here.
    ''' </summary>
    Private Sub ClearData()

        Allgemein.txtDatum.EditValue = Nothing
        Allgemein.txtMonat.Value = ""
        Allgemein.txtOrtsbezeichnung.Value = ""
        Allgemein.txtWeitereBeobachter.Value = ""
        Allgemein.txtAktenzeichen.Value = ""
        Allgemein.txtKoordinaten.Value = ""
        Allgemein.txtShapeInfo.Value = ""

        CheckCombo(Allgemein.txtBeobachter, "")
        CheckCombo(Allgemein.txtBestimmer, "")
        CheckCombo(Allgemein.txtQuelle, "")
        CheckCombo(Allgemein.txtSammlung, "")
        CheckCombo(Allgemein.txtHerausgabe, "")
        CheckCombo(Allgemein.txtVerwendung, "")
        CheckCombo(Allgemein.txtNachweissicherheit, "")
        CheckCombo(Allgemein.txtNachweissicherheit_Erstbewertung, "")

        CheckCombo(Allgemein.txtHerkunft, "")
        CheckCombo(Allgemein.txtQualitaet, "")
        CheckCombo(Allgemein.txtToleranz, "")

        _Fundpunkt = Nothing
        _GUID_Ort = ""

    End Sub
#End Region

    ''' <summary>
    ''' Only add-in types inside the two enum ranges are accepted, so the check depends on the
    ''' enum's member order; any other type returns False and leaves state unchanged.
    ''' </summary>
    Public Function AddBeobachtung(ID_AddIn As eAddInType) As Boolean

        Select Case ID_AddIn
            Case eAddInType.Monitoring_Plant To eAddInType.Monitoring_Wolf,
                 eAddInType.Rondell To eAddInType.BDE_Gastropoda

            Case Else
                Return False
        End Select

        ' The add-in type must be set before loading, because `RefreshDataGrid` later reads
        ' `ID_AddIn` to decide whether Eingabe_3 and Eingabe_4 stay visible.
        Me.ID_AddIn = ID_AddIn

        ' The result of `LoadData` becomes the return value, and `BeobachtungChanged` is raised
        ' whether that load succeeded or not.
        AddBeobachtung = LoadData("", True)

        RaiseEvent BeobachtungChanged()
    End Function

    ''' <summary>
    ''' Deletes the parameter row under the first selected grid row; nothing happens without a
    ''' selection, with a negative index, or when CanDelete is 0 or null.
    ''' </summary>
    Public Sub DeleteSelectedParameter_Standard()

        Dim intAktuelleZeile As Integer
        Dim intZeileParameter As Integer

        If DataGridMonitoring.AnzahlAusgewaehlt <= 0 Then
            Exit Sub
        End If

        intAktuelleZeile = DataGridMonitoring.AusgewaehlterZeilenindex(0)

        If intAktuelleZeile < 0 Then
            Exit Sub
        End If

        If CInt(NZ(DataGridMonitoring.Wert(intAktuelleZeile, "CanDelete"), 0)) = 0 Then
            'Datensatz kann nicht gelöscht werden
            Exit Sub
        End If

        ' The row is passed on by its "Zeile" value, not by grid position, because
        ' `RemoveParameter_Standard` searches the table's "Zeile" column.
        intZeileParameter = CInt(NZ(DataGridMonitoring.Wert(intAktuelleZeile, "Zeile"), 0))

        RemoveParameter_Standard(intZeileParameter)

    End Sub

    ''' <summary>
    ''' Removes the first table row whose "Zeile" equals the argument, then renumbers all rows from
    ''' 1. Example: rows 1,2,3 with 2 removed become 1,2.
    ''' </summary>
    Public Sub RemoveParameter_Standard(Zeile As Integer)

        Dim strGUID_MonitoringDaten As String = ""
        Dim Row As DataRow

        For Each Row In _DataTable.Rows
            If Zeile = CInt(NZ(Row.Item("Zeile"), 0)) Then
                strGUID_MonitoringDaten = NZ(Row.Item("GUID_MonitoringDaten"), "").ToString
                ' Only rows that carry a GUID are recorded in `_GUID_MonitoringDaten_Deleted`;
                ' this list is cleared only when `RefreshDataGrid` reloads the table.
                If Not GUID_Empty(strGUID_MonitoringDaten) Then
                    _GUID_MonitoringDaten_Deleted.Add(strGUID_MonitoringDaten)
                End If
                ' Removing a row during For Each is followed at once by Exit For, so the
                ' enumeration never advances over the changed collection.
                _DataTable.Rows.Remove(Row)
                Exit For
            End If
        Next

        ' The parameter is reused as the counter; a missing "Zeile" value matches nothing, and the
        ' table is still renumbered and refreshed.
        Zeile = 0
        For Each Row In _DataTable.Rows
            Zeile += 1
            Row.Item("Zeile") = Zeile
        Next

        RefreshDataGrid()

    End Sub

    ''' <summary>
    ''' Adds an empty input row right after the block of rows for the given parameter. Example:
    ''' parameters at indexes 0..2 are 7,7,9; adding 7 gives LastIndex 1, and the row goes in at
    ''' index 2.
    ''' </summary>
    Public Sub AddParameter_Standard(ID_Parameter As Integer)

        Dim Row As DataRow = Nothing
        Dim RowNew As DataRow = Nothing

        Dim LastIndex As Integer = 0
        Dim NewIndex As Integer = 0

        If _DataTable Is Nothing Then
            Exit Sub
        End If

        ' The loop stops at the first non-matching row after a match, so only the first contiguous
        ' block of this parameter is used.
        For iZaehler As Integer = 0 To _DataTable.Rows.Count - 1 Step 1

            If CInt(NZ(_DataTable.Rows(iZaehler)("ID_Parameter"), 0)) = ID_Parameter Then
                RowNew = _DataTable.Rows(iZaehler)
                LastIndex = iZaehler
            Else
                'die Zeile des 'nächsten' Parameters wurde gefunden

                If Not RowNew Is Nothing Then

                    'In der Liste wurde das Ende der Monitoring_Daten für diesen Parameter gefunden
                    'hier kann eine Leerzeile für die Eingabe eingefügt werden
                    Exit For

                End If

            End If

        Next

        ' A parameter that has no row yet cannot be added this way, because name, unit and data
        ' type are copied from an existing row.
        If RowNew Is Nothing Then
            Exit Sub
        End If

        ' This provisional number is overwritten when all rows are renumbered below.
        NewIndex = CInt(RowNew.Item("Zeile")) + 1

        Row = _DataTable.NewRow

        With Row
            .Item("Parameter") = RowNew.Item("Parameter")
            .Item("Parameter_Info") = RowNew.Item("Parameter_Info")
            .Item("Einheit") = RowNew.Item("Einheit")
            .Item("ID_Parameter") = RowNew.Item("ID_Parameter")
            .Item("ID_Datentyp") = RowNew.Item("ID_Datentyp")

            .Item("Zeile") = NewIndex

            .Item("ID_Referenz") = 0
            ' A new row can be removed (minus button) but offers no plus button of its own; its
            ' reference and data fields start at 0 or "".
            .Item("CanDelete") = 1
            .Item("CanAdd") = 0

            .Item("Wert") = ""
            .Item("Data_1") = ""
            .Item("Data_2") = ""
            .Item("Data_3") = ""
            .Item("Data_4") = ""
            .Item("ID_Data_1") = 0
            .Item("ID_Data_2") = 0
            .Item("ID_Data_3") = 0
            .Item("ID_Data_4") = 0
            .Item("ID_Data_5") = 0
        End With

        ' Inserting at a table position keeps the new row grouped with its parameter in the grid
        ' order.
        _DataTable.Rows.InsertAt(Row, LastIndex + 1)

        'Zeilenindex muss neu indiziert werden
        NewIndex = 0
        For Each RowNew In _DataTable.Rows
            NewIndex += 1
            RowNew.Item("Zeile") = NewIndex
        Next

        RefreshDataGrid()

    End Sub

    ''' <summary>
    ''' Rebinds the grid to `_DataTable` and reapplies column layout, editors and row contents;
    ''' `_IsLoadingGrid` stays True for the whole rebuild.
    ''' </summary>
    Private Sub RefreshDataGrid(Optional ReloadDataTable As Boolean = False)

        _IsLoadingGrid = True

        DataGridMonitoring.BeginUpdate()

        ' On reload the old table is disposed, and a fresh table is taken from `MonitoringDaten`
        ' after its Reset. The pending delete list is cleared because its GUIDs belonged to the
        ' discarded table.
        If ReloadDataTable Then
            If Not _DataTable Is Nothing Then
                Call _DataTable.Dispose()
            End If
            _DataTable = Nothing

            Call MonitoringDaten.Reset()
            _DataTable = MonitoringDaten.DataTable

            _GUID_MonitoringDaten_Deleted.Clear()

        End If

        With DataGridMonitoring
            .SetDataSource(_DataTable, False, False)

            ' Storage and flag columns are hidden; the user edits only the Eingabe columns, which
            ' `RefreshRowStyle_Standard` fills from them.
            .SpalteSichtbar("ID_Parameter") = False
            .SpalteSichtbar("ID_Datentyp") = False
            .SpalteSichtbar("Parameter_Info") = False
            .SpalteSichtbar("Einheit") = False

            .SpalteSichtbar("GUID_MonitoringDaten") = False
            .SpalteSichtbar("ID_Referenz") = False
            .SpalteSichtbar("Wert") = False
            .SpalteSichtbar("Wert_Long") = False

            .SpalteSichtbar("Data_1") = False
            .SpalteSichtbar("Data_2") = False
            .SpalteSichtbar("Data_3") = False
            .SpalteSichtbar("Data_4") = False

            .SpalteSichtbar("ID_Data_1") = False
            .SpalteSichtbar("ID_Data_2") = False
            .SpalteSichtbar("ID_Data_3") = False
            .SpalteSichtbar("ID_Data_4") = False
            .SpalteSichtbar("ID_Data_5") = False

            .SpalteSichtbar("CanDelete") = False
            .SpalteSichtbar("CanAdd") = False
            .SpalteSichtbar("Flag_Deprecated") = False

            .SpalteSichtbar("Eingabe_5") = False

            ' Eingabe_3 and Eingabe_4 stay visible only for the wolf add-in at this point.
            Select Case ID_AddIn

                Case eAddInType.Monitoring_Wolf

                Case Else
                    .SpalteSichtbar("Eingabe_3") = False
                    .SpalteSichtbar("Eingabe_4") = False

            End Select

            .SpalteUeberschrift("Eingabe_1") = "Wert"
            .SpalteUeberschrift("Eingabe_2") = "Bemerkung"

            .SpalteUeberschrift("CreateNewItem") = ""

            .SpalteBreiteFest("Zeile") = cBreiteZeilenspalte
            .SpalteBreiteFest("CreateNewItem") = cBreiteZeilenspalte

            .SpalteFuellgewicht("Parameter") = cGewicht_Parameter

            .SpalteFuellgewicht("Eingabe_1") = cGewicht_Eingabe
            .SpalteFuellgewicht("Eingabe_2") = cGewicht_Eingabe
            .SpalteFuellgewicht("Eingabe_3") = cGewicht_Eingabe_Schmal
            .SpalteFuellgewicht("Eingabe_4") = cGewicht_Eingabe_Schmal

            .SpalteSortierenErlaubt("Zeile") = False
            .SpalteSortierenErlaubt("Parameter") = False

            .SpalteSortierenErlaubt("Eingabe_1") = False
            .SpalteSortierenErlaubt("Eingabe_2") = False
            .SpalteSortierenErlaubt("Eingabe_3") = False
            .SpalteSortierenErlaubt("Eingabe_4") = False
            .SpalteSortierenErlaubt("CreateNewItem") = False

            .SpalteAnlaufbar("Zeile") = False
            .SpalteAnlaufbar("Parameter") = False

            .SpalteUeberschrift("Zeile") = ""
            .SpalteAusrichtung("Zeile") = Windows.Forms.HorizontalAlignment.Center

            .SpalteUeberschrift("Parameter") = "Parameter"

            ' When extended gait data is present, Eingabe_3 and Eingabe_4 are shown for any add-in
            ' and titled width and length, overriding the hiding above.
            If HasDataExtented_Wolf_Gangart Then
                .SpalteSichtbar("Eingabe_3") = True
                .SpalteSichtbar("Eingabe_4") = True

                .SpalteUeberschrift("Eingabe_3") = "Breite"
                .SpalteUeberschrift("Eingabe_4") = "Länge"
            End If


            ' Row styling runs only after EndUpdate, so `RefreshRowStyle` works on the rebound
            ' rows.
            .EndUpdate(True)

        End With

        RefreshRowStyle()

        _IsLoadingGrid = False

        ' The selection handler is called explicitly once `_IsLoadingGrid` is False again.
        Call DataGrid_Bewertungen_SelectionChanged()

    End Sub

    ''' <summary>
    ''' Shows the row count in the group caption with singular and plural wording. Example: 3 rows
    ''' give "Monitoring-Daten (3 Elemente)". `_DataTable` must not be Nothing here.
    ''' </summary>
    Private Sub RefreshStatusBar()
        Select Case _DataTable.Rows.Count
            Case 0
                Me.grpDaten.Text = "Monitoring-Daten (keine Elemente)"
            Case 1
                Me.grpDaten.Text = "Monitoring-Daten (1 Element)"
            Case Else
                Me.grpDaten.Text = "Monitoring-Daten (" & _DataTable.Rows.Count & " Elemente)"
        End Select
    End Sub

    ''' <summary>
    ''' Editors are rebuilt first, so every editor name that `DataGridMonitoring_ZellEditorGesucht`
    ''' can return (such as "Ref_12") is registered before the rows are filled.
    ''' </summary>
    Private Sub RefreshRowStyle()

        EditorenAufbauen()


        For iZaehler1 As Integer = 0 To DataGridMonitoring.AnzahlZeilen - 1
            RefreshRowStyle_Standard(iZaehler1)
        Next

        RefreshStatusBar()

    End Sub

    ''' <summary>
    ''' Returns Nothing when the application object or its resource files are missing, so the plus
    ''' and minus buttons are then created without an image.
    ''' </summary>
    Private Function Sinnbild(Symbol As Standard.RessourcenFiles.eIcons16) As Image
        If _App Is Nothing Then
            Return Nothing
        ElseIf _App.NetObjects Is Nothing OrElse _App.NetObjects.RessourcenFiles Is Nothing Then
            Return Nothing
        Else
            Return _App.NetObjects.RessourcenFiles.GetImage(Symbol)
        End If
    End Function

    ''' <summary>
    ''' Erzeugt die Editoren für die Datan-Grid Zellen
    ''' </summary>
    Private Sub EditorenAufbauen()

        ' Parameter IDs already given a reference list; duplicate rows of one parameter share one
        ' list.
        Dim Bearbeitet As List(Of Integer) = New List(Of Integer)

        ' All editors are cleared first, so lists for parameters no longer in the table do not
        ' remain.
        DataGridMonitoring.EditorenLeeren()

        With DataGridMonitoring
            .ZahleneditorAnlegen(cEditor_Zahl, 0)
            .KaestcheneditorAnlegen(cEditor_Kaestchen, "Checked", "Unchecked", "")
            .SchaltflaecheneditorAnlegen(cEditor_Plus, "", Sinnbild(Standard.RessourcenFiles.eIcons16.Plus))
            .SchaltflaecheneditorAnlegen(cEditor_Minus, "", Sinnbild(Standard.RessourcenFiles.eIcons16.Minus))
        End With

        If Not _DataTable Is Nothing Then

            For Each Row As DataRow In _DataTable.Rows

                Dim ID As Integer

                ID = CInt(NZ(Row.Item("ID_Parameter"), 0))

                ' Rows without a positive parameter ID get no reference list.
                If ID <= 0 Then
                    Continue For
                End If

                If Bearbeitet.Contains(ID) Then
                    'für jeden Parameter nur ein Mal erzeugen
                    Continue For
                Else
                    Bearbeitet.Add(ID)
                End If

                ReferenzlisteAnlegen(DataGridMonitoring, ID)

            Next

        End If

        ReferenzlisteAnlegen(DataGridMonitoring, cParameter_Gangart)

        With DataGridMonitoring
            ' The imprint-position list is created on every rebuild;
            ' `DataGridMonitoring_ZellEditorGesucht` uses it for Eingabe_2 of gait rows.
            .AuswahllisteAnlegen(cEditor_Abdruckposition, _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Datenfeld_MonitoringWolfAbdruck, True, 0, Nothing, "", ""),
                                 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datenfeld_MonitoringWolfAbdruck),
                                 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Datenfeld_MonitoringWolfAbdruck), "", Nothing)
        End With

    End Sub

    ''' <summary>
    ''' Loads the reference entries filtered to one parameter and registers them as a selection-list
    ''' editor named by `Referenzliste`; if the data source returns Nothing, no editor is created.
    ''' </summary>
    Private Sub ReferenzlisteAnlegen(Gitter As Standard.Controls.DevEx.GridEx, ID_Parameter As Integer)

        Dim dtRef As DataTable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Monitoring_Parameter_Referenz, True, 0, Nothing, "ID_Parameter=" & ID_Parameter.ToString, "")

        If dtRef Is Nothing Then
            Exit Sub
        End If

        With Gitter
            .AuswahllisteAnlegen(Referenzliste(ID_Parameter), dtRef, _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Monitoring_Parameter_Referenz),
                                 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Monitoring_Parameter_Referenz), "", Nothing)
        End With

    End Sub

    ''' <summary>
    ''' Builds the editor key for a parameter's reference list. Example: ID 12 gives "Ref_12", and
    ''' gait rows use the key built from `cParameter_Gangart`.
    ''' </summary>
    Private Shared Function Referenzliste(ID_Parameter As Integer) As String
        Return "Ref_" & ID_Parameter.ToString
    End Function

    ''' <summary>
    ''' The grid calls this handler per cell to get an editor name; an empty name means no special
    ''' editor. Read-only state is set first for every column, including those that exit without
    ''' choosing an editor.
    ''' </summary>
    Private Sub DataGridMonitoring_ZellEditorGesucht(e As Standard.Controls.DevEx.ZellEditorEventArgs) Handles DataGridMonitoring.ZellEditorGesucht
        Dim DatenTyp As eMonitoringDataType
        Dim ID_Parameter As Integer

        DatenTyp = NZ(e.Wert("ID_Datentyp"), 0)
        ID_Parameter = NZ(e.Wert("ID_Parameter"), 0)

        e.Schreibgeschuetzt = Not DarfBearbeitetWerden(DatenTyp, e.Spaltenname)

        ' Column names are compared trimmed and in lower case, so differences in case or spacing
        ' in the grid's column names still match.
        Select Case e.Spaltenname.Trim.ToLower
            Case "createnewitem"

                ' CanAdd takes priority over CanDelete; rows made by `AddParameter_Standard`
                ' (CanAdd 0, CanDelete 1) therefore show the minus button.
                If CInt(NZ(e.Wert("CanAdd"), 0)) = 1 Then
                    e.Editor = cEditor_Plus
                ElseIf CInt(NZ(e.Wert("CanDelete"), 0)) = 1 Then
                    e.Editor = cEditor_Minus
                Else
                    e.Editor = ""
                End If

            Case "eingabe_1"

                Select Case DatenTyp

                    Case eMonitoringDataType.Auswahlliste, eMonitoringDataType.Harz_Als_Beschreibung,
                        eMonitoringDataType.Grafit_Als_Beschreibung, eMonitoringDataType.Bewachsung

                        ' Selection-type rows use the list registered for their own parameter ID,
                        ' which `EditorenAufbauen` created.
                        e.Editor = Referenzliste(ID_Parameter)

                    Case eMonitoringDataType.Gangart
                        e.Editor = Referenzliste(cParameter_Gangart)

                    Case eMonitoringDataType.Kaestchen, eMonitoringDataType.Kaestchen_Erweitert
                        e.Editor = cEditor_Kaestchen

                    Case eMonitoringDataType.Zahl
                        e.Editor = cEditor_Zahl

                    Case Else
                        e.Editor = ""

                End Select
                Exit Sub

            Case "eingabe_2"

                Select Case DatenTyp

                    ' For these types, Eingabe_2 holds a number that `RefreshRowStyle_Standard`
                    ' fills with Val of Wert, or with Data_3 and Data_4 for gait rows.
                    Case eMonitoringDataType.Harz_Als_Beschreibung, eMonitoringDataType.Grafit_Als_Beschreibung,
                         eMonitoringDataType.Kaestchen_Erweitert

                        e.Editor = cEditor_Zahl
                    Case eMonitoringDataType.Gangart
                        e.Editor = cEditor_Abdruckposition
                    Case Else
                        e.Editor = ""

                End Select
                Exit Sub

            Case "eingabe_3", "eingabe_4"

                Select Case DatenTyp

                    Case eMonitoringDataType.Gangart
                        e.Editor = cEditor_Zahl

                    Case Else
                        e.Editor = ""

                End Select
                Exit Sub

            Case Else
                Exit Sub

        End Select

    End Sub

    ''' <summary>
    ''' Copies one grid row's stored columns into its display columns according to the row's data
    ''' type; Datum rows and unlisted types are left unchanged.
    ''' </summary>
    Private Sub RefreshRowStyle_Standard(Zeilennummer As Integer)

        Dim intID_Datentyp As eMonitoringDataType
        Dim intID_Parameter As Integer
        Dim intID_Referenz As Integer = 0
        Dim strWert As String
        Dim strEinheit As String
        Dim strWert_Long As String

        Dim dtRef As DataTable

        With DataGridMonitoring

            intID_Datentyp = NZ(.Wert(Zeilennummer, "ID_Datentyp"), 0)
            intID_Parameter = NZ(.Wert(Zeilennummer, "ID_Parameter"), 0)

            Select Case intID_Datentyp

                Case eMonitoringDataType.Auswahlliste, eMonitoringDataType.Harz_Als_Beschreibung,
                     eMonitoringDataType.Grafit_Als_Beschreibung, eMonitoringDataType.Bewachsung

                    dtRef = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Monitoring_Parameter_Referenz, True, 0, Nothing, "ID_Parameter=" & intID_Parameter, "")

                    ' A non-numeric ID_Referenz stays 0, and a numeric one not found in the
                    ' parameter's reference list is also reset to 0. Example: ID_Referenz 5 with
                    ' list entries 1 to 3 shows 0.
                    If IsNumber(NZ(.Wert(Zeilennummer, "ID_Referenz"), 0)) Then
                        intID_Referenz = CInt(NZ(.Wert(Zeilennummer, "ID_Referenz"), 0))
                    End If

                    If dtRef Is Nothing OrElse dtRef.Select("ID_Referenz=" & intID_Referenz).Length = 0 Then
                        intID_Referenz = 0
                    End If

                    strWert = NZ(.Wert(Zeilennummer, "Wert"), "")

                    ' Eingabe_1 receives the reference ID as text, matching the value member of
                    ' the selection-list editor.
                    .Wert(Zeilennummer, "Eingabe_1") = intID_Referenz.ToString

                    Select Case intID_Datentyp
                        Case eMonitoringDataType.Harz_Als_Beschreibung, eMonitoringDataType.Grafit_Als_Beschreibung

                            ' Val reads the leading number and stops at the first character it
                            ' cannot use. Example: "3.5 cm" gives 3.5 and "12,5" gives 12. A blank
                            ' Wert leaves Eingabe_2 unchanged.
                            If Not strWert.Trim = "" Then
                                .Wert(Zeilennummer, "Eingabe_2") = Val(strWert)
                            End If

                        Case Else
                            .Wert(Zeilennummer, "Eingabe_2") = strWert

                    End Select

                    Select Case intID_Datentyp

                        Case eMonitoringDataType.Auswahlliste, eMonitoringDataType.Harz_Als_Beschreibung
                            SchaltflaechentextSetzen(Zeilennummer)

                    End Select

                ' Data_1 goes to the gait selection (Eingabe_1), Data_2 to the imprint position
                ' (Eingabe_2), and Data_3 and Data_4 to width and length.
                Case eMonitoringDataType.Gangart

                    If IsNumber(NZ(.Wert(Zeilennummer, "Data_1"), 0)) Then
                        intID_Referenz = CInt(NZ(.Wert(Zeilennummer, "Data_1"), 0))
                    End If

                    .Wert(Zeilennummer, "Eingabe_1") = intID_Referenz.ToString
                    ' The variable is reset so that a non-numeric Data_2 shows 0 instead of the
                    ' Data_1 value.
                    intID_Referenz = 0

                    If IsNumber(NZ(.Wert(Zeilennummer, "Data_2"), 0)) Then
                        intID_Referenz = CInt(NZ(.Wert(Zeilennummer, "Data_2"), 0))
                    End If

                    .Wert(Zeilennummer, "Eingabe_2") = intID_Referenz.ToString

                    strWert = NZ(.Wert(Zeilennummer, "Data_3"), "")

                    If Not strWert.Trim = "" Then
                        .Wert(Zeilennummer, "Eingabe_3") = Val(strWert)
                    End If

                    strWert = NZ(.Wert(Zeilennummer, "Data_4"), "")

                    If Not strWert.Trim = "" Then
                        .Wert(Zeilennummer, "Eingabe_4") = Val(strWert)
                    End If

                    SchaltflaechentextSetzen(Zeilennummer)

                Case eMonitoringDataType.Kaestchen, eMonitoringDataType.Kaestchen_Erweitert

                    If IsNumber(NZ(.Wert(Zeilennummer, "ID_Referenz"), 0)) Then
                        intID_Referenz = CInt(NZ(.Wert(Zeilennummer, "ID_Referenz"), 0))
                    End If

                    strWert = NZ(.Wert(Zeilennummer, "Wert"), "")

                    ' Reference 1 maps to "Checked" and 2 to "Unchecked", matching the states
                    ' given to the check-box editor; any other value shows an empty cell.
                    Select Case intID_Referenz

                        Case 1
                            .Wert(Zeilennummer, "Eingabe_1") = "Checked"

                        Case 2
                            .Wert(Zeilennummer, "Eingabe_1") = "Unchecked"

                        Case Else
                            .Wert(Zeilennummer, "Eingabe_1") = ""

                    End Select

                    Select Case intID_Datentyp
                        Case eMonitoringDataType.Kaestchen_Erweitert

                            If Not strWert.Trim = "" Then
                                .Wert(Zeilennummer, "Eingabe_2") = Val(strWert)
                            End If

                        Case Else
                            .Wert(Zeilennummer, "Eingabe_2") = strWert
                    End Select

                Case eMonitoringDataType.Datum

                ' Wert_Long is used unless it is non-numeric or "0"; otherwise a number taken from
                ' Wert is used, and a result of "0" again counts as empty. The unit is appended
                ' only to a non-empty value. Example: Wert_Long "42" with unit "cm" shows "42 cm".
                Case eMonitoringDataType.Zahl

                    strWert_Long = NZ(.Wert(Zeilennummer, "Wert_Long"), "")
                    strEinheit = NZ(.Wert(Zeilennummer, "Einheit"), "")
                    strWert = NZ(.Wert(Zeilennummer, "Wert"), "")

                    If Not IsNumber(strWert_Long) Then
                        strWert_Long = ""
                    End If

                    If strWert_Long.Trim = "0" Then
                        strWert_Long = ""
                    End If

                    If strWert_Long.Trim = "" AndAlso Not strWert.Trim = "" Then
                        strWert_Long = NumberFromString(strWert)
                    End If

                    If strWert_Long.Trim = "0" Then
                        strWert_Long = ""
                    End If

                    If Not strWert_Long.Trim = "" AndAlso Not strEinheit.Trim = "" Then
                        strWert_Long = strWert_Long & " " & strEinheit
                    End If

                    .Wert(Zeilennummer, "Eingabe_1") = strWert_Long
                    ' Eingabe_2 always receives the raw Wert text, including any unit text it
                    ' contains.
                    .Wert(Zeilennummer, "Eingabe_2") = strWert

            End Select

        End With

    End Sub

End Class
End Namespace

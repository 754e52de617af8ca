' Edits the observation form and the two parameter tables behind the Monitoring control's grids,
' `_DataTable` (standard) and `_DataTableExtented` (extended). `AddBeobachtung` switches the
' add-in type and reloads through `LoadData`. `ClearData` blanks the form for the current type.
' Grid deletions go through `DeleteSelectedParameter_*` into `RemoveParameter_*`, and
' `AddParameter_*` duplicates an existing parameter row. Every add or remove renumbers the `Zeile`
' column as one sequence across both tables and then calls `RefreshDataGrid(False)`. Removed rows
' with a non-empty GUID are collected in `_GUID_MonitoringDaten_Deleted`.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Resets the form for whichever add-in type is active. The fields cleared differ by type: only
    ''' the other-type branch has `Aktenzeichen`, `Nachweissicherheit` and `Territorium`, and only
    ''' the Fischotter branch has `ArtDerBeobachtung`.
    ''' </summary>
    Private Sub ClearData()
        Select Case Me.ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
                With Me.Monitoring_Fischotter_Allgemein

                    .txtDatum.Value = ""
                    .txtMonat.Value = ""
                    .txtOrtsbezeichnung.Value = ""
                    .txtWeitereBeobachter.Value = ""
                    .txtKoordinaten.Value = ""
                    .txtShapeInfo.Value = ""

                    ' This is the only combo passed 1 instead of an empty string.
                    CheckCombo(.txtArtDerBeobachtung, 1)
                    CheckCombo(.txtBeobachter, "")
                    CheckCombo(.txtBestimmer, "")
                    CheckCombo(.txtQuelle, "")
                    CheckCombo(.txtSammlung, "")
                    CheckCombo(.txtHerausgabe, "")
                    CheckCombo(.txtVerwendung, "")
                    CheckCombo(.txtHerkunft, "")
                    CheckCombo(.txtQualitaet, "")
                    CheckCombo(.txtToleranz, "")


                End With

            ' Every type that is not Fischotter_Monitoring uses the Wolf layout.
            Case Else
                With Me.Monitoring_Wolf_Allgemein
                    .txtDatum.Value = ""
                    .txtMonat.Value = ""
                    .txtOrtsbezeichnung.Value = ""
                    .txtWeitereBeobachter.Value = ""
                    .txtAktenzeichen.Value = ""
                    .txtKoordinaten.Value = ""
                    .txtShapeInfo.Value = ""


                    CheckCombo(.txtBeobachter, "")
                    CheckCombo(.txtBestimmer, "")
                    CheckCombo(.txtQuelle, "")
                    CheckCombo(.txtSammlung, "")
                    CheckCombo(.txtHerausgabe, "")
                    CheckCombo(.txtVerwendung, "")
                    CheckCombo(.txtNachweissicherheit, "")
                    CheckCombo(.txtNachweissicherheit_Erstbewertung, "")
                    CheckCombo(.txtHerkunft, "")
                    CheckCombo(.txtQualitaet, "")
                    CheckCombo(.txtToleranz, "")
                    CheckCombo(.txtTerritorium, "")
                End With
        End Select

        ' Also drops the current location and its GUID, so the cleared form is no longer tied to a
        ' previous place.
        _Fundpunkt = Nothing
        _GUID_Ort = ""

    End Sub

    ''' <summary>
    ''' The parameter shadows the `ID_AddIn` property. `Me.ID_AddIn` is the type currently shown,
    ''' and plain `ID_AddIn` is the requested one. Returns False, without reloading, when the switch
    ''' is not allowed. Otherwise it returns the result of `LoadData`.
    ''' </summary>
    Public Function AddBeobachtung(ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        ' A control in Fischotter mode accepts only Fischotter. Any other mode accepts only the
        ' enum values 8 to 12 and 16 to 23, so for example 13 is refused.
        Select Case Me.ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
                If ID_AddIn <> clsEnums.eAddInType.Fischotter_Monitoring Then Return False
            Case Else
                Select Case ID_AddIn
                    Case 8 To 12, 16 To 23
                    Case Else
                        Return False
                End Select
        End Select

        Me.ID_AddIn = ID_AddIn

        ' `BeobachtungChanged` is raised even when `LoadData` returns False.
        AddBeobachtung = Me.LoadData("", True)
        RaiseEvent BeobachtungChanged()


    End Function

    ''' <summary>
    ''' Acts only on the first selected row. Rows whose `CanDelete` is 0 or null are left in place.
    ''' </summary>
    Public Sub DeleteSelectedParameter_Standard()
        Dim SelectRow As DataGridViewRow

        If DataGridMonitoring.SelectedRows.Count > 0 Then
            SelectRow = DataGridMonitoring.SelectedRows(0)
            If NZ(SelectRow.Cells("CanDelete").Value, 0) = 0 Then Return
            RemoveParameter_Standard(NZ(SelectRow.Cells("Zeile").Value, 0))
        End If

    End Sub

    Public Sub DeleteSelectedParameter_Extended()
        Dim SelectRow As DataGridViewRow

        If DataGridMonitoringExtended.SelectedRows.Count > 0 Then
            SelectRow = DataGridMonitoringExtended.SelectedRows(0)
            If NZ(SelectRow.Cells("CanDelete").Value, 0) = 0 Then Return

            RemoveParameter_Extended(NZ(SelectRow.Cells("Zeile").Value, 0))
        End If

    End Sub

    ''' <summary>
    ''' Removes at most one row: the first whose `Zeile` equals the argument. If none matches,
    ''' nothing is removed, but the rows are still renumbered and the grid refreshed.
    ''' </summary>
    Public Sub RemoveParameter_Standard(ByVal Zeile As Integer)
        Dim GUID As String = ""

        For Each row As DataRow In _DataTable.Rows
            If Zeile = NZ(row("Zeile"), 0) Then
                GUID = (NZ(row("GUID_MonitoringDaten"), "")).ToString
                ' Only rows that already carry a GUID are remembered as deleted. A row with an
                ' empty GUID simply disappears.
                If Not BaseClasses.clsGlobalFunctions.GUID_Empty(GUID) Then _GUID_MonitoringDaten_Deleted.Add(GUID)

                _DataTable.Rows.Remove(row)
                ' Leaving the loop at once keeps `For Each` from continuing over a collection that
                ' has just changed.
                Exit For
            End If
        Next

        ' Renumbers the standard rows first, then the extended rows, as one sequence. With 3
        ' standard and 2 extended rows, removing `Zeile` 2 leaves standard 1, 2 and extended 3, 4.
        Zeile = 0

        For Each _row As DataRow In _DataTable.Rows
            Zeile = Zeile + 1
            _row("Zeile") = Zeile
        Next
        If _DataTableExtented IsNot Nothing Then
            For Each _row As DataRow In _DataTableExtented.Rows
                Zeile = Zeile + 1
                _row("Zeile") = Zeile
            Next
        End If

        Me.RefreshDataGrid(False)
    End Sub

    ''' <summary>
    ''' Same as `RemoveParameter_Standard` but searches the extended table. Renumbering still starts
    ''' with the standard table, so extended numbers follow the standard count.
    ''' </summary>
    Public Sub RemoveParameter_Extended(ByVal Zeile As Integer)
        Dim GUID As String = ""

        For Each row As DataRow In _DataTableExtented.Rows
            If Zeile = NZ(row("Zeile"), 0) Then
                GUID = (NZ(row("GUID_MonitoringDaten"), "")).ToString
                If Not BaseClasses.clsGlobalFunctions.GUID_Empty(GUID) Then _GUID_MonitoringDaten_Deleted.Add(GUID)

                _DataTableExtented.Rows.Remove(row)
                Exit For
            End If
        Next

        Zeile = 0

        For Each _row As DataRow In _DataTable.Rows
            Zeile = Zeile + 1
            _row("Zeile") = Zeile
        Next

        For Each _row As DataRow In _DataTableExtented.Rows
            Zeile = Zeile + 1
            _row("Zeile") = Zeile
        Next

        Me.RefreshDataGrid(False)

    End Sub

    ''' <summary>
    ''' Inserts an empty copy of a parameter right after the last row of the first contiguous block
    ''' with that `ID_Parameter`. It does nothing if the table is missing or no row has that ID.
    ''' </summary>
    Public Sub AddParameter_Standard(ByVal ID_Parameter As Integer)
        Dim bOK As Boolean = False
        Dim rowNew As DataRow = Nothing
        Dim rowBase As DataRow = Nothing
        Dim RemoveIndex As Integer = 0
        Dim Zeile As Integer = 0

        If _DataTable Is Nothing Then Return

        '****Parameter ist im gleichen Datentyp wie anderes Vorhandenes Parameter
        For i As Integer = 0 To _DataTable.Rows.Count - 1

            ' `rowBase` tracks the last matching row. The first non-matching row after a match
            ' ends the search, so later blocks are ignored. For IDs 5, 7, 7, 9, 7 and parameter 7,
            ' `rowBase` is index 2 and the new row goes in at index 3.
            If NZ(_DataTable.Rows(i).Item("ID_Parameter"), 0) = ID_Parameter Then
                rowBase = _DataTable.Rows(i)
                RemoveIndex = i
            Else
                If Not rowBase Is Nothing Then Exit For
            End If
        Next

        If rowBase Is Nothing Then Return

        ' This provisional number is overwritten by the renumbering below.
        Zeile = rowBase.Item("Zeile") + 1

        rowNew = _DataTable.NewRow()

        ' Copies only the descriptive columns. Values and data IDs start empty or 0. The copy is
        ' marked deletable (`CanDelete` 1) and has `CanAdd` 0.
        With rowNew
            .Item("Parameter") = rowBase.Item("Parameter")
            .Item("Parameter_Info") = rowBase.Item("Parameter_Info")
            .Item("Einheit") = rowBase.Item("Einheit")
            .Item("ID_Parameter") = rowBase.Item("ID_Parameter")
            .Item("ID_Datentyp") = rowBase.Item("ID_Datentyp")
            .Item("Zeile") = Zeile
            .Item("ID_Referenz") = 0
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
        _DataTable.Rows.InsertAt(rowNew, RemoveIndex + 1)

        ' Renumbers both tables in one sequence, so the new row and every row after it, including
        ' all extended rows, shift up by one.
        Zeile = 0

        For Each _row As DataRow In _DataTable.Rows
            Zeile = Zeile + 1
            _row("Zeile") = Zeile
        Next
        If Not _DataTableExtented Is Nothing Then
            For Each _row As DataRow In _DataTableExtented.Rows
                Zeile = Zeile + 1
                _row("Zeile") = Zeile
            Next
        End If
        RefreshDataGrid(False)
    End Sub


    ''' <summary>
    ''' Extended-table version of `AddParameter_Standard`, with the same block search and insertion
    ''' rule.
    ''' </summary>
    Public Sub AddParameter_Extended(ByVal ID_Parameter As Integer)
        Dim bOK As Boolean = False
        Dim rowNew As DataRow = Nothing
        Dim rowBase As DataRow = Nothing
        Dim RemoveIndex As Integer = 0
        Dim Zeile As Integer = 0

        If _DataTableExtented Is Nothing Then Return

        '****Parameter ist im gleichen Datentyp wie anderes Vorhandenes Parameter
        For i As Integer = 0 To _DataTableExtented.Rows.Count - 1

            If NZ(_DataTableExtented.Rows(i).Item("ID_Parameter"), 0) = ID_Parameter Then
                rowBase = _DataTableExtented.Rows(i)
                RemoveIndex = i
            Else
                If Not rowBase Is Nothing Then Exit For
            End If
        Next

        If rowBase Is Nothing Then Return

        Zeile = rowBase.Item("Zeile") + 1

        rowNew = _DataTableExtented.NewRow()

        With rowNew
            .Item("Parameter") = rowBase.Item("Parameter")
            .Item("Parameter_Info") = rowBase.Item("Parameter_Info")
            .Item("Einheit") = rowBase.Item("Einheit")
            .Item("ID_Parameter") = rowBase.Item("ID_Parameter")
            .Item("ID_Datentyp") = rowBase.Item("ID_Datentyp")
            .Item("Zeile") = Zeile
            .Item("ID_Referenz") = 0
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
        _DataTableExtented.Rows.InsertAt(rowNew, RemoveIndex + 1)

        Zeile = 0

        ' Standard rows are numbered first, so extended numbering continues after them.
        For Each _row As DataRow In _DataTable.Rows
            Zeile = Zeile + 1
            _row("Zeile") = Zeile
        Next
        For Each _row As DataRow In _DataTableExtented.Rows
            Zeile = Zeile + 1
            _row("Zeile") = Zeile
        Next
        RefreshDataGrid(False)
    End Sub
End Class

' Builds a wolf-monitoring summary for each LAEA 10 grid cell and shows it in the grouping grid.
' Records of the listed wolf add-ins, or of Art 146, are read from tblDaten in one of two ways: in
' batches of the selected GUIDs, or in a single query over the whole table when in database mode
' with no selection. Both ways apply the same territory and period filters. Each row's WGS84
' coordinate is mapped to a grid cell, and per-cell counters build up in a dictionary keyed by
' cell number, with cell names kept in a second dictionary. The cells are then written in sorted
' order to a DataTable with the C1 and C2 counts and the C2 evidence types, bound through
' FillGrid, and the grid columns are labelled, while a progress window, when enabled, lets the
' user cancel either loop.
Imports System.Text

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms

Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls

Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid


Partial Public Class ctlAnalysis
    Inherits UserControl

#Region "Analysis Funktionen"
    ''' <summary>
    ''' Returns True once the grid is filled. Returns False when there is nothing to evaluate or the
    ''' user cancels. SetError is only called for the case with no input.
    ''' </summary>
    Private Function Analysis_Wolf_Rasterliste() As Boolean
        Dim strSQL As New StringBuilder
        Dim strValues As New StringBuilder

        Dim ds As DataSet

        'Key = LAEA-Nummer
        Dim dictLAEA As New Dictionary(Of Integer, udtWolfData)

        ' Maps a cell number to its cell name, keeping the first name seen for each cell.
        Dim dictLAEA_Name As New Dictionary(Of Integer, String)

        Dim WolfData As udtWolfData

        Dim tblResult As DataTable
        Dim colResult As DataColumn
        Dim rowResult As DataRow

        Dim nachweissicherheit As Integer = 0
        Dim qualitaet As Integer = 0
        Dim ID_AddIn As eAddInType

        Dim dX As Double = 0
        Dim dY As Double = 0

        ' Add-in IDs whose records enter the evaluation; their order only affects the text of the
        ' IN list.
        Dim lListLAEASort As New List(Of Integer)
        ' Keyed by string, so the output order is textual: cell 100 comes before cell 20.
        Dim sortedLAEA As New SortedList(Of String, String)
        Dim sortedNachweisarten = New SortedList(Of String, String)

        Dim strLAEA As String = ""

        Dim rasterItem As clsRasterItem = Nothing

        Dim strAddIns As String = ""

        Dim strDateRange As String = ""
        Dim strWolfTerritories As String = ""

        ' With no selected GUIDs, only database mode may continue, and it then evaluates the whole
        ' table in the non-batched branch.
        If _GUIDs.Count = 0 And _DataSourceMode <> eDataSourceMode.Database Then
            SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

        'Alle Datensätze der Wolf-AddIns mit Wolf-Rudeln ermitteln ===========================================================================
        lListLAEASort.Add(8)     'Wolf DNA Probe
        lListLAEASort.Add(10)     'Wolf Fotofalle
        lListLAEASort.Add(16)     'Wolf Hunderiß
        lListLAEASort.Add(9)     'Wolf Losung
        lListLAEASort.Add(17)     'Wolf Risspfad
        lListLAEASort.Add(11)     'Wolf Sichtbeobachtung
        lListLAEASort.Add(12)     'Wolf Sichtbeobachtung im Rudel
        lListLAEASort.Add(18)     'Wolf Standort
        lListLAEASort.Add(19)     'Wolf Todfund
        lListLAEASort.Add(20)     'Wolf Wurfhöhle
        lListLAEASort.Add(21)     'Wolf Zufallsbeobachtung

        strValues.Clear()

        For Each Interger As Integer In lListLAEASort

            If strValues.Length > 0 Then
                strValues.Append(",")
            End If
            strValues.Append(Interger)

        Next

        ' strAddIns becomes "8,10,16,9,17,11,12,18,19,20,21" and is inlined into the IN clause of
        ' every query.
        strAddIns = strValues.ToString

        strValues.Clear()

        ' Each fragment is appended after "AND " only when it is not blank; a blank fragment
        ' leaves that filter out.
        strDateRange = GetQuery_Wolf_Zeitraum()
        strWolfTerritories = GetQuery_Wolf_Territorium()

        If _GUIDs.Count > 0 Then

            ' The progress maximum is the GUID count, so the bar moves one step per GUID whether
            ' or not that GUID triggered a query.
            If _ShowProgress = True Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle

                    .MinValue = 0
                    .MaxValue = _GUIDs.Count
                    .Value = 0
                    .Increment = 1

                    .InfoText = "Daten werden verarbeitet... Bitte warten..."

                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
            End If

            For i = 0 To _GUIDs.Count - 1

                ' Checked once per GUID. On cancel the progress window is closed, the work state
                ' is reset and the grid is left untouched.
                If _WorkState = eWorkState.CancelQuestioned Then
                    If _Progress IsNot Nothing Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                    End If

                    _WorkState = eWorkState.NoWork
                    Return False

                End If

                If strValues.ToString = "" Then
                    ' GUIDs build up into a comma list until a query is sent; FormatGUID formats
                    ' each one for the OLE DB connection.
                    strValues.Append(FormatGUID(_GUIDs.Item(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    strValues.Append("," & FormatGUID(_GUIDs.Item(i), _App.Database.OLEDBConnection, ",", True))
                End If

                ' The length is checked after appending, so the GUID that pushes the list past
                ' cDBQueryLength is still in the batch, and the next batch starts empty. The last
                ' index always flushes, so every GUID ends up in exactly one query.
                If strValues.ToString.Length > cDBQueryLength _
                    Or i = _GUIDs.Count - 1 Then

                    strSQL.Clear()

                    strSQL.Append("SELECT ID_AddIn AS ID_AddIn, ID_Nachweissicherheit AS ID_Nachweissicherheit, ID_Qualitaet AS ID_Qualitaet, xWGS84 AS xWGS84, yWGS84 AS yWGS84 ")

                    strSQL.Append("FROM tblDaten ")
                    ' A row qualifies by add-in or by ID_Art 146, and it must also be one of the
                    ' GUIDs in this batch.
                    strSQL.Append("WHERE (ID_AddIn IN (" + strAddIns + ") OR ID_Art=146) AND GUID_Daten IN (" + strValues.ToString + ") ")

                    If strWolfTerritories.Trim <> "" Then
                        strSQL.Append("AND " & strWolfTerritories)
                    End If

                    If strDateRange.Trim <> "" Then
                        strSQL.Append("AND " & strDateRange)
                    End If

                    ' Cleared before the query runs, so the next batch starts empty even when this
                    ' one returns nothing.
                    strValues.Clear()


                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

                    ' A failed or empty result still advances the progress bar. Continue For skips
                    ' the step at the end of the loop, so each GUID steps exactly once.
                    If ds Is Nothing Then
                        If _Progress IsNot Nothing Then
                            _Progress.PerformStep()
                        End If
                        Continue For
                    End If

                    If ds.Tables.Item(0).Rows.Count = 0 Then
                        If _Progress IsNot Nothing Then
                            _Progress.PerformStep()
                        End If
                        Continue For
                    End If

                    For Each iRow As DataRow In ds.Tables.Item(0).Rows
                        ' NZ turns null into 0. A record with no quality or Nachweissicherheit
                        ' therefore lands in NichtBewertet, and a record with no add-in is counted
                        ' but not listed.
                        qualitaet = NZ(iRow("ID_Qualitaet"), 0)
                        nachweissicherheit = NZ(iRow("ID_Nachweissicherheit"), 0)
                        ID_AddIn = NZ(iRow("ID_AddIn"), 0)
                        dX = DBValueToDouble(iRow.Item("xWGS84"))
                        dY = DBValueToDouble(iRow.Item("yWGS84"))

                        ' Counts every returned row, including rows dropped below because no grid
                        ' cell is found.
                        _WorkedItems += 1

                        ' Maps the WGS84 point to its LAEA 10 cell: Value is the cell number as
                        ' text and Name is its label. Points with no cell are skipped.
                        rasterItem = _App.NetObjects.GISFunctions.GetLAEA10ItemWGS84(dX, dY, clsCoordinateSystems.Proj4_WGS84)
                        If rasterItem Is Nothing Then
                            Continue For
                        End If

                        strLAEA = rasterItem.Value

                        ' The name is stored for every cell that gets counters, so the later name
                        ' lookup finds an entry for each output row.
                        If Not dictLAEA_Name.ContainsKey(CInt(strLAEA)) Then
                            dictLAEA_Name.Add(CInt(strLAEA), rasterItem.Name)
                        End If

                        ' The record is removed here and added back after counting. Re-adding
                        ' stores the changed value, and Add would throw if the key were still
                        ' present.
                        If dictLAEA.ContainsKey(CInt(strLAEA)) Then
                            WolfData = dictLAEA.Item(CInt(strLAEA))
                            dictLAEA.Remove(CInt(strLAEA))
                        Else
                            WolfData = New udtWolfData With {
                                .C1 = 0,
                                .C2 = 0,
                                .C3 = 0,
                                .Falsch = 0,
                                .NichtBewertet = 0,
                                .C1_AddIns = New List(Of eAddInType),
                                .C2_AddIns = New List(Of eAddInType),
                                .C3_AddIns = New List(Of eAddInType)}
                        End If

                        ' Quality 3 takes precedence over the Nachweissicherheit: a row with
                        ' quality 3 and Nachweissicherheit 264 counts as Falsch, not C1.
                        Select Case qualitaet

                            Case 3    'Nicht wahrscheinlich
                                WolfData.Falsch += 1

                            Case Else

                                Select Case nachweissicherheit

                                    'Fund
                                    Case 264, 1308, 1309    'C1

                                        WolfData.C1 += 1

                                        ' Each add-in is listed once per cell. Five C1 records
                                        ' from two add-ins give C1 = 5 but only two entries in
                                        ' C1_AddIns.
                                        If ID_AddIn > 0 Then
                                            If Not WolfData.C1_AddIns.Contains(ID_AddIn) Then
                                                WolfData.C1_AddIns.Add(ID_AddIn)
                                            End If
                                        End If

                                    'Hinweis
                                    Case 265, 1306, 1307    'C2

                                        WolfData.C2 += 1

                                        If ID_AddIn > 0 Then
                                            If Not WolfData.C2_AddIns.Contains(ID_AddIn) Then
                                                WolfData.C2_AddIns.Add(ID_AddIn)
                                            End If
                                        End If

                                    'Spur od.Rudel
                                    Case 266, 1304, 1305, 1612    'C3

                                        WolfData.C3 += 1

                                        If ID_AddIn > 0 Then
                                            If Not WolfData.C3_AddIns.Contains(ID_AddIn) Then
                                                WolfData.C3_AddIns.Add(ID_AddIn)
                                            End If
                                        End If

                                    ' Nachweissicherheit 1614 is counted the same way as quality
                                    ' 3, as Falsch.
                                    Case 1614 'Nicht wahrscheinlich

                                        WolfData.Falsch += 1

                                    ' Any other value, including 0 from a null field, is counted
                                    ' as not assessed.
                                    Case Else

                                        WolfData.NichtBewertet += 1

                                End Select

                        End Select

                        dictLAEA.Add(CInt(strLAEA), WolfData)

                    Next


                End If

                If _Progress IsNot Nothing Then
                    _Progress.PerformStep()
                End If

            Next

        Else

            '##############  Nicht paketeiert verarbeiten, um Probleme mit riesigen Datenmengen zu vermeiden #############################

            strSQL.Clear()

            strSQL.Append("SELECT ID_AddIn AS ID_AddIn, ID_Nachweissicherheit AS ID_Nachweissicherheit, ID_Qualitaet AS ID_Qualitaet, xWGS84 AS xWGS84, yWGS84 AS yWGS84 ")

            strSQL.Append("FROM tblDaten ")
            ' The same filters as the batched query but with no GUID restriction, so all matching
            ' rows are read in one query.
            strSQL.Append("WHERE (ID_AddIn IN (" + strAddIns + ") OR ID_Art=146) ")

            If strWolfTerritories.Trim <> "" Then
                strSQL.Append("AND " & strWolfTerritories)
            End If

            If strDateRange.Trim <> "" Then
                strSQL.Append("AND " & strDateRange)
            End If

            strValues.Clear()

            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

            If ds IsNot Nothing Then
                If ds.Tables.Item(0).Rows.Count > 0 Then

                    ' Here progress counts rows rather than GUIDs, and the window only appears
                    ' when rows were returned.
                    If _ShowProgress = True Then
                        _Progress = New frmProgress(False)
                        With _Progress
                            .AllowCancel = True
                            .Title = _App.Version.AppTitle

                            .MinValue = 0
                            .MaxValue = ds.Tables.Item(0).Rows.Count
                            .Value = 0
                            .Increment = 1

                            .InfoText = "Daten werden verarbeitet... Bitte warten..."

                            .Show(_App.System.MainWindow)
                            .Refresh()
                        End With
                    End If

                    For Each iRow As DataRow In ds.Tables.Item(0).Rows

                        ' Cancel is checked once per row, with the same cleanup and result as in
                        ' the batched loop.
                        If _WorkState = eWorkState.CancelQuestioned Then
                            If _Progress IsNot Nothing Then
                                _Progress.CloseProgress()
                                _Progress = Nothing
                            End If

                            _WorkState = eWorkState.NoWork
                            Return False

                        End If

                        ' The same per-row counting as in the batched loop; any change to the
                        ' categories must be made in both places.
                        qualitaet = NZ(iRow("ID_Qualitaet"), 0)
                        nachweissicherheit = NZ(iRow("ID_Nachweissicherheit"), 0)
                        ID_AddIn = NZ(iRow("ID_AddIn"), 0)
                        dX = DBValueToDouble(iRow.Item("xWGS84"))
                        dY = DBValueToDouble(iRow.Item("yWGS84"))

                        _WorkedItems += 1

                        rasterItem = _App.NetObjects.GISFunctions.GetLAEA10ItemWGS84(dX, dY, clsCoordinateSystems.Proj4_WGS84)
                        If rasterItem Is Nothing Then
                            Continue For
                        End If

                        strLAEA = rasterItem.Value

                        If Not dictLAEA_Name.ContainsKey(CInt(strLAEA)) Then
                            dictLAEA_Name.Add(CInt(strLAEA), rasterItem.Name)
                        End If

                        If dictLAEA.ContainsKey(CInt(strLAEA)) Then
                            WolfData = dictLAEA.Item(CInt(strLAEA))
                            dictLAEA.Remove(CInt(strLAEA))
                        Else
                            WolfData = New udtWolfData With {
                                .C1 = 0,
                                .C2 = 0,
                                .C3 = 0,
                                .Falsch = 0,
                                .NichtBewertet = 0,
                                .C1_AddIns = New List(Of eAddInType),
                                .C2_AddIns = New List(Of eAddInType),
                                .C3_AddIns = New List(Of eAddInType)}
                        End If

                        Select Case qualitaet

                            Case 3    'Nicht wahrscheinlich
                                WolfData.Falsch += 1

                            Case Else

                                Select Case nachweissicherheit

                                    'Fund
                                    Case 264, 1308, 1309    'C1

                                        WolfData.C1 += 1

                                        If ID_AddIn > 0 Then
                                            If Not WolfData.C1_AddIns.Contains(ID_AddIn) Then
                                                WolfData.C1_AddIns.Add(ID_AddIn)
                                            End If
                                        End If

                                    'Hinweis
                                    Case 265, 1306, 1307    'C2

                                        WolfData.C2 += 1

                                        If ID_AddIn > 0 Then
                                            If Not WolfData.C2_AddIns.Contains(ID_AddIn) Then
                                                WolfData.C2_AddIns.Add(ID_AddIn)
                                            End If
                                        End If

                                    'Spur od.Rudel
                                    Case 266, 1304, 1305, 1612    'C3

                                        WolfData.C3 += 1

                                        If ID_AddIn > 0 Then
                                            If Not WolfData.C3_AddIns.Contains(ID_AddIn) Then
                                                WolfData.C3_AddIns.Add(ID_AddIn)
                                            End If
                                        End If

                                    Case 1614 'Nicht wahrscheinlich

                                        WolfData.Falsch += 1

                                    Case Else

                                        WolfData.NichtBewertet += 1

                                End Select

                        End Select

                        dictLAEA.Add(CInt(strLAEA), WolfData)

                        ' Only rows that found a cell advance the bar, because Continue For above
                        ' skips this step.
                        If _Progress IsNot Nothing Then
                            _Progress.PerformStep()
                        End If

                    Next

                End If

            End If

        End If

        ' Both branches end here, and the window is closed before the result table is built.
        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
            _Progress = Nothing
        End If

        '##############################################################################################################################################
        For Each strLAEA In dictLAEA.Keys
            ' The integer keys are converted to strings, and each string serves as both key and
            ' value.
            sortedLAEA.Add(CStr(strLAEA), strLAEA)
        Next

        ' Create a new DataTable.
        tblResult = New DataTable

        ' Create first column
        colResult = New DataColumn("LAEANummer")
        ' Only the cell number, name, C1, C2 and the C2 add-in descriptions become columns.
        colResult.DataType = System.Type.GetType("System.String")

        tblResult.Columns.Add(colResult)

        ' Create second column
        colResult = New DataColumn("LAEAName")
        colResult.DataType = System.Type.GetType("System.String")

        tblResult.Columns.Add(colResult)

        ' Add columns 
        colResult = New DataColumn("C1")
        colResult.DataType = System.Type.GetType("System.Int32")

        tblResult.Columns.Add(colResult)

        colResult = New DataColumn("C2")
        colResult.DataType = System.Type.GetType("System.Int32")

        tblResult.Columns.Add(colResult)

        colResult = New DataColumn("C2Nachweisarten")
        colResult.DataType = System.Type.GetType("System.String")

        tblResult.Columns.Add(colResult)

        ' dictLAEA.Item(strLAEA) converts the string key back to Integer implicitly.
        For Each strLAEA In sortedLAEA.Keys

            If Not dictLAEA.ContainsKey(CInt(strLAEA)) Then
                Continue For
            End If

            ' Cleared for each cell so that evidence types do not carry over from the previous
            ' row.
            sortedNachweisarten.Clear()

            If dictLAEA.Item(strLAEA).C2_AddIns IsNot Nothing Then
                For Each add As eAddInType In dictLAEA.Item(strLAEA).C2_AddIns
                    ' Each C2 add-in's enum description, with the "Monitoring Wolf:" prefix
                    ' removed, becomes a sorted key. For example, "Monitoring Wolf: B" and
                    ' "Monitoring Wolf: A" yield "A, B".
                    sortedNachweisarten.Add(clsEnums.GetEnumDescription(add).Replace("Monitoring Wolf:", "").Trim, clsEnums.GetEnumDescription(add).Replace("Monitoring Wolf:", "").Trim)
                Next
            End If

            ' strSQL is reused here only as a text buffer for the comma-separated list of evidence
            ' types.
            strSQL.Clear()

            For Each strNachweisart As String In sortedNachweisarten.Keys
                If strSQL.Length > 0 Then
                    strSQL.Append(", ")
                End If

                strSQL.Append(strNachweisart)

            Next

            rowResult = tblResult.NewRow()

            With rowResult
                .Item("LAEANummer") = strLAEA.Trim
                ' Keys come from integer cell numbers, so the check passes, and the name is the
                ' one stored with the cell's first record.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strLAEA.Trim) Then
                    If dictLAEA_Name.ContainsKey(CInt(strLAEA.Trim)) Then
                        .Item("LAEAName") = dictLAEA_Name.Item(CInt(strLAEA.Trim))
                    End If
                End If

                .Item("C1") = dictLAEA.Item(strLAEA).C1
                .Item("C2") = dictLAEA.Item(strLAEA).C2
                ' A cell with no C2 records gets an empty string here.
                .Item("C2Nachweisarten") = strSQL.ToString.Trim

            End With

            ' Add the row to the datatable.
            tblResult.Rows.Add(rowResult)

        Next

        ' FillGrid binds the table; header texts and widths are then set on the column descriptors
        ' it produced.
        FillGrid(tblResult, False, False, Nothing)

        For Each column As GridColumnDescriptor In GridGroupingControl.TableDescriptor.Columns
            Select Case column.Name
                Case "LAEANummer"
                    column.HeaderText = "LAEA-Nummer"
                    column.Width = 100
                Case "LAEAName"
                    column.HeaderText = "LAEA-Name"
                    column.Width = 100
                Case "C2Nachweisarten"
                    column.HeaderText = "C2: Nachweisarten"
                    column.Width = 200
                ' C1 and C2 keep their column names as headers and only get a fixed width.
                Case Else
                    column.Width = 100
            End Select
        Next

        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
            _Progress = Nothing
        End If

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()

        ' Selects the first row only when the table has rows, which needs at least one record that
        ' mapped to a cell.
        If GridGroupingControl.TableModel.RowCount > 0 Then
            Call GridGroupingControl.SelectRow(0)
        End If

        GridGroupingControl.Refresh()

        Return True

    End Function
#End Region

End Class

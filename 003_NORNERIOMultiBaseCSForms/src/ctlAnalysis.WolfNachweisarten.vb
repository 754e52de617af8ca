' Builds a per-add-in count of evidence records, grouped by their certainty class and quality, and
' shows it in the grid. When GUIDs are selected, their records are queried in comma-joined
' batches. Otherwise, in DataBase mode, one query reads every matching record. Each returned row
' adds to one counter in WolfData, a dictionary keyed by add-in ID in which key 0 gathers rows
' from any add-in outside the list. The counts become a DataTable with one row per listed add-in,
' then a "sonstiges" row and a "Summe" row, which is passed to FillGrid before the grid columns
' are sized. A cancel request is checked per GUID or per row; it closes the progress form, resets
' _WorkState to NoWork and returns False.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.Data.Helpers

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "Declaration"

#End Region

#Region "Analysis"

    ''' <summary>
    ''' Returns True once the grid holds the result table, and False when there is nothing to
    ''' analyse or the user cancels.
    ''' </summary>
    Private Function Analysis_Wolf_Nachweisarten() As Boolean

        Dim S As New Text.StringBuilder
        Dim SqlBuilder As New Text.StringBuilder
        Dim OutDS As DataSet

        ' Holds the counters per add-in ID. Rows whose add-in is missing from ID_AddIns, or is
        ' null, are counted under key 0.
        Dim WolfData As New Dictionary(Of Integer, udtWolfData)
        Dim AaData As udtWolfData

        Dim OutDT As DataTable
        Dim OutDC As DataColumn
        Dim OutDR As DataRow

        ' Per-row values read from the query result. Null fields become 0 through NZ.
        Dim ID_AddIn As Integer = 0
        Dim ID_Nachweissicherheit As Integer = 0
        Dim ID_Qualitaet As Integer = 0

        Dim ID_AddIns As New List(Of Integer)
        Dim AddInsToStr As String = ""

        Dim Query_Zeitraum As String = ""
        Dim Query_Territorium As String = ""
        Dim Query_Sql As String = ""

        ' Running grand totals across all add-in rows and the key-0 row, used for the final
        ' "Summe" row.
        Dim Sum_C1 As Integer = 0
        Dim Sum_C2 As Integer = 0
        Dim Sum_C3 As Integer = 0
        Dim Sum_NichtBewertet As Integer = 0
        Dim Sum_Falsch As Integer = 0

        ' With no selected GUIDs, only DataBase mode may go on, and it then counts all
        ' records. Every other mode stops here with an error.
        If _GUIDs.Count = 0 Then
            If _DataSourceMode <> clsEnums.eDataSourceMode.DataBase Then
                SetError("Es sind keine Daten für die Auswertung vorhanden.")
                Return False
            End If
        End If

        ' The order of this list sets both the IN list in the query and the order of the output
        ' rows.
        ID_AddIns.Add(clsEnums.eAddInType.Wolf)
        ID_AddIns.Add(clsEnums.eAddInType.Wolf_Losung)
        ID_AddIns.Add(clsEnums.eAddInType.Luchs)
        ID_AddIns.Add(clsEnums.eAddInType.ProbeLuchs)
        ID_AddIns.Add(clsEnums.eAddInType.ProbeGamsBaer)
        ' set aside: no chamois reproduction add-in type in this version: ID_AddIns.Add(clsEnums.eAddInType.MonitoringReproduktionGaemsen)
        ' set aside: no combined amphibian/lamprey add-in type in this version: ID_AddIns.Add(clsEnums.eAddInType.MonitoringReproduktionAmphibienNeunaugen)
        ID_AddIns.Add(clsEnums.eAddInType.Molch)
        ID_AddIns.Add(clsEnums.eAddInType.Quappen)
        ' set aside: no amphibian/lamprey migration add-in type in this version: ID_AddIns.Add(clsEnums.eAddInType.MonitoringZuwanderungAmphibienNeunaugen)
        ' set aside: no amphibian habitat-network add-in type in this version: ID_AddIns.Add(clsEnums.eAddInType.MonitoringBiotopverbundAmphibien)

        SqlBuilder.Clear()
        ' Joins the add-in IDs with commas and no trailing separator, giving the text placed
        ' inside "ID_AddIn IN (...)".
        For Each iAddIn As Integer In ID_AddIns
            If SqlBuilder.Length > 0 Then
                SqlBuilder.Append(",")
            End If
            SqlBuilder.Append(iAddIn)
        Next
        AddInsToStr = SqlBuilder.ToString
        SqlBuilder.Clear()

        ' Either filter may come back blank. It is then left out of the WHERE clause below.
        Query_Zeitraum = GetQuery_Wolf_Zeitraum()
        Query_Territorium = GetQuery_Wolf_Territorium()

        If _GUIDs.Count > 0 Then

            If _ShowProgress = True Then
                _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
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

            ' GUIDs are gathered into SqlBuilder and queried in batches. With three GUIDs whose
            ' joined text stays within cDBQueryLength, one query runs at i = 2 and covers all
            ' three.
            For i As Integer = 0 To _GUIDs.Count - 1
                ' Cancellation is checked before each GUID is added, so a cancel drops any batch
                ' that is still being gathered and any counts made so far.
                If _WorkState = eWorkState.CancelQuestioned Then
                    _Progress?.CloseProgress()
                    _Progress = Nothing
                    _WorkState = eWorkState.NoWork
                    Return False
                End If

                ' The first GUID of a batch gets no leading comma, and each later one is prefixed
                ' with a comma.
                If SqlBuilder.ToString = "" Then
                    SqlBuilder.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs.Item(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    SqlBuilder.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUIDs.Item(i), _App.Database.OLEDBConnection, ",", True))
                End If
                ' A batch is sent once its text passes cDBQueryLength, or when the last GUID has
                ' been added, so that the final partial batch is never lost.
                If SqlBuilder.ToString.Length > cDBQueryLength Or i = _GUIDs.Count - 1 Then

                    S.Clear()
                    S.Append("SELECT ID_AddIn AS ID_AddIn, ID_Nachweissicherheit AS ID_Nachweissicherheit, ID_Qualitaet AS ID_Qualitaet ")
                    S.Append("FROM tblDaten ")
                    ' Rows are matched either by one of the listed add-ins or by ID_Art=146. A row
                    ' matched only through ID_Art falls into key 0 further down.
                    S.Append("WHERE (ID_AddIn IN (" & AddInsToStr & ") OR ID_Art=146) AND GUID_Daten IN (" & SqlBuilder.ToString & ") ")
                    ' Prefixing "" turns a Nothing filter into an empty string, so Trim cannot
                    ' fail on it.
                    If ("" & Query_Territorium).Trim <> "" Then
                        S.Append("AND " & Query_Territorium)
                    End If
                    If ("" & Query_Zeitraum).Trim <> "" Then
                        S.Append("AND " & Query_Zeitraum)
                    End If
                    ' The batch text is cleared before the query runs, so the next GUID starts a
                    ' new batch even when this query returns nothing.
                    SqlBuilder.Clear()

                    OutDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, S.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                    ' A failed or empty result just skips counting for this batch. The loop then
                    ' goes on to the next GUID.
                    If IsNothing(OutDS) Then
                        Continue For
                    ElseIf OutDS.Tables(0).Rows.Count = 0 Then
                        Continue For
                    Else

                        For Each OutDR In OutDS.Tables(0).Rows
                            ID_AddIn = NZ(OutDR!ID_AddIn, 0)
                            ' Unknown add-in IDs are folded into 0, so the grid rows stay limited
                            ' to the listed add-ins plus "sonstiges".
                            If Not ID_AddIns.Contains(ID_AddIn) Then ID_AddIn = 0
                            ID_Qualitaet = NZ(OutDR!ID_Qualitaet, 0)
                            ID_Nachweissicherheit = NZ(OutDR!ID_Nachweissicherheit, 0)
                            _WorkedItems += 1
                            ' The entry is taken out and then re-added at Weiter1 with the updated
                            ' counts. Because every path reaches that Add with the key absent,
                            ' Dictionary.Add never meets a duplicate key.
                            If WolfData.ContainsKey(ID_AddIn) = True Then
                                AaData = WolfData(ID_AddIn)
                                WolfData.Remove(ID_AddIn)
                            Else
                                AaData = New udtWolfData With {
                            .C1 = 0,
                            .C2 = 0,
                            .C3 = 0,
                            .Falsch = 0,
                            .NichtBewertet = 0
                        }
                            End If
                            ' Quality 3 takes precedence: such a row is counted only as Falsch,
                            ' whatever its Nachweissicherheit. The jump skips the certainty
                            ' switch.
                            Select Case ID_Qualitaet
                                Case 3
                                    AaData.Falsch += 1
                                    GoTo Weiter1
                            End Select

                            ' Sub-classes fold into their main class, so C1A and C1B add to C1,
                            ' and the same holds for C2 and C3. Any value not listed, including 0
                            ' from a null field, counts as NichtBewertet.
                            Select Case ID_Nachweissicherheit
                                Case clsEnums.eNachweissicherheit.C1, clsEnums.eNachweissicherheit.C1A, clsEnums.eNachweissicherheit.C1B
                                    AaData.C1 += 1
                                Case clsEnums.eNachweissicherheit.C2, clsEnums.eNachweissicherheit.C2A, clsEnums.eNachweissicherheit.C2B
                                    AaData.C2 += 1
                                Case clsEnums.eNachweissicherheit.C3, clsEnums.eNachweissicherheit.C3A, clsEnums.eNachweissicherheit.C3B, clsEnums.eNachweissicherheit.C3C
                                    AaData.C3 += 1
                                Case clsEnums.eNachweissicherheit.Falsch
                                    AaData.Falsch += 1
                                Case Else
                                    AaData.NichtBewertet += 1
                            End Select
' Every row passes through here after exactly one counter was raised, so the counters together
' equal the number of rows read.
Weiter1:
                            WolfData.Add(ID_AddIn, AaData)
                        Next
                    End If
                End If

                ' The progress bar steps once per GUID, not once per batch or row.
                _Progress?.PerformStep()

            Next

        Else

            ' DataBase mode with no GUIDs selected: the same query without a GUID restriction, run
            ' once over all records.
            S.Clear()
            S.Append("SELECT ID_AddIn AS ID_AddIn, ID_Nachweissicherheit AS ID_Nachweissicherheit, ID_Qualitaet AS ID_Qualitaet ")
            S.Append("FROM tblDaten ")
            S.Append("WHERE (ID_AddIn IN (" & AddInsToStr & ") OR ID_Art=146) ")
            If ("" & Query_Territorium).Trim <> "" Then
                S.Append("AND " & Query_Territorium)
            End If
            If ("" & Query_Zeitraum).Trim <> "" Then
                S.Append("AND " & Query_Zeitraum)
            End If
            SqlBuilder.Clear()

            OutDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, S.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            ' A failed or empty result leaves WolfData empty. The table below is then still built,
            ' with every count 0.
            If IsNothing(OutDS) Then
            ElseIf OutDS.Tables(0).Rows.Count = 0 Then
            Else

                ' The progress form is opened only after the query returns rows, because its
                ' maximum is the row count.
                If _ShowProgress = True Then
                    _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                    With _Progress
                        .AllowCancel = True
                        .Title = _App.Version.AppTitle
                        .MinValue = 0
                        .MaxValue = OutDS.Tables(0).Rows.Count
                        .Value = 0
                        .Increment = 1
                        .InfoText = "Daten werden verarbeitet... Bitte warten..."
                        .Show(_App.System.MainWindow)
                        .Refresh()
                    End With
                End If

                For Each OutDR In OutDS.Tables(0).Rows

                    ' Cancellation is checked per row here, and any counts gathered so far are
                    ' discarded.
                    If _WorkState = eWorkState.CancelQuestioned Then
                        _Progress?.CloseProgress()
                        _Progress = Nothing
                        _WorkState = eWorkState.NoWork
                        Return False
                    End If

                    ' Same counting rules as the batched path: unknown add-ins go to 0, quality 3
                    ' goes to Falsch, and certainty sub-classes fold together.
                    ID_AddIn = NZ(OutDR!ID_AddIn, 0)
                    If Not ID_AddIns.Contains(ID_AddIn) Then ID_AddIn = 0
                    ID_Qualitaet = NZ(OutDR!ID_Qualitaet, 0)
                    ID_Nachweissicherheit = NZ(OutDR!ID_Nachweissicherheit, 0)
                    _WorkedItems += 1
                    If WolfData.ContainsKey(ID_AddIn) = True Then
                        AaData = WolfData(ID_AddIn)
                        WolfData.Remove(ID_AddIn)
                    Else
                        AaData = New udtWolfData With {
                        .C1 = 0,
                        .C2 = 0,
                        .C3 = 0,
                        .Falsch = 0,
                        .NichtBewertet = 0
                    }
                    End If
                    Select Case ID_Qualitaet
                        Case 3
                            AaData.Falsch += 1
                            GoTo Weiter2
                    End Select

                    Select Case ID_Nachweissicherheit
                        Case clsEnums.eNachweissicherheit.C1, clsEnums.eNachweissicherheit.C1A, clsEnums.eNachweissicherheit.C1B
                            AaData.C1 += 1
                        Case clsEnums.eNachweissicherheit.C2, clsEnums.eNachweissicherheit.C2A, clsEnums.eNachweissicherheit.C2B
                            AaData.C2 += 1
                        Case clsEnums.eNachweissicherheit.C3, clsEnums.eNachweissicherheit.C3A, clsEnums.eNachweissicherheit.C3B, clsEnums.eNachweissicherheit.C3C
                            AaData.C3 += 1
                        Case clsEnums.eNachweissicherheit.Falsch
                            AaData.Falsch += 1
                        Case Else
                            AaData.NichtBewertet += 1
                    End Select
' The updated counters are put back under the same key. This works because the entry was removed
' above.
Weiter2:
                    WolfData.Add(ID_AddIn, AaData)

                    _Progress?.PerformStep()
                Next
            End If
        End If

        ' Closes the progress form from whichever path opened it before the result table is built.
        _Progress?.CloseProgress()
        _Progress = Nothing

        ' All count columns are Int32. Nachweisart holds the row label.
        OutDT = New DataTable
        OutDC = New DataColumn("Nachweisart") : OutDC.DataType = Type.GetType("System.String") : OutDT.Columns.Add(OutDC)
        OutDC = New DataColumn("C1") : OutDC.DataType = Type.GetType("System.Int32") : OutDT.Columns.Add(OutDC)
        OutDC = New DataColumn("C2") : OutDC.DataType = Type.GetType("System.Int32") : OutDT.Columns.Add(OutDC)
        OutDC = New DataColumn("C3") : OutDC.DataType = Type.GetType("System.Int32") : OutDT.Columns.Add(OutDC)
        OutDC = New DataColumn("NichtBewertet") : OutDC.DataType = Type.GetType("System.Int32") : OutDT.Columns.Add(OutDC)
        OutDC = New DataColumn("Falsch") : OutDC.DataType = Type.GetType("System.Int32") : OutDT.Columns.Add(OutDC)
        OutDC = New DataColumn("Summe") : OutDC.DataType = Type.GetType("System.Int32") : OutDT.Columns.Add(OutDC)

        ' Add-ins with no rows get a zero entry, so the WolfData(ID_AddIn) lookups below cannot
        ' throw KeyNotFoundException.
        For Each ID_AddIn In ID_AddIns
            If WolfData.ContainsKey(ID_AddIn) = False Then
                AaData = New udtWolfData With {
                            .C1 = 0,
                            .C2 = 0,
                            .C3 = 0,
                            .Falsch = 0,
                            .NichtBewertet = 0
                        }
                WolfData.Add(ID_AddIn, AaData)
            End If
            OutDR = OutDT.NewRow
            With OutDR
                !Nachweisart = clsEnums.GetEnumDescription(CType(ID_AddIn, clsEnums.eAddInType)).ToString.Replace("Monitoring Wolf:", "").Trim
                !C1 = WolfData(ID_AddIn).C1
                !C2 = WolfData(ID_AddIn).C2
                !C3 = WolfData(ID_AddIn).C3
                !NichtBewertet = WolfData(ID_AddIn).NichtBewertet
                !Falsch = WolfData(ID_AddIn).Falsch
                !Summe = WolfData(ID_AddIn).C1 + WolfData(ID_AddIn).C2 + WolfData(ID_AddIn).C3 + WolfData(ID_AddIn).NichtBewertet + WolfData(ID_AddIn).Falsch
            End With
            OutDT.Rows.Add(OutDR)

            ' Add this add-in's counts to the grand totals.
            Sum_C1 += WolfData(ID_AddIn).C1
            Sum_C2 += WolfData(ID_AddIn).C2
            Sum_C3 += WolfData(ID_AddIn).C3
            Sum_NichtBewertet += WolfData(ID_AddIn).NichtBewertet
            Sum_Falsch += WolfData(ID_AddIn).Falsch

        Next

        ' The key-0 entry exists only if some row landed there, so it is created with zeros first
        ' and the "sonstiges" row always appears.
        If WolfData.ContainsKey(0) = False Then
            AaData = New udtWolfData With {
                            .C1 = 0,
                            .C2 = 0,
                            .C3 = 0,
                            .Falsch = 0,
                            .NichtBewertet = 0
                        }
            WolfData.Add(0, AaData)
        End If
        OutDR = OutDT.NewRow
        With OutDR
            !Nachweisart = "sonstiges"
            !C1 = WolfData(0).C1
            !C2 = WolfData(0).C2
            !C3 = WolfData(0).C3
            !NichtBewertet = WolfData(0).NichtBewertet
            !Falsch = WolfData(0).Falsch
            !Summe = WolfData(0).C1 + WolfData(0).C2 + WolfData(0).C3 + WolfData(0).NichtBewertet + WolfData(0).Falsch
        End With
        ' The key-0 counts are added to the grand totals as well, so the "Summe" row covers every
        ' row read.
        Sum_C1 += WolfData(0).C1
        Sum_C2 += WolfData(0).C2
        Sum_C3 += WolfData(0).C3
        Sum_NichtBewertet += WolfData(0).NichtBewertet
        Sum_Falsch += WolfData(0).Falsch

        OutDT.Rows.Add(OutDR)

        ' Closing totals row. Its Summe equals the number of records counted in this run, since
        ' each record raised exactly one counter.
        OutDR = OutDT.NewRow
        With OutDR
            !Nachweisart = "Summe"
            !C1 = Sum_C1
            !C2 = Sum_C2
            !C3 = Sum_C3
            !NichtBewertet = Sum_NichtBewertet
            !Falsch = Sum_Falsch
            !Summe = Sum_C1 + Sum_C2 + Sum_C3 + Sum_NichtBewertet + Sum_Falsch
        End With
        OutDT.Rows.Add(OutDR)

        FillGrid(OutDT, False, False, Nothing)

        ' Columns are found by descriptor name, which matches the DataTable column names set
        ' above. NichtBewertet gets a spaced header, Nachweisart gets a 200-pixel width and every
        ' other column 100.
        For Each iResultColumn As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In Me.GridGroupingControl.TableDescriptor.Columns
            Select Case iResultColumn.Name
                Case "NichtBewertet"
                    iResultColumn.HeaderText = "Nicht Bewertet"
                    iResultColumn.Width = 100

                Case "Nachweisart"
                    iResultColumn.Width = 200

                Case Else
                    iResultColumn.Width = 100

            End Select
        Next

        _Progress?.CloseProgress()
        _Progress = Nothing
        ' Finishes the grid update and forces a repaint so the new table is shown.
        Me.GridGroupingControl.EndUpdate(True)
        Me.GridGroupingControl.Invalidate()
        ' The first row is selected only when the grid model reports any rows.
        If Me.GridGroupingControl.TableModel.RowCount > 0 Then
            GridGroupingControl.SelectRow(0)
        End If
        Me.GridGroupingControl.Refresh()

        Return True
    End Function

#End Region

End Class

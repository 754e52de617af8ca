' Builds the count list for field botany: the data records whose GUIDs are in _GUIDs are fetched
' in batches, summed per day, species and location, and shown in the grouping grid.
' Analysis_Anzahlliste first checks that records are selected, then loops over the GUIDs. It
' queries tblDaten joined with tblArten whenever the collected IN list grows too long or the last
' GUID is reached. Each returned row updates one group entry in a dictionary and records its unit
' in a list, and both drive the result table, whose unit columns are created at run time. The
' table is handed to FillGrid, after which headers are renamed and the grid is sorted and redrawn,
' and the method returns False on missing data or cancellation and True otherwise.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "Private Variablen"

#End Region 'Private Variablen

#Region "Auswertung Anzahlliste"

    ''' <summary>
    ''' Auswertung: Anzahlliste für Feldbotanik
    ''' </summary>
    Private Function Analysis_Anzahlliste() As Boolean

        ' Holds the comma-separated GUID list of the current batch; it is emptied after each query
        ' so the next batch starts fresh.
        Dim SQLSelect As New Text.StringBuilder
        Dim SQLSelectInconditional As New Text.StringBuilder
        Dim SQLText As String
        Dim Data As DataSet
        Dim GroupName As String = ""
        Dim Data_table As DataTable
        Dim Data_column As DataColumn
        Dim Data_row As DataRow
        Dim Ortsbezeichnung As String
        Dim GUID_Ort As String
        Dim ID_Art As Integer
        Dim StrDatum As String
        ' Maps a group key to its accumulated totals; the key is built from day, species ID and
        ' location, so each distinct combination becomes one output row.
        Dim Data_Groups As New Dictionary(Of String, udtAnzahllisteData)
        ' Distinct unit IDs in the order first seen; each becomes an Anzahl_Einheit_ column, and a
        ' unit is listed even when all its rows have an Anzahl_Min of 0.
        Dim Data_Einheiten As New List(Of Integer)
        Dim Data_Definition As udtAnzahllisteData
        Dim Data_Definitions As udtAnzahllisteData
        Dim cnt As Integer
        '
        ' Sind überhaupt Daten für die Auswertung vorhanden?
        '
        If _GUIDs.Count = 0 Then
            ' With an empty selection no query runs and the grid is not filled; the caller gets
            ' False.
            SetError("Es sind keine Daten für die Auswertung vorhanden.")    ' -> Keine Daten
            Return False
        End If
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        '
        ' Daten zählen
        '
        SQLSelectInconditional.Append("SELECT tblDaten.ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_wissenschaftlich AS Art_wissenschaftlich, Autor AS Autor, ")
        SQLSelectInconditional.Append("Datum AS Datum, Ortsbezeichnung AS Ortsbezeichnung, GUID_Ort AS GUID_Ort, Anzahl_Min AS Anzahl_Min, Anzahl_Max AS Anzahl_Max, ")
        SQLSelectInconditional.Append("ID_Einheit AS ID_Einheit, ID_GenauigkeitAnzahl AS ID_GenauigkeitAnzahl, AnzahlMaennl AS AnzahlMaennl, AnzahlWeibl AS AnzahlWeibl, AnzahlBluehend AS AnzahlBluehend, AnzahlNichtBluehend AS AnzahlNichtBluehend ")
        ' Fixed part of the query; only the WHERE clause with the batch's GUIDs is added per
        ' batch. The inner join leaves out data rows whose ID_Art has no match in tblArten.
        SQLSelectInconditional.Append("FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
        '
        ' Zeige Fortschrittsfenster
        '
        If _ShowProgress Then
            ' The progress window counts one step per GUID, not per batch or row, so MaxValue
            ' equals _GUIDs.Count.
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
        '
        ' Daten zählen / zuordnen
        '
        For cnt = 0 To _GUIDs.Count - 1
            '
            ' User moechte abbrechen
            '
            If _WorkState = eWorkState.CancelQuestioned Then
                ' Cancellation is checked once per GUID before that GUID is added; groups gathered
                ' so far are discarded and the grid is not touched.
                _Progress?.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If
            '
            ' SQL-Anweisung zusammenbauen
            '
            If SQLSelect.ToString = "" Then
                ' The first entry of a batch gets no leading comma; after SQLSelect.Clear the
                ' builder is empty again, so each batch's list starts without one.
                SQLSelect.Append(FormatGUID(_GUIDs(cnt), _App.Database.OLEDBConnection, ",", True))
            Else
                SQLSelect.Append("," & FormatGUID(_GUIDs(cnt), _App.Database.OLEDBConnection, ",", True))
            End If
            '
            ' Abfrage starten
            '
            If SQLSelect.ToString.Length > cDBQueryLength OrElse cnt = _GUIDs.Count - 1 Then
                '
                ' Filter setzen
                '
                SQLText = SQLSelectInconditional.ToString & " WHERE tblDaten.GUID_Daten IN (" & SQLSelect.ToString & ")"
                SQLSelect.Clear()
                '
                ' Daten abfragen
                '
                Data = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLText, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                '
                ' Analyse: Anzahlliste
                '
                If Data IsNot Nothing AndAlso Data.Tables(0).Rows.Count > 0 Then
                For Each Data_row In Data.Tables(0).Rows
                    ' Rows without a valid Datum are dropped entirely: they add to no count, no
                    ' observation and no unit column.
                    If Not IsDate(NZ(Data_row.Item("Datum"), "")) Then Continue For
                    Ortsbezeichnung = CStr(NZ(Data_row.Item("Ortsbezeichnung"), ""))
                    GUID_Ort = FormatGUID_Std((NZ(Data_row.Item("GUID_Ort"), "")).ToString)
                    ID_Art = CInt(NZ(Data_row.Item("ID_Art"), 0))
                    StrDatum = CDate(NZ(Data_row.Item("Datum"), "")).ToString("yyyy-MM-dd")
                    ' The key uses only the day part, so rows at different times on the same day
                    ' merge. Trim and ToUpper let locations that differ only in case or trailing
                    ' spaces share a group, e.g. species 12 at "Wiese " and "WIESE" both give a
                    ' key ending in -12-WIESE; the group keeps the first row's spelling.
                    GroupName = (StrDatum & "-" & ID_Art & "-" & Ortsbezeichnung).Trim.ToUpper
                    If Not Data_Einheiten.Contains(NZ(Data_row.Item("ID_Einheit"), 0)) Then Data_Einheiten.Add(NZ(Data_row.Item("ID_Einheit"), 0))
                    If Data_Groups.ContainsKey(GroupName) Then
                        Data_Definition = Data_Groups.Item(GroupName)
                        ' An existing group is taken out and re-inserted by the Add at the end of
                        ' this row; without the Remove that Add would throw, because
                        ' Dictionary.Add rejects a duplicate key.
                        Data_Groups.Remove(GroupName)
                    Else
                        ' A new group takes location, species display text and date from its first
                        ' row; all totals start at zero.
                        Data_Definition = New udtAnzahllisteData
                        Data_Definition.Ortsbezeichnung = Ortsbezeichnung
                        Data_Definition.Art = _App.NetObjects.Functions.GetArtDisplayText(CStr(NZ(Data_row.Item("Art_Deutsch"), "")), CStr(NZ(Data_row.Item("Art_Wissenschaftlich"), "")), CStr(NZ(Data_row.Item("Autor"), "")))
                        Data_Definition.ID_Art = ID_Art
                        Data_Definition.Datum = CDate(NZ(Data_row.Item("Datum"), ""))
                        Data_Definition.SummeAnzahlMax = 0
                        Data_Definition.SummeAnzahlMin = 0
                        Data_Definition.SummeBluehendNichtBluehend = 0
                        Data_Definition.SummeMaennlichWeiblich = 0
                        Data_Definition.Beobachtungen = 0
                        Data_Definition.AnzahlBluehend = 0
                        Data_Definition.AnzahlMaennlich = 0
                        Data_Definition.AnzahlWeiblich = 0
                        Data_Definition.AnzahlNichtBluehend = 0
                        Data_Definition.Data_Einheiten = New Dictionary(Of Integer, Integer)
                    End If
                    ' Only rows with a positive Anzahl_Min add to the per-unit total. Example:
                    ' rows with 3 and 5 in unit 2 give Anzahl_Einheit_2 = 8; a row with 0 in unit
                    ' 4 creates that column but leaves this group without key 4, which is written
                    ' as 0 later.
                    If CInt(NZ(Data_row.Item("Anzahl_Min"), 0)) > 0 Then
                        If Data_Definition.Data_Einheiten.ContainsKey(CInt(NZ(Data_row.Item("ID_Einheit"), 0))) Then
                            Data_Definition.Data_Einheiten.Item(NZ(Data_row.Item("ID_Einheit"), 0)) = Data_Definition.Data_Einheiten.Item(NZ(Data_row.Item("ID_Einheit"), 0)) + CInt(NZ(Data_row.Item("Anzahl_Min"), 0))
                        Else
                            Data_Definition.Data_Einheiten.Add(NZ(Data_row.Item("ID_Einheit"), 0), CInt(NZ(Data_row.Item("Anzahl_Min"), 0)))
                        End If
                    End If
                    ' Every dated row counts as one observation whatever its counts. The sums
                    ' below add minimum and maximum counts across all units, so in the example
                    ' above Summe_Anzahl_Min is 8 and Beobachtungen is 3 if the unit-4 row belongs
                    ' to the same group.
                    Data_Definition.Beobachtungen = Data_Definition.Beobachtungen + 1
                    Data_Definition.SummeAnzahlMin = Data_Definition.SummeAnzahlMin + CInt(NZ(Data_row.Item("Anzahl_Min"), 0))
                    Data_Definition.SummeAnzahlMax = Data_Definition.SummeAnzahlMax + CInt(NZ(Data_row.Item("Anzahl_Max"), 0))
                    Data_Definition.AnzahlMaennlich = Data_Definition.AnzahlMaennlich + CInt(NZ(Data_row.Item("AnzahlMaennl"), 0))
                    Data_Definition.AnzahlWeiblich = Data_Definition.AnzahlWeiblich + CInt(NZ(Data_row.Item("AnzahlWeibl"), 0))
                    ' The combined sums are kept beside the single counts so each output row shows
                    ' male plus female, and flowering plus non-flowering, without recomputing.
                    Data_Definition.SummeMaennlichWeiblich = Data_Definition.SummeMaennlichWeiblich + CInt(NZ(Data_row.Item("AnzahlMaennl"), 0)) + CInt(NZ(Data_row.Item("AnzahlWeibl"), 0))
                    Data_Definition.AnzahlBluehend = Data_Definition.AnzahlBluehend + CInt(NZ(Data_row.Item("AnzahlBluehend"), 0))
                    Data_Definition.AnzahlNichtBluehend = Data_Definition.AnzahlNichtBluehend + CInt(NZ(Data_row.Item("AnzahlNichtBluehend"), 0))
                    Data_Definition.SummeBluehendNichtBluehend = Data_Definition.SummeBluehendNichtBluehend + CInt(NZ(Data_row.Item("AnzahlBluehend"), 0)) + CInt(NZ(Data_row.Item("AnzahlNichtBluehend"), 0))
                    Data_Groups.Add(GroupName, Data_Definition)
                Next
                End If
            End If
            _Progress?.PerformStep()
        Next
        ' Closes the progress window once all batches are processed; the result table is built
        ' only afterwards.
        _Progress?.CloseProgress()
        _Progress = Nothing
        '
        ' DataTable erstellen
        '
        Data_table = New DataTable
        '
        ' Spalten definieren
        '
        Data_column = New DataColumn("Ortsbezeichnung")
        ' Columns are typed so Datum and the counts keep date and integer types in the table
        ' handed to the grid.
        Data_column.DataType = Type.GetType("System.String")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Art")
        Data_column.DataType = Type.GetType("System.String")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Datum")
        Data_column.DataType = Type.GetType("System.DateTime")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Beobachtungen")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Anzahl_Männlich")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Anzahl_Weiblich")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Summe_Anzahl_MW")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Anzahl_Bluehend")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Anzahl_Nicht_Bluehend")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Summe_Anzahl_BNB")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        ' One column per unit, in first-seen order, placed between the fixed counts and the two
        ' total columns.
        For Each element As Integer In Data_Einheiten
            Data_column = New DataColumn("Anzahl_Einheit_" & element)
            Data_column.DataType = Type.GetType("System.Int32")
            Data_table.Columns.Add(Data_column)
        Next element
        Data_column = New DataColumn("Summe_Anzahl_Min")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        Data_column = New DataColumn("Summe_Anzahl_Max")
        Data_column.DataType = Type.GetType("System.Int32")
        Data_table.Columns.Add(Data_column)
        '
        ' Zeilen definieren
        '
        For Each element As String In Data_Groups.Keys
            ' Output row order follows the dictionary's enumeration; the grid sort applied at the
            ' end sets the visible order.
            Data_Definitions = Data_Groups.Item(element)
            Data_row = Data_table.NewRow
            With Data_row
                .Item("Ortsbezeichnung") = Data_Definitions.Ortsbezeichnung
                .Item("Art") = Data_Definitions.Art
                .Item("Datum") = Data_Definitions.Datum
                .Item("Anzahl_Männlich") = Data_Definitions.AnzahlMaennlich
                .Item("Anzahl_Weiblich") = Data_Definitions.AnzahlWeiblich
                .Item("Summe_Anzahl_MW") = Data_Definitions.SummeMaennlichWeiblich
                .Item("Anzahl_Bluehend") = Data_Definitions.AnzahlBluehend
                .Item("Anzahl_Nicht_Bluehend") = Data_Definitions.AnzahlNichtBluehend
                .Item("Summe_Anzahl_BNB") = Data_Definitions.SummeBluehendNichtBluehend
                .Item("Summe_Anzahl_Min") = Data_Definitions.SummeAnzahlMin
                .Item("Summe_Anzahl_Max") = Data_Definitions.SummeAnzahlMax
                .Item("Beobachtungen") = Data_Definitions.Beobachtungen
                ' Units that never occurred in this group get 0, so every cell of the dynamic
                ' columns has a value.
                For Each element_int As Integer In Data_Einheiten
                    If Data_Definitions.Data_Einheiten.ContainsKey(element_int) Then
                        .Item("Anzahl_Einheit_" & element_int) = Data_Definitions.Data_Einheiten.Item(element_int)
                    Else
                        .Item("Anzahl_Einheit_" & element_int) = 0
                    End If
                Next element_int
            End With
            Data_table.Rows.Add(Data_row)
        Next
        '
        ' Daten in die Spalten des DataGrids übertragen
        '
        FillGrid(Data_table, False, False, Nothing)
        '
        ' Spalten umbenennen
        '
        For Each Index As Integer In Data_Einheiten
            ' Generated column names are matched case-insensitively; unit 0 gets a fixed label,
            ' and every other unit's label comes from a MemoryData lookup in German.
            For Each DataColumn As GridColumnDescriptor In GridGroupingControl.TableDescriptor.Columns
                If DataColumn.Name.Trim.ToUpper = ("Anzahl_Einheit_" & Index).Trim.ToUpper Then
                    If Index = 0 Then
                        DataColumn.HeaderText = "Anzahl (ohne Einheit)"
                    Else
                        DataColumn.HeaderText = "Anzahl (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, Index.ToString, clsEnums.eSprache.German) & ")"
                    End If
                End If
            Next
        Next
        ' The fixed count columns get readable German headers; Ortsbezeichnung, Art, Datum and
        ' Beobachtungen keep their column names as headers.
        For Each DataColumn As GridColumnDescriptor In GridGroupingControl.TableDescriptor.Columns
            Select Case DataColumn.Name.Trim.ToUpper
                Case "Anzahl_Männlich".Trim.ToUpper
                    DataColumn.HeaderText = "Anzahl (männlich)"
                Case "Anzahl_Weiblich".Trim.ToUpper
                    DataColumn.HeaderText = "Anzahl (weiblich)"
                Case "Summe_Anzahl_MW".Trim.ToUpper
                    DataColumn.HeaderText = "Summe: männlich / weiblich"
                Case "Anzahl_Bluehend".Trim.ToUpper
                    DataColumn.HeaderText = "Anzahl (blühend)"
                Case "Anzahl_Nicht_Bluehend".Trim.ToUpper
                    DataColumn.HeaderText = "Anzahl (nicht blühend)"
                Case "Summe_Anzahl_BNB".Trim.ToUpper
                    DataColumn.HeaderText = "Summe: blühend / nicht blühend"
                Case "Summe_Anzahl_Min".Trim.ToUpper
                    DataColumn.HeaderText = "Summe: Anzahl"
                Case "Summe_Anzahl_Max".Trim.ToUpper
                    DataColumn.HeaderText = "Summe: Anzahl (Maximum)"
            End Select
        Next
        _Progress?.CloseProgress()
        _Progress = Nothing
        '
        ' Anzeigen
        '
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()
        ' SelectRow(0) runs only when the table model has rows, so an empty result leaves the grid
        ' without a selection.
        If GridGroupingControl.TableModel.RowCount > 0 Then GridGroupingControl.SelectRow(0)
        ' Sorted by location, then species, then date, all ascending, so the visible order no
        ' longer depends on the dictionary's order.
        GridGroupingControl.TableDescriptor.SortedColumns.Add("Ortsbezeichnung", System.ComponentModel.ListSortDirection.Ascending)
        GridGroupingControl.TableDescriptor.SortedColumns.Add("Art", System.ComponentModel.ListSortDirection.Ascending)
        GridGroupingControl.TableDescriptor.SortedColumns.Add("Datum", System.ComponentModel.ListSortDirection.Ascending)
        GridGroupingControl.Refresh()
        '
        ' Erfolgreich!
        '
        Return True
    End Function

#End Region 'Auswertung Anzahlliste

End Class

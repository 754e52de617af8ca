Imports clsEnums = NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Windows.Forms
Imports GMap.NET
Imports System.Text
Imports System.Collections.Generic
Imports System.Collections
Imports TaskDialogInterop
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.BaseClasses
Imports System.Runtime.InteropServices
Imports System.Data
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS.clsMapObjects
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.Standard.GIS
Imports System.Linq
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms.Chart
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Drawing
Imports DevExpress.XtraCharts
Imports NORNERIO.Standard.Components.Forms.frmProgress
Imports DevExpress.XtraCharts.Localization

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "Member"

#Region "Application"

#End Region 'Application

#Region "Progress"

#End Region 'Progress

#Region "Sonstige Member"

#End Region 'Sonstige Member

#Region "Konstanten"

#End Region 'Konstanten

#End Region 'Member

#Region "Designer"

#Region "Chart"

#End Region 'Chart

#Region "GridGroupingControl"

#Region "Properties"

#End Region 'Properties

#End Region 'GridGroupingControl

#End Region 'Designer

#Region "Properties"

#Region "Progress"

#End Region 'Progress

#End Region 'Properties

#Region "Analyse"

#Region "Analysis"

#Region "Biotopfrequenz"

    ''' <summary>
    ''' Auswertung über die Biotopfrequenz der in der Datenbasis vorhandenen Daten.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Die in der Datenbasis vorhandenen Daten werden auf die Anzahl der Biotope untersucht und das Ergebnis
    ''' wird als Tabelle eingetragen.</remarks>
    Private Function Analysis_Biotopfrequenz() As Boolean

#Region "Vorbereitung der Datenbank-Abfrage"

        Dim sbWhr As New StringBuilder
        Dim sSql As String = ""
        Dim objDatasetGatt As DataSet
        Dim oBiotope As SortedList(Of String, Integer) = New SortedList(Of String, Integer)  ' Beinhaltet die Biotope
        Dim sGattung As String = ""                                                          ' Beinhaltet den Namen des Biotops
        Dim nAnzahl As Integer = 0                                                           ' Anzahl der Datensätze eines Biotops
        Dim dtInsertTable As DataTable
        Dim dcBiotopCol As DataColumn
        Dim drnew As DataRow
        Dim nAnzahlGesamt As Integer = 0
#End Region 'Vorbereitung der Datenbank-Abfrage

        ' Having no GUIDs is only allowed in AutomaticNetworkSQLWithoutData mode. In that mode the
        ' Else branch counts the whole table without a GUID filter.
        If _GUIDs.Count = 0 And _DataSourceMode <> clsEnums.eDataSourceMode.DataBase Then
            SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

#Region "Datenabfrage"

        If _GUIDs.Count > 0 Then

            If _ShowProgress Then
                _Progress = New frmProgress(False)
                _Progress.AllowCancel = True
                _Progress.Title = _App.Version.AppTitle
                _Progress.MinValue = 0
                ' One step per GUID, not per block. The bar moves while GUIDs are being collected,
                ' even though the queries only run at block ends.
                _Progress.MaxValue = _GUIDs.Count                                                 ' Anzahl der zu selektierenden Eintrage
                _Progress.Value = 0
                _Progress.Increment = 1
                _Progress.InfoText = "Daten werden verarbeitet... Bitte warten..."
                _Progress.Show(_App.System.MainWindow)
                _Progress.Refresh()
            End If

            For i As Integer = 0 To _GUIDs.Count - 1

                ' Prüfen ob eine Abfrage abgebrochen wurde
                If _WorkState = eWorkState.CancelQuestioned Then
                    ' Cancellation is only checked between GUIDs, so a block query that is already
                    ' running still finishes. Counts gathered so far are dropped by returning
                    ' False. The state is set back to NoWork so that the next run does not stop at
                    ' once.
                    If _Progress IsNot Nothing Then _Progress.CloseProgress()
                    _Progress = Nothing
                    _WorkState = eWorkState.NoWork
                    Return False
                End If

                ' Datenblock vorbereiten. Die Datenabfrage muss in Blöcke geteilt werden, weil
                ' sonst der interne Pufferspeicher übergeben wird.
                ' Ein Datenblock hat immer maximal " DBQUERYLENGTH " Einträge.
                If sbWhr.ToString = "" Then
                    sbWhr.Append(clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    sbWhr.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                End If

                ' Nur weitermachen wenn:	- Ein Datenblock komplett vorbereitet ist (dann ist "cDBQueryLength" erreicht 
                '							(das müssen "cDBQueryLength" GUIDs sein).
                '							- oder: wenn das letzte Element innerhalb der Datensatzliste erreicht wurde.
                '								(die restlichen Artendatensätze abarbeiten)
                If (sbWhr.ToString.Length > cDBQueryLength) Or (i = _GUIDs.Count - 1) Then

                    ' Datenabfrage vorbereiten und ausführen
                    sSql = "SELECT MIN(Biotop) AS Biotop,COUNT(Biotop) AS Anzahl FROM tblDaten WHERE " &
                           "GUID_Daten IN (" & sbWhr.ToString & ") GROUP BY Biotop"
                    ' The list is emptied as soon as the SQL is built, so the next GUID starts a
                    ' new block. The empty check above relies on this.
                    sbWhr.Clear()

                    ' Datenabfrage ausführen
                    objDatasetGatt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSql, _App.Database.CommandTimeOut, False,
                                                              _App.Database.OLEDBTransaction, False, 0)

                    ' A failed or empty block is skipped without an error, and its counts are
                    ' lost. Continue For also skips the PerformStep below for this index, so the
                    ' bar can stop short of MaxValue.
                    If objDatasetGatt Is Nothing Then Continue For          ' Kein Datensatz erstellt. Ist irgendein Sql-Fehler aufgetreten.
                    If objDatasetGatt.Tables(0).Rows.Count = 0 Then Continue For ' Kein Datensatz verfügbar.

                    ' Datensätze verarbeiten
                    For Each drRow As DataRow In objDatasetGatt.Tables(0).Rows
                        ' A Null biotope gives a group whose COUNT(Biotop) is zero, and it is
                        ' turned into "" here so that it is skipped below.
                        sGattung = clsGlobalFunctions.NZ(drRow.Item("Biotop"), "")
                        nAnzahl = clsGlobalFunctions.NZ(drRow.Item("Anzahl"), 0)

                        ' Prüfen ob Klarname vorhanden ist, keine Datensätze ohne Namen verwenden
                        If sGattung.Trim = "" Then

                        Else
                            ' Only named biotopes go into the total. Blank names are left out of
                            ' both the rows and the denominator, so the shares add up to about 100
                            ' over named records only.
                            nAnzahlGesamt = nAnzahlGesamt + nAnzahl                              ' Anzahl der Gesamtdatensätze speichern

                            ' Prüfen ob der aktuelle Klarname bereits zugewiesen ist
                            If Not oBiotope.ContainsKey(sGattung) Then
                                ' A biotope can appear in several blocks, because GROUP BY only
                                ' works within one block. Counts for the same name are summed
                                ' across blocks rather than overwritten.
                                oBiotope.Add(sGattung, nAnzahl)                                  ' Klarnamen hinzufügen 
                            Else                                                                 ' Klarname bereits vorhanden
                                nAnzahl = nAnzahl + oBiotope(sGattung)                           ' Anzahl vorhandener Datensätze oder die aktuelle Anzahl 
                                oBiotope.Remove(sGattung)                                        ' entfernen
                                oBiotope.Add(sGattung, nAnzahl)                                  ' Aktuellen Klarnamen mit neuer Anzahl hinzufügen 
                            End If
                        End If
                    Next
                End If
                _Progress?.PerformStep()                                                         ' ProgressBar um einen Schritt weiterschieben
            Next
        Else
            ' MIN over a column that is grouped by itself just returns the group's value.
            sSql = "SELECT MIN(Biotop) AS Biotop,COUNT(Biotop) AS Anzahl FROM tblDaten GROUP BY Biotop"

            ' Datenabfrage ausführen
            objDatasetGatt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSql, _App.Database.CommandTimeOut, False,
                                                      _App.Database.OLEDBTransaction, False, 0)
            If objDatasetGatt IsNot Nothing Then
                If objDatasetGatt.Tables(0).Rows.Count > 0 Then
                    If _ShowProgress Then
                        _Progress = New frmProgress(False)
                        _Progress.AllowCancel = True
                        _Progress.Title = _App.Version.AppTitle
                        _Progress.MinValue = 0
                        ' Without GUIDs the bar counts result groups, because the whole table is
                        ' read in one query.
                        _Progress.MaxValue = objDatasetGatt.Tables(0).Rows.Count
                        _Progress.Value = 0
                        _Progress.Increment = 1
                        _Progress.InfoText = "Daten werden verarbeitet... Bitte warten..."
                        _Progress.Show(_App.System.MainWindow)
                        _Progress.Refresh()
                    End If

                    ' Datensätze verarbeiten
                    For Each drRow As DataRow In objDatasetGatt.Tables(0).Rows
                        ' Prüfen ob eine Abfrage abgebrochen wurde
                        If _WorkState = eWorkState.CancelQuestioned Then
                            If _Progress IsNot Nothing Then _Progress.CloseProgress()
                            _Progress = Nothing
                            _WorkState = eWorkState.NoWork
                            Return False
                        End If

                        sGattung = clsGlobalFunctions.NZ(drRow.Item("Biotop"), "")                                         ' Biotopnamen zuweisen
                        nAnzahl = clsGlobalFunctions.NZ(drRow.Item("Anzahl"), 0)

                        ' Prüfen ob Klarname vorhanden ist, keine Datensätze ohne Namen verwenden
                        If sGattung.Trim = "" Then
                        Else
                            nAnzahlGesamt = nAnzahlGesamt + nAnzahl                                                        ' Anzahl der Gesamtdatensätze speichern

                            ' Prüfen ob der aktuelle Klarname bereits zugewiesen ist
                            If Not oBiotope.ContainsKey(sGattung) Then
                                oBiotope.Add(sGattung, nAnzahl)                                                            ' Klarnamen hinzufügen 
                            Else                                                                                           ' Klarname bereits vorhanden
                                nAnzahl = nAnzahl + oBiotope(sGattung)                                                     ' Anzahl vorhandener Datensätze oder die aktuelle Anzahl 
                                oBiotope.Remove(sGattung)                                                                  ' entfernen
                                oBiotope.Add(sGattung, nAnzahl)                                                            ' Aktuellen Klarnamen mit neuer Anzahl hinzufügen 
                            End If
                            ' Here the bar only advances for named rows, so with blank biotopes it
                            ' ends below MaxValue.
                            _Progress?.PerformStep()                                                                       ' ProgressBar um einen Schritt weiterschieben
                        End If
                    Next
                End If
            End If
        End If


#End Region 'Datenabfrage

#Region "Daten anzeigen"

        ' Daten anzeigen
        _Progress?.CloseProgress()
        _Progress = Nothing

        ' Tabelle für die Anzeige des Ergebnisses erstellen
        dtInsertTable = New DataTable
        dcBiotopCol = New DataColumn("Biotop")
        dcBiotopCol.DataType = System.Type.GetType("System.String")
        dtInsertTable.Columns.Add(dcBiotopCol)
        dcBiotopCol = New DataColumn("Anzahl")
        ' Anzahl is stored as text, so sorting that grid column orders it by characters. For
        ' example, "10" comes before "9".
        dcBiotopCol.DataType = System.Type.GetType("System.String")
        dtInsertTable.Columns.Add(dcBiotopCol)
        dcBiotopCol = New DataColumn("Anteil")
        dcBiotopCol.DataType = System.Type.GetType("System.Double")
        dtInsertTable.Columns.Add(dcBiotopCol)

        ' Ergebnis anzeigen
        ' Ausgabetabelle erzeugen

        For Each sKey As String In oBiotope.Keys
            drnew = dtInsertTable.NewRow
            With drnew
                .Item("Biotop") = sKey
                .Item("Anzahl") = oBiotope(sKey).ToString
                ' Share of the total in percent, rounded to two places. For example, 3 of 7 gives
                ' 42.86. The division is done in Double, so a zero total would give NaN instead of
                ' throwing. A row only exists when a named biotope was counted.
                .Item("Anteil") = Math.Round((CDbl(oBiotope(sKey)) / CDbl(nAnzahlGesamt)) * 100, 2)
            End With
            dtInsertTable.Rows.Add(drnew)
        Next

        FillGrid(dtInsertTable, False, False, Nothing)

        ' The header is renamed after binding, because the descriptors take their names from the
        ' DataTable columns. The column name stays "Anteil".
        For Each dcColumn As GridColumnDescriptor In GridGroupingControl.TableDescriptor.Columns
            Select Case dcColumn.Name
                Case "Anteil"
                    dcColumn.HeaderText = "Anteil (%)"
            End Select
        Next

        _Progress?.CloseProgress()
        _Progress = Nothing
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()
        If GridGroupingControl.TableModel.RowCount > 0 Then
            ' Only select when there are rows. Selecting row 0 of an empty table is avoided.
            GridGroupingControl.SelectRow(0)
        End If
        GridGroupingControl.Refresh()
        Return True

#End Region 'Daten anzeigen

    End Function

#End Region 'Biotopfrequenz

#Region "Funde pro MTBQ"

    ''' <summary>
    ''' Erstellt ein Säulendiagramm der Funde pro MTB-Quadrant
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Die Anzahl der Beobachtungen wird je MTB-Quadrant gezählt. Ist eine Art angegeben, so wird deren Name als Legendentext verwendet.</remarks>
    Private Function Analysis_Funde_pro_MTBQ(nArt As Integer) As Boolean

#Region "Vorbereitung der Datenbank-Abfrage"

        Dim MTBQSorted As SortedList(Of Integer, Integer) = New SortedList(Of Integer, Integer)
        Dim sbWhr As New StringBuilder
        Dim sSql As String = ""
        Dim objDatasetGatt As DataSet
        Dim nMTB As Integer, nMTBQ As Integer, nAnzahl As Integer, nIndex As Integer
        Dim sArt As String = ""
#End Region 'Vorbereitung der Datenbank-Abfrage

        ' Kein Auswertung ohne Daten
        If _GUIDs.Count = 0 And _DataSourceMode <> clsEnums.eDataSourceMode.DataBase Then
            SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

        ' Reset here so that n in the legend counts only this run. It adds up the per-group counts
        ' over all blocks.
        _WorkedItems = 0

#Region "Datenabfrage"

        If _GUIDs.Count > 0 Then
            If _ShowProgress Then
                _Progress = New frmProgress(False)
                _Progress.AllowCancel = True
                _Progress.Title = _App.Version.AppTitle
                _Progress.MinValue = 0
                _Progress.MaxValue = _GUIDs.Count
                _Progress.Value = 0
                _Progress.Increment = 1
                _Progress.InfoText = "Daten werden verarbeitet... Bitte warten..."
                _Progress.Show(_App.System.MainWindow)
                _Progress.Refresh()
            End If

            For i As Integer = 0 To _GUIDs.Count - 1

                ' Prüfen ob eine Abfrage abgebrochen wurde
                If _WorkState = eWorkState.CancelQuestioned Then
                    If _Progress IsNot Nothing Then _Progress.CloseProgress()
                    _Progress = Nothing
                    _WorkState = eWorkState.NoWork
                    Return False
                End If

                ' Datenblock vorbereiten. Die Datenabfrage muss in Blöcke geteilt werden, weil
                ' sonst der interne Pufferspeicher übergeben wird.
                ' Ein Datenblock hat immer maximal " DBQUERYLENGTH " Einträge.
                If sbWhr.ToString = "" Then
                    sbWhr.Append(clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    sbWhr.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
                End If

                ' Nur weitermachen wenn:	- Ein Datenblock komplett vorbereitet ist (dann ist "cDBQueryLength" erreicht 
                '							(das müssen "cDBQueryLength" GUIDs sein).
                '							- oder: wenn das letzte Element innerhalb der Datensatzliste erreicht wurde.
                '								(die restlichen Artendatensätze abarbeiten)
                If sbWhr.ToString.Length > cDBQueryLength Or i = _GUIDs.Count - 1 Then

                    ' Datenabfrage vorbereiten und ausführen
                    sSql = "SELECT MIN(MTB) AS MTB, MIN(MTBQ) AS MTBQ, COUNT(MTB) AS Anzahl" &
                           " FROM tblDaten WHERE NOT MTB IS NULL AND NOT MTBQ IS NULL AND GUID_Daten IN (" &
                           sbWhr.ToString & ") GROUP BY MTB,MTBQ"
                    ' Emptied so the next GUID starts a new block.
                    sbWhr.Clear()

                    ' Datenabfrage ausführen
                    objDatasetGatt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

                    ' A failed or empty block is skipped without an error. Continue For also skips
                    ' the PerformStep for this index.
                    If objDatasetGatt Is Nothing Then Continue For          ' Kein Datensatz erstellt. Ist irgendein Sql-Fehler aufgetreten.
                    If objDatasetGatt.Tables(0).Rows.Count = 0 Then Continue For ' Kein Datensatz verfügbar.

                    ' Datensätze verarbeiten
                    For Each drRow As DataRow In objDatasetGatt.Tables(0).Rows
                        nMTB = clsGlobalFunctions.NZ(drRow.Item("MTB"), 0)
                        nMTBQ = clsGlobalFunctions.NZ(drRow.Item("MTBQ"), 0)
                        nAnzahl = clsGlobalFunctions.NZ(drRow.Item("Anzahl"), 0)
                        ' Adds the group count, not the number of rows, so n is the number of
                        ' observations.
                        _WorkedItems = _WorkedItems + nAnzahl
                        ' The key packs sheet and quadrant into one number. For example, MTB 4528
                        ' with quadrant 3 gives 45283. This stays unique only while MTBQ is a
                        ' single digit. A quadrant of 10 or more would land on the next sheet's
                        ' keys.
                        nIndex = nMTB * 10 + nMTBQ

                        ' Prüfen ob der aktuelleMTBQ bereits vorhanden ist
                        If MTBQSorted.ContainsKey(nIndex) Then

                            ' Anzahl anpassen
                            nAnzahl = MTBQSorted(nIndex) + nAnzahl
                            MTBQSorted.Remove(nIndex)
                        End If
                        ' The same sheet and quadrant can come back from several blocks, because
                        ' GROUP BY only works within one block. Counts are summed here. A zero
                        ' placeholder added for an earlier row is also found by ContainsKey above
                        ' and gets added to.
                        MTBQSorted.Add(nIndex, nAnzahl)         ' MTBQ und Anzahl speichern

                        ' Sicherstellen, dass alle MTBQ berücksichtigt sind (auch ohne Funde)
                        If Not MTBQSorted.ContainsKey(nMTB * 10 + 1) Then MTBQSorted.Add(nMTB * 10 + 1, 0)
                        ' Quadrants 1 to 4 of every sheet that has at least one find are padded
                        ' with zero. This way each sheet shows four columns. Sheets with no finds
                        ' at all never appear.
                        If Not MTBQSorted.ContainsKey(nMTB * 10 + 2) Then MTBQSorted.Add(nMTB * 10 + 2, 0)
                        If Not MTBQSorted.ContainsKey(nMTB * 10 + 3) Then MTBQSorted.Add(nMTB * 10 + 3, 0)
                        If Not MTBQSorted.ContainsKey(nMTB * 10 + 4) Then MTBQSorted.Add(nMTB * 10 + 4, 0)
                    Next
                End If
                _Progress?.PerformStep() ' ProgressBar um einen Schritt weiterschieben
            Next
        Else
            ' Es wurden nur Daten ohne GUIDs aus BatBase übernommen werden.
            ' Abfrage vorbereiten und ausführen
            sSql = "SELECT MIN(MTB) AS MTB, MIN(MTBQ) AS MTBQ, COUNT(MTB) AS Anzahl" &
                   " FROM tblDaten WHERE NOT MTB IS NULL AND NOT MTBQ IS NULL GROUP BY MTB,MTBQ"

            ' Datenabfrage ausführen
            objDatasetGatt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

            If objDatasetGatt IsNot Nothing Then
                If objDatasetGatt.Tables(0).Rows.Count > 0 Then
                    If _ShowProgress Then
                        _Progress = New frmProgress(False)
                        _Progress.AllowCancel = True
                        _Progress.Title = _App.Version.AppTitle
                        _Progress.MinValue = 0
                        _Progress.MaxValue = objDatasetGatt.Tables(0).Rows.Count
                        _Progress.Value = 0
                        _Progress.Increment = 1
                        _Progress.InfoText = "Daten werden verarbeitet... Bitte warten..."
                        _Progress.Show(_App.System.MainWindow)
                        _Progress.Refresh()
                    End If

                    ' Datensätze verarbeiten
                    For Each drRow As DataRow In objDatasetGatt.Tables(0).Rows

                        ' Prüfen ob eine Abfrage abgebrochen wurde
                        If _WorkState = eWorkState.CancelQuestioned Then
                            If _Progress IsNot Nothing Then _Progress.CloseProgress()
                            _Progress = Nothing
                            _WorkState = eWorkState.NoWork
                            Return False
                        End If

                        nMTB = clsGlobalFunctions.NZ(drRow.Item("MTB"), 0)
                        nMTBQ = clsGlobalFunctions.NZ(drRow.Item("MTBQ"), 0)
                        nAnzahl = clsGlobalFunctions.NZ(drRow.Item("Anzahl"), 0)
                        _WorkedItems = _WorkedItems + nAnzahl
                        ' The same packing as in the GUID branch, for example MTB 4528 with
                        ' quadrant 3 gives 45283.
                        nIndex = nMTB * 10 + nMTBQ

                        If MTBQSorted.ContainsKey(nIndex) Then
                            ' Anzahl anpassen
                            nAnzahl = MTBQSorted(nIndex) + nAnzahl
                            MTBQSorted.Remove(nIndex)
                        End If

                        ' The whole-table query returns each sheet and quadrant pair once, so this
                        ' branch only adds to zero placeholders from the padding.
                        MTBQSorted.Add(nIndex, nAnzahl) ' MTBQ und Anzahl speichern

                        ' Sicherstellen, dass alle MTBQ berücksichtigt sind (auch ohne Funde)
                        If Not MTBQSorted.ContainsKey(nMTB * 10 + 1) Then MTBQSorted.Add(nMTB * 10 + 1, 0)
                        If Not MTBQSorted.ContainsKey(nMTB * 10 + 2) Then MTBQSorted.Add(nMTB * 10 + 2, 0)
                        If Not MTBQSorted.ContainsKey(nMTB * 10 + 3) Then MTBQSorted.Add(nMTB * 10 + 3, 0)
                        If Not MTBQSorted.ContainsKey(nMTB * 10 + 4) Then MTBQSorted.Add(nMTB * 10 + 4, 0)
                        _Progress?.PerformStep()                                                          ' ProgressBar um einen Schritt weiterschieben
                    Next
                End If
            End If
        End If

#End Region 'Datenabfrage

#Region "Daten anzeigen"

        ' Datenabfrage ist abgeschlossen, wir können mit der Anzeige der Daten beginnen
        _Progress?.CloseProgress()
        _Progress = Nothing

        Dim nSerieNo As Integer
        ChartControl.BeginUpdate()
        ' When a series is being added, the new series takes the next free index. Otherwise the
        ' chart is cleared and it takes index 0. LegendenText and Series(nSerieNo) below both rely
        ' on this index.
        nSerieNo = ChartControl.Series.Count
        ' Settings are loaded before the legend and title are changed, and Store then saves them.
        ' Reversing this order would lose the new texts.
        _App.Optionen.ChartSettings.LoadData()

        If _IsAddSerieToChart = False Then
            ChartControl.Series.Clear()
            nSerieNo = 0
        End If

        ' Legendentext definieren
        _App.Optionen.ChartSettings.LegendenText(nSerieNo) = "Funde pro MTBQ" & " (n = " & WorkedItems & ")"
        If nArt > 0 Then
            ' nArt only changes the legend text. None of the queries filter by species, so any
            ' species restriction must already be in _GUIDs. If the display text is empty, the
            ' generic legend from above is kept.
            sArt = _App.NetObjects.ArtData.ArtData(nArt).DisplayText
            If sArt <> "" Then
                _App.Optionen.ChartSettings.LegendenText(nSerieNo) = sArt & " (n = " & WorkedItems & ")"
            End If
        End If

        ' Chartbeschriftung übernehmen und speichern
        _App.Optionen.ChartSettings.Diagrammtitel = "Funde pro MTBQ"
        _App.Optionen.ChartSettings.Store()

        ' Serie innerhalb des Charts erzeugen
        Dim chartseries As ChartSeries = New ChartSeries("Funde pro MTBQ")

        For anIndex As Integer = 0 To MTBQSorted.Count - 1
            ' X is the packed sheet and quadrant key, and points are added in ascending key order.
            ' With Indexed set below, they are drawn at equal spacing by position, so gaps between
            ' sheet numbers do not widen the chart.
            chartseries.Points.Add(CDbl(MTBQSorted.Keys(anIndex)), CDbl(MTBQSorted(MTBQSorted.Keys(anIndex))))
        Next
        With chartseries
            .Type = ChartSeriesType.Column
            .Text = .Name
            .Name = "Funde pro MTBQ"
        End With

        ' Ausrichtung der Achse prüfen
        _ChartAusrichtung = eAusrichtung.Hoch
        ' Grouping labels from an earlier chart are removed so they do not show over the new
        ' quadrant axis.
        ChartControl.Axes(0).GroupingLabels.Clear()

        ' Serie dem Chart hinzufügen
        With ChartControl
            .Series.Add(chartseries)
            ' This expects the chart to have at least one title already.
            .Titles(0).Font = New Font("Verdana", 12, FontStyle.Bold)
            .Font = New Font("Verdana", 7, FontStyle.Regular)

            ' Position der Legende definieren
            LegendenPosition()

            ' Background-Color
            If _App.Optionen.ChartSettings.IsGradientBackColor Then
                .BackInterior = New BrushInfo(GradientStyle.Horizontal, _App.Optionen.ChartSettings.ChartBackColor, Color.White)
            Else
                .BackInterior = New BrushInfo(_App.Optionen.ChartSettings.ChartBackColor)
            End If

            ' Hintergfundfarbe des Ordners definieren
            .ChartArea.BackInterior = New BrushInfo(GradientStyle.BackwardDiagonal, Color.Transparent, Color.Transparent)
            .ChartInterior = New BrushInfo(GradientStyle.BackwardDiagonal, Color.Transparent, Color.Transparent)
            .BorderAppearance.SkinStyle = ChartBorderSkinStyle.None
            .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            .ChartArea.PrimaryXAxis.HidePartialLabels = True
            .ElementsSpacing = 5       ' Abstand der Spalten
            ' Indexed mode spaces points by order rather than by their X value.
            .Indexed = True
            .ShowToolTips = True
            ' Series(nSerieNo) is the series just added, because Add appends after the nSerieNo
            ' existing ones.
            .Series(nSerieNo).Style.Border.Color = Color.Transparent
            .PrimaryXAxis.HidePartialLabels = True
            .PrimaryYAxis.HidePartialLabels = True

            ' Gridlines auf der X-Achse des Ordners ausblenden
            .PrimaryXAxis.DrawGrid = False
            .PrimaryXAxis.LabelRotate = True
            ' Rotated so that the five-digit packed keys stay readable under narrow columns.
            .PrimaryXAxis.LabelRotateAngle = 270
            .PrimaryXAxis.Title = "MTBQ"
            .PrimaryYAxis.Title = "Beobachtungen"
        End With
        _Progress?.CloseProgress()
        _Progress = Nothing
        ChartControl.EndUpdate()
        Return True

#End Region 'Daten anzeigen

    End Function

#End Region 'Funde pro MTBQ

#Region "Standorte"

#Region "Fledermäuse"

#Region "BatBase"

#Region "General"

#Region "Methods"

#Region "BatBase"

    ''' <summary>
    ''' Erstellt eine Liste mit den Ringnummern die innerhalb der Datenbank bereits vorhanden sind.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Analysis_BatBase_Fill_Ringnummern() As Boolean

#Region "Datenabfrage"

        Dim sbWhr As New StringBuilder
        Dim objDS As DataSet

        ' Ringnummern und Ringdaten laden
        For i As Integer = 0 To _GUIDs.Count - 1
            ' Prüfen ob eine Abfrage abgebrochen wurde
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then _Progress.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If

            ' Datenblock vorbereiten. Die Datenabfrage muss in Blöcke geteilt werden, weil
            ' sonst der interne Pufferspeicher übergeben wird.
            ' Ein Datenblock hat immer maximal " DBQUERYLENGTH " Einträge.
            If sbWhr.ToString.Trim = "" Then
                ' Unlike the other block loops, this check trims, but the list never holds only
                ' whitespace, so it acts the same way.
                sbWhr.Append(clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
            Else
                sbWhr.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs(i), _App.Database.OLEDBConnection, ",", True))
            End If

            ' Nur weitermachen wenn:	- Ein Datenblock komplett vorbereitet ist (dann ist "cDBQueryLength" erreicht 
            '							(das müssen "cDBQueryLength" GUIDs sein).
            '							- oder: wenn das letzte Element innerhalb der Datensatzliste erreicht wurde.
            '								(die restlichen Artendatensätze abarbeiten)
            If sbWhr.ToString.Length > cDBQueryLength Or i = _GUIDs.Count - 1 Then
                ' Datenabfrage ausführen
                objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT Ringnummer " &
                            "FROM tblDaten WHERE GUID_Daten IN (" & sbWhr.ToString & ") AND " &
                            "ID_AddIn=" & 13, 0, False, Nothing, True, 0)
                ' Emptied so the next GUID starts a new block.
                sbWhr.Clear()

                If objDS Is Nothing Then Continue For          ' Kein Datensatz erstellt. Ist irgendein Sql-Fehler aufgetreten.
                If objDS.Tables(0).Rows.Count = 0 Then Continue For ' Kein Datensatz verfügbar.

                ' Iterate through the data set.
                For Each drRow As DataRow In objDS.Tables(0).Rows
                    ' Duplicates are checked against the whole list, including entries from
                    ' earlier calls. The list is not emptied here, so ring numbers build up until
                    ' it is cleared elsewhere. Blank ring numbers are never added. Order is first
                    ' seen.
                    If Not _Ringnummern.Contains(clsGlobalFunctions.NZ(drRow.Item("Ringnummer"), "")) Then
                        If clsGlobalFunctions.NZ(drRow.Item("Ringnummer"), "").ToString.Trim <> "" Then
                            _Ringnummern.Add(clsGlobalFunctions.NZ(drRow.Item("Ringnummer"), ""))
                        End If
                    End If
                Next
            End If
            ' This method never creates a progress form. It only moves one that the caller has
            ' already shown.
            _Progress?.PerformStep()                                                         ' ProgressBar um einen Schritt weiterschieben
        Next

#End Region 'Datenabfrage

        ' True even when block queries failed or returned nothing. Only a cancel returns False.
        Return True

    End Function

    ''' <summary>
    ''' Both collections must already exist. Clear does not replace them with new instances.
    ''' </summary>
    Private Sub Analysis_BatBase_Clear_Objects()
        _Ringnummer_Data.Clear()
        _Ringnummer_Sorted.Clear()
    End Sub

#End Region 'BatBase

#End Region 'Methods

#End Region 'General

#End Region 'BatBase

#End Region 'Fledermäuse

#End Region 'Standorte

#End Region 'Analysis

#End Region 'Analyse

#Region "SetError"

#End Region 'SetError

#Region "SetWarning"

#End Region 'SetWarning

#Region "Properties"

#Region "Langreichweitenanalyse"

#End Region 'Langreichweitenanalyse

#Region "Fledermäuse"

#Region "BatBase"

#End Region 'BatBase

#End Region 'Fledermäuse

#Region "Progress"

#End Region 'Progress

#End Region 'Properties

End Class

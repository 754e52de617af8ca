' Recomputes the LAEA grid values stored with coordinates inside a WGS84 extent the user picks,
' and writes them back where they differ. The chosen extent is clamped to a fixed box. Two passes
' then run over distinct rounded coordinates: one over tblGeometrie, and one over tblDaten rows
' that have no place or are flagged as base place. Each coordinate is projected from EPSG:4326 to
' EPSG:3035 and given cell codes from GetLAEA10Item and GetLAEA1Item plus a raster label, all
' cached per coordinate. The label is then cut to the row's tolerance level. UPDATE statements
' change only unlocked rows whose stored values differ, and each place update is followed by a
' refresh of the dependent place data for every affected GUID.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsDataMaintenance

#Region "Properties"



#End Region

       ''' <summary>
       ''' Returns True on every normal path: a cancel before the start, a dismissed extent dialog,
       ''' a confirmed cancel and a finished run. Any exception is wrapped and rethrown, so False is
       ''' never returned.
       ''' </summary>
       Private Function DoWork_CheckLAEARaster() As Boolean
           ' Holds the sum of the DataBase.Execute return values from the UPDATE statements, i.e.
           ' the number of rows actually changed.
           Dim Modified As Integer = 0
           ' Despite its name, this counts processed rows, not changes. It is reset after 100 so
           ' it can pace the DoEvents calls.
           Dim ModifiedTotal As Integer = 0
           Dim rsA As DataSet = Nothing
           Dim sqlStmt As String = ""
           Dim sbSQL As New Text.StringBuilder
           Dim F As clsFundpunkt
           Dim GUIDs As New List(Of String)
           Dim ID_Toleranz As Integer = 0
           Dim xWGS84 As Double = 0
           Dim yWGS84 As Double = 0
           Dim xBNG As Double = 0
           Dim yBNG As Double = 0
           Dim PointID As String = ""
           ' Key is the text "x-y" of a rounded coordinate; the value holds both cell codes and
           ' the full, unshortened label. The cache lives outside the phase loop, so a coordinate
           ' seen in phase 1 is not projected or looked up again in phase 2.
           Dim Cache As New Dictionary(Of String, udtLAEARasterItem)
           Dim LAEARasterItem As udtLAEARasterItem
           Dim LAEARasterItems As Standard.GIS.clsRasterItem = Nothing
           Dim LAEACellCode As Integer = 0
           Dim LAEA1CellCode As Integer = 0
           Dim LAEARaster As String = ""
           Dim dlgE As frmGetExtent
           Dim xMin As Double = 0
           Dim yMin As Double = 0
           Dim xMax As Double = 0
           Dim yMax As Double = 0

           Try
			' Checked before the dialog opens, so a pending cancel ends the job without asking for
			' an extent; the Finally block still logs completion.
			If CancelRequested Then Return True

               ' Any dialog result other than OK ends the job with True and touches no data.
               dlgE = New frmGetExtent(Application)
               If dlgE.ShowDialog() <> DialogResult.OK Then Return True
               xMin = dlgE.xMinWGS84
               yMin = dlgE.yMinWGS84
               xMax = dlgE.xMaxWGS84
               yMax = dlgE.yMaxWGS84

               'Bereich der Erfassung einschränken...
               If xMin < -10 Then xMin = -10
               ' Together with the neighbouring lines, this keeps the bounds within longitude
               ' -10..31 and latitude 35..71. A zero maximum counts as unset and becomes the box
               ' limit, e.g. xMax 0 becomes 31, while a zero minimum stays 0.
               If xMax > 31 Or xMax = 0 Then xMax = 31
               If yMin < 35 Then yMin = 35
               If yMax > 71 Or yMax = 0 Then yMax = 71

               ' Enables the cancel button only for the run itself; the per-row check in the loop
               ' reads IsCancelClicked.
               If Progress IsNot Nothing Then Progress.AllowCancel = True
			RaiseEvent LogAction("DoWork_CheckLAEARaster: Start")

			'Orte
			F = New clsFundpunkt

               ' Phase 1 handles place geometries in tblGeometrie. Phase 2 handles observations
               ' that have no place or are flagged as base place. Modified starts at zero in
               ' phase 1 and runs on through both, so the footer and the final log show the total.
               For i As Integer = 1 To 2
                   If i = 1 Then Modified = 0

                   Select Case i
                       Case 1
                           'Orte
                           sqlStmt = "SELECT DISTINCT ROUND(xWGS84,6) AS xWGS84, " &
                                     "ROUND(yWGS84,6) AS yWGS84, " &
                                     "ID_Toleranz AS ID_Toleranz " &
                                     "FROM tblGeometrie WHERE " &
                                     "xWGS84 BETWEEN " & xMin.ToString.Replace(",", ".") & " AND " & xMax.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & yMin.ToString.Replace(",", ".") & " AND " & yMax.ToString.Replace(",", ".")
                           ' Rounding to 6 decimals plus DISTINCT collapses rows that share a
                           ' rounded position and tolerance, so each combination is handled once.
                           ' The bounds get '.' as decimal separator by replacing the ',' a German
                           ' culture would print, e.g. 8,5 becomes 8.5.
                           rsA = DataBase.GetDataset(sqlStmt)
                           ' The maximum equals the row count of this phase, matching one
                           ' PerformStep per row below.
                           SetProgressData("Phase 1/2: Orte und Gebiete werden geprüft... Bitte warten...", 0, rsA.Tables(0).Rows.Count, 0)
                           System.Windows.Forms.Application.DoEvents()
                       Case 2
                           'Beobachtungen
                           sqlStmt = "SELECT DISTINCT ROUND(xWGS84,6) AS xWGS84, " &
                                     "ROUND(yWGS84,6) AS yWGS84, " &
                                     "ID_Toleranz AS ID_Toleranz " &
                                     "FROM tblDaten WHERE (GUID_Ort IS NULL OR Flag_Basisort=1) AND xWGS84 BETWEEN " & xMin.ToString.Replace(",", ".") & " AND " & xMax.ToString.Replace(",", ".") & " AND yWGS84 BETWEEN " & yMin.ToString.Replace(",", ".") & " AND " & yMax.ToString.Replace(",", ".")
                           ' Uses the same selection as phase 1, but on tblDaten and limited by
                           ' the same no-place-or-base-place condition that the phase 2 UPDATE
                           ' repeats.
                           rsA = DataBase.GetDataset(sqlStmt)
                           SetProgressData("Phase 2/2: Beobachtungen werden berechnet... Bitte warten...", 0, rsA.Tables(0).Rows.Count, 0)
                           System.Windows.Forms.Application.DoEvents()
                   End Select

                   ' A missing or empty result skips straight to the next phase.
                   If rsA Is Nothing Then
                       'Nichts zu tun
                   ElseIf rsA.Tables(0).Rows.Count = 0 Then
                       'Nichts zu tun
                   Else
                       'Punkte durchlaufen
                       For Each rsAR As DataRow In rsA.Tables(0).Rows
                           ' Cancel handling, stepping and footer updates run only when a progress
                           ' display exists; the computation below runs either way.
                           If Progress IsNot Nothing Then
                               If Progress.IsCancelClicked Then
                                   ' Yes returns at once. The rest of this phase and all of a
                                   ' later phase stay unprocessed, and updates already executed
                                   ' are not undone here.
                                   If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                       Return True
                                   Else
                                       ' Clearing the flag keeps the same click from being asked
                                       ' about again on the next row.
                                       Progress.IsCancelClicked = False
                                   End If
                               End If
                               Progress?.PerformStep()
                               ModifiedTotal += 1

                               ' Yields to the message loop after rows 101, 202, 303 and so on,
                               ' keeping the dialog responsive without calling DoEvents on every
                               ' row.
                               If ModifiedTotal > 100 Then
                                   ModifiedTotal = 0
                                   System.Windows.Forms.Application.DoEvents()
                               End If

                               ' Shows the running count as it stood before this row's update:
                               ' hidden at 0, singular text at 1, plural otherwise.
                               Select Case Modified
                                   Case 0 : Progress.IsShowFooterText = False
                                   Case 1 : Progress.FooterText = "1 Element aktualisiert" : Progress.IsShowFooterText = True
                                   Case Else : Progress.FooterText = Modified & " Elemente aktualisiert" : Progress.IsShowFooterText = True
                               End Select
                           End If

                           ' A NULL or zero tolerance is handled as 1, which fits the grouping of
                           ' 0, 1 and NULL in the WHERE clauses below.
                           ID_Toleranz = Standard.Components.clsGlobalFunctions.NZ(rsAR("ID_Toleranz"), 0)
                           If ID_Toleranz = 0 Then ID_Toleranz = 1

                           xWGS84 = Standard.Components.clsGlobalFunctions.DBValueToDouble(rsAR("xWGS84"))
                           yWGS84 = Standard.Components.clsGlobalFunctions.DBValueToDouble(rsAR("yWGS84"))
                           ' The key uses the rounded values in the current culture's number
                           ' format, e.g. 8.5 and 50.25 give "8.5-50.25" in an invariant-style
                           ' culture.
                           PointID = xWGS84 & "-" & yWGS84

                           'LAEA - Raster berechnen

                           If xWGS84 = 0 Or yWGS84 = 0 Then
                               'Kein Punkte vorhanden: Nichts zu tun
                           Else
                               ' Coordinates with either axis exactly 0 were skipped above and
                               ' never reach the cache or an UPDATE.
                               If Cache.ContainsKey(PointID) Then
                                   LAEARasterItem = Cache(PointID)
                               Else
                                   LAEARasterItem = New udtLAEARasterItem
                                   LAEARasterItem.LAEACellCode = 0
                                   LAEARasterItem.LAEARaster = ""
                                   LAEARasterItem.LAEA1CellCode = 0

                                   xBNG = xWGS84 : yBNG = yWGS84
                                   ' The copies xBNG/yBNG are used afterwards as the projected
                                   ' EPSG:3035 (ETRS89 LAEA) point. If projection fails, the row
                                   ' is skipped and nothing is cached, so the same coordinate is
                                   ' tried again when it recurs.
                                   If Not Application.NetObjects.Projection.ProjectPoint(xBNG, yBNG, 4326, 3035) Then Continue For
                                   LAEARasterItems = _App.NetObjects.GISFunctions.GetLAEA10Item(xBNG, yBNG, Standard.GIS.clsCoordinateSystems.Proj4_LAEA)

                                   ' When GetLAEA10Item returns Nothing, the entry keeps code 0
                                   ' and an empty label and is cached that way. Every row at this
                                   ' coordinate is then skipped by the zero-code check below.
                                   If LAEARasterItems IsNot Nothing Then
                                       LAEARasterItem.LAEACellCode = LAEARasterItems.Value
                                       ' The full label is stored in the cache; the per-row cut to
                                       ' the tolerance level happens only after reading it back.
                                       LAEARaster = LAEARasterItems.GetRasterValue(xBNG, yBNG, Standard.GIS.clsCoordinateSystems.Proj4_LAEA, 5, 1)
                                       LAEARasterItem.LAEARaster = LAEARaster

                                       ' Reuses the same projected point for the second lookup;
                                       ' its Value becomes LAEA1CellCode.
                                       LAEARasterItems = _App.NetObjects.GISFunctions.GetLAEA1Item(xBNG, yBNG, Standard.GIS.clsCoordinateSystems.Proj4_LAEA)
                                       LAEARasterItem.LAEA1CellCode = LAEARasterItems.Value
                                   End If

                                   ' Even empty results are cached, so a failed grid lookup is not
                                   ' repeated for the same coordinate.
                                   Cache.Add(PointID, LAEARasterItem)
                               End If

                               ' Working on local copies means the shortening below never alters
                               ' the cached label that other rows at this coordinate read.
                               LAEACellCode = LAEARasterItem.LAEACellCode
                               LAEARaster = LAEARasterItem.LAEARaster
                               LAEA1CellCode = LAEARasterItem.LAEA1CellCode

                               ' The label keeps a prefix by tolerance: 5 characters for 1, 4 for
                               ' 2, 3 for 3, 2 for 4 and 5, 1 for 6 and 7, and none for 8 and 9.
                               ' For example, "ABCDE" at tolerance 3 becomes "ABC". Any other
                               ' tolerance value keeps the full label.
                               If LAEARaster.Trim <> "" Then
                                   'Je nach Toleranz auf 1, 2 oder 4 KM Raste reduzieren...
                                   Select Case ID_Toleranz
                                       Case 8, 9
                                           LAEARaster = ""
                                       Case 6, 7
                                           LAEARaster = LAEARaster.Substring(0, 1)
                                       Case 5
                                           LAEARaster = LAEARaster.Substring(0, 2)
                                       Case 4
                                           LAEARaster = LAEARaster.Substring(0, 2)
                                       Case 3
                                           LAEARaster = LAEARaster.Substring(0, 3)
                                       Case 2
                                           LAEARaster = LAEARaster.Substring(0, 4)
                                       Case 1
                                           LAEARaster = LAEARaster.Substring(0, 5)
                                   End Select
                               End If
                               'Nochmal zur Sicherheit...
                               If LAEARaster.Trim.ToUpper = "NULL" Then LAEARaster = ""
                               ' Normalises a literal "NULL" or blank label to empty. A zero
                               ' LAEACellCode clears the label as well.
                               If LAEARaster.Trim = "" Then LAEARaster = ""
                               If LAEACellCode = 0 Then LAEARaster = ""
                               ' This second pass cuts an already cut prefix to the same length,
                               ' so it gives the same result, e.g. "ABC" at tolerance 3 stays
                               ' "ABC".
                               If LAEARaster.Trim <> "" Then
                                   'Bei Verwendung eines Cache enstehen hier zusätzliche Verkürzung
                                   'da der Cache die nicht verkürzten Rasterbezeichnung enthält.
                                   'Level prüfen/verkürzen...
                                   Select Case ID_Toleranz
                                       Case 8, 9
                                           LAEARaster = ""
                                       Case 6, 7
                                           LAEARaster = LAEARaster.Substring(0, 1)
                                       Case 5
                                           LAEARaster = LAEARaster.Substring(0, 2)
                                       Case 4
                                           LAEARaster = LAEARaster.Substring(0, 2)
                                       Case 3
                                           LAEARaster = LAEARaster.Substring(0, 3)
                                       Case 2
                                           LAEARaster = LAEARaster.Substring(0, 4)
                                       Case 1
                                           LAEARaster = LAEARaster.Substring(0, 5)
                                   End Select
                               End If
                               If LAEARaster.Trim.ToUpper = "NULL" Then LAEARaster = ""
                               If LAEARaster.Trim = "" Then LAEARaster = ""
                               If LAEACellCode = 0 Then LAEARaster = ""

                               ' A zero code means no grid cell was found for this coordinate, so
                               ' no row is changed.
                               If LAEACellCode = 0 Then
                                   Continue For 'Nichts zu tun...
                               Else
                                   Select Case i
                                       Case 1
                                           'Orte...
                                           sbSQL.Clear()

                                           'Betroffene Orte ermitteln, die einem Ort zugeordnet wurden...
                                           sbSQL.Append("SELECT GUID_Ort AS GUID_Ort " &
                                                        "FROM tblGeometrie ")
                                           ' The WHERE clause covers every row of the same
                                           ' tolerance group at this coordinate, not just one
                                           ' record, so duplicate places are handled together.
                                           If ID_Toleranz = 1 Then
                                               'Toleranzen 0 und 1 zusammenfassen. Beim Ändern der Toleranz kann die 0 noch übrig bleiben,
                                               'wird aber nicht von einem Benutzer so zugeordnet und wird deswegen ignoriert.
                                               sbSQL.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                                           Else
                                               sbSQL.Append("WHERE ID_Toleranz=" & ID_Toleranz & " ")
                                           End If
                                           'Das Problem mit den geschätzten Werten wird hier "umgangen"...
                                           '-------------------------------------------------------------------
                                           If xWGS84 >= 0 Then
                                               ' Matches within ±0.0000001 degrees of the rounded
                                               ' value, e.g. 8.123457 matches 8.1234569 through
                                               ' 8.1234571. The negative branch builds the same
                                               ' interval, only with the two conditions swapped.
                                               sbSQL.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " ")
                                           Else
                                               sbSQL.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " ")
                                           End If
                                           If yWGS84 >= 0 Then
                                               sbSQL.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " ")
                                           Else
                                               sbSQL.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " ")
                                           End If
                                           ' A row qualifies only if one of the three stored
                                           ' values is NULL or differs from the computed one; with
                                           ' an empty label, any non-NULL stored label qualifies
                                           ' instead. Rows that already match are left alone.
                                           sbSQL.Append("AND (LAEACellCode <> " & LAEACellCode & " OR LAEACellCode IS NULL")
                                           sbSQL.Append(" OR LAEA1CellCode <> " & LAEA1CellCode & " OR LAEA1CellCode IS NULL")
                                           If LAEARaster.Trim <> "" Then
                                               ' Quotes in the label are doubled to keep the SQL
                                               ' literal intact.
                                               sbSQL.Append(" OR LAEARaster <> '" & LAEARaster.Replace("'", "''") & "' OR LAEARaster IS NULL")
                                           Else
                                               sbSQL.Append(" OR NOT LAEARaster IS NULL")
                                           End If
                                           sbSQL.Append(") ")
                                           ' Leaves out places with a lock entry (ID_Entity 2,
                                           ' ID_Locktype above 0). It keeps only places referenced
                                           ' by a tblDaten row with Flag_Basisort 0; these are the
                                           ' places whose dependent data is refreshed afterwards.
                                           sbSQL.Append("AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) " &
                                                        "AND GUID_Ort IN (SELECT GUID_Ort FROM tblDaten WHERE Flag_Basisort=0 AND NOT GUID_Ort IS NULL)")

                                           'Betroffene Orte ermitteln...
                                           GUIDs.Clear()
                                           ' This SELECT must run before the UPDATE, because after
                                           ' the update the change filter no longer matches these
                                           ' rows and GUIDs would come back empty.
                                           rsA = DataBase.GetDataset(sbSQL.ToString)
                                           ' Reassigning rsA above does not disturb the outer For
                                           ' Each, which keeps enumerating the rows collection it
                                           ' started with.
                                           For Each rsAR2 As DataRow In rsA.Tables(0).Rows
                                               ' A NULL GUID_Ort becomes an empty string before
                                               ' FormatGUID_Std normalises the value.
                                               GUIDs.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(rsAR2("GUID_Ort"), "").ToString))
                                           Next

                                           'Orte aktualisieren, die noch nicht gesperrt sind...
                                           sbSQL.Clear()
                                           ' Repeats the tolerance, coordinate, change and lock
                                           ' filters of the SELECT but not its tblDaten reference
                                           ' condition, so it can change more rows than GUIDs
                                           ' lists. Date_Changed is set to the current time,
                                           ' formatted for the connection.
                                           sbSQL.Append("UPDATE tblGeometrie " &
                                                        "SET LAEACellCode=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEACellCode) & ", " &
                                                        "LAEARaster=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEARaster, True) & ", " &
                                                        "LAEA1CellCode=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEA1CellCode) & ", " &
                                                        "Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " ")
                                           If ID_Toleranz = 1 Then
                                               'Toleranzen 0 und 1 zusammenfassen. Beim Ändern der Toleranz kann die 0 noch übrig bleiben,
                                               'wird aber nicht von einem Benutzer so zugeordnet und wird deswegen ignoriert.
                                               sbSQL.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                                           Else
                                               sbSQL.Append("WHERE ID_Toleranz=" & ID_Toleranz & " ")
                                           End If
                                           'Das Problem mit den geschätzten Werten wird hier "umgangen"...
                                           '-------------------------------------------------------------------
                                           If xWGS84 >= 0 Then
                                               sbSQL.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " ")
                                           Else
                                               sbSQL.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " ")
                                           End If
                                           If yWGS84 >= 0 Then
                                               sbSQL.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " ")
                                           Else
                                               sbSQL.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " ")
                                           End If
                                           sbSQL.Append("AND (LAEACellCode <> " & LAEACellCode & " OR LAEACellCode IS NULL")
                                           sbSQL.Append(" OR LAEA1CellCode <> " & LAEA1CellCode & " OR LAEA1CellCode IS NULL")
                                           If LAEARaster.Trim <> "" Then
                                               sbSQL.Append(" OR LAEARaster <> '" & LAEARaster.Replace("'", "''") & "' OR LAEARaster IS NULL")
                                           Else
                                               sbSQL.Append(" OR NOT LAEARaster IS NULL")
                                           End If
                                           sbSQL.Append(") ")
                                           sbSQL.Append("AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) ")

                                           ' The Execute return is treated as the affected row
                                           ' count and added to the running total.
                                           Modified += DataBase.Execute(sbSQL.ToString)

                                           'Zugehörige Basisdaten nachführen...
                                           For Each GUID As String In GUIDs
                                               ' Called only after the UPDATE has run, once for
                                               ' each place GUID collected before it.
                                               Application.NetObjects.Functions.UpdateOrtsdaten(DataBase, Application.NetObjects.Access, Application.NetObjects.Query, GUID)
                                           Next

                                       Case 2
                                           '1:1 Beobachtungen selbst ohne Bezug zum Ort beschreiben ...
                                           '------------------------------------------------------------------
                                           sbSQL.Clear()
                                           ' Phase 2 writes the values directly onto matching
                                           ' observations, using the same tolerance, coordinate
                                           ' and change filters as phase 1.
                                           sbSQL.Append("UPDATE tblDaten " &
                                                        "SET LAEACellCode=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEACellCode) & ", " &
                                                        "LAEARaster=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEARaster, True) & ", " &
                                                        "LAEA1CellCode=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEA1CellCode) & ", " &
                                                        "Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " ")
                                           If ID_Toleranz = 1 Then
                                               'Toleranzen 0 und 1 zusammenfassen. Beim Ändern der Toleranz kann die 0 noch übrig bleiben,
                                               'wird aber nicht von einem Benutzer so zugeordnet und wird deswegen ignoriert.
                                               sbSQL.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                                           Else
                                               sbSQL.Append("WHERE ID_Toleranz=" & ID_Toleranz & " ")
                                           End If
                                           'Das Problem mit den geschätzten Werten wird hier "umgangen"...
                                           '-------------------------------------------------------------------
                                           If xWGS84 >= 0 Then
                                               sbSQL.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " ")
                                           Else
                                               sbSQL.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " ")
                                           End If
                                           If yWGS84 >= 0 Then
                                               sbSQL.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " ")
                                           Else
                                               sbSQL.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " ")
                                           End If
                                           sbSQL.Append("AND (LAEACellCode <> " & LAEACellCode & " OR LAEACellCode IS NULL")
                                           sbSQL.Append(" OR LAEA1CellCode <> " & LAEA1CellCode & " OR LAEA1CellCode IS NULL")
                                           If LAEARaster.Trim <> "" Then
                                               sbSQL.Append(" OR LAEARaster <> '" & LAEARaster.Replace("'", "''") & "' OR LAEARaster IS NULL")
                                           Else
                                               sbSQL.Append(" OR NOT LAEARaster IS NULL")
                                           End If
                                           sbSQL.Append(") ")
                                           ' Leaves out observations with a lock entry for
                                           ' ID_Entity 1. It also repeats the phase 2 selection,
                                           ' so observations tied to a normal place are never
                                           ' written here.
                                           sbSQL.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) " &
                                                        "AND (GUID_Ort IS NULL OR Flag_Basisort=1)")

                                           Modified += DataBase.Execute(sbSQL.ToString)

                                   End Select
                               End If
                           End If
                       Next
                   End If
               Next

               ' Reached only after both phases have gone through all their rows.
               Return True

           Catch ex As Exception
               ' Any failure, including a database error in mid-phase, is rethrown with a German
               ' message and the original as inner exception; earlier updates are not undone here.
               Throw New Exception("Die Datenpflege zum Prüfen der LAEA-Raster war nicht erfolgreich.", ex)
           Finally
               ' Finally runs on every exit, including cancel and errors. It switches cancelling
               ' off again and logs completion with the count of both phases.
               If Progress IsNot Nothing Then Progress.AllowCancel = False
               ' The count text is appended only when rows changed, e.g. "Fertiggestellt: 12
               ' Elemente aktualisiert"; otherwise the plain completion text is logged.
               If Modified > 0 Then
                   RaiseEvent LogAction("DoWork_CheckLAEARaster: Fertiggestellt: " & Modified & " Elemente aktualisiert")
               Else
                   RaiseEvent LogAction("DoWork_CheckLAEARaster: Fertiggestellt")
               End If

           End Try
       End Function

End Class

' Recomputes the MTB, MTBQ and Raster values stored for coordinates inside a user-chosen WGS84
' extent and writes them back wherever they differ. DoWork_CheckMTBRaster asks for the extent,
' clamps it to fixed bounds and then runs two phases: first over the distinct coordinates of
' tblGeometrie, then over the distinct coordinates of tblDaten rows that have no GUID_Ort or have
' Flag_Basisort=1. For each coordinate it looks up the TK25 item and raster string through the GIS
' functions and caches the result per coordinate across both phases. It then shortens the raster
' to the row's tolerance and issues an UPDATE that skips locked rows. Phase 1 also refreshes place
' master data through UpdateOrtsdaten for the affected places, and the running count of changed
' rows is logged when the work ends.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components

Partial Public Class clsDataMaintenance

#Region "Properties"

#End Region

#Region "Work"

    ''' <summary>
    ''' Returns True when the work completes, when the extent dialog is dismissed and when a cancel
    ''' is confirmed. Any exception is wrapped in a new exception with a German message. The Finally
    ''' block still switches cancelling off and writes the closing log entry.
    ''' </summary>
    Private Function DoWork_CheckMTBRaster() As Boolean
        ' Sums the row counts returned by DataBase.Execute over both phases; this is the figure
        ' shown in the progress footer and in the final log.
        Dim lngCount As Integer = 0
        ' Counts rows since the last DoEvents call, so the message loop is pumped about every 101
        ' rows instead of on every row.
        Dim lngAdvance As Integer = 0
        Dim rsData As System.Data.DataSet = Nothing
        Dim sbSQL As String = ""
        Dim sbWork As New StringBuilder
        ' Holds the formatted GUID_Ort values that phase 1 selects for one coordinate just before
        ' updating it; it is cleared for each coordinate.
        Dim strXY As New List(Of String)
        Dim lngID_Toleranz As Integer = 0
        Dim dblX As Double = 0
        Dim dblY As Double = 0
        Dim strXYKey As String = ""
        ' Cache from coordinate key to raster lookup result. It lives across both phases, so a
        ' coordinate already seen in tblGeometrie is not looked up again for tblDaten. Coordinates
        ' without a TK25 item are cached too, with zero values.
        Dim lngXY_MTB As New Dictionary(Of String, udtRasterItem)
        Dim udtRasterItem As udtRasterItem
        Dim rsitem As clsRasterItem
        Dim lngMTB As Integer = 0
        Dim lngMTBQ As Integer = 0
        Dim strRaster As String = ""
        Dim frmBox As frmGetExtent
        Dim dblXMinWGS84 As Double = 0
        Dim dblYMinWGS84 As Double = 0
        Dim dblXMaxWGS84 As Double = 0
        Dim dblYMaxWGS84 As Double = 0

        Try
            ' Abbruch?
            If Me.CancelRequested = True Then Return True

            ' Ausschnitt anfragen
            frmBox = New frmGetExtent(Application)
            ' Dismissing the extent dialog ends the work without any database change, still
            ' returning True.
            If frmBox.ShowDialog <> Windows.Forms.DialogResult.OK Then Return True

            dblXMinWGS84 = frmBox.xMinWGS84
            dblYMinWGS84 = frmBox.yMinWGS84
            dblXMaxWGS84 = frmBox.xMaxWGS84
            dblYMaxWGS84 = frmBox.yMaxWGS84

            ' Clamps the extent to fixed bounds, and a zero maximum counts as unset. Example: an
            ' extent of 0,0,0,0 becomes x 5.8333334 to 16 and y 45 to 55.1, while an xMin of 7
            ' stays 7.
            If dblXMinWGS84 < 5.8333334 Then dblXMinWGS84 = 5.8333334
            If dblXMaxWGS84 > 16 Or dblXMaxWGS84 = 0 Then dblXMaxWGS84 = 16
            If dblYMinWGS84 < 45 Then dblYMinWGS84 = 45
            If dblYMaxWGS84 > 55.1 Or dblYMaxWGS84 = 0 Then dblYMaxWGS84 = 55.1

            ' Cancelling is enabled only for the duration of the run; the Finally block turns it
            ' off again.
            If Not Me.Progress Is Nothing Then
                Me.Progress.AllowCancel = True
            End If
            RaiseEvent LogAction("DoWork_CheckMTBRaster: Start")

            ' Both phases share the per-row logic below; only the source query and the table
            ' updated, chosen by lngPhase, differ.
            For lngPhase As Integer = 1 To 2

                ' The count starts at the first phase and runs on through both, so the footer and
                ' the final log show the total of both phases.
                If lngPhase = 1 Then lngCount = 0
                Select Case lngPhase
                    Case 1
                        ' ToString follows the current culture, so Replace turns a decimal comma
                        ' into the point SQL needs, e.g. 5,8333334 becomes 5.8333334. ROUND to six
                        ' places with DISTINCT makes each rounded coordinate and tolerance pair
                        ' come back once, so it is processed once per phase.
                        sbSQL =
                            "SELECT DISTINCT ROUND(xWGS84,6) AS xWGS84, ROUND(yWGS84,6) AS yWGS84, ID_Toleranz AS ID_Toleranz " &
                            "FROM tblGeometrie " &
                            "WHERE xWGS84 BETWEEN " & dblXMinWGS84.ToString.Replace(",", ".") & " AND " & dblXMaxWGS84.ToString.Replace(",", ".") & " " &
                            "AND yWGS84 BETWEEN " & dblYMinWGS84.ToString.Replace(",", ".") & " AND " & dblYMaxWGS84.ToString.Replace(",", ".")

                        rsData = DataBase.GetDataset(sbSQL)
                        ' The progress maximum is the row count, so one PerformStep per row fills
                        ' the bar for this phase.
                        SetProgressData("Phase 1/2: Orte und Gebiete werden geprüft... Bitte warten...", 0, rsData.Tables(0).Rows.Count, 0)
                        System.Windows.Forms.Application.DoEvents()
                    Case 2
                        ' Phase 2 reads only observations without a place or flagged with
                        ' Flag_Basisort=1, and the phase 2 UPDATE repeats this condition.
                        sbSQL =
                            "SELECT DISTINCT ROUND(xWGS84,6) AS xWGS84, ROUND(yWGS84,6) AS yWGS84, ID_Toleranz AS ID_Toleranz " &
                            "FROM tblDaten " &
                            "WHERE (GUID_Ort IS NULL OR Flag_Basisort=1) " &
                            "AND xWGS84 BETWEEN " & dblXMinWGS84.ToString.Replace(",", ".") & " AND " & dblXMaxWGS84.ToString.Replace(",", ".") & " " &
                            "AND yWGS84 BETWEEN " & dblYMinWGS84.ToString.Replace(",", ".") & " AND " & dblYMaxWGS84.ToString.Replace(",", ".")

                        rsData = DataBase.GetDataset(sbSQL)
                        SetProgressData("Phase 2/2: Beobachtungen werden berechnet... Bitte warten...", 0, rsData.Tables(0).Rows.Count, 0)
                        System.Windows.Forms.Application.DoEvents()
                End Select

                If rsData Is Nothing Then
                ElseIf rsData.Tables(0).Rows.Count = 0 Then
                Else
                    ' For Each evaluates rsData.Tables(0).Rows once, so reassigning rsData to the
                    ' GUID query result in phase 1 does not change the rows iterated here.
                    For Each rsRow As System.Data.DataRow In rsData.Tables(0).Rows

                        ' Abbruch?
                        If Not Me.Progress Is Nothing Then
                            ' A cancel click asks for confirmation. Yes returns True and keeps
                            ' every update already executed; No clears the flag and the run
                            ' continues.
                            If Me.Progress.IsCancelClicked = True Then
                                If System.Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?",
                                       _App.Version.AppTitle,
                                       System.Windows.Forms.MessageBoxButtons.YesNo,
                                       System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    Return True
                                Else
                                    Me.Progress.IsCancelClicked = False
                                End If
                            End If

                            Me.Progress?.PerformStep()
                            lngAdvance = lngAdvance + 1
                            ' When lngAdvance reaches 101 it is reset and DoEvents runs, keeping
                            ' the progress window responsive during long phases.
                            If lngAdvance > 100 Then
                                lngAdvance = 0
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            ' The footer shows the count from before this row's update, in
                            ' singular or plural form, and stays hidden while the count is zero.
                            Select Case lngCount
                                Case 0
                                    Progress.IsShowFooterText = False
                                Case 1
                                    Progress.FooterText = "1 Element aktualisiert"
                                    Progress.IsShowFooterText = True
                                Case Else
                                    Progress.FooterText = lngCount & " Elemente aktualisiert"
                                    Progress.IsShowFooterText = True
                            End Select
                        End If

                        ' ToleranzID NZ
                        lngID_Toleranz = Standard.Components.clsGlobalFunctions.NZ(rsRow("ID_Toleranz"), 0)

                        ' A NULL tolerance (turned into 0 by NZ) and a zero tolerance are both
                        ' handled as 1. This matches the WHERE clauses, which for 1 also match
                        ' ID_Toleranz 0 and NULL.
                        If lngID_Toleranz = 0 Then lngID_Toleranz = 1

                        ' XY-Koordinaten
                        dblX = Standard.Components.clsGlobalFunctions.DBValueToDouble(rsRow("xWGS84"))
                        dblY = Standard.Components.clsGlobalFunctions.DBValueToDouble(rsRow("yWGS84"))

                        ' A zero in either coordinate skips the row entirely, with no lookup and
                        ' no update.
                        If dblX = 0 Or dblY = 0 Then
                        Else

                            ' Schritt 1: MTB-Wert vom Raster holen
                            strXYKey = dblX & "-" & dblY
                            ' The key joins the culture-formatted coordinates, so equal rounded
                            ' coordinates from either phase share one cache entry.
                            If lngXY_MTB.ContainsKey(strXYKey) = True Then
                                udtRasterItem = lngXY_MTB.Item(strXYKey)
                            Else
                                ' The TK25 item is looked up with the WGS84 projection. When none
                                ' is found, a zero entry is cached so that later rows with the
                                ' same key skip the lookup.
                                rsitem = _App.NetObjects.GISFunctions.GetTK25Item(dblX, dblY, clsCoordinateSystems.Proj4_WGS84)
                                If Not rsitem Is Nothing Then
                                    strRaster = rsitem.GetRasterValue(dblX, dblY, clsCoordinateSystems.Proj4_WGS84, 5, 1)
                                    udtRasterItem = Nothing
                                    udtRasterItem.MTB = rsitem.Value
                                    udtRasterItem.Raster = strRaster
                                    ' MTBQ is taken from the first character of the raster string,
                                    ' e.g. a raster of "21534" yields "2".
                                    udtRasterItem.MTBQ = strRaster.Substring(0, 1)
                                    lngXY_MTB.Add(strXYKey, udtRasterItem)
                                Else
                                    udtRasterItem = Nothing
                                    udtRasterItem.MTB = 0
                                    udtRasterItem.Raster = ""
                                    udtRasterItem.MTBQ = 0
                                    lngXY_MTB.Add(strXYKey, udtRasterItem)
                                End If
                            End If

                            ' These are local copies, so shortening strRaster below never changes
                            ' the cached entry used by later rows with the same key.
                            lngMTB = udtRasterItem.MTB
                            lngMTBQ = udtRasterItem.MTBQ
                            strRaster = udtRasterItem.Raster

                            ' Schritt 2: Prüfen, ob das Rasterfeld mit der Toleranz übereinstimmt
                            If strRaster.Trim <> "" Then
                                ' Shortens the raster to the tolerance. Example with "21534":
                                ' tolerance 1 keeps "21534", 2 keeps "2153", 3 keeps "215", 4 and
                                ' 5 keep "21", and 6 and 7 keep "2". Tolerance 8 or 9 clears both
                                ' the raster and MTBQ. Any other tolerance keeps the full string.
                                Select Case lngID_Toleranz
                                    Case 8, 9
                                        strRaster = ""
                                        lngMTBQ = 0
                                    Case 6, 7
                                        strRaster = strRaster.Substring(0, 1)
                                    Case 5
                                        strRaster = strRaster.Substring(0, 2)
                                    Case 4
                                        strRaster = strRaster.Substring(0, 2)
                                    Case 3
                                        strRaster = strRaster.Substring(0, 3)
                                    Case 2
                                        strRaster = strRaster.Substring(0, 4)
                                    Case 1
                                        strRaster = strRaster.Substring(0, 5)
                                End Select
                            End If

                            ' Schritt 3: MTBQ von 0 auf NULL setzen
                            If strRaster.Trim.ToUpper = "NULL" Then strRaster = ""
                            ' "NULL" and "0" count as no raster, so the WHERE clauses below take
                            ' the empty-raster branch.
                            If strRaster.Trim = "0" Then strRaster = ""

                            ' Without an MTB, which happens when no TK25 item was found, the
                            ' coordinate is not updated in either phase.
                            If lngMTB = 0 Then GoTo ToNext

                            ' Dann Werte aktualisieren (GUID abholen)
                            Select Case lngPhase
                                ' Phase 1 first selects the GUIDs of the geometry rows that will
                                ' change. This must run before the UPDATE, because afterwards
                                ' those rows no longer differ and would not match the same filter.
                                Case 1
                                    sbWork.Clear()
                                    sbWork.Append("SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie ")
                                    ' Tolerance 1 also matches rows stored with ID_Toleranz 0 or
                                    ' NULL, mirroring the treatment of the tolerance above.
                                    If lngID_Toleranz = 1 Then
                                        sbWork.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                                    Else
                                        sbWork.Append("WHERE ID_Toleranz=" & lngID_Toleranz & " ")
                                    End If
                                    ' Matches stored coordinates within 0.0000001 of the rounded
                                    ' value, absorbing floating point differences. Both branches
                                    ' of the sign test produce the same range and differ only in
                                    ' the order of the two conditions.
                                    If dblX >= 0 Then
                                        sbWork.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    Else
                                        sbWork.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    End If
                                    If dblY >= 0 Then
                                        sbWork.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    Else
                                        sbWork.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    End If
                                    ' A row qualifies only if MTB, MTBQ or Raster differs from the
                                    ' target or is NULL, so rows that already hold the right
                                    ' values are neither touched nor counted. When the target MTBQ
                                    ' is 0, any row that has an MTBQ value qualifies. When the
                                    ' target raster is empty, any row that has a Raster value
                                    ' qualifies.
                                    sbWork.Append("AND (MTB <> " & lngMTB & " OR MTB IS NULL")
                                    If lngMTBQ > 0 Then
                                        sbWork.Append(" OR MTBQ <> " & lngMTBQ & " OR MTBQ IS NULL")
                                    Else
                                        sbWork.Append(" OR NOT MTBQ IS NULL")
                                    End If
                                    If strRaster.Trim <> "" Then
                                        sbWork.Append(" OR Raster <> '" & strRaster.Replace("'", "''") & "' OR Raster IS NULL")
                                    Else
                                        sbWork.Append(" OR NOT Raster IS NULL")
                                    End If
                                    sbWork.Append(") ")
                                    ' Places with an active lock (ID_Entity=2, ID_Locktype>0) are
                                    ' excluded. Only places referenced by tblDaten rows with
                                    ' Flag_Basisort=0 and a GUID_Ort enter the GUID list.
                                    sbWork.Append("AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND GUID_Ort IN (SELECT GUID_Ort FROM tblDaten WHERE Flag_Basisort=0 AND NOT GUID_Ort IS NULL)")
                                    strXY.Clear()
                                    rsData = DataBase.GetDataset(sbWork.ToString)
                                    ' GUID_Ort zu aktualisierenden Orten hinzufügen
                                    For Each rsGuidRow As System.Data.DataRow In rsData.Tables(0).Rows
                                        ' Each GUID is normalised by FormatGUID_Std before
                                        ' UpdateOrtsdaten receives it, and a NULL GUID_Ort becomes
                                        ' an empty string first.
                                        strXY.Add(
                                            Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(rsGuidRow("GUID_Ort"), "").ToString)
                                        )
                                    Next
                                    sbWork.Clear()
                                    ' The UPDATE also sets Date_Changed to now and repeats the
                                    ' SELECT's filter except for the tblDaten restriction. Because
                                    ' of that, it can change geometry rows whose places are not in
                                    ' the GUID list.
                                    sbWork.Append("UPDATE tblGeometrie SET " &
                                            "MTB=" & Standard.Components.clsGlobalFunctions.FormatValue(lngMTB, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", " &
                                            "MTBQ=" & Standard.Components.clsGlobalFunctions.FormatValue(lngMTBQ, False, True, "0", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", " &
                                            "Raster=" & Standard.Components.clsGlobalFunctions.FormatValue(strRaster, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", " &
                                            "Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " "
                                            )
                                    If lngID_Toleranz = 1 Then
                                        sbWork.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                                    Else
                                        sbWork.Append("WHERE ID_Toleranz=" & lngID_Toleranz & " ")
                                    End If
                                    If dblX >= 0 Then
                                        sbWork.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    Else
                                        sbWork.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    End If
                                    If dblY >= 0 Then
                                        sbWork.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    Else
                                        sbWork.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    End If
                                    sbWork.Append("AND (MTB <> " & lngMTB & " OR MTB IS NULL")
                                    If lngMTBQ > 0 Then
                                        sbWork.Append(" OR MTBQ <> " & lngMTBQ & " OR MTBQ IS NULL")
                                    Else
                                        sbWork.Append(" OR NOT MTBQ IS NULL")
                                    End If
                                    If strRaster.Trim <> "" Then
                                        sbWork.Append(" OR Raster <> '" & strRaster.Replace("'", "''") & "' OR Raster IS NULL")
                                    Else
                                        sbWork.Append(" OR NOT Raster IS NULL")
                                    End If
                                    sbWork.Append(") ")
                                    sbWork.Append("AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) ")
                                    ' Execute's return value, the number of changed rows, is added
                                    ' to the running count.
                                    lngCount = lngCount + DataBase.Execute(sbWork.ToString)
                                    ' Stammdaten aktualisieren
                                    For Each strXYItem As String In strXY
                                        Application.NetObjects.Functions.UpdateOrtsdaten(DataBase, Application.NetObjects.Access, Application.NetObjects.Query, strXYItem)
                                    Next

                                Case 2
                                    sbWork.Clear()
                                    ' Phase 2 writes straight to tblDaten and collects no GUIDs;
                                    ' the filter is built exactly as in phase 1.
                                    sbWork.Append("UPDATE tblDaten SET " &
                                            "MTB=" & Standard.Components.clsGlobalFunctions.FormatValue(lngMTB, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", " &
                                            "MTBQ=" & Standard.Components.clsGlobalFunctions.FormatValue(lngMTBQ, False, True, "0", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", " &
                                            "Raster=" & Standard.Components.clsGlobalFunctions.FormatValue(strRaster, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & ", " &
                                            "Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " "
                                            )
                                    If lngID_Toleranz = 1 Then
                                        sbWork.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                                    Else
                                        sbWork.Append("WHERE ID_Toleranz=" & lngID_Toleranz & " ")
                                    End If
                                    If dblX >= 0 Then
                                        sbWork.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    Else
                                        sbWork.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblX - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    End If
                                    If dblY >= 0 Then
                                        sbWork.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    Else
                                        sbWork.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY + 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(dblY - 0.0000001, False, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False) & " ")
                                    End If
                                    sbWork.Append("AND (MTB <> " & lngMTB & " OR MTB IS NULL")
                                    If lngMTBQ > 0 Then
                                        sbWork.Append(" OR MTBQ <> " & lngMTBQ & " OR MTBQ IS NULL")
                                    Else
                                        sbWork.Append(" OR NOT MTBQ IS NULL")
                                    End If
                                    If strRaster.Trim <> "" Then
                                        sbWork.Append(" OR Raster <> '" & strRaster.Replace("'", "''") & "' OR Raster IS NULL")
                                    Else
                                        sbWork.Append(" OR NOT Raster IS NULL")
                                    End If
                                    sbWork.Append(") ")
                                    ' Locked observations (ID_Entity=1, ID_Locktype>0) are
                                    ' skipped. The phase 2 row condition is repeated so only the
                                    ' kind of row read in phase 2 is updated.
                                    sbWork.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND (GUID_Ort IS NULL OR Flag_Basisort=1)")
                                    lngCount = lngCount + DataBase.Execute(sbWork.ToString)

                            End Select

                        End If

' Jump target for coordinates without an MTB; control continues with the next source row.
ToNext:

                    Next
                End If

            Next

            Return True

        Catch ex As Exception
            ' The original exception is kept as the inner exception, so the caller sees both the
            ' German message and the cause.
            Throw New Exception("Die Datenpflege zum Prüfen der MTB-Raster war nicht erfolgreich.", ex)
        Finally
            If Not Me.Progress Is Nothing Then
                Me.Progress.AllowCancel = False
            End If

            ' The closing log runs after completion, a confirmed cancel or an error. It includes
            ' the count only when at least one row changed.
            If lngCount > 0 Then
                RaiseEvent LogAction("DoWork_CheckMTBRaster: Fertiggestellt: " & lngCount & " Elemente aktualisiert")
            Else
                RaiseEvent LogAction("DoWork_CheckMTBRaster: Fertiggestellt")
            End If

        End Try

    End Function

    ''' <summary>
    ''' Delegates to Referenz.UpdateLocalRefXFile with True and returns its result unchanged.
    ''' </summary>
    Private Function DoWork_UpdateLocalRefXFile() As Boolean
        Return Application.NetObjects.Referenz.UpdateLocalRefXFile(True)
    End Function

#End Region

End Class

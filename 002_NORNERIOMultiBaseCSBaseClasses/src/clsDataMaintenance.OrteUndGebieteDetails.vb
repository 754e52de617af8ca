' Cleans up tblGeometrieDetails using the connection and transaction held by Me.DataBase. It first
' removes detail rows with no GUID_Ort, rows whose place is missing from tblGeometrie, and empty
' rows with ID_Referenz 0. It then reduces each place that has several details for the same
' ID_Zusatzinfo to a single row. Entries whose data type is not 8 keep one row whose Wert joins
' the distinct values with commas, and entries of data type 8 just keep one row. From the third
' step on, places locked in tblLockStatus are skipped, and each merged place gets its change date
' in tblGeometrie updated.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Partial Public Class clsDataMaintenance

#Region "Attributes"

#End Region

#Region "Properties"
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Returns True when every step finishes and False when one of the three bulk deletes reports
    ''' -1, in which case the later steps are skipped. Any other error is rethrown wrapped. Query
    ''' results are kept in the shared fields _DataSet and _DataSetDetail, which are handed to
    ''' CloseDataset at the end.
    ''' </summary>
    Private Function DoWork_OrteUndGebiete_Details() As Boolean
        Try
            RaiseEvent LogAction("DoWork_OrteUndGebiete_Details: Start")


            ' Counting first means the progress text and the delete only run when there is
            ' something to remove. NULL GUID_Ort rows need their own pass because the NOT IN test
            ' in the next step evaluates to unknown for NULL and never matches them.
            If (_App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblGeometrieDetails", "GUID_Ort IS NULL", Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)) > 0 Then
                SetProgressData("Leere Geometriedetails entfernen... Bitte warten...", 0, 1, 0)
                ' DoEvents lets the window repaint the new progress text before the delete blocks
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()
                ' DeleteRows returning -1 is treated as failure: the method returns False at once
                ' and skips all later steps, while Finally still calls CloseDataset.
                If _App.NetObjects.Access.DeleteRows(Me.DataBase.OLEDBConnection, "tblGeometrieDetails", "GUID_Ort IS NULL", 1000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, False, True, False) = -1 Then
                    Return False
                End If

            End If
            ' Removes orphaned details whose GUID_Ort has no matching row in tblGeometrie.
            If (_App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblGeometrieDetails", "NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)) > 0 Then
                SetProgressData("Leere Geometriedetails entfernen... Bitte warten...", 0, 1, 0)
                System.Windows.Forms.Application.DoEvents()
                If _App.NetObjects.Access.DeleteRows(Me.DataBase.OLEDBConnection, "tblGeometrieDetails", "NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", 1000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, False, True, False) = -1 Then
                    Return False
                End If

            End If
            ' Removes details whose Wert is NULL or empty and whose ID_Referenz is 0. It leaves
            ' out places whose GUID appears in tblLockStatus with ID_Entity 2 and ID_Locktype
            ' above 0, and both duplicate searches below repeat this lock filter.
            If (_App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblGeometrieDetails", "(Wert IS NULL OR Wert LIKE '') AND ID_Referenz=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)) > 0 Then
                SetProgressData("Leere Geometriedetails entfernen... Bitte warten...", 0, 1, 0)
                System.Windows.Forms.Application.DoEvents()
                If _App.NetObjects.Access.DeleteRows(Me.DataBase.OLEDBConnection, "tblGeometrieDetails", "(Wert IS NULL OR Wert LIKE '') AND ID_Referenz=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, False, True, False) = -1 Then
                    Return False
                End If

            End If

            ' Each variant lists one row per GUID_Ort and ID_Zusatzinfo pair that occurs more than
            ' once. It is limited to unlocked places, ID_Zusatzinfo above 0, and entries whose
            ' tblGeometrieZusatzinfo row has an ID_Datentyp other than 8. Details without a
            ' matching tblGeometrieZusatzinfo row drop out through the inner join. Because the
            ' grouping uses both keys, MIN simply returns each group's own key values.
            Dim strSQL As String
            ' The branches differ only in the text type GUID_Ort is cast to before MIN, so the
            ' value comes back as a string for the loop to format. Case Else applies MIN to the
            ' column unchanged.
            Select Case Me.DataBase.DBMS
                Case eDBMS.eOracle
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(CAST(tblGeometrieDetails.GUID_Ort AS VARCHAR(36))) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp <> 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
                Case eDBMS.ePostGreSQL
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(CAST(tblGeometrieDetails.GUID_Ort AS CHARACTER VARYING(36))) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp <> 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
                Case eDBMS.eSQLServer
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(CAST(tblGeometrieDetails.GUID_Ort AS NVARCHAR(36))) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp <> 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
                Case eDBMS.SQLAnywhere
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(CAST(tblGeometrieDetails.GUID_Ort AS VARCHAR(38))) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp <> 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
                Case Else
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(tblGeometrieDetails.GUID_Ort) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp <> 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
            End Select

            ' A Nothing result skips the whole merge pass without an error and moves on to the
            ' second pass.
            _DataSet = _App.NetObjects.Access.GetDataSet(Me.DataBase.OLEDBConnection, strSQL, Me.DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, True, 0)
            If _DataSet IsNot Nothing Then
                If _DataSet.Tables(0).Rows.Count > 0 Then
                    ' The progress maximum is the number of duplicate groups. PerfomProgressStep
                    ' advances it once per group, including groups whose detail load comes back
                    ' empty or Nothing.
                    SetProgressData("Doppelte Ortsdetails entfernen... Bitte warten...", 0, _DataSet.Tables(0).Rows.Count, 0)
                    For Each dr As DataRow In _DataSet.Tables(0).Rows
                        ' NZ replaces a NULL with an empty string before FormatGUID_Std is
                        ' applied. The result is rendered into each statement below through
                        ' FormatGUID for the current connection.
                        Dim strGUID_Ort As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Ort"), "").ToString)
                        ' NZ with 0 keeps CInt from failing on a NULL, although the grouping query
                        ' only returns ID_Zusatzinfo values above 0.
                        Dim lngID_Zusatzinfo As Integer = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_Zusatzinfo"), 0))
                        ' Loads every detail row of this group. There is no ORDER BY, so the
                        ' database decides which row comes first and therefore which one is kept.
                        strSQL = "SELECT * FROM tblGeometrieDetails WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort, Me.DataBase.OLEDBConnection, ",", True) & " AND ID_Zusatzinfo=" & lngID_Zusatzinfo
                        _DataSetDetail = _App.NetObjects.Access.GetDataSet(Me.DataBase.OLEDBConnection, strSQL, Me.DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, True, 0)
                        If _DataSetDetail IsNot Nothing Then
                            If _DataSetDetail.Tables(0).Rows.Count > 0 Then
                                'Einige Zusatzinformationen müssen zunächst zusammengesucht werden
                                Dim strGUID_Ort_Detail As String = ""
                                Dim sbZusatzinfo As New System.Text.StringBuilder
                                ' The kept row is the first one with a non-NULL GUID_Detail. Every
                                ' other row of the group is deleted below.
                                For Each drDetail As DataRow In _DataSetDetail.Tables(0).Rows
                                    If strGUID_Ort_Detail = "" Then
                                        strGUID_Ort_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDetail("GUID_Detail"), "").ToString
                                    End If
                                    'Wert
                                    If sbZusatzinfo.ToString = "" Then
                                        ' Appending a DBNull adds nothing, so a leading NULL Wert
                                        ' leaves the builder empty and the next row is treated as
                                        ' the first value.
                                        sbZusatzinfo.Append(drDetail("Wert"))
                                    Else
                                        ' Each value is compared with the whole joined text so
                                        ' far, not with each earlier value. Example: Wert values
                                        ' A, A, B, A give "A", then the second A is skipped, then
                                        ' "A, B", and the last A differs from "A, B", so the
                                        ' result is "A, B, A".
                                        If sbZusatzinfo.ToString.Trim <> drDetail("Wert").ToString.Trim Then
                                            sbZusatzinfo.Append(", " & drDetail("Wert").ToString.Trim)
                                        End If
                                    End If
                                Next
                                'Ok. Die restlichen Detail löschen
                                strSQL = "DELETE FROM tblGeometrieDetails WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort, Me.DataBase.OLEDBConnection, ",", True) & " AND ID_Zusatzinfo=" & lngID_Zusatzinfo & " AND GUID_Detail <> " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort_Detail, Me.DataBase.OLEDBConnection, ",", True)
                                ' Deletes every row of the group except the kept GUID_Detail, so
                                ' that row alone carries the merged text written next.
                                _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strSQL, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)

                                'Und die Zusatzinfo schonmal einsetzen
                                strSQL = "UPDATE tblGeometrieDetails SET Wert='" & sbZusatzinfo.ToString.Replace("'", "''") & "' WHERE GUID_Detail=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort_Detail, Me.DataBase.OLEDBConnection, ",", True)
                                ' Writes the merged text into the kept row, doubling single quotes
                                ' so a value such as it's stays a valid SQL literal.
                                _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strSQL, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)

                                'Datum setzen
                                clsGlobalFunctions.UpdateChangeDateByWhereClause(_App, clsCloudTables.eCloudTables.tblGeometrie, "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort, Me.DataBase.OLEDBConnection, ",", True), True)

                            End If
                        End If
                        ' Stepped once per group whether or not anything changed, so the bar
                        ' reaches its maximum when the loop ends.
                        PerfomProgressStep()
                    Next
                End If
            End If

            'Nun die Pseudo-Datumswerte bereinigen
            Select Case DataBase.DBMS
                ' Builds the same grouping query as above, restricted to ID_Datentyp 8. As the
                ' comment above the kept-row loop says, these groups keep only their first entry
                ' and no Wert values are merged.
                Case eDBMS.eOracle
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(CAST(tblGeometrieDetails.GUID_Ort AS VARCHAR(36))) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp = 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
                Case eDBMS.ePostGreSQL
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(CAST(tblGeometrieDetails.GUID_Ort AS CHARACTER VARYING(36))) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp = 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
                Case eDBMS.eSQLServer
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(CAST(tblGeometrieDetails.GUID_Ort AS NVARCHAR(36))) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp = 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
                Case eDBMS.SQLAnywhere
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(CAST(tblGeometrieDetails.GUID_Ort AS VARCHAR(38))) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp = 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
                Case Else
                    strSQL = "SELECT * FROM (SELECT MIN(tblGeometrieDetails.ID_Zusatzinfo) AS ID_Zusatzinfo, MIN(tblGeometrieDetails.GUID_Ort) AS GUID_Ort,COUNT(*) AS Anzahl FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo=tblGeometrieZusatzinfo.ID_Zusatzinfo WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND tblGeometrieDetails.ID_Zusatzinfo > 0 AND ID_Datentyp = 8 GROUP BY tblGeometrieDetails.GUID_Ort,tblGeometrieDetails.ID_Zusatzinfo) A WHERE (A.Anzahl > 1)"
            End Select

            ' Overwrites the shared _DataSet with the second pass's groups. A Nothing result skips
            ' this pass.
            _DataSet = _App.NetObjects.Access.GetDataSet(Me.DataBase.OLEDBConnection, strSQL, Me.DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, True, 0)
            If _DataSet IsNot Nothing Then
                If _DataSet.Tables(0).Rows.Count > 0 Then
                    SetProgressData("Doppelte Ortsdetails entfernen... Bitte warten...", 0, _DataSet.Tables(0).Rows.Count, 0)
                    For Each dr As DataRow In _DataSet.Tables(0).Rows
                        ' Prepares the group keys the same way as in the first pass: NZ, then
                        ' FormatGUID_Std, then CInt with a 0 default.
                        Dim strGUID_Ort As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Ort"), "").ToString)
                        Dim lngID_Zusatzinfo As Integer = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_Zusatzinfo"), 0))
                        strSQL = "SELECT * FROM tblGeometrieDetails WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort, Me.DataBase.OLEDBConnection, ",", True) & " AND ID_Zusatzinfo=" & lngID_Zusatzinfo
                        ' Loads the group's rows without ORDER BY, so the database's row order
                        ' decides which entry survives.
                        _DataSetDetail = _App.NetObjects.Access.GetDataSet(Me.DataBase.OLEDBConnection, strSQL, Me.DataBase.CommandTimeOut, False, Me.DataBase.OLEDBTransaction, True, 0)

                        If _DataSetDetail IsNot Nothing Then
                            If _DataSetDetail.Tables(0).Rows.Count > 0 Then
                                'Beim Datum wird nur der erste Eintrag behalten
                                Dim strGUID_Ort_Detail As String = ""
                                ' Takes the GUID_Detail of the first returned row and then leaves
                                ' the loop. If that value is NULL, the variable stays empty,
                                ' whereas the first pass moves on to the next row in that case.
                                For Each drDetail As DataRow In _DataSetDetail.Tables(0).Rows
                                    If strGUID_Ort_Detail = "" Then
                                        strGUID_Ort_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDetail("GUID_Detail"), "").ToString
                                        Exit For
                                    End If
                                Next
                                'Ok. Die restlichen Detail löschen
                                strSQL = "DELETE FROM tblGeometrieDetails WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort, Me.DataBase.OLEDBConnection, ",", True) & " AND ID_Zusatzinfo=" & lngID_Zusatzinfo & " AND GUID_Detail <> " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort_Detail, Me.DataBase.OLEDBConnection, ",", True)
                                ' Deletes every other row of the group. No UPDATE follows, so the
                                ' kept row keeps its original Wert.
                                _App.NetObjects.Access.Execute(Me.DataBase.OLEDBConnection, strSQL, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)

                                'Datum setzen
                                clsGlobalFunctions.UpdateChangeDateByWhereClause(_App, clsCloudTables.eCloudTables.tblGeometrie, "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID_Ort, Me.DataBase.OLEDBConnection, ",", True), True)
                            End If
                        End If
                        ' Advances the progress once per group, as in the first pass.
                        PerfomProgressStep()
                    Next
                End If
            End If


            ' Reached only when both passes run through. An early Return False skips this log
            ' entry.
            RaiseEvent LogAction("DoWork_OrteUndGebiete_Details: Fertiggestellt")
        Catch ex As Exception
            ' Any exception, including one from the helper calls, is rethrown with a German
            ' message and the original as InnerException, so callers get one exception for the
            ' whole step.
            Throw New Exception("Die Datenpflege für Ortsdetails war nicht erfolgreich.", ex)
        Finally
            ' Finally runs on every exit path: the normal end, each Return False branch and the
            ' rethrow.
            CloseDataset()
        End Try
        ' Runs only when the Try block neither returned early nor threw.
        Return True
    End Function


#End Region

End Class

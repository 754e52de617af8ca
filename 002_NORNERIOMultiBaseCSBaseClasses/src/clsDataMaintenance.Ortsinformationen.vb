' Finds locations whose attributes, as copied into data records (tblDaten) and trashed records
' (tblTrash), no longer match the master row in tblGeometrie, and passes the master values back
' through UpdateOrtsdaten. For each of the two tables it builds a DBMS-specific SQL statement that
' returns the differing tblGeometrie rows. Those rows are loaded into the shared _DataSet field,
' each row is turned into a clsFunctions.udtOrtsdaten structure, and the structure goes to the
' update function one location at a time. Progress, footer text and cancellation run through the
' Progress object and SetProgressData, and LogAction events record how many rows each phase
' handles.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.GISFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports TaskDialogInterop

Partial Public Class clsDataMaintenance

    ''' <summary>
    ''' Runs phase 1 (tblDaten), then phase 2 (tblTrash), with the same comparison and update loop.
    ''' It returns True both when it finishes and when the user confirms a cancel, so a caller
    ''' cannot tell the two apart from the result; any failure is rethrown wrapped.
    ''' </summary>
    Private Function DoWork_Ortsinformationen() As Boolean

        ' A fresh structure is created for every row, so no value from a previous location carries
        ' over into the next update.
        Dim udtOrtsdaten As clsFunctions.udtOrtsdaten


        ' Text columns. In the SQL these are compared after replacing NULL with an empty string (a
        ' space on Oracle).
        Dim cFelder As List(Of String)
        ' Numeric columns. These are compared after replacing NULL with '0', so a NULL on one side
        ' and 0 on the other count as equal and are not flagged.
        Dim cFelder_Int As List(Of String)
        Dim strSQL As New Text.StringBuilder

        Try
            ' Cancelling is only offered when a progress display is both requested and present;
            ' the loops below check the cancel flag only when Progress is set.
            If IsShowProgress = True AndAlso Not Progress Is Nothing Then Progress.AllowCancel = True

            cFelder = New List(Of String)
            cFelder.Add("Ortsbezeichnung")
            cFelder.Add("Raster")
            cFelder.Add("LAEARaster")
            cFelder.Add("Region")
            cFelder.Add("Biotop")

            cFelder_Int = New List(Of String)
            cFelder_Int.Add("MTB")
            cFelder_Int.Add("MTBQ")
            cFelder_Int.Add("LAEACellCode")
            cFelder_Int.Add("LAEA1CellCode")
            cFelder_Int.Add("Hoehe")
            cFelder_Int.Add("ID_Toleranz")

            ' Placeholder range of 0 to 100 until the real row count is known; each phase resets
            ' it once its query has returned.
            SetProgressData("Ortsinformationen werden geprüft... Bitte warten...", 0, 100, 0)

            RaiseEvent LogAction("DoWork_Ortsinformationen: Start")

            ' All four branches build the same statement and differ only in how NULLs are
            ' neutralised: ISNULL on SQL Server, NVL on Oracle, COALESCE on PostgreSQL. The
            ' fallback branch compares raw values, skips the numeric columns and does not round
            ' coordinates, so there any comparison involving a NULL is not true and that row is
            ' not selected.
            Select Case DataBase.DBMS
                Case eDBMS.eSQLServer
                    ' The outer query reads the master values from tblGeometrie; the subquery only
                    ' decides which GUID_Ort values qualify.
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Region AS Region, Biotop AS Biotop, Hoehe AS Hoehe, ID_Toleranz As ID_Toleranz, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (")
                    ' DISTINCT lets a location referenced by many data records be returned, and
                    ' updated, only once.
                    strSQL.Append("SELECT DISTINCT(tblDaten.GUID_Ort) AS GUID_Ort FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort WHERE (")
                    For Each strItem In cFelder
                        ' Example: tblDaten.Region NULL and tblGeometrie.Region '' both become '',
                        ' so the pair is equal and does not by itself select the location.
                        strSQL.Append("(NOT ISNULL(tblDaten." & strItem & ",'') = ISNULL(tblGeometrie." & strItem & ",'')) OR ")
                    Next
                    For Each strItem In cFelder_Int
                        strSQL.Append("(NOT ISNULL(tblDaten." & strItem & ",'0') = ISNULL(tblGeometrie." & strItem & ",'0')) OR ")
                    Next
                    ' Coordinates are compared at five decimals. For example, 8.123456 and
                    ' 8.123459 both round to 8.12346 and are treated as equal; 8.12345 against
                    ' 8.12347 would be flagged.
                    strSQL.Append("(NOT ROUND(tblDaten.xWGS84,5) = ROUND(tblGeometrie.xWGS84,5)) OR ")
                    ' The extra closing parenthesis ends the OR group, so the conditions that
                    ' follow apply to every column difference.
                    strSQL.Append("(NOT ROUND(tblDaten.yWGS84,5) = ROUND(tblGeometrie.yWGS84,5))) ")
                    ' Skips records with Flag_Basisort set and any data record that tblLockStatus
                    ' lists for ID_Entity 1 with ID_Locktype above 0. The final parenthesis closes
                    ' the IN subquery opened by the outer SELECT.
                    strSQL.Append("AND tblDaten.Flag_Basisort=0 AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

                Case eDBMS.eOracle
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Region AS Region, Biotop AS Biotop, Hoehe AS Hoehe, ID_Toleranz As ID_Toleranz, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (")
                    strSQL.Append("SELECT DISTINCT(tblDaten.GUID_Ort) AS GUID_Ort FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort WHERE (")
                    For Each strItem In cFelder
                        ' Oracle uses a single space rather than '' as the text fallback because
                        ' Oracle treats an empty string as NULL, which would make NVL return NULL
                        ' again.
                        strSQL.Append("(NOT NVL(tblDaten." & strItem & ",' ') = NVL(tblGeometrie." & strItem & ",' ')) OR ")
                    Next
                    For Each strItem In cFelder_Int
                        strSQL.Append("(NOT NVL(tblDaten." & strItem & ",'0') = NVL(tblGeometrie." & strItem & ",'0')) OR ")
                    Next
                    strSQL.Append("(NOT ROUND(tblDaten.xWGS84,5) = ROUND(tblGeometrie.xWGS84,5)) OR ")
                    strSQL.Append("(NOT ROUND(tblDaten.yWGS84,5) = ROUND(tblGeometrie.yWGS84,5))) ")
                    strSQL.Append("AND tblDaten.Flag_Basisort=0 AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

                Case eDBMS.ePostGreSQL 'Postgres
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Region AS Region, Biotop AS Biotop, Hoehe AS Hoehe, ID_Toleranz As ID_Toleranz, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (")
                    strSQL.Append("SELECT DISTINCT(tblDaten.GUID_Ort) AS GUID_Ort FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort WHERE (")
                    For Each strItem In cFelder
                        strSQL.Append("(NOT COALESCE(tblDaten." & strItem & ",'') = COALESCE(tblGeometrie." & strItem & ",'')) OR ")
                    Next
                    For Each strItem In cFelder_Int
                        strSQL.Append("(NOT COALESCE(tblDaten." & strItem & ",'0') = COALESCE(tblGeometrie." & strItem & ",'0')) OR ")
                    Next
                    strSQL.Append("(NOT ROUND(tblDaten.xWGS84,5) = ROUND(tblGeometrie.xWGS84,5)) OR ")
                    strSQL.Append("(NOT ROUND(tblDaten.yWGS84,5) = ROUND(tblGeometrie.yWGS84,5))) ")
                    strSQL.Append("AND tblDaten.Flag_Basisort=0 AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

                Case Else
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Region AS Region, Biotop AS Biotop, Hoehe AS Hoehe, ID_Toleranz As ID_Toleranz, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (")
                    strSQL.Append("SELECT DISTINCT(tblDaten.GUID_Ort) AS GUID_Ort FROM tblDaten INNER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort WHERE (")
                    For Each strItem In cFelder
                        ' Only the text columns and the raw coordinates are compared in this
                        ' branch.
                        strSQL.Append("(NOT tblDaten." & strItem & " = tblGeometrie." & strItem & ") OR ")
                    Next
                    strSQL.Append("(NOT tblDaten.xWGS84 = tblGeometrie.xWGS84) OR ")
                    strSQL.Append("(NOT tblDaten.yWGS84 = tblGeometrie.yWGS84)) ")
                    strSQL.Append("AND tblDaten.Flag_Basisort=0 AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

            End Select

            ' The result goes into the shared _DataSet field. Phase 2 overwrites it, and the
            ' Finally block calls CloseDataset on every exit.
            _DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, strSQL.ToString, 200, False, DataBase.OLEDBTransaction, False, 0)

            ' With no dataset or no rows, phase 1 is skipped entirely and execution goes straight
            ' on to the trash phase.
            If Not _DataSet Is Nothing AndAlso _DataSet.Tables(0).Rows.Count > 0 Then
                RaiseEvent LogAction("DoWork_Ortsinformationen: Elemente zur Bearbeitung (tblDaten): " & _DataSet.Tables(0).Rows.Count)

                If Not Progress Is Nothing Then
                    Progress.IsShowFooterText = True
                    Progress.FooterText = "Phase 1/2 (tblDaten)"
                End If
                ' The maximum is set to the row count so that one PerformStep per row fills the
                ' bar exactly.
                SetProgressData("Ortsinformationen werden übertragen... Bitte warten...", 0, _DataSet.Tables(0).Rows.Count, 0)
                For Each rOrt In _DataSet.Tables(0).Rows
                    udtOrtsdaten = New clsFunctions.udtOrtsdaten
                    ' NZ turns DBNull into an empty string before ToString, so the text fields are
                    ' never Nothing.
                    udtOrtsdaten.GUID_Ort = NZ(rOrt.Item("GUID_Ort"), "").ToString
                    udtOrtsdaten.Ortsbezeichnung = NZ(rOrt.Item("Ortsbezeichnung"), "").ToString
                    ' Integer-like columns stay nullable, so a NULL in tblGeometrie stays distinct
                    ' from 0 in the structure even though the SQL comparison treated them alike.
                    udtOrtsdaten.MTB = DBValueToNullableInteger(rOrt.Item("MTB"))
                    udtOrtsdaten.MTBQ = DBValueToNullableInteger(rOrt.Item("MTBQ"))
                    udtOrtsdaten.Region = NZ(rOrt.Item("Region"), "").ToString
                    udtOrtsdaten.Raster = NZ(rOrt.Item("Raster"), "").ToString
                    udtOrtsdaten.LAEACellCode = DBValueToNullableInteger(rOrt.Item("LAEACellCode"))
                    udtOrtsdaten.LAEA1CellCode = DBValueToNullableInteger(rOrt.Item("LAEA1CellCode"))
                    udtOrtsdaten.LAEARaster = NZ(rOrt.Item("LAEARaster"), "").ToString
                    udtOrtsdaten.Biotop = NZ(rOrt.Item("Biotop"), "").ToString
                    udtOrtsdaten.Hoehe = DBValueToNullableInteger(rOrt.Item("Hoehe"))
                    ' ID_Toleranz is not nullable here: a NULL becomes 0 through NZ before CInt.
                    udtOrtsdaten.ID_Toleranz = CInt(NZ(rOrt.Item("ID_Toleranz"), 0))
                    udtOrtsdaten.xWGS84 = DBValueToNullableDouble(rOrt.Item("xWGS84"))
                    udtOrtsdaten.yWGS84 = DBValueToNullableDouble(rOrt.Item("yWGS84"))

                    ' Called once per distinct location, passing the master values read from
                    ' tblGeometrie.
                    _App.NetObjects.Functions.UpdateOrtsdaten(_App, udtOrtsdaten)

                    If Not Progress Is Nothing Then
                        ' Cancel is checked only after the current row has been updated, so a
                        ' confirmed cancel leaves the rows processed so far changed and skips the
                        ' rest, including all of phase 2.
                        If Progress.IsCancelClicked = True Then
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                Return True
                            Else
                                ' When the user declines, the flag is cleared so the same click
                                ' does not prompt again on the next row.
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                    End If
                Next
            End If


            'pflege der trashes
            strSQL.Clear()

            ' Phase 2 repeats the same comparison against tblTrash, with the same columns, null
            ' handling, rounding, base-location filter and lock filter. The builder was cleared
            ' first so the phase 1 text is not carried over.
            Select Case DataBase.DBMS
                Case eDBMS.eSQLServer
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Region AS Region, Biotop AS Biotop, Hoehe AS Hoehe, ID_Toleranz As ID_Toleranz, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (")
                    ' The join and DISTINCT work as in phase 1, now over trashed records that
                    ' still point at a tblGeometrie location.
                    strSQL.Append("SELECT DISTINCT(tblTrash.GUID_Ort) AS GUID_Ort FROM tblTrash INNER JOIN tblGeometrie ON tblTrash.GUID_Ort=tblGeometrie.GUID_Ort WHERE (")
                    For Each strItem In cFelder
                        strSQL.Append("(NOT ISNULL(tblTrash." & strItem & ",'') = ISNULL(tblGeometrie." & strItem & ",'')) OR ")
                    Next
                    For Each strItem In cFelder_Int
                        strSQL.Append("(NOT ISNULL(tblTrash." & strItem & ",'0') = ISNULL(tblGeometrie." & strItem & ",'0')) OR ")
                    Next
                    strSQL.Append("(NOT ROUND(tblTrash.xWGS84,5) = ROUND(tblGeometrie.xWGS84,5)) OR ")
                    strSQL.Append("(NOT ROUND(tblTrash.yWGS84,5) = ROUND(tblGeometrie.yWGS84,5))) ")
                    strSQL.Append("AND tblTrash.Flag_Basisort=0 AND NOT tblTrash.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

                Case eDBMS.eOracle
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Region AS Region, Biotop AS Biotop, Hoehe AS Hoehe, ID_Toleranz As ID_Toleranz, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (")
                    strSQL.Append("SELECT DISTINCT(tblTrash.GUID_Ort) AS GUID_Ort FROM tblTrash INNER JOIN tblGeometrie ON tblTrash.GUID_Ort=tblGeometrie.GUID_Ort WHERE (")
                    For Each strItem In cFelder
                        ' The same single-space fallback applies on Oracle as in phase 1.
                        strSQL.Append("(NOT NVL(tblTrash." & strItem & ",' ') = NVL(tblGeometrie." & strItem & ",' ')) OR ")
                    Next
                    For Each strItem In cFelder_Int
                        strSQL.Append("(NOT NVL(tblTrash." & strItem & ",'0') = NVL(tblGeometrie." & strItem & ",'0')) OR ")
                    Next
                    strSQL.Append("(NOT ROUND(tblTrash.xWGS84,5) = ROUND(tblGeometrie.xWGS84,5)) OR ")
                    strSQL.Append("(NOT ROUND(tblTrash.yWGS84,5) = ROUND(tblGeometrie.yWGS84,5))) ")
                    strSQL.Append("AND tblTrash.Flag_Basisort=0 AND NOT tblTrash.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

                Case eDBMS.ePostGreSQL
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Region AS Region, Biotop AS Biotop, Hoehe AS Hoehe, ID_Toleranz As ID_Toleranz, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (")
                    strSQL.Append("SELECT DISTINCT(tblTrash.GUID_Ort) AS GUID_Ort FROM tblTrash INNER JOIN tblGeometrie ON tblTrash.GUID_Ort=tblGeometrie.GUID_Ort WHERE (")
                    For Each strItem In cFelder
                        strSQL.Append("(NOT COALESCE(tblTrash." & strItem & ",'') = COALESCE(tblGeometrie." & strItem & ",'')) OR ")
                    Next
                    For Each strItem In cFelder_Int
                        strSQL.Append("(NOT COALESCE(tblTrash." & strItem & ",'0') = COALESCE(tblGeometrie." & strItem & ",'0')) OR ")
                    Next
                    strSQL.Append("(NOT ROUND(tblTrash.xWGS84,5) = ROUND(tblGeometrie.xWGS84,5)) OR ")
                    strSQL.Append("(NOT ROUND(tblTrash.yWGS84,5) = ROUND(tblGeometrie.yWGS84,5))) ")
                    strSQL.Append("AND tblTrash.Flag_Basisort=0 AND NOT tblTrash.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

                Case Else
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung, MTB AS MTB, MTBQ AS MTBQ, Raster AS Raster, LAEACellCode AS LAEACellCode, LAEA1CellCode AS LAEA1CellCode, LAEARaster AS LAEARaster, Region AS Region, Biotop AS Biotop, Hoehe AS Hoehe, ID_Toleranz As ID_Toleranz, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (")
                    strSQL.Append("SELECT DISTINCT(tblTrash.GUID_Ort) AS GUID_Ort FROM tblTrash INNER JOIN tblGeometrie ON tblTrash.GUID_Ort=tblGeometrie.GUID_Ort WHERE (")
                    For Each strItem In cFelder
                        ' As in phase 1, this fallback compares only text columns and raw
                        ' coordinates.
                        strSQL.Append("(NOT tblTrash." & strItem & " = tblGeometrie." & strItem & ") OR ")
                    Next
                    strSQL.Append("(NOT tblTrash.xWGS84 = tblGeometrie.xWGS84) OR ")
                    strSQL.Append("(NOT tblTrash.yWGS84 = tblGeometrie.yWGS84)) ")
                    strSQL.Append("AND tblTrash.Flag_Basisort=0 AND NOT tblTrash.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))")

            End Select

            ' Replaces the phase 1 dataset in the shared field; the phase 1 rows are no longer
            ' needed at this point.
            _DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, strSQL.ToString, 200, False, DataBase.OLEDBTransaction, False, 0)

            ' An empty result means no trashed record differs, so the method falls through to
            ' return True.
            If Not _DataSet Is Nothing AndAlso _DataSet.Tables(0).Rows.Count > 0 Then
                RaiseEvent LogAction("DoWork_Ortsinformationen: Elemente zur Bearbeitung (tblTrash): " & _DataSet.Tables(0).Rows.Count)

                If Not Progress Is Nothing Then
                    Progress.IsShowFooterText = True
                    Progress.FooterText = "Phase 2/2 (tblTrash)"
                End If
                ' The progress range is reset to the phase 2 row count, starting again from 0.
                SetProgressData("Ortsinformationen werden übertragen... Bitte warten...", 0, _DataSet.Tables(0).Rows.Count, 0)
                For Each rOrt In _DataSet.Tables(0).Rows
                    udtOrtsdaten = New clsFunctions.udtOrtsdaten
                    udtOrtsdaten.GUID_Ort = NZ(rOrt.Item("GUID_Ort"), "").ToString
                    udtOrtsdaten.Ortsbezeichnung = NZ(rOrt.Item("Ortsbezeichnung"), "").ToString
                    udtOrtsdaten.MTB = DBValueToNullableInteger(rOrt.Item("MTB"))
                    udtOrtsdaten.MTBQ = DBValueToNullableInteger(rOrt.Item("MTBQ"))
                    udtOrtsdaten.Region = NZ(rOrt.Item("Region"), "").ToString
                    udtOrtsdaten.Raster = NZ(rOrt.Item("Raster"), "").ToString
                    udtOrtsdaten.LAEACellCode = DBValueToNullableInteger(rOrt.Item("LAEACellCode"))
                    udtOrtsdaten.LAEA1CellCode = DBValueToNullableInteger(rOrt.Item("LAEA1CellCode"))
                    udtOrtsdaten.LAEARaster = NZ(rOrt.Item("LAEARaster"), "").ToString
                    udtOrtsdaten.Biotop = NZ(rOrt.Item("Biotop"), "").ToString
                    udtOrtsdaten.Hoehe = DBValueToNullableInteger(rOrt.Item("Hoehe"))
                    ' As in phase 1, a NULL tolerance becomes 0 before the conversion.
                    udtOrtsdaten.ID_Toleranz = CInt(NZ(rOrt.Item("ID_Toleranz"), 0))
                    udtOrtsdaten.xWGS84 = DBValueToNullableDouble(rOrt.Item("xWGS84"))
                    udtOrtsdaten.yWGS84 = DBValueToNullableDouble(rOrt.Item("yWGS84"))

                    ' Uses the same update call as phase 1. A location referenced by both tables
                    ' can be handed over once in each phase.
                    _App.NetObjects.Functions.UpdateOrtsdaten(_App, udtOrtsdaten)

                    If Not Progress Is Nothing Then
                        If Progress.IsCancelClicked = True Then
                            ' A confirmed cancel here stops phase 2 only, since phase 1 has
                            ' already completed.
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                Return True
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                    End If
                Next
            End If

            ' Reached after both phases, whether or not either phase found rows.
            Return True

        Catch ex As Exception
            ' Any exception from query building, data access or the update call is rethrown with a
            ' German message and the original exception as inner exception, so the cause stays
            ' available to the caller.
            Throw New Exception("Die Datenpflege für die Ortsinformationen war nicht erfolgreich.", ex)
        Finally
            ' Finally also runs on the early returns after a cancel, so the footer is hidden and
            ' the dataset closed on every way out of the method.
            If Not Progress Is Nothing Then Progress.IsShowFooterText = False
            CloseDataset()
        End Try
    End Function

End Class

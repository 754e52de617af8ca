' Assigns LAEA cell codes and a raster string to places (tblGeometrie) and then to observations
' (tblDaten) whose WGS84 point lies within x -10..31 and y 35..71 and whose cell codes are still
' NULL. DoWork_UpdateLAEARaster first clears LAEARaster where LAEACellCode is NULL. It then runs
' two phases that page through unlocked rows by ascending ID and compute the cells once per
' distinct coordinate. Each raster string is shortened by the row's tolerance and written to every
' unlocked row sharing that point and tolerance. Progress, cancellation and logging go through the
' class's Progress object and LogAction event.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS

Partial Public Class clsDataMaintenance

#Region "Worker-Methoden"

  ''' <summary>
  ''' Berechnet Kennziffern für das LAEA-Raster für tblGeometrie und tblDaten
  ''' </summary>
  Private Function DoWork_UpdateLAEARaster() As Boolean

    ' p holds the count of rows still waiting in the current phase, and z counts processed rows
    ' between DoEvents calls.
    Dim p As Integer = 0
    Dim z As Integer = 0
    Dim sql As New System.Text.StringBuilder
    Dim dsData As DataSet = Nothing

    ' usedItems remembers the coordinate/tolerance/phase keys already written, so rows repeating a
    ' point in the same phase are skipped. rasterItems caches the computed cells per coordinate
    ' string across both phases, because the cells depend only on the point and the tolerance is
    ' applied afterwards.
    Dim usedItems As New List(Of String)
    Dim updatedGUIDs As New List(Of String)
    Dim rasterItems As New Dictionary(Of String, udtLAEARasterItem)

    Dim ri As clsRasterItem
    Dim udtItem As udtLAEARasterItem
    Dim o As clsFundpunkt

    ' LastID_Daten and LastID_Ort are keyset cursors: each fetched row moves them forward, so the
    ' next batch starts after the last ID seen, even when that row was skipped.
    Dim LastID_Daten As Integer = 0
    Dim LastID_Ort As Integer = 0
    Dim ID_Toleranz As Integer = 0
    Dim xWGS84 As Double = Nothing
    Dim yWGS84 As Double = Nothing
    Dim xETRS89 As Double = 0.0
    Dim yETRS89 As Double = 0.0
    Dim WGS84 As String = ""
    Dim LAEACellCode As Integer = 0
    Dim LAEA10CellCode As Integer = 0
    Dim LAEARaster As String = ""
    ' ItemCount counts the rows taken from batches in both phases together; it is checked against
    ' MaxItems_UpdateLAEARaster and reported in the final log.
    Dim ItemCount As Integer = 0

    Try

      ' A pending cancel ends the work before anything is written and still reports success.
      If CancelRequested = True Then Return True
      If (Progress IsNot Nothing) Then Progress.AllowCancel = True
      RaiseEvent LogAction("DoWork_UpdateLAEARaster: Start")

      '##################################################################
      '### Update auf NULL von bereinigten Datensätzen
      '##################################################################
      o = New clsFundpunkt
      ' Sets LAEARaster to NULL and stamps Date_Changed on unlocked rows in the box that have a
      ' raster string but no LAEACellCode. The Date_Changed assignment is appended to the value
      ' text, so both columns change in one statement. These rows keep a NULL LAEACellCode and so
      ' can be picked up again by the phases below.
      _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDaten", "LAEARaster", "NULL" & ",Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, False), "LAEACellCode IS NULL AND NOT LAEARaster IS NULL AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
      ' Same clearing for tblGeometrie, where locks are looked up with ID_Entity=2 against
      ' GUID_Ort instead of ID_Entity=1 against GUID_Daten.
      _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblGeometrie", "LAEARaster", "NULL" & ",Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, False), "LAEACellCode IS NULL AND NOT LAEARaster IS NULL AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)


      ' Places run before observations; phase 1 also calls UpdateOrtsdaten for places used by
      ' observations with Flag_Basisort=0.
      For phase As Integer = 1 To 2

        '### Items ermitteln
        Select Case phase
          Case 1
            ' Counts the rows matching the batch filter without the ID cursor; only here, before
            ' the first batch, does the count set the progress maximum.
            p = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            SetProgressData("Phase 1/2: Orte und Gebiete werden berechnet... Bitte warten...", 0, p, 0)
            If p > 0 Then RaiseEvent LogAction("DoWork_UpdateLAEARaster: Orte und Gebiete werden berechnet: Elemente für die Berechnung: " & Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(p))
            System.Windows.Forms.Application.DoEvents()
          Case 2
            ' Phase 2 only takes observations that have no place or are flagged with
            ' Flag_Basisort=1. Observations bound to a place with Flag_Basisort=0 are the ones
            ' whose place is passed to UpdateOrtsdaten in phase 1.
            p = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 AND (GUID_Ort IS NULL OR Flag_Basisort=1)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            SetProgressData("Phase 2/2: Beobachtungen werden berechnet... Bitte warten...", 0, p, 0)
            If p > 0 Then RaiseEvent LogAction("DoWork_UpdateLAEARaster: Beobachtungen werden berechnet: Elemente für die Berechnung: " & Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(p))
            System.Windows.Forms.Application.DoEvents()
        End Select

        ' Each pass fetches one batch ordered by ID, starting after the last ID seen: 500 places
        ' or 10000 observations. The loop ends when a batch comes back empty or the item limit is
        ' reached.
        Do

          If phase = 1 Then
            Select Case DataBase.DBMS
              Case eDBMS.eOracle
                ' Oracle applies ROWNUM before ORDER BY, so the ordered query is wrapped and
                ' limited outside to keep the lowest 500 IDs; PostgreSQL uses LIMIT and other
                ' systems use TOP.
                dsData = DataBase.GetDataset("SELECT * FROM (SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort AS ID_Ort, ID_Toleranz AS ID_Toleranz FROM tblGeometrie WHERE ID_Ort > " & LastID_Ort & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 ORDER BY ID_Ort) WHERE ROWNUM < 501")
              Case eDBMS.ePostGreSQL
                dsData = DataBase.GetDataset("SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort AS ID_Ort, ID_Toleranz AS ID_Toleranz FROM tblGeometrie WHERE ID_Ort > " & LastID_Ort & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 ORDER BY ID_Ort LIMIT 500")
              Case Else
                dsData = DataBase.GetDataset("SELECT TOP (500) xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort AS ID_Ort, ID_Toleranz AS ID_Toleranz FROM tblGeometrie WHERE ID_Ort > " & LastID_Ort & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 ORDER BY ID_Ort")
            End Select
          ElseIf phase = 2 Then
            Select Case DataBase.DBMS
              Case eDBMS.eOracle
                dsData = DataBase.GetDataset("SELECT * FROM (SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Daten AS ID_Daten, ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ID_Daten > " & LastID_Daten & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 AND (GUID_Ort IS NULL OR Flag_Basisort=1) ORDER BY ID_Daten) WHERE ROWNUM < 10001")
              Case eDBMS.ePostGreSQL
                dsData = DataBase.GetDataset("SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Daten AS ID_Daten, ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ID_Daten > " & LastID_Daten & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 AND (GUID_Ort IS NULL OR Flag_Basisort=1) ORDER BY ID_Daten LIMIT 10000")
              Case Else
                dsData = DataBase.GetDataset("SELECT TOP (10000) xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Daten AS ID_Daten, ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ID_Daten > " & LastID_Daten & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 AND (GUID_Ort IS NULL OR Flag_Basisort=1) ORDER BY ID_Daten")
            End Select
          End If

          ' An empty batch means no unlocked, uncoded row with a higher ID remains, so this phase
          ' is finished.
          If dsData.Tables(0).Rows.Count = 0 Then Exit Do

          For Each drData As DataRow In dsData.Tables(0).Rows

            If (Progress IsNot Nothing) Then
              ' Cancelling needs a confirmation. Answering No resets the flag and carries on with
              ' the same row; returning here still runs the Finally block.
              If Progress.IsCancelClicked Then
                If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Return True
                Progress.IsCancelClicked = False
              End If
              Progress?.PerformStep()
              z += 1
              ' Messages are pumped once every 21 rows: when z reaches 21 it is reset to 0 and
              ' DoEvents runs.
              If z > 20 Then
                z = 0
                System.Windows.Forms.Application.DoEvents()
              End If
            End If

            ' With a positive limit, reaching it leaves the batch loop of the current phase.
            ' ItemCount is not reset, so phase 2 then stops on its first row. A limit of 0 or less
            ' means no limit.
            If MaxItems_UpdateLAEARaster > 0 AndAlso ItemCount >= MaxItems_UpdateLAEARaster Then Exit Do
            ItemCount += 1

            Select Case phase
              Case 1
                ' The cursor advances before any skip below, so a skipped row is not fetched again
                ' in this phase.
                LastID_Ort = NZ(drData("ID_Ort"), 0)
              Case 2
                LastID_Daten = NZ(drData("ID_Daten"), 0)
            End Select

            ID_Toleranz = NZ(drData("ID_Toleranz"), 0)
            ' A NULL or 0 tolerance is handled as tolerance 1, matching the "IN (1,0) OR IS NULL"
            ' filters in the statements below.
            If ID_Toleranz = 0 Then ID_Toleranz = 1

            xWGS84 = DBValueToDouble(drData("xWGS84"))
            yWGS84 = DBValueToDouble(drData("yWGS84"))
            ' A coordinate of exactly 0 is taken as missing, and the row is left unchanged.
            If xWGS84 = 0 OrElse yWGS84 = 0 Then Continue For
            ' The key is the text of both coordinates: 8.5 and 50.1 give "8.5-50.1", and with
            ' tolerance 3 in phase 1 the used key becomes "8.5-50.1-3-1".
            WGS84 = xWGS84 & "-" & yWGS84

            If usedItems.Contains(WGS84 & "-" & ID_Toleranz & "-" & phase) Then Continue For    'in dieser Phase bereits bearbeitet

            If rasterItems.ContainsKey(WGS84) Then

              udtItem = rasterItems(WGS84)

            Else

              ' A fresh item starts with cell codes 0 and an empty raster. If GetLAEA10Item finds
              ' nothing, these defaults are cached and later yield an empty raster string.
              udtItem = Nothing
              udtItem.LAEACellCode = 0
              udtItem.LAEARaster = ""
              udtItem.LAEA1CellCode = 0

              ' ProjectPoint converts the copied variables in place from code 4326 to code 3035.
              ' If it fails, the row is skipped and nothing is cached for that point, so a later
              ' row with the same point tries again.
              xETRS89 = xWGS84
              yETRS89 = yWGS84
              If Not Application.NetObjects.Projection.ProjectPoint(xETRS89, yETRS89, 4326, 3035) Then Continue For

              ' GetLAEA10Item supplies LAEACellCode and the raster string; GetLAEA1Item is only
              ' called when GetLAEA10Item returned an item.
              ri = _App.NetObjects.GISFunctions.GetLAEA10Item(xETRS89, yETRS89, clsCoordinateSystems.Proj4_LAEA)
              If ri IsNot Nothing Then
                udtItem.LAEACellCode = ri.Value
                LAEARaster = ri.GetRasterValue(xETRS89, yETRS89, clsCoordinateSystems.Proj4_LAEA, 5, 1)
                udtItem.LAEARaster = LAEARaster
                ri = _App.NetObjects.GISFunctions.GetLAEA1Item(xETRS89, yETRS89, clsCoordinateSystems.Proj4_LAEA)
                udtItem.LAEA1CellCode = ri.Value
              End If
              rasterItems.Add(WGS84, udtItem)

            End If

            LAEACellCode = udtItem.LAEACellCode
            LAEARaster = udtItem.LAEARaster
            ' LAEA10CellCode carries the value cached as LAEA1CellCode and is written to the
            ' LAEA1CellCode column.
            LAEA10CellCode = udtItem.LAEA1CellCode

            If Not LAEARaster.Trim = "" Then
              ' The tolerance decides how many leading characters of the raster string are kept: 1
              ' keeps 5, 2 keeps 4, 3 keeps 3, 4 and 5 keep 2, 6 and 7 keep 1, and 8 and 9 keep
              ' none. Any other value keeps the full string. For example, "ABCDE" with tolerance 3
              ' becomes "ABC".
              Select Case ID_Toleranz
                Case 8, 9 : LAEARaster = ""
                Case 6, 7 : LAEARaster = LAEARaster.Substring(0, 1)
                Case 5 : LAEARaster = LAEARaster.Substring(0, 2)
                Case 4 : LAEARaster = LAEARaster.Substring(0, 2)
                Case 3 : LAEARaster = LAEARaster.Substring(0, 3)
                Case 2 : LAEARaster = LAEARaster.Substring(0, 4)
                Case 1 : LAEARaster = LAEARaster.Substring(0, 5)
              End Select
            End If
            ' The literal text NULL or blanks become an empty string, and without a LAEACellCode
            ' no raster is written at all.
            If LAEARaster.Trim.ToUpper = "NULL" Then LAEARaster = ""
            If LAEARaster.Trim = "" Then LAEARaster = ""
            If LAEACellCode = 0 Then LAEARaster = ""  ''NEU 20220718


            Select Case phase
              Case 1
                ' Before updating, collects the places that will change and that are used by
                ' observations with Flag_Basisort=0. This must run first, because after the update
                ' the codes match and the "<>" filter would no longer find these rows.
                sql.Clear()
                sql.Append("SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie ")
                If ID_Toleranz = 1 Then
                  sql.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                Else
                  sql.Append("WHERE ID_Toleranz=" & ID_Toleranz & " ")
                End If
                ' The point is matched within plus or minus 0.0000001 to tolerate rounding of
                ' stored doubles. Both sign branches build the same range; only the order of the
                ' two conditions differs.
                If xWGS84 >= 0 Then
                  sql.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " ")
                Else
                  sql.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " ")
                End If
                If yWGS84 >= 0 Then
                  sql.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " ")
                Else
                  sql.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " ")
                End If
                ' Only rows whose codes differ or are NULL are selected, so rows that already
                ' carry these codes keep their Date_Changed.
                sql.Append("AND (LAEACellCode <> " & LAEACellCode & " OR LAEACellCode IS NULL OR LAEA1CellCode <> " & LAEA10CellCode & " OR LAEA1CellCode IS NULL) ")
                sql.Append("AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND GUID_Ort IN (SELECT GUID_Ort FROM tblDaten WHERE Flag_Basisort=0 AND NOT GUID_Ort IS NULL)")

                updatedGUIDs.Clear()
                ' dsData is reassigned here while the outer For Each keeps enumerating the batch
                ' table it already holds; the next batch query replaces dsData again.
                dsData = DataBase.GetDataset(sql.ToString)
                For Each drGeom As DataRow In dsData.Tables(0).Rows
                  ' GUIDs are normalised by FormatGUID_Std. The list is cleared for each row, so
                  ' it holds only this point's places.
                  updatedGUIDs.Add(FormatGUID_Std(NZ(drGeom.Item("GUID_Ort"), "").ToString))
                Next

                sql.Clear()
                ' Writes the codes and the shortened raster to every unlocked place with the same
                ' point and tolerance, not just the fetched row. This is why later rows with the
                ' same key are skipped through usedItems.
                sql.Append("UPDATE tblGeometrie SET LAEACellCode=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEACellCode, False) & ", LAEARaster=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEARaster, True) & ", LAEA1CellCode=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEA10CellCode, False) & ", Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " ")
                If ID_Toleranz = 1 Then
                  sql.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                Else
                  sql.Append("WHERE ID_Toleranz=" & ID_Toleranz & " ")
                End If
                If xWGS84 >= 0 Then
                  sql.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " ")
                Else
                  sql.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " ")
                End If
                If yWGS84 >= 0 Then
                  sql.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " ")
                Else
                  sql.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " ")
                End If
                sql.Append("AND (LAEACellCode <> " & LAEACellCode & " OR LAEACellCode IS NULL OR LAEA1CellCode <> " & LAEA10CellCode & " OR LAEA1CellCode IS NULL) ")
                sql.Append("AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
                DataBase.Execute(sql.ToString)

                For Each primGUID As String In updatedGUIDs
                  ' Runs after the update, so UpdateOrtsdaten is called for each collected place
                  ' once its new codes are stored.
                  Application.NetObjects.Functions.UpdateOrtsdaten(DataBase, Application.NetObjects.Access, Application.NetObjects.Query, primGUID)
                Next

              Case 2
                sql.Clear()
                ' Same update for observations, restricted to rows that have no place or are
                ' flagged as base place, matching the phase-2 selection.
                sql.Append("UPDATE tblDaten SET LAEACellCode=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEACellCode, False) & ", LAEARaster=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEARaster, True) & ", LAEA1CellCode=" & Standard.Components.clsGlobalFunctions.FormatValue(LAEA10CellCode, False) & ", Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " ")
                If ID_Toleranz = 1 Then
                  sql.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
                Else
                  sql.Append("WHERE ID_Toleranz=" & ID_Toleranz & " ")
                End If
                If xWGS84 >= 0 Then
                  sql.Append("AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " ")
                Else
                  sql.Append("AND xWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(xWGS84 - 0.0000001) & " ")
                End If
                If yWGS84 >= 0 Then
                  sql.Append("AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " ")
                Else
                  sql.Append("AND yWGS84 <= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & Standard.Components.clsGlobalFunctions.FormatValue(yWGS84 - 0.0000001) & " ")
                End If

                sql.Append("AND (LAEACellCode <> " & LAEACellCode & " OR LAEACellCode IS NULL OR LAEA1CellCode <> " & LAEA10CellCode & " OR LAEA1CellCode IS NULL) ")
                sql.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND (GUID_Ort IS NULL OR Flag_Basisort=1)")
                DataBase.Execute(sql.ToString)

            End Select

            ' The key is recorded only after the write, so a row skipped earlier for a zero
            ' coordinate or a failed projection leaves no key.
            usedItems.Add(WGS84 & "-" & ID_Toleranz & "-" & phase)

          Next

          Select Case phase
            Case 1
              ' The remaining count is refreshed and logged after each batch. It only feeds the
              ' log; the progress maximum stays as set at the start of the phase.
              p = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
              If p > 0 Then RaiseEvent LogAction("DoWork_UpdateLAEARaster: Orte und Gebiete werden berechnet: Elemente für die Berechnung: " & Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(p))
            Case 2
              p = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND (LAEACellCode IS NULL OR LAEA1CellCode IS NULL) AND xWGS84 BETWEEN -10 AND 31 AND yWGS84 BETWEEN 35 AND 71 AND (GUID_Ort IS NULL OR Flag_Basisort=1)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
              If p > 0 Then RaiseEvent LogAction("DoWork_UpdateLAEARaster: Beobachtungen werden berechnet: Elemente für die Berechnung: " & Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(p))
          End Select
        Loop

      Next

      ' Reached after both phases finish or after the item limit; a confirmed cancel returns True
      ' earlier.
      Return True

    Catch ex As Exception
      ' Any failure is rethrown with a German summary, keeping the original exception as the inner
      ' exception.
      Throw New Exception("Die Datenpflege für LAEA-Raster war nicht erfolgreich.", ex)

    Finally
      ' Runs on success, cancel and error alike: cancelling is switched off again and the number
      ' of processed rows is logged.
      If (Progress IsNot Nothing) Then Progress.AllowCancel = False
      If ItemCount > 0 Then
        RaiseEvent LogAction("DoWork_UpdateLAEARaster: Fertiggestellt: " & ItemCount & " Elemente berechnet")
      Else
        RaiseEvent LogAction("DoWork_UpdateLAEARaster: Fertiggestellt")
      End If
    End Try

  End Function

#End Region

End Class

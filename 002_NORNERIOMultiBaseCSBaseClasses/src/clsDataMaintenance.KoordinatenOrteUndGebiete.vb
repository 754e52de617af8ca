' Fills in missing spatial data for observations and places. The coordinate routine gives
' observation rows in tblDaten and tblTrash that have no place link and no coordinates a point
' computed from their map sheet, quadrant or grid cell. It writes WGS84 x/y back one row at a
' time. The places routine sets ID_Verwendung to -1 for five fixed GUID_Ort values, renumbers
' duplicated ID_Ort values, zeroes incomplete bounding boxes in batches, and then passes every
' zero-box geometry that has coordinates to Update_Geometry_Orte. Both routines share the
' class-level _DataSet, which CloseDataset releases in Finally, run all SQL on the shared
' connection and transaction, and wrap any failure in an Exception with a German message that
' keeps the original as inner exception.
Imports System.Data.OleDb
Imports DotSpatial.Data
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS.clsRaster
Imports ICSharpCode.SharpZipLib.GZip
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Components.clsMath
Imports NORNERIO.Standard.PDF.clsPDF
Imports NORNERIO.MultiBaseCS.l18n
Imports NORNERIO.MultiBaseCS.l18n.EnumsKeys

Partial Public Class clsDataMaintenance
#Region "Member"

#End Region

#Region "Methoden"


       ''' <summary>
       ''' Returns True when both tables are done and never returns False, because every failure is
       ''' rethrown. Rows whose GUID_Daten appears in tblLockStatus with ID_Entity=1 and
       ''' ID_Locktype&gt;0 are never selected or updated.
       ''' </summary>
       Private Function DoWork_Beobachtungen_Koordinaten() As Boolean
           Dim strSQL As String = ""
           ' One point object serves every row; SetNewFundpunktTK25 replaces its position, so X
           ' and Y read afterwards belong to the current row.
           Dim objFP As New clsFundpunkt
           Dim strGUID_Datensatz As String
           Dim lngMTB As Integer
           Dim lngMTBQ As Integer
           Dim lngRaster As Integer
           Dim lngTolranz As Integer
           Dim strDate As String
           ' Formatted once for the connection's DBMS, so every row updated in this run gets the
           ' same Date_Changed literal.
           strDate = FormatDate(Now, DataBase.OLEDBConnection, False)
           Try
               RaiseEvent LogAction("DoWork_Beobachtungen_Koordinaten: Start")
               Dim enmMode As Integer
               ' Mode 1 works on tblDaten and mode 2 on tblTrash; both queries return the same
               ' columns, so the loop body is shared and only the table name in the UPDATE
               ' changes.
               For enmMode = 1 To 2
                   Select Case enmMode
                       Case 1 'Beobachtungen
                           ' Only rows where x and y are both 0 or both NULL qualify; a row with
                           ' x=0 and y NULL matches neither branch and is left alone.
                           strSQL = "SELECT GUID_Daten,MTB,MTBQ,Raster,ID_Toleranz FROM tblDaten WHERE GUID_Ort IS NULL AND NOT MTB IS NULL AND ((xWGS84 = 0 AND yWGS84 = 0) OR (xWGS84 IS NULL AND yWGS84 IS NULL)) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                       Case 2  'Papierkorb
                           strSQL = "SELECT GUID_Daten,MTB,MTBQ,Raster,ID_Toleranz FROM tblTrash WHERE GUID_Ort IS NULL AND NOT MTB IS NULL AND ((xWGS84 = 0 AND yWGS84 = 0) OR (xWGS84 IS NULL AND yWGS84 IS NULL)) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                   End Select

                   _DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                   ' An empty or missing result skips the mode silently and moves on to the next
                   ' table.
                   If _DataSet Is Nothing Then
                   ElseIf _DataSet.Tables(0).Rows.Count = 0 Then
                   Else
                       Select Case enmMode
                           Case 1
                               SetProgressData("Datenpflege für Beobachtungen (Koordinaten) wird durchgeführt... Bitte warten...", 0, _DataSet.Tables(0).Rows.Count, 0)
                           Case 2
                               SetProgressData("Datenpflege für Papierkorb (Koordinaten) wird durchgeführt... Bitte warten...", 0, _DataSet.Tables(0).Rows.Count, 0)
                       End Select
                       For Each objRow As Object In _DataSet.Tables(0).Rows
                           strGUID_Datensatz = NZ(objRow.Item("GUID_Daten"), "").ToString
                           lngMTB = NZ(objRow.Item("MTB"), 0)
                           lngMTBQ = NZ(objRow.Item("MTBQ"), 0)
                           ' Raster goes through Val, so text such as "12" becomes 12 and text
                           ' that does not start with a digit becomes 0, which falls through to
                           ' the quadrant.
                           lngRaster = Val(NZ(objRow.Item("Raster"), 0))
                           lngTolranz = NZ(objRow.Item("ID_Toleranz"), 0)

                           ' The step is taken before the MTB check, so skipped rows still advance
                           ' the bar towards the row count set above.
                           PerfomProgressStep()
                           ' The query only excludes NULL sheets; a stored 0 passes the SQL and is
                           ' dropped here.
                           If lngMTB = 0 Then Continue For


                           ' Grid cell wins over quadrant, and with neither the sheet alone is
                           ' used with 0. Example: MTB 5814, MTBQ 3, Raster 0 leads to
                           ' SetNewFundpunktTK25(5814, 3).
                           If lngRaster > 0 Then
                               objFP.SetNewFundpunktTK25(lngMTB, lngRaster)
                           ElseIf lngMTBQ > 0 Then
                               objFP.SetNewFundpunktTK25(lngMTB, lngMTBQ)
                           Else
                               objFP.SetNewFundpunktTK25(lngMTB, 0)
                           End If

                           ' Numbers are converted with the current culture, so commas are
                           ' replaced by points to keep the SQL literal valid: 8,4521 becomes
                           ' 8.4521. The GUID literal is built by FormatGUID for the active DBMS.
                           strSQL = "UPDATE " + If(enmMode = 1, "tblDaten", "tblTrash") + " SET xWGS84=" + objFP.X.ToString.Replace(",", ".") + ",yWGS84=" + objFP.Y.ToString.Replace(",", ".") + ",Date_Changed=" + strDate + " WHERE GUID_Daten=" + FormatGUID(strGUID_Datensatz, DataBase.OLEDBConnection, ",", True)
                           _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                       Next
                   End If

               Next

               RaiseEvent LogAction("DoWork_Beobachtungen_Koordinaten: Fertiggestellt")
               Return True
           Catch ex As Exception
               ' Any database or conversion error ends both modes at once; rows already updated in
               ' the first mode are not rolled back here.
               Throw New Exception("Die Datenpflege für die Koordinaten war nicht erfolgreich.", ex)
           Finally
               ' Runs on success and failure, releasing whichever dataset the last mode loaded.
               CloseDataset()
           End Try
       End Function

       ''' <summary>
       ''' Order matters: the bounding-box reset must come before the final query, because that
       ''' query picks exactly the rows whose four bounds are 0. Geometries whose GUID_Ort is locked
       ''' under ID_Entity=2 are excluded from every step after the five fixed updates.
       ''' </summary>
       Private Function DoWork_OrteUndGebiete() As Boolean
           Dim strSQL As String
           Try
               RaiseEvent LogAction("DoWork_OrteUndGebiete: Start")
               ' These five updates run unconditionally on every call and are repeatable, since
               ' they set a constant value.
               _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblGeometrie SET ID_Verwendung=-1 WHERE GUID_Ort=" + FormatGUID("{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", DataBase.OLEDBConnection, ",", True),
                   DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
               _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblGeometrie SET ID_Verwendung=-1 WHERE GUID_Ort=" + FormatGUID("{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", DataBase.OLEDBConnection, ",", True),
                   DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
               _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblGeometrie SET ID_Verwendung=-1 WHERE GUID_Ort=" + FormatGUID("{83F70756-78E4-478B-BCB7-15B37E126527}", DataBase.OLEDBConnection, ",", True),
                   DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
               _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblGeometrie SET ID_Verwendung=-1 WHERE GUID_Ort=" + FormatGUID("{279CA18A-72CD-42F2-9169-01E9916811BB}", DataBase.OLEDBConnection, ",", True),
                   DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
               _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblGeometrie SET ID_Verwendung=-1 WHERE GUID_Ort=" + FormatGUID("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", DataBase.OLEDBConnection, ",", True),
                   DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)

               'Dublettenprüfung
               Select Case DataBase.DBMS
                   ' The DBMS branches differ only in how GUID_Ort is cast to text so MIN can pick
                   ' one GUID per group (length 38 for Oracle, 36 otherwise; Case Else uses MIN on
                   ' the raw column). Grouping by ID_Ort and keeping counts above 1 yields one row
                   ' per duplicated ID, carrying the textually smallest GUID.
                   Case eDBMS.eSQLServer
                       strSQL = "SELECT A.ID_Ort AS ID_Ort,A.GUID_Ort AS GUID_Ort FROM " +
                                "(SELECT MIN(ID_Ort) AS ID_Ort,COUNT(ID_Ort) AS Anzahl,MIN(CAST(GUID_Ort AS VARCHAR(36))) AS GUID_Ort " +
                                "FROM tblGeometrie " +
                                "WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) " +
                                "GROUP BY ID_Ort) A " +
                                "WHERE A.Anzahl > 1"
                   Case eDBMS.eOracle
                       strSQL = "SELECT A.ID_Ort AS ID_Ort,A.GUID_Ort AS GUID_Ort FROM " +
                                "(SELECT MIN(ID_Ort) AS ID_Ort,COUNT(ID_Ort) AS Anzahl,MIN(CAST(GUID_Ort AS VARCHAR(38))) AS GUID_Ort " +
                                "FROM tblGeometrie " +
                                "WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) " +
                                "GROUP BY ID_Ort) A " +
                                "WHERE A.Anzahl > 1"
                   Case eDBMS.ePostGreSQL
                       strSQL = "SELECT A.ID_Ort AS ID_Ort,A.GUID_Ort AS GUID_Ort FROM " +
                                "(SELECT MIN(ID_Ort) AS ID_Ort,COUNT(ID_Ort) AS Anzahl,MIN(CAST(GUID_Ort AS CHARACTER VARYING(36))) AS GUID_Ort " +
                                "FROM tblGeometrie " +
                                "WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) " +
                                "GROUP BY ID_Ort) A " +
                                "WHERE A.Anzahl > 1"
                   Case eDBMS.eSQLServerCompact
                       strSQL = "SELECT A.ID_Ort AS ID_Ort,A.GUID_Ort AS GUID_Ort FROM " +
                                "(SELECT MIN(ID_Ort) AS ID_Ort,COUNT(ID_Ort) AS Anzahl,MIN(CAST(GUID_Ort AS NVARCHAR(36))) AS GUID_Ort " +
                                "FROM tblGeometrie " +
                                "WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) " +
                                "GROUP BY ID_Ort) A " +
                                "WHERE A.Anzahl > 1"
                   Case Else
                       strSQL = "SELECT A.ID_Ort AS ID_Ort,A.GUID_Ort AS GUID_Ort FROM " +
                                "(SELECT MIN(ID_Ort) AS ID_Ort,COUNT(ID_Ort) AS Anzahl,MIN(GUID_Ort) AS GUID_Ort " +
                                "FROM tblGeometrie " +
                                "WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) " +
                                "GROUP BY ID_Ort) A " +
                                "WHERE A.Anzahl > 1"
               End Select
               ' Locked geometries are left out of the grouping, so an ID shared by one unlocked
               ' and one locked row is not counted as a duplicate.
               _DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)

               ' The maximum is read once over the whole table, locked rows included, and each
               ' renumbered row takes the next integer: with a maximum of 120 and two duplicate
               ' groups the new IDs are 121 and 122. Only one row per group moves per run, so an
               ' ID held by three rows still leaves two sharing it until the next run.
               Dim lngMaxID As Integer = _App.NetObjects.Access.DMax(DataBase.OLEDBConnection, "ID_Ort", "tblGeometrie", "", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
               Dim strGUID_Geometrie As String
               Dim lngCount As Integer = 0

               If _DataSet IsNot Nothing AndAlso _DataSet.Tables(0).Rows.Count > 0 Then
                   SetProgressData("Doppelte ID_Ort werden bereinigt... Bitte warten...", 0, _DataSet.Tables(0).Rows.Count, 0)
                   For Each objDataRow As Object In _DataSet.Tables(0).Rows
                       strGUID_Geometrie = NZ(objDataRow.Item("GUID_Ort"), "").ToString()
                       PerfomProgressStep()
                       ' An empty GUID is skipped before lngMaxID is raised, so no ID number is
                       ' used up.
                       If strGUID_Geometrie.Trim = "" Then Continue For
                       lngMaxID += 1
                       strSQL = "UPDATE tblGeometrie SET ID_Ort=" + CStr(lngMaxID) + " WHERE GUID_Ort=" + FormatGUID(strGUID_Geometrie, DataBase.OLEDBConnection, ",", True)
                       _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                       lngCount += 1
                       ' The test is above 500, so a collection happens after every 501 renumbered
                       ' rows.
                       If lngCount > 500 Then
                           GC.Collect()
                           lngCount = 0
                       End If
                   Next
               End If

               ' Counts unlocked rows with at least one NULL bound; the count decides whether a
               ' reset runs and sizes the progress bar, e.g. 12000 rows give Floor(2.4)+1 = 3
               ' steps.
               lngCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (xMinBBox IS NULL OR xMaxBBox IS NULL OR yMinBBox IS NULL OR yMaxBBox IS NULL)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
               If lngCount > 0 Then
                   Select Case DataBase.DBMS
                       Case eDBMS.eSQLServer
                           SetProgressData("Räumliche Ausdehnung der Orte wird zurückgesetzt... Bitte warten...", 0, CInt(Math.Floor(lngCount / 5000)) + 1, 0)
                           ' TOP(5000) caps each statement; rows just updated no longer have NULL
                           ' bounds, so every pass shrinks the remaining set and the loop ends
                           ' when Execute returns fewer than 1.
                           strSQL = "UPDATE TOP(5000) tblGeometrie SET xMinBBox=0,yMinBBox=0,xMaxBBox=0,yMaxBBox=0 WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (xMinBBox IS NULL OR xMaxBBox IS NULL OR yMinBBox IS NULL OR yMaxBBox IS NULL)"
                           Do
                               lngCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                               If lngCount < 1 Then Exit Do
                               PerfomProgressStep()
                               ' Lets the window repaint and handle input between batches.
                               System.Windows.Forms.Application.DoEvents()
                           Loop
                       Case eDBMS.ePostGreSQL
                           SetProgressData("Räumliche Ausdehnung der Orte wird zurückgesetzt... Bitte warten...", 0, CInt(Math.Floor(lngCount / 5000)) + 1, 0)
                           ' The value text continues with the other three assignments after the
                           ' first 0, so the SET clause covers all four bounds; the batch size
                           ' 5000 and the Progress object are handed to UpdateFieldValue.
                           _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblGeometrie", "xMinBBox", "0,yMinBBox=0,xMaxBBox=0,yMaxBBox=0", "NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (xMinBBox IS NULL OR xMaxBBox IS NULL OR yMinBBox IS NULL OR yMaxBBox IS NULL)", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, False)
                       Case eDBMS.eOracle
                           SetProgressData("Räumliche Ausdehnung der Orte wird zurückgesetzt... Bitte warten...", 0, CInt(Math.Floor(lngCount / 5000)) + 1, 0)
                           ' ROWNUM < 5001 limits each statement to 5000 rows, giving the same
                           ' batch loop as the SQL Server branch.
                           strSQL = "UPDATE tblGeometrie SET xMinBBox=0,yMinBBox=0,xMaxBBox=0,yMaxBBox=0 WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (xMinBBox IS NULL OR xMaxBBox IS NULL OR yMinBBox IS NULL OR yMaxBBox IS NULL) AND ROWNUM < 5001"
                           Do
                               lngCount = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                               If lngCount < 1 Then Exit Do
                               PerfomProgressStep()
                               System.Windows.Forms.Application.DoEvents()
                           Loop
                       Case Else
                           ' Other DBMS run a single unbounded update, so the bar has one step.
                           SetProgressData("Räumliche Ausdehnung der Orte wird zurückgesetzt... Bitte warten...", 0, 1, 0)
                           strSQL = "UPDATE tblGeometrie SET xMinBBox=0,yMinBBox=0,xMaxBBox=0,yMaxBBox=0 WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (xMinBBox IS NULL OR xMaxBBox IS NULL OR yMinBBox IS NULL OR yMaxBBox IS NULL)"
                           _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                           PerfomProgressStep()
                   End Select
               End If

               ' Picks rows whose four bounds are all 0, both those just reset and those stored as
               ' 0 before; rows at x=0 and y=0 are excluded.
               strSQL = "SELECT GUID_Ort AS GUID_Ort,WKB AS WKB,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Geometrietyp AS Geometrietyp FROM tblGeometrie WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND (xMinBBox=0 AND yMinBBox=0 AND xMaxBBox=0 AND yMaxBBox=0) AND (xWGS84 <> 0 OR yWGS84 <> 0)"
               _DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, strSQL, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
               Dim dblLong_Radius As Double
               Dim dblLat_Radius As Double
               Dim dZone As Integer
               Dim objGeo As Geometry
               lngCount = 0

               If _DataSet IsNot Nothing AndAlso _DataSet.Tables(0).Rows.Count > 0 Then
                   SetProgressData("Räumliche Ausdehnung der Orte wird berechnet... Bitte warten...", 0, _DataSet.Tables(0).Rows.Count, 0)
                   For Each objDataRow As Object In _DataSet.Tables(0).Rows
                       dblLong_Radius = 0
                       dblLat_Radius = 0
                       dZone = 0
                       objGeo = Nothing
                       PerfomProgressStep()
                       strGUID_Geometrie = NZ(objDataRow.Item("GUID_Ort"), "").ToString()
                       If strGUID_Geometrie.Trim = "" Then Continue For

                       ' The geometry is built from the selected WKB, coordinate and Geometrietyp
                       ' columns. When it is Nothing the row keeps its zero bounds and is selected
                       ' again on the next run.
                       objGeo = _App.NetObjects.Functions.GetGeometryFromGeometryDataRow(objDataRow)

                       If objGeo IsNot Nothing Then
                           _App.NetObjects.Functions.Update_Geometry_Orte(DataBase, strGUID_Geometrie, objGeo, "", True)
                       End If

                       lngCount += 1
                       ' Same 501-row rhythm as the renumbering loop above.
                       If lngCount > 500 Then
                           GC.Collect()
                           lngCount = 0
                       End If

                   Next
               End If

               RaiseEvent LogAction("DoWork_OrteUndGebiete: Fertiggestellt")
               Return True
           Catch ex As Exception
               ' Steps already done, such as renumbered IDs or reset bounds, are not undone by
               ' this handler.
               Throw New Exception("Die Datenpflege für Orte und Gebiete war nicht erfolgreich.", ex)
           Finally
               CloseDataset()
           End Try
       End Function

#End Region

End Class

' Assigns attribute values from a polygon shapefile to point records in tblDaten by testing which
' polygon contains each point. DoWork_ImportShapeInfos reads the file, EPSG code, target field and
' options from frmImportShapeInfos and reprojects the polygons to WGS84. It then builds one WHERE
' filter that limits tblDaten to the polygons' bounding box and to unlocked rows, and, unless
' replacing, to rows whose target field is still empty. Matching rows are read in batches ordered
' by ID_Daten, each polygon lookup is cached by rounded coordinates, and record or detail IDs are
' grouped by the value they should receive. A final stage writes each group with chunked UPDATE
' statements and bulk-inserts new tblDetails rows for records that lack the chosen detail field.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports Npgsql
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms

Partial Public Class clsDataMaintenance

#Region "Functions"


    'Partial Functions
    Private Function DoWork_ImportShapeInfos() As Boolean

        Dim i As Integer
        Dim f As New frmImportShapeInfos

        ' Created only after the projection succeeds; used to build the test point for every
        ' database row.
        Dim geomfact As NetTopologySuite.Geometries.GeometryFactory = Nothing

        ' Highest ID_Daten read so far; each batch query asks only for rows above it, so starting
        ' at 0 makes the first batch cover rows with ID_Daten above 0.
        Dim lngIDPoint As Integer = 0
        Dim sbSQL As New System.Text.StringBuilder
        Dim sbFilterWHere As New System.Text.StringBuilder
        Dim sbValues As New System.Text.StringBuilder
        Dim strNeueWerte As String = ""

        Dim ds As System.Data.DataSet
        Dim drShapeInfo As DotSpatial.Data.Feature
        Dim alShapeInfos As List(Of IFeature)
        Dim Entf As Double
        ' Maps a rounded coordinate key to the shape value found there, including an empty string
        ' when no polygon matched, so the spatial test runs once per distinct key.
        Dim dictShapeInfos As New Dictionary(Of String, String)
        ' Maps each new value to the IDs to UPDATE: GUID_Daten for the tblDaten columns, but
        ' GUID_Details of existing detail rows when the target is Zusatzfeld; the save stage
        ' switches on the same DataBaseField, so the kind of ID always matches the WHERE column it
        ' is used with.
        Dim dictMerkmale_Neu As New Dictionary(Of String, List(Of String))
        ' Maps each new value to the GUID_Daten of records that have no tblDetails row for the
        ' chosen UserItem yet; these records get new rows inserted instead of updated.
        Dim dictZusatzfelder_Neu As New Dictionary(Of String, List(Of String))

        Dim l As List(Of String)
        Dim Key As String
        Dim Value As String
        Dim x As Double
        Dim y As Double

        Dim strGUID_Daten As String = ""
        Dim strGUID_Details As String = ""
        Dim strSQL As String = ""
        Dim strProj4 As String = ""

        Dim fs As FeatureSet
        Dim fContains As Boolean = False

        Dim drDaten As DataRow

        Dim dt As DataTable
        Dim dr As DataRow

        Dim lngCount As Integer = 0
        Dim RowCount As Integer = 0
        ' Set when the user confirms a cancel during the scan or the first save stage; every later
        ' save step checks it and is skipped.
        Dim blnCancelRequested As Boolean = False

        ' Throws when no Application is set; returns True without doing any work when a cancel was
        ' already requested.
        If Application Is Nothing Then
            Throw New Exception("Internal error (Forms.frmDataShapeInfos): No clsApplication available!")
        End If

        If Me.CancelRequested = True Then
            Return True
        End If

        f.Application = Me.Application

        ' Leaving by Exit Function returns the Boolean default False, so a dialog not closed with
        ' OK, a missing file, an empty or non-polygon layer, and a failed projection all report
        ' False without touching the database.
        If Not f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Exit Function
        End If
        If Not File.Exists(f.ShapeFile.Trim()) Then
            Exit Function
        End If

        ' The opened file is copied into fs and then closed and disposed, so the projection below
        ' works on fs and the file handle is released right away.
        Dim fsOriginal As FeatureSet = DotSpatial.Data.FeatureSet.OpenFile(f.ShapeFile.Trim())

        If fsOriginal.NumRows = 0 Then
            Exit Function
        End If
        If Not fsOriginal.FeatureType = DotSpatial.Data.FeatureType.Polygon Then
            Exit Function
        End If

        fs = Me._App.NetObjects.GISFunctions.CopyFeatureSet(fsOriginal)
        fsOriginal.Close()
        fsOriginal.Dispose()

        fs.UpdateExtent()
        ' The EPSG code from the dialog is turned into a PROJ.4 string and fs is reprojected from
        ' it to WGS84, so its coordinates and extent compare directly with the xWGS84 and yWGS84
        ' columns.
        Me._App.NetObjects.CoordSys.FromEPSG(f.EPSG)
        strProj4 = Me._App.NetObjects.CoordSys.PROJ4String

        ' ## fs ist ein FeatureSet and Koordinatensystem is richtig

        If Not Me._App.NetObjects.Projection.ProjectFeatureSet(fs, strProj4, clsCoordinateSystems.Proj4_WGS84) Then
            Return False
        End If
        geomfact = NetTopologySuite.NtsGeometryServices.Instance.CreateGeometryFactory()


        ' Cancel is offered only when a progress display exists and no cancel was requested
        ' before.
        If Not Me.Progress Is Nothing AndAlso CancelRequested = False Then
            Me.Progress.AllowCancel = True
        End If

        ' Bounding-box prefilter on the polygons' WGS84 extent. ToString follows the current
        ' culture, which may write a comma as the decimal separator, so commas are replaced to
        ' keep valid SQL numbers; for example 7,5 becomes 7.5.
        sbFilterWHere.Append("tblDaten.xWGS84 >= " & fs.Extent.MinX.ToString().Replace(",", ".") & " AND ")
        sbFilterWHere.Append("tblDaten.xWGS84 <=" & fs.Extent.MaxX.ToString().Replace(",", ".") & " AND ")


        sbFilterWHere.Append("tblDaten.yWGS84 >= " & fs.Extent.MinY.ToString().Replace(",", ".") & " AND ")
        sbFilterWHere.Append("tblDaten.yWGS84 <= " & fs.Extent.MaxY.ToString().Replace(",", "."))

        ' Without ReplaceInfos only rows whose target is still empty are read. Each DBMS gets its
        ' own null test (ISNULL, COALESCE, or IS NULL OR = ''). Oracle compares NVL with a single
        ' space because Oracle treats an empty string as NULL.
        If Not f.ReplaceInfos Then
            'Kommentar: Nur Daten filtern die kein Merkmal haben
            Select Case Me.DataBase.DBMS
                Case Enums.eDBMS.eSQLServer '2
                    Select Case f.DataBaseField
                        Case clsEnums.eShapeInfoImportField.Biotop
                            sbFilterWHere.Append(" AND ISNULL(tblDaten.Biotop,'')=''")
                        Case clsEnums.eShapeInfoImportField.Ortsbezeichnung
                            sbFilterWHere.Append(" AND ISNULL(tblDaten.Ortsbezeichnung,'')=''")
                        Case clsEnums.eShapeInfoImportField.Merkmal
                            sbFilterWHere.Append(" AND ISNULL(tblDaten.Merkmal,'')=''")
                        Case clsEnums.eShapeInfoImportField.Region
                            sbFilterWHere.Append(" AND ISNULL(tblDaten.Region,'')=''")
                        Case clsEnums.eShapeInfoImportField.Zusatzfeld

                            ' For Zusatzfeld, empty means the record has no tblDetails row with
                            ' this UserItem. Quotes in the name are doubled so the literal stays
                            ' intact.
                            sbFilterWHere.Append(" AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE UserItem='" & f.DetailFieldName.Trim().Replace("'", "''") & "')")

                    End Select


                Case Enums.eDBMS.eOracle '3

                    Select Case f.DataBaseField
                        Case clsEnums.eShapeInfoImportField.Biotop
                            sbFilterWHere.Append(" AND NVL(tblDaten.Biotop,' ')=' '")
                        Case clsEnums.eShapeInfoImportField.Ortsbezeichnung
                            sbFilterWHere.Append(" AND NVL(tblDaten.Ortsbezeichnung,' ')=' '")
                        Case clsEnums.eShapeInfoImportField.Merkmal
                            sbFilterWHere.Append(" AND NVL(tblDaten.Merkmal,' ')=' '")
                        Case clsEnums.eShapeInfoImportField.Region
                            sbFilterWHere.Append(" AND NVL(tblDaten.Region,' ')=' '")
                        Case clsEnums.eShapeInfoImportField.Zusatzfeld
                            ' Oracle and PostgreSQL apply UPPER to both sides, so the detail name
                            ' matches regardless of case.
                            sbFilterWHere.Append(" AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE UPPER(UserItem)=UPPER('" & f.DetailFieldName.Trim().Replace("'", "''") & "'))")
                    End Select

                Case Enums.eDBMS.ePostGreSQL '4
                    Select Case f.DataBaseField
                        Case clsEnums.eShapeInfoImportField.Biotop
                            sbFilterWHere.Append(" AND COALESCE(tblDaten.Biotop,'')=''")
                        Case clsEnums.eShapeInfoImportField.Ortsbezeichnung
                            sbFilterWHere.Append(" AND COALESCE(tblDaten.Ortsbezeichnung,'')=''")
                        Case clsEnums.eShapeInfoImportField.Merkmal
                            sbFilterWHere.Append(" AND COALESCE(tblDaten.Merkmal,'')=''")
                        Case clsEnums.eShapeInfoImportField.Region
                            sbFilterWHere.Append(" AND COALESCE(tblDaten.Region,'')=''")
                        Case clsEnums.eShapeInfoImportField.Zusatzfeld
                            sbFilterWHere.Append(" AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE UPPER(UserItem)=UPPER('" & f.DetailFieldName.Trim().Replace("'", "''") & "'))")
                    End Select

                Case Else
                    Select Case f.DataBaseField
                        Case clsEnums.eShapeInfoImportField.Biotop
                            sbFilterWHere.Append(" AND (tblDaten.Biotop IS NULL OR tblDaten.Biotop='')")
                        Case clsEnums.eShapeInfoImportField.Ortsbezeichnung
                            sbFilterWHere.Append(" AND (tblDaten.Ortsbezeichnung IS NULL OR tblDaten.Ortsbezeichnung='')")
                        Case clsEnums.eShapeInfoImportField.Merkmal
                            sbFilterWHere.Append(" AND (tblDaten.Merkmal IS NULL OR tblDaten.Merkmal='')")
                        Case clsEnums.eShapeInfoImportField.Region
                            sbFilterWHere.Append(" AND (tblDaten.Region IS NULL OR tblDaten.Region='')")
                        Case clsEnums.eShapeInfoImportField.Zusatzfeld
                            sbFilterWHere.Append(" AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE UserItem='" & If(f.DetailFieldName, "").Replace("'", "''") & "')")
                    End Select


            End Select
        End If
        ' A filter typed in the dialog is ANDed in as written. For the server DBMSs, bare
        ' Flag_Filter references are qualified with the filter table name, which is why the count
        ' and batch queries join that table.
        If Not f.DataBaseFilter.Trim() = "" Then
            Dim str As String = f.DataBaseFilter.Trim()
            Select Case Me.DataBase.DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL '2, 3, 4
                    str = str.Replace("Flag_Filter", Me.DataBase.FilterTable & ".Flag_Filter")
                Case Else
                    'Kommentar: do nothing --> Future Use
            End Select
            sbFilterWHere.Append(" AND (" & str.Trim() & ")")
        End If
        ' Records with a lock entry (ID_Entity=1 and ID_Locktype above 0) are never read, so
        ' locked rows keep their values.
        sbFilterWHere.Append(" AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

        ' For Region and Zusatzfeld only records with no GUID_Ort, or with Flag_Basisort=1,
        ' qualify. Oracle again tests GUID_Ort through NVL with a space.
        If f.DataBaseField = clsEnums.eShapeInfoImportField.Region OrElse f.DataBaseField = clsEnums.eShapeInfoImportField.Zusatzfeld Then
            Select Case DataBase.DBMS
                Case Enums.eDBMS.eSQLServer '2
                    sbFilterWHere.Append(" AND (tblDaten.GUID_Ort IS NULL OR tblDaten.Flag_Basisort=1)")

                Case Enums.eDBMS.ePostGreSQL '4
                    sbFilterWHere.Append(" AND (tblDaten.GUID_Ort IS NULL OR tblDaten.Flag_Basisort=1)")
                Case Enums.eDBMS.eOracle '3
                    sbFilterWHere.Append(" AND (NVL(tblDaten.GUID_Ort,' ') = ' ' OR tblDaten.Flag_Basisort=1)")
                Case Else
                    sbFilterWHere.Append(" AND (tblDaten.GUID_Ort IS NULL OR tblDaten.Flag_Basisort=1)")

            End Select
        End If

        ' Counts the matching rows for the progress range. The joins give the filter the same
        ' tables the batch query provides: tblDatenZusatz and, on the server DBMSs, the filter
        ' table.
        Select Case Me.DataBase.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL '2, 3, 4
                RowCount = Me._App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblDaten LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten " _
                                                                                     & "LEFT OUTER JOIN " & Me.DataBase.FilterTable & " ON tblDaten.GUID_Daten=" & Me.DataBase.FilterTable & ".GUID_Daten",
                                                             sbFilterWHere.ToString(), 0, Nothing, True)
            Case Else
                RowCount = Me._App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblDaten LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten",
                                                             sbFilterWHere.ToString(), 0, Nothing, True)
        End Select

        ' RowCount sets the range here, and the scan below calls PerformStep once per row read,
        ' including rows whose value comes from the cache or turns out empty.
        Me.SetProgressData("Shape-Informationen werden ermittelt... Bitte warten...", 0, RowCount, 0)
        System.Windows.Forms.Application.DoEvents()

        ' Keyset paging: each pass reads the next batch of rows with ID_Daten above the last one
        ' seen. The loop ends when a pass returns no rows or the user confirms a cancel.
        While True
            If Not Me.Progress Is Nothing Then
                Me.Progress.IsShowFooterText = False
                System.Windows.Forms.Application.DoEvents()
            End If

            ' The query is rebuilt on every pass because the ID_Daten bound changes.
            sbSQL.Clear()
            sbSQL.Append("SELECT ")
            Select Case Me.DataBase.DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eAccess ' 1, 2
                    ' Batch size is 25000 rows: TOP here, ROWNUM for Oracle and LIMIT for
                    ' PostgreSQL and MySQL further down. A DBMS with none of these reads all
                    ' matching rows in the first batch, and the next query returns none.
                    sbSQL.Append("TOP (25000) ")
            End Select
            ' GUID_Details comes from the LEFT JOIN on tblDetails restricted to the chosen
            ' UserItem, so it is null when the record has no such detail row; the Zusatzfeld case
            ' below uses this to choose between update and insert.
            sbSQL.Append("tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.Merkmal AS Merkmal, tblDaten.Region AS Region, tblDaten.Ortsbezeichnung AS Ortsbezeichnung, tblDaten.Biotop AS Biotop, tblDaten.GUID_Daten AS GUID_Daten, ")
            sbSQL.Append("tblDetails.GUID_Details AS GUID_Details, tblDaten.ID_Daten AS ID_Daten FROM tblDaten ")

            Select Case Me.DataBase.DBMS
                Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eOracle '4, 3
                    ' Oracle and PostgreSQL match UserItem case-insensitively through UPPER; the
                    ' others use plain equality.
                    sbSQL.Append("LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten=tblDetails.GUID_Daten AND UPPER(tblDetails.UserItem)=UPPER('" & If(f.DetailFieldName, "").Replace("'", "''") & "') ")
                Case Else
                    sbSQL.Append("LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten=tblDetails.GUID_Daten AND tblDetails.UserItem='" & If(f.DetailFieldName, "").Replace("'", "''") & "' ")
            End Select

            sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")

            Select Case Me.DataBase.DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eSQLServerCompact '2, 3, 4, 5
                    sbSQL.Append("LEFT OUTER JOIN " & Me.DataBase.FilterTable & " ON tblDaten.GUID_Daten=" & Me.DataBase.FilterTable & ".GUID_Daten ")
            End Select

            sbSQL.Append("WHERE ")
            ' The filter always holds at least the extent test, so this branch always runs and the
            ' ID_Daten bound is always part of the query.
            If sbFilterWHere.Length > 0 Then
                sbSQL.Append("(" & sbFilterWHere.ToString() & ") AND ID_Daten > " & lngIDPoint & " ")
            End If
            sbSQL.Append("ORDER BY ID_Daten")

            Select Case Me.DataBase.DBMS
                Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL '4, 5
                    sbSQL.Append(" LIMIT 25000")
                Case Enums.eDBMS.eOracle '3
                    ' ROWNUM is assigned before ORDER BY at the same query level, so the batch
                    ' is cut from the sorted query.
                    sbSQL.Insert(0, "SELECT * FROM (").Append(") WHERE ROWNUM < 25001")
            End Select
            ds = Me.DataBase.GetDataset(sbSQL.ToString())


            ' An empty batch means every row above lngIDPoint has been read.
            If ds.Tables(0).Rows.Count = 0 Then
                Exit While
            End If

            ' The batch is sorted by ID_Daten, so lngIDPoint ends each pass at the batch's highest
            ' ID, which becomes the lower bound of the next query. It is updated for every row,
            ' including rows skipped later, so no row is read twice.
            For Each drDaten In ds.Tables(0).Rows

                'Kommentar: GUID_Daten ermittels
                strGUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDaten("GUID_Daten").ToString(), ""), DataBase.OLEDBConnection)

                'Kommentar: GUID_Details ermitteln
                strGUID_Details = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDaten("GUID_Details").ToString(), ""), DataBase.OLEDBConnection)

                'Kommentar: ID_Daten ermitteln
                lngIDPoint = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDaten("ID_Daten"), 0)

                'Kommentar: Koordinaten ermitteln
                x = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(drDaten("xWGS84"))
                y = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(drDaten("yWGS84"))


                'Kommentar: Wrte ermitteln, in die die Punktkoordinaten übertragen werden sollen
                Key = x.ToString("0.00000") & "-" & y.ToString("0.00000")

                'Kommentar: Key nach ej Value prüfen, sodass kein mehrmaligen Räumlichen Abfragen mehr notwendig sind.
                strNeueWerte = ""
                ' The key rounds both coordinates to five decimals, so nearby points share one
                ' lookup and one result: x values of 8.1234561 and 8.1234564 both become 8.12346.
                ' The key text follows the current culture, which is harmless because it is only
                ' compared with other keys built the same way.
                If dictShapeInfos.ContainsKey(Key) Then
                    strNeueWerte = dictShapeInfos(Key)
                Else


                    'Kommentar: Polygone der Shape-Datei im Umkreis von 0,001 um den Punkt ermitteln.
                    Entf = 0.001
                    ' fs.Select narrows the polygons to those matched by a square of plus or minus
                    ' 0.001 degrees around the point; for example x=8.5, y=49.5 gives 8.499 to
                    ' 8.501 by 49.499 to 49.501. Each candidate then gets an exact test.
                    alShapeInfos = fs.Select(New DotSpatial.Data.Extent(x - Entf, y - Entf, x + Entf, y + Entf))

                    If alShapeInfos.Count > 0 Then

                        For Each drShapeInfo In alShapeInfos

                            fContains = False

                            'Kommentar: Prüfen ob Punkt innerhalb des Polygons liegt
                            If fContains = False Then
                                ' A distance of 0 counts a point lying on a polygon boundary as a
                                ' hit, which Contains alone would reject. Contains is tried only
                                ' when the distance test fails.
                                If drShapeInfo.Geometry.Distance(geomfact.CreatePoint(New Coordinate(x, y))) = 0 Then
                                    fContains = True
                                End If
                            End If

                            If fContains = False Then
                                If drShapeInfo.Geometry.Contains(geomfact.CreatePoint(New Coordinate(x, y))) Then
                                    fContains = True
                                End If
                            End If

                            If fContains Then
                                ' The first containing polygon wins, so where polygons overlap,
                                ' the order that fs.Select returns decides the value. The chosen
                                ' shape field is read as text.
                                strNeueWerte = CType(drShapeInfo.DataRow.Item(f.ShapeFieldName), String)
                                Exit For
                            End If

                        Next
                    End If

                    'Kommentar: Key mit dem ermittelten Wert hinzufügen, sodass die räumliche Abfrage nur einmal für den Key ausgeführt werden muss.

                    dictShapeInfos.Add(Key, strNeueWerte)
                End If

                ' A cancel during the scan asks for confirmation. Yes leaves the batch loop with
                ' nothing saved, because both save stages check the flag. No clears the click and
                ' continues.
                If Not Me.Progress Is Nothing Then
                    'Kommentar: IsCancelClicked setzen
                    If Me.Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            blnCancelRequested = True
                            Exit While
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If

                    Me.Progress?.PerformStep()

                End If

                'Kommentar: Wenn kein Wert ermittelt werden konnte --> die nächste Zeile abarbeiten.
                If strNeueWerte.Trim() = "" Then
                    ' A point outside every polygon, or inside one with an empty value, changes
                    ' nothing.
                    Continue For
                End If

                'Kommentar: Wert überprüfen, ob neuer Wert in die Datenbank gespeichert werden kann.
                Select Case f.DataBaseField
                    ' For the tblDaten columns, the record's GUID_Daten is collected under the new
                    ' value when the current value is empty or ReplaceInfos is set. Contains keeps
                    ' each GUID once per value, even if the join returns the record more than
                    ' once.
                    Case clsEnums.eShapeInfoImportField.Ortsbezeichnung
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDaten("Ortsbezeichnung"), "") = "" Or f.ReplaceInfos Then
                            'Kommentar: Wenn der Punkt keine Ortsbezeichnung hat oder ersetzt werden soll --> GUID_Daten dem neuen Wert zuordnen.
                            If dictMerkmale_Neu.ContainsKey(strNeueWerte) = False Then
                                l = New List(Of String)
                                dictMerkmale_Neu.Add(strNeueWerte, l)
                            End If
                            If dictMerkmale_Neu(strNeueWerte).Contains(strGUID_Daten) = False Then
                                dictMerkmale_Neu(strNeueWerte).Add(strGUID_Daten)
                            End If
                        End If
                    Case clsEnums.eShapeInfoImportField.Biotop
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDaten("Biotop"), "") = "" Or f.ReplaceInfos Then
                            If dictMerkmale_Neu.ContainsKey(strNeueWerte) = False Then
                                l = New List(Of String)
                                dictMerkmale_Neu.Add(strNeueWerte, l)
                            End If
                            If dictMerkmale_Neu(strNeueWerte).Contains(strGUID_Daten) = False Then
                                dictMerkmale_Neu(strNeueWerte).Add(strGUID_Daten)
                            End If
                        End If
                    Case clsEnums.eShapeInfoImportField.Merkmal
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDaten("Merkmal"), "") = "" Or f.ReplaceInfos Then
                            If dictMerkmale_Neu.ContainsKey(strNeueWerte) = False Then
                                l = New List(Of String)
                                dictMerkmale_Neu.Add(strNeueWerte, l)
                            End If
                            If dictMerkmale_Neu(strNeueWerte).Contains(strGUID_Daten) = False Then
                                dictMerkmale_Neu(strNeueWerte).Add(strGUID_Daten)
                            End If
                        End If
                    Case clsEnums.eShapeInfoImportField.Region
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drDaten("Region"), "") = "" Or f.ReplaceInfos Then
                            If dictMerkmale_Neu.ContainsKey(strNeueWerte) = False Then
                                l = New List(Of String)
                                dictMerkmale_Neu.Add(strNeueWerte, l)
                            End If
                            If dictMerkmale_Neu(strNeueWerte).Contains(strGUID_Daten) = False Then
                                dictMerkmale_Neu(strNeueWerte).Add(strGUID_Daten)
                            End If
                        End If
                    ' A record without a detail row for this UserItem is queued for insertion. An
                    ' existing detail row is overwritten only when ReplaceInfos is set; its
                    ' GUID_Details is then queued for the UPDATE.
                    Case clsEnums.eShapeInfoImportField.Zusatzfeld
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(strGUID_Details) Then
                            If dictZusatzfelder_Neu.ContainsKey(strNeueWerte) = False Then
                                l = New List(Of String)
                                dictZusatzfelder_Neu.Add(strNeueWerte, l)
                            End If
                            If dictZusatzfelder_Neu(strNeueWerte).Contains(strGUID_Daten) = False Then
                                dictZusatzfelder_Neu(strNeueWerte).Add(strGUID_Daten)
                            End If
                        Else
                            If f.ReplaceInfos Then
                                If dictMerkmale_Neu.ContainsKey(strNeueWerte) = False Then
                                    l = New List(Of String)
                                    dictMerkmale_Neu.Add(strNeueWerte, l)
                                End If
                                If dictMerkmale_Neu(strNeueWerte).Contains(strGUID_Details) = False Then
                                    dictMerkmale_Neu(strNeueWerte).Add(strGUID_Details)
                                End If
                            End If
                        End If
                End Select
            Next

        End While

        'Kommentar: Counter für den Fortschrittsbalken
        lngCount = 0

        'Kommentar: Wenn kein Abbruch = die Punkte mit dem gleichen Merkmal speichern
        If blnCancelRequested = False AndAlso (dictMerkmale_Neu.Keys.Count > 0 Or dictZusatzfelder_Neu.Keys.Count > 0) Then
            ' The save range is the number of distinct values across both dictionaries, because
            ' each value takes one PerformStep.
            If Not Me.Progress Is Nothing Then
                Me.Progress.InfoText = "Shape-Informationen werden gespeichert... Bitte warten..."
                Me.Progress.MinValue = 0
                Me.Progress.MaxValue = dictMerkmale_Neu.Keys.Count + dictZusatzfelder_Neu.Keys.Count
                Me.Progress.Value = 0
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        ' First save stage: one pass per distinct value in dictMerkmale_Neu. lngCount carries on
        ' into the insert stage, so the footer counts across both stages.
        If blnCancelRequested = False And dictMerkmale_Neu.Keys.Count > 0 Then
            For Each Key In dictMerkmale_Neu.Keys
                lngCount += 1
                If Not Me.Progress Is Nothing Then
                    Me.Progress.FooterText = "Speichere Ergebnis (" & lngCount & " / " & dictMerkmale_Neu.Keys.Count + dictZusatzfelder_Neu.Keys.Count & ")"
                    Me.Progress.IsShowFooterText = True
                    System.Windows.Forms.Application.DoEvents()
                End If

                ' The ID list is looked up before the prefix is applied, because Key is then
                ' reassigned and would no longer match the dictionary. With Praefix "A" and value
                ' "North", the stored text is "A North".
                l = dictMerkmale_Neu(Key)

                sbValues.Clear()

                If Not f.Praefix.Trim() = "" Then
                    Key = f.Praefix.Trim() & " " & Key
                End If

                ' IDs are joined into a comma list, which is sent once it exceeds MaxQueryLength
                ' or the last ID is added. The check runs after appending, so one list can pass
                ' the limit by one ID. For example, with 40-character IDs and a limit of 100, the
                ' third ID brings the list to 122 characters and triggers the UPDATE.
                For i = 0 To l.Count - 1

                    If sbValues.Length > 0 Then
                        sbValues.Append(",")
                    End If
                    sbValues.Append(l(i))

                    If sbValues.Length > Me.DataBase.MaxQueryLength Or i = l.Count - 1 Then

                        ' Each tblDaten update also stamps Date_Changed with the current time,
                        ' written in the date syntax of the connection.
                        Select Case f.DataBaseField
                            Case clsEnums.eShapeInfoImportField.Biotop
                                strSQL = "UPDATE tblDaten SET Biotop='" & Key.Replace("'", "''") & "', Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, False) & " WHERE GUID_Daten IN (" & sbValues.ToString() & ")"
                                Me.DataBase.Execute(strSQL)
                            Case clsEnums.eShapeInfoImportField.Ortsbezeichnung
                                strSQL = "UPDATE tblDaten SET Ortsbezeichnung='" & Key.Replace("'", "''") & "', Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, False) & " WHERE GUID_Daten IN (" & sbValues.ToString() & ")"
                                Me.DataBase.Execute(strSQL)
                            Case clsEnums.eShapeInfoImportField.Merkmal
                                strSQL = "UPDATE tblDaten SET Merkmal='" & Key.Replace("'", "''") & "', Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, False) & " WHERE GUID_Daten IN (" & sbValues.ToString() & ")"
                                Me.DataBase.Execute(strSQL)
                            Case clsEnums.eShapeInfoImportField.Region
                                strSQL = "UPDATE tblDaten SET Region='" & Key.Replace("'", "''") & "', Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, False) & " WHERE GUID_Daten IN (" & sbValues.ToString() & ")"
                                Me.DataBase.Execute(strSQL)
                            Case clsEnums.eShapeInfoImportField.Zusatzfeld
                                ' For Zusatzfeld the IDs are GUID_Details. The detail values are
                                ' overwritten first, then the owning tblDaten rows get a new
                                ' Date_Changed through a subquery on those same detail rows.
                                strSQL = "UPDATE tblDetails SET Wert='" & Key.Replace("'", "''") & "' WHERE GUID_Details IN (" & sbValues.ToString() & ")"
                                Me.DataBase.Execute(strSQL)
                                strSQL = "UPDATE tblDaten SET Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, False) & " WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE GUID_Details IN (" & sbValues.ToString() & "))"
                                Me.DataBase.Execute(strSQL)
                        End Select

                        ' Clearing after each UPDATE starts the next chunk; the UPDATE on the last
                        ' index leaves nothing pending.
                        sbValues.Clear()
                    End If
                Next

                ' A confirmed cancel here stops work on further values and skips the insert stage.
                ' UPDATEs already executed are not undone in this function.
                If Not Me.Progress Is Nothing Then
                    'Kommentar: IsCancelClicked setzen
                    If Me.Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            blnCancelRequested = True
                            Exit For
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If

                    Me.Progress?.PerformStep()

                End If

            Next
        End If

        'Kommentar: Wenn kein Abbruch = neue Zusatzfelder erstellen und falsch gesetzte Zusatzfelder kopieren.
        If blnCancelRequested = False And dictZusatzfelder_Neu.Keys.Count > 0 Then

            ' Second save stage: one bulk insert of new tblDetails rows per distinct value.
            For Each Key In dictZusatzfelder_Neu.Keys

                lngCount += 1
                If Not Me.Progress Is Nothing Then
                    Me.Progress.FooterText = "Speichere Ergebnis (" & lngCount & " / " & dictMerkmale_Neu.Keys.Count + dictZusatzfelder_Neu.Keys.Count & ")"
                    Me.Progress.IsShowFooterText = True
                    System.Windows.Forms.Application.DoEvents()
                End If

                l = dictZusatzfelder_Neu(Key)

                If Not f.Praefix.Trim() = "" Then
                    Key = f.Praefix.Trim() & " " & Key
                End If

                ' The WHERE 1=0 query returns no rows, only the tblDetails schema, so dt gets
                ' matching columns for the new rows.
                ds = Me.DataBase.GetDataset("SELECT * FROM tblDetails WHERE 1=0")
                dt = ds.Tables(0)

                For Each Value In l
                    dr = dt.NewRow()
                    With dr
                        If Me.DataBase.DBMS = Enums.eDBMS.eOracle Then
                            ' Oracle gets a newly formatted GUID and an upper-cased GUID_Daten
                            ' with quotes stripped. Other DBMSs get a plain new GUID, and
                            ' GUID_Daten with braces and quotes removed, since these values were
                            ' formatted by FormatGUID during the scan.
                            .Item("GUID_Details") = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(System.Guid.NewGuid().ToString(), DataBase.OLEDBConnection, ",", True).Replace("'", "").Trim()
                            .Item("GUID_Daten") = Value.ToUpper().Replace("'", "").Trim()
                        Else
                            .Item("GUID_Details") = System.Guid.NewGuid.ToString()
                            .Item("GUID_Daten") = Value.Replace("{", "").Replace("}", "").Replace("'", "").Trim()
                        End If
                        ' Each new row carries the dialog's DetailFieldName as UserItem, the
                        ' prefixed value as Wert, and 0 as ID_UF.
                        .Item("UserItem") = f.DetailFieldName
                        .Item("Wert") = Key
                        .Item("ID_UF") = 0
                    End With
                    dt.Rows.Add(dr)
                Next

                'Kommentar: Neue Zusatzfelder speichern
                Select Case Me.DataBase.DBMS
                    Case Enums.eDBMS.eOracle
                        ' Rows are written through the bulk insert for the current DBMS. On SQL
                        ' Server, the current transaction of DataBase is passed along.
                        Me._App.NetObjects.Access.OracleBulkInsert(Me.DataBase.OLEDBConnection, "tblDetails", dt, Me.DataBase.CommandTimeOut, Nothing, 0, True)
                    Case Enums.eDBMS.ePostGreSQL
                        Me._App.NetObjects.Access.PostgreSQLBulkInsert(DirectCast(Me.DataBase.OLEDBConnection, Npgsql.NpgsqlConnection), "tblDetails", dt, True)
                    Case Enums.eDBMS.eSQLServer
                        Me._App.NetObjects.Access.SQLBulkInsert(DirectCast(Me.DataBase.OLEDBConnection, SqlClient.SqlConnection), "tblDetails", dt, Me.DataBase.CommandTimeOut, DirectCast(Me.DataBase.OLEDBTransaction, SqlClient.SqlTransaction), 0, True)
                End Select


                If Not Me.Progress Is Nothing Then
                    'Kommentar: IsCancelClicked setzen
                    If Me.Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            ' A confirmed cancel in this stage returns True at once; rows inserted
                            ' for earlier values remain.
                            Return True
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If

                    Me.Progress?.PerformStep()

                End If


            Next

        End If

        ' Only a Region import refreshes the Region combo datasets. This also runs after a cancel
        ' confirmed during the scan or the first save stage, because those only set the flag; a
        ' cancel in the insert stage returns before this point.
        Select Case f.DataBaseField
            Case clsEnums.eShapeInfoImportField.Region
                Me._App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Region)
        End Select

        Return True


    End Function

#End Region

End Class

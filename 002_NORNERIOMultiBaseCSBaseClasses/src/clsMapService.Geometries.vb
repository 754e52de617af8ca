' Loads the place records of one map-server layer and keeps those whose geometry suits the layer's
' geometry type and touches the requested WGS84 box. It turns them into GDI+ drawing primitives in
' image pixel space. GetGeometries builds a query for the connection's database through
' _FuncMapServer and fetches rows through _Acc. It reads each row's geometry from WKB, or builds a
' point from separate WGS84 columns, and projects it with _Proj. Pixel positions come from
' GetImagePointFromCoords and PointToImagePoint, which both take the request data oData. Results
' leave through the ByRef lists, and the feature budget is shared through oData.ResultOrte and
' oData.FeatureCountFeatures.
Imports System.Data.OleDb
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Geometries.Implementation
Imports NetTopologySuite.Operation.Linemerge
Imports DotSpatial
Imports DotSpatial.Projections
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports DotSpatial.Symbology
Imports System.Drawing
Imports Point = System.Drawing.Point
Imports NORNERIO.Standard.BaseClasses
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports System.Runtime.InteropServices.Marshal

Partial Public Class clsMapService
    ''' <summary>
    ''' Fills five output lists for one layer: point markers, open line paths, polygon fill regions,
    ''' polygon outline paths (exterior ring and each hole) and label anchors. IsDrawGeometry
    ''' controls the marker, path and region lists, and IsDrawText controls the label list, so
    ''' either part can be left out. Returns False when the query yields no dataset or no rows.
    ''' Otherwise it returns True, even if every row was filtered out.
    ''' </summary>
    Private Function GetGeometries(ByVal oData As clsMapRequestData, ByVal oLayer As clsConfigMapServerLayer, ByVal IsDrawGeometry As Boolean, ByVal IsDrawText As Boolean, ByRef oPoints As List(Of Point), ByRef oLines As List(Of System.Drawing.Drawing2D.GraphicsPath), ByRef oPolygons As List(Of Region), ByRef oPolygonLines As List(Of System.Drawing.Drawing2D.GraphicsPath), ByRef oTextPoints As List(Of udtTextPoints)) As Boolean
        ' Pixel position of the current point or label anchor; it has no value when
        ' GetImagePointFromCoords cannot place the coordinates.
        Dim oImagePoint As Point? = Nothing
        Dim oGeoms As New List(Of Geometries.Geometry)
        Dim oGeom As Geometries.Geometry
        Dim oGeomWGS84 As Geometries.Geometry
        Dim strSQL As String
        Dim oDS As DataSet = Nothing

        'Punkte in WGS84
        Dim dXWGS84_Koord As Double
        Dim dYWGS84_Koord As Double

        'Properties
        Dim strCaptionValue As String = ""
        Dim strWhere As String = ""

        'Polygon mit den WGS84Koordinaten des vorhandenen Rechteck
        Dim oLineStringCoordinates As New List(Of Coordinate)
        Dim oPolygonWGS84 As Polygon

        'Anzuzeigende Geometrien (Windows-Geometrien = ohne Text)
        Dim oListAllPointsAsText As New List(Of String)
        ' Keys of pixel positions that already have a marker, as "X-Y". Entries are only added
        ' when IsDrawGeometry is set, so with text alone two points on the same pixel both get a
        ' label.
        Dim oListAllCaptionsAsText As New List(Of String)

        'Geometrien
        Dim oLineString As LineString
        Dim oMultiLineString As MultiLineString
        Dim oMultiLineStringNew As MultiLineString
        Dim oPolygon As Polygon
        Dim oMultiPolygon As MultiPolygon
        Dim oMultiPolygonNew As MultiPolygon
        Dim oudtTextPoint As udtTextPoints

        'Polygonpath
        Dim oGP As GraphicsPath
        Dim oRegion As Region
        ' Reused scratch buffer of pixel points, cleared before each ring or line string is
        ' collected.
        Dim oPointList As New List(Of Point)

        'Zurückgabelisten leeren
        oPoints = New List(Of Point)
        oLines = New List(Of System.Drawing.Drawing2D.GraphicsPath)
        oPolygons = New List(Of Region)
        oPolygonLines = New List(Of System.Drawing.Drawing2D.GraphicsPath)
        oTextPoints = New List(Of udtTextPoints)

        'WhereClause-> je nach Server bestimmen
        Select Case _Acc.DBMS(oLayer.Connection)
            Case eDBMS.ePostGreSQL
                strWhere = oData.WhereClauseOrte_PostGreSQL
            Case eDBMS.eOracle
                strWhere = oData.WhereClauseOrte_Oracle
            Case Else
                strWhere = oData.WhereClauseOrte_SQLServer
        End Select

        'Optionale Zusatzbedingung des Layers hinzufügen
        If oLayer.WhereClause.Trim() <> "" Then
            strSQL = _FuncMapServer.GetDataQuery_WMS_Map_Orte("(" & oLayer.WhereClause & ") AND (" & strWhere & ")", oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oLayer.MaxCount_WMS)
        Else
            strSQL = _FuncMapServer.GetDataQuery_WMS_Map_Orte(strWhere, oLayer.ID_GeometrieType, oLayer.ID_Ortstyp, oLayer.MaxCount_WMS)
        End If

        'Daten holen
        oDS = _Acc.GetDataSet(oLayer.Connection, strSQL, 0, False, Nothing, True, 0)
        If oDS Is Nothing Then Return False
        If oDS.Tables(0).Rows.Count = 0 Then Return False

        'Polygon für räumlichen Filter bilden (WGS84)
        oLineStringCoordinates.Add(New Coordinate(oData.xMinWGS84 - 0.01, oData.yMinWGS84 - 0.01))
        oLineStringCoordinates.Add(New Coordinate(oData.xMinWGS84 - 0.01, oData.yMaxWGS84 + 0.01))
        oLineStringCoordinates.Add(New Coordinate(oData.xMaxWGS84 + 0.01, oData.yMaxWGS84 + 0.01))
        oLineStringCoordinates.Add(New Coordinate(oData.xMaxWGS84 + 0.01, oData.yMinWGS84 - 0.01))
        oLineStringCoordinates.Add(New Coordinate(oData.xMinWGS84 - 0.01, oData.yMinWGS84 - 0.01))
        ' The same Factory also builds the fallback points below.
        oPolygonWGS84 = Factory.CreatePolygon(oLineStringCoordinates.ToArray())

        'DefaultWerte setzen
        If oData.FeatureCountFeatures = 0 Then oData.FeatureCountFeatures = 2000
        If oData.FeatureCountFeatures > 2000 Then oData.FeatureCountFeatures = 2000

        'Daten erzeugen
        For Each oDR As DataRow In oDS.Tables(0).Rows

            ' Reset so a geometry from the previous row cannot carry over when this row has no
            ' WKB.
            oGeom = Nothing

            'Geometrie lesen
            If NZ(oDR("WKB"), "").ToString().Trim() <> "" Then oGeom = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(oDR("WKB"), Byte()))

            'Punkt erstellen, falls keine Geometrie vorhanden
            If oGeom Is Nothing Then
                dXWGS84_Koord = CDbl_DE(NZ(oDR("xWGS84"), 0))
                dYWGS84_Koord = CDbl_DE(NZ(oDR("yWGS84"), 0))
                dXWGS84_Koord = Math.Round(dXWGS84_Koord, 5)
                dYWGS84_Koord = Math.Round(dYWGS84_Koord, 5)
                If dXWGS84_Koord <> 0 Or dYWGS84_Koord <> 0 Then
                    oGeom = Factory.CreatePoint(New Coordinate(dXWGS84_Koord, dYWGS84_Koord))
                End If
            End If

            'Nichts weiter machen, falls keine Geometrie vorhanden ist
            If oGeom Is Nothing Then Continue For

            'Geometrie überprüfen
            Select Case oLayer.ID_GeometrieType
                Case clsEnums.eMapServiceLayerGeometrieType.Polygon
                    Select Case oGeom.OgcGeometryType
                        Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                        Case Else
                            Continue For
                    End Select
                Case clsEnums.eMapServiceLayerGeometrieType.Linie
                    Select Case oGeom.OgcGeometryType
                        Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                        Case Else
                            Continue For
                    End Select
                Case clsEnums.eMapServiceLayerGeometrieType.Punkt
                    Select Case oGeom.OgcGeometryType
                        Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
                        Case Else
                            Continue For
                    End Select
            End Select

            'Checken ob der Punkt in der Box ist
            Try
                If oPolygonWGS84.Intersects(oGeom) = False Then Continue For
            Catch ex As Exception

            End Try

            'Caption immer nur setzen, wenn es sich dabei auch tatsächlich um Text handelt (die Werte unterschieden sich sonst z.T. erheblich zu der Anzeige in den Suchergebnissen)
            strCaptionValue = ""
            If CType(oDR, DataRow).Table.Columns.Contains(oLayer.CaptionFieldOrte) Then
                strCaptionValue = NZ(oDR(oLayer.CaptionFieldOrte), "").ToString().Trim()
            End If

            'Max-Anzahl liefern
            oData.ResultOrte = oData.ResultOrte + 1
            If oData.ResultOrte > oData.FeatureCountFeatures Then Exit For

            'Geometrie in WGS84 und Image-Punkte wandeln
            Select Case oGeom.OgcGeometryType
                Case OgcGeometryType.Point
                    ' The coordinates are read from the same geometry object right after the call.
                    ' They are then rounded to five decimals for the duplicate key and the pixel
                    ' lookup.
                    _Proj.ProjectGeometry(oGeom, 4326, oData.EPSG)
                    dXWGS84_Koord = oGeom.Coordinates(0).X : dYWGS84_Koord = oGeom.Coordinates(0).Y
                    dXWGS84_Koord = Math.Round(dXWGS84_Koord, 5) : dYWGS84_Koord = Math.Round(dYWGS84_Koord, 5)
                    ' A point already emitted at the same rounded coordinates skips the rest of
                    ' this row, including its label.
                    If oListAllPointsAsText.Contains(CStr(dXWGS84_Koord) & "-" & CStr(dYWGS84_Koord)) Then Continue For
                    oListAllPointsAsText.Add(CStr(dXWGS84_Koord) & "-" & CStr(dYWGS84_Koord))
                    oImagePoint = GetImagePointFromCoords(dXWGS84_Koord, dYWGS84_Koord, oData)
                    If oImagePoint.HasValue Then
                        ' A second duplicate check on the pixel: several nearby coordinates can
                        ' map to the same pixel, and only the first gets a marker and a label.
                        If oListAllCaptionsAsText.Contains(oImagePoint.Value.X.ToString() & "-" & oImagePoint.Value.Y.ToString()) = False Then
                            If IsDrawGeometry Then
                                oListAllCaptionsAsText.Add(oImagePoint.Value.X.ToString() & "-" & oImagePoint.Value.Y.ToString())
                                oPoints.Add(oImagePoint)
                            End If
                            If IsDrawText Then
                                oudtTextPoint = New udtTextPoints
                                ' Point labels sit 15 pixels above the marker, since GDI+ y grows
                                ' downwards, and carry no icon point.
                                oudtTextPoint.oPoint = New Point(oImagePoint.Value.X, oImagePoint.Value.Y - 15)
                                oudtTextPoint.oPointIcon = Nothing
                                oudtTextPoint.Text = strCaptionValue
                                oTextPoints.Add(oudtTextPoint)
                            End If
                        End If
                    End If

                    'MultiPoint
                Case OgcGeometryType.MultiPoint
                    _Proj.ProjectGeometry(oGeom, 4326, oData.EPSG)
                    ' Each coordinate of a MultiPoint is handled as its own point with the row's
                    ' caption. A duplicate coordinate skips only that coordinate, not the rest of
                    ' the MultiPoint.
                    For Each oCor As Coordinate In oGeom.Coordinates
                        dXWGS84_Koord = Math.Round(oCor.X, 5) : dYWGS84_Koord = Math.Round(oCor.Y, 5)
                        If oListAllPointsAsText.Contains(CStr(dXWGS84_Koord) & "-" & CStr(dYWGS84_Koord)) Then Continue For
                        oListAllPointsAsText.Add(CStr(dXWGS84_Koord) & "-" & CStr(dYWGS84_Koord))
                        oImagePoint = GetImagePointFromCoords(dXWGS84_Koord, dYWGS84_Koord, oData)
                        If oImagePoint.HasValue Then
                            If oListAllCaptionsAsText.Contains(oImagePoint.Value.X.ToString() & "-" & oImagePoint.Value.Y.ToString()) = False Then
                                If IsDrawGeometry Then
                                    oListAllCaptionsAsText.Add(oImagePoint.Value.X.ToString() & "-" & oImagePoint.Value.Y.ToString())
                                    oPoints.Add(oImagePoint.Value)
                                End If
                                If IsDrawText Then
                                    oudtTextPoint = New udtTextPoints
                                    oudtTextPoint.oPoint = New Point(oImagePoint.Value.X, oImagePoint.Value.Y - 15)
                                    oudtTextPoint.oPointIcon = Nothing
                                    oudtTextPoint.Text = strCaptionValue
                                    oTextPoints.Add(oudtTextPoint)
                                End If
                            End If
                        End If
                    Next oCor

                    'MultiPolygon
                Case OgcGeometryType.MultiPolygon
                    ' Each member polygon is projected on its own. The code accepts either a
                    ' Polygon or a MultiPolygon as the projected result, hence the inner Select
                    ' Case; any other result type produces nothing.
                    oMultiPolygon = CType(oGeom, MultiPolygon)
                    For intI As Integer = 0 To oMultiPolygon.NumGeometries - 1
                        oPolygon = CType(oMultiPolygon.Geometries(intI), Polygon)
                        ' oGeomWGS84 refers to the member polygon, and its type after the call
                        ' decides which branch runs.
                        oGeomWGS84 = oPolygon : _Proj.ProjectGeometry(oGeomWGS84, 4326, oData.EPSG)

                        Select Case oGeomWGS84.OgcGeometryType

                            Case OgcGeometryType.MultiPolygon
                                oMultiPolygonNew = CType(oGeomWGS84, MultiPolygon)
                                For intN As Integer = 0 To oMultiPolygonNew.NumGeometries - 1
                                    oPolygon = CType(oMultiPolygonNew.Geometries(intN), Polygon)

                                    'Punkte holen
                                    If IsDrawGeometry AndAlso oPolygon.NumPoints > 0 Then
                                        oPointList.Clear()
                                        ' The coordinates come from a copy of the ring. X and Y
                                        ' are read back from the same Coordinate after
                                        ' PointToImagePoint, so the pixel conversion works on the
                                        ' copy, and the polygon keeps its own coordinates for the
                                        ' centroid below. Assigning the Double values to Point's
                                        ' Integer arguments rounds them to the nearest whole
                                        ' pixel.
                                        For Each oCor As Coordinate In oPolygon.ExteriorRing.Copy.Coordinates
                                            PointToImagePoint(oCor, oData)
                                            oPointList.Add(New Point(oCor.X, oCor.Y))
                                        Next oCor
                                        'Erstes Polygon auf die DrawingPath anlegen
                                        oGP = New GraphicsPath()
                                        oGP.AddPolygon(oPointList.ToArray)
                                        oPolygonLines.Add(oGP)
                                        'DrawingPath als Region
                                        oRegion = New Region(oGP)

                                        ' Each hole becomes its own outline path and is cut out of
                                        ' the region with Exclude, so the fill leaves the hole
                                        ' open while its border is still drawn. A polygon with two
                                        ' holes adds three paths to oPolygonLines and one region
                                        ' to oPolygons.
                                        If oPolygon.Holes.Length > 0 Then
                                            For intJ As Integer = 0 To oPolygon.Holes.Length - 1
                                                oPointList.Clear()
                                                For Each oCor As Coordinate In CType(oPolygon.Holes(intJ).Copy, LineString).Coordinates
                                                    PointToImagePoint(oCor, oData)
                                                    oPointList.Add(New Point(oCor.X, oCor.Y))
                                                Next oCor
                                                'Erstes Polygon auf die DrawingPath anlegen
                                                oGP = New GraphicsPath()
                                                oGP.AddPolygon(oPointList.ToArray)
                                                oPolygonLines.Add(oGP)
                                                oRegion.Exclude(oGP)
                                            Next intJ
                                        End If
                                        oPolygons.Add(oRegion)
                                    End If

                                    'Text
                                    If IsDrawText AndAlso oPolygon.NumPoints > 0 Then
                                        oImagePoint = GetImagePointFromCoords(oPolygon.Centroid.X, oPolygon.Centroid.Y, oData)
                                        oudtTextPoint = New udtTextPoints
                                        oudtTextPoint.oPoint = oImagePoint.Value
                                        oudtTextPoint.oPointIcon = Nothing
                                        oudtTextPoint.Text = strCaptionValue
                                        oTextPoints.Add(oudtTextPoint)
                                    End If
                                Next intN

                                'Polygon
                            Case OgcGeometryType.Polygon
                                ' Applies the same exterior-ring, hole and label handling when the
                                ' projection returned a single Polygon.
                                oPolygon = CType(oGeomWGS84, Polygon)

                                'Punkte holen
                                If IsDrawGeometry AndAlso oPolygon.NumPoints > 0 Then
                                    oPointList.Clear()
                                    For Each oCor As Coordinate In oPolygon.ExteriorRing.Copy.Coordinates
                                        PointToImagePoint(oCor, oData)
                                        oPointList.Add(New Point(oCor.X, oCor.Y))
                                    Next oCor
                                    'Erstes Polygon auf die DrawingPath anlegen
                                    oGP = New GraphicsPath()
                                    oGP.AddPolygon(oPointList.ToArray)
                                    oPolygonLines.Add(oGP)
                                    'DrawingPath als Region
                                    oRegion = New Region(oGP)

                                    If oPolygon.Holes.Length > 0 Then
                                        For intJ As Integer = 0 To oPolygon.Holes.Length - 1
                                            oPointList.Clear()
                                            For Each oCor As Coordinate In CType(oPolygon.Holes(intJ).Copy, LineString).Coordinates
                                                PointToImagePoint(oCor, oData)
                                                oPointList.Add(New Point(oCor.X, oCor.Y))
                                            Next oCor
                                            'Erstes Polygon auf die DrawingPath anlegen
                                            oGP = New GraphicsPath()
                                            oGP.AddPolygon(oPointList.ToArray)
                                            oPolygonLines.Add(oGP)
                                            oRegion.Exclude(oGP)
                                        Next intJ
                                    End If
                                    oPolygons.Add(oRegion)
                                End If

                                'Text
                                If IsDrawText AndAlso oPolygon.NumPoints > 0 Then
                                    oImagePoint = GetImagePointFromCoords(oPolygon.Centroid.X, oPolygon.Centroid.Y, oData)
                                    oudtTextPoint = New udtTextPoints
                                    oudtTextPoint.oPoint = oImagePoint.Value
                                    oudtTextPoint.oPointIcon = Nothing
                                    oudtTextPoint.Text = strCaptionValue
                                    oTextPoints.Add(oudtTextPoint)
                                End If

                        End Select
                    Next intI

                    'Polygon
                Case OgcGeometryType.Polygon
                    ' A single source polygon goes through the same projection and the same
                    ' Polygon-or-MultiPolygon handling as each member of a MultiPolygon above.
                    ' Here a label is only placed when the centroid is not empty.
                    oPolygon = CType(oGeom, Polygon)
                    oGeomWGS84 = oPolygon : _Proj.ProjectGeometry(oGeomWGS84, 4326, oData.EPSG)

                    Select Case oGeomWGS84.OgcGeometryType
                        Case OgcGeometryType.MultiPolygon
                            oMultiPolygonNew = CType(oGeomWGS84, MultiPolygon)
                            For intN As Integer = 0 To oMultiPolygonNew.NumGeometries - 1
                                oPolygon = CType(oMultiPolygonNew.Geometries(intN), Polygon)

                                'Punkte holen
                                If IsDrawGeometry AndAlso oPolygon.NumPoints > 0 Then
                                    oPointList.Clear()
                                    For Each oCor As Coordinate In oPolygon.ExteriorRing.Copy.Coordinates
                                        PointToImagePoint(oCor, oData)
                                        oPointList.Add(New Point(oCor.X, oCor.Y))
                                    Next oCor
                                    'Erstes Polygon auf die DrawingPath anlegen
                                    oGP = New GraphicsPath()
                                    oGP.AddPolygon(oPointList.ToArray)
                                    oPolygonLines.Add(oGP)
                                    'DrawingPath als Region
                                    oRegion = New Region(oGP)

                                    If oPolygon.Holes.Length > 0 Then
                                        For intJ As Integer = 0 To oPolygon.Holes.Length - 1
                                            oPointList.Clear()
                                            For Each oCor As Coordinate In CType(oPolygon.Holes(intJ).Copy, LineString).Coordinates
                                                PointToImagePoint(oCor, oData)
                                                oPointList.Add(New Point(oCor.X, oCor.Y))
                                            Next oCor
                                            'Erstes Polygon auf die DrawingPath anlegen
                                            oGP = New GraphicsPath()
                                            oGP.AddPolygon(oPointList.ToArray)
                                            oPolygonLines.Add(oGP)
                                            oRegion.Exclude(oGP)
                                        Next intJ
                                    End If
                                    oPolygons.Add(oRegion)
                                End If

                                'Text
                                If IsDrawText AndAlso oPolygon.NumPoints > 0 Then
                                    If Not oPolygon.Centroid.IsEmpty Then
                                        oImagePoint = GetImagePointFromCoords(oPolygon.Centroid.X, oPolygon.Centroid.Y, oData)
                                        oudtTextPoint = New udtTextPoints
                                        oudtTextPoint.oPoint = oImagePoint.Value
                                        oudtTextPoint.oPointIcon = Nothing
                                        oudtTextPoint.Text = strCaptionValue
                                        oTextPoints.Add(oudtTextPoint)
                                    End If
                                End If
                            Next intN

                            'Polygon
                        Case OgcGeometryType.Polygon
                            oPolygon = CType(oGeomWGS84, Polygon)

                            'Punkte holen
                            If IsDrawGeometry AndAlso oPolygon.NumPoints > 0 Then
                                oPointList.Clear()
                                For Each oCor As Coordinate In oPolygon.ExteriorRing.Copy.Coordinates
                                    PointToImagePoint(oCor, oData)
                                    oPointList.Add(New Point(oCor.X, oCor.Y))
                                Next oCor
                                'Erstes Polygon auf die DrawingPath anlegen
                                oGP = New GraphicsPath()
                                oGP.AddPolygon(oPointList.ToArray)
                                oPolygonLines.Add(oGP)
                                'DrawingPath als Region
                                oRegion = New Region(oGP)

                                If oPolygon.Holes.Length > 0 Then
                                    For intJ As Integer = 0 To oPolygon.Holes.Length - 1
                                        oPointList.Clear()
                                        For Each oCor As Coordinate In CType(oPolygon.Holes(intJ).Copy, LineString).Coordinates
                                            PointToImagePoint(oCor, oData)
                                            oPointList.Add(New Point(oCor.X, oCor.Y))
                                        Next oCor
                                        'Erstes Polygon auf die DrawingPath anlegen
                                        oGP = New GraphicsPath()
                                        oGP.AddPolygon(oPointList.ToArray)
                                        oPolygonLines.Add(oGP)
                                        oRegion.Exclude(oGP)
                                    Next intJ
                                End If
                                oPolygons.Add(oRegion)
                            End If

                            'Text
                            If IsDrawText AndAlso oPolygon.NumPoints > 0 Then
                                If Not oPolygon.Centroid.IsEmpty Then
                                    oImagePoint = GetImagePointFromCoords(oPolygon.Centroid.X, oPolygon.Centroid.Y, oData)
                                    oudtTextPoint = New udtTextPoints
                                    oudtTextPoint.oPoint = oImagePoint.Value
                                    oudtTextPoint.oPointIcon = Nothing
                                    oudtTextPoint.Text = strCaptionValue
                                    oTextPoints.Add(oudtTextPoint)
                                End If
                            End If

                    End Select

                    'MultiLinestring
                Case OgcGeometryType.MultiLineString
                    ' Each member line string is projected separately. The result is handled
                    ' either as a MultiLineString, with each part drawn and labelled on its own,
                    ' or as a LineString.
                    oMultiLineString = CType(oGeom, MultiLineString)
                    For intI As Integer = 0 To oMultiLineString.NumGeometries - 1
                        oLineString = CType(oMultiLineString.Geometries(intI), LineString)
                        oGeomWGS84 = oLineString : _Proj.ProjectGeometry(oGeomWGS84, 4326, oData.EPSG)

                        Select Case oGeomWGS84.OgcGeometryType
                            Case OgcGeometryType.MultiLineString
                                oMultiLineStringNew = CType(oGeomWGS84, MultiLineString)
                                For intN As Integer = 0 To oMultiLineStringNew.NumGeometries - 1
                                    oLineString = CType(oMultiLineStringNew.Geometries(intN), LineString)
                                    ' Pixel points are collected from a copy of the line and added
                                    ' with AddLines. AddLines joins consecutive points but leaves
                                    ' the path open, unlike the AddPolygon used for rings.
                                    If IsDrawGeometry And oLineString.NumPoints > 0 Then
                                        oPointList.Clear()
                                        For Each oCor As Coordinate In oLineString.Copy.Coordinates
                                            PointToImagePoint(oCor, oData)
                                            oPointList.Add(New Point(oCor.X, oCor.Y))
                                        Next oCor
                                        'Erstes Polygon auf die DrawingPath anlegen
                                        oGP = New GraphicsPath()
                                        oGP.AddLines(oPointList.ToArray)
                                        oLines.Add(oGP)
                                    End If
                                    ' Line labels are anchored at the line's interior point, a
                                    ' point on the line itself. The text sits 20 pixels above it,
                                    ' and the unshifted pixel is kept as oPointIcon.
                                    If IsDrawText AndAlso oLineString.NumPoints > 0 Then
                                        If Not oLineString.InteriorPoint.IsEmpty Then
                                            oImagePoint = GetImagePointFromCoords(oLineString.InteriorPoint.X, oLineString.InteriorPoint.Y, oData)
                                            oudtTextPoint = New udtTextPoints
                                            oudtTextPoint.oPoint = New Point(oImagePoint.Value.X, oImagePoint.Value.Y - 20)
                                            oudtTextPoint.oPointIcon = oImagePoint
                                            oudtTextPoint.Text = strCaptionValue
                                            oTextPoints.Add(oudtTextPoint)
                                        End If
                                    End If
                                Next intN
                            ' A projection result that stayed a single LineString is drawn and
                            ' labelled the same way.
                            Case OgcGeometryType.LineString
                                oLineString = CType(oGeomWGS84, LineString)
                                If IsDrawGeometry AndAlso oLineString.NumPoints > 0 Then
                                    oPointList.Clear()
                                    For Each oCor As Coordinate In oLineString.Copy.Coordinates
                                        PointToImagePoint(oCor, oData)
                                        oPointList.Add(New Point(oCor.X, oCor.Y))
                                    Next oCor
                                    'Erstes Polygon auf die DrawingPath anlegen
                                    oGP = New GraphicsPath()
                                    oGP.AddLines(oPointList.ToArray)
                                    oLines.Add(oGP)
                                End If
                                If IsDrawText AndAlso oLineString.NumPoints > 0 Then
                                    If Not oLineString.InteriorPoint.IsEmpty Then
                                        oImagePoint = GetImagePointFromCoords(oLineString.InteriorPoint.X, oLineString.InteriorPoint.Y, oData)
                                        oudtTextPoint = New udtTextPoints
                                        oudtTextPoint.oPoint = New Point(oImagePoint.Value.X, oImagePoint.Value.Y - 20)
                                        oudtTextPoint.oPointIcon = oImagePoint
                                        oudtTextPoint.Text = strCaptionValue
                                        oTextPoints.Add(oudtTextPoint)
                                    End If
                                End If
                        End Select
                    Next intI

                    'Linestring
                Case OgcGeometryType.LineString
                    ' A single source line string follows the same path as each member of a
                    ' MultiLineString above.
                    oLineString = CType(oGeom, LineString)
                    oGeomWGS84 = oLineString : _Proj.ProjectGeometry(oGeomWGS84, 4326, oData.EPSG)

                    Select Case oGeomWGS84.OgcGeometryType
                        Case OgcGeometryType.MultiLineString
                            oMultiLineStringNew = CType(oGeomWGS84, MultiLineString)
                            For intN As Integer = 0 To oMultiLineStringNew.NumGeometries - 1
                                oLineString = CType(oMultiLineStringNew.Geometries(intN), LineString)
                                If IsDrawGeometry And oLineString.NumPoints > 0 Then
                                    oPointList.Clear()
                                    For Each oCor As Coordinate In oLineString.Copy.Coordinates
                                        PointToImagePoint(oCor, oData)
                                        oPointList.Add(New Point(oCor.X, oCor.Y))
                                    Next oCor
                                    'Erstes Polygon auf die DrawingPath anlegen
                                    oGP = New GraphicsPath()
                                    oGP.AddLines(oPointList.ToArray)
                                    oLines.Add(oGP)
                                End If
                                If IsDrawText AndAlso oLineString.NumPoints > 0 Then
                                    If Not oLineString.InteriorPoint.IsEmpty Then
                                        oImagePoint = GetImagePointFromCoords(oLineString.InteriorPoint.X, oLineString.InteriorPoint.Y, oData)
                                        oudtTextPoint = New udtTextPoints
                                        oudtTextPoint.oPoint = New Point(oImagePoint.Value.X, oImagePoint.Value.Y - 20)
                                        oudtTextPoint.oPointIcon = oImagePoint
                                        oudtTextPoint.Text = strCaptionValue
                                        oTextPoints.Add(oudtTextPoint)
                                    End If
                                End If
                            Next intN
                        Case OgcGeometryType.LineString
                            oLineString = CType(oGeomWGS84, LineString)
                            If IsDrawGeometry AndAlso oLineString.NumPoints > 0 Then
                                oPointList.Clear()
                                For Each oCor As Coordinate In oLineString.Copy.Coordinates
                                    PointToImagePoint(oCor, oData)
                                    oPointList.Add(New Point(oCor.X, oCor.Y))
                                Next oCor
                                'Erstes Polygon auf die DrawingPath anlegen
                                oGP = New GraphicsPath()
                                oGP.AddLines(oPointList.ToArray)
                                oLines.Add(oGP)
                            End If
                            If IsDrawText AndAlso oLineString.NumPoints > 0 Then
                                If Not oLineString.InteriorPoint.IsEmpty Then
                                    oImagePoint = GetImagePointFromCoords(oLineString.InteriorPoint.X, oLineString.InteriorPoint.Y, oData)
                                    oudtTextPoint = New udtTextPoints
                                    oudtTextPoint.oPoint = New Point(oImagePoint.Value.X, oImagePoint.Value.Y - 20)
                                    oudtTextPoint.oPointIcon = oImagePoint
                                    oudtTextPoint.Text = strCaptionValue
                                    oTextPoints.Add(oudtTextPoint)
                                End If
                            End If
                    End Select
            End Select

        Next oDR

        'Aufräumen
        If oDS IsNot Nothing Then oDS.Dispose() : oDS = Nothing

        ' True means the query returned rows, not that any primitive was produced; every row may
        ' have been filtered out.
        Return True

    End Function

End Class

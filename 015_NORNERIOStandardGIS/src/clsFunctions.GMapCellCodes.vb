' Converts between GMap.NET screen objects (polygons, polygons with holes, routes and markers) and
' NetTopologySuite geometries, turns line geometries into polygons, and lists the LAEA grid cell
' codes that cover a rectangle. Both conversion directions map latitude to Y and longitude to X,
' and Me.Factory builds the NTS geometries. The two cell-code methods share one algorithm: project
' the rectangle's four corners to EPSG 3035, read each corner's grid cell, and widen a range of
' column and row numbers. They then emit every code in that range, unless the range is too large.
' Option Strict Off lets Object arguments be assigned to typed locals, with the casts checked at
' run time.
Option Strict Off
Option Explicit On

Imports System.Web
Imports NORNERIO.Standard.RessourcenFiles

Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports NetTopologySuite.IO.GeoPackage
Imports NetTopologySuite.IO
Imports NetTopologySuite.IO.Esri
Imports NetTopologySuite.Operation.Valid
Imports DotSpatial.Data
Imports BruTile.Web
Imports System.Data.SQLite

#If config = "Debug_86" Or config = "Release_86" Then
Imports System.Data.SqlServerCe
#End If

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports ICSharpCode.SharpZipLib

Partial Public Class clsFunctions

    ''' <summary>
    ''' Konvertiert ein GMap-Bildschirmobjekt in ein Geometrieobjekt
    ''' </summary>
    ''' <returns>NTS-Geometrie</returns>
    Public Function GMapObjectToGeometry(ByVal GMapObject As Object) As Object

        ' A Nothing input and any type not matched below both give Nothing. The branches are
        ' tested in order and the first match wins.
        If GMapObject Is Nothing Then
            GMapObjectToGeometry = Nothing
        ElseIf TypeOf GMapObject Is GMapPolygon Then  ' Polygon
            Dim GMPoly As GMapPolygon = GMapObject
            ' GMap points hold latitude and longitude while NTS coordinates are X/Y, so longitude
            ' becomes X and latitude becomes Y. A polygon built from a coordinate array gets a
            ' linear ring, which NTS accepts only if the first and last points are equal.
            Dim Coordinates As List(Of NetTopologySuite.Geometries.Coordinate) = GMPoly.Points.Select(Function(e) New NetTopologySuite.Geometries.Coordinate(e.Lng, e.Lat)).ToList
            GMapObjectToGeometry = Me.Factory.CreatePolygon(Coordinates.ToArray)
        ElseIf TypeOf GMapObject Is GMapPolygonHole Then  ' PolygonHole
            Dim GMPolyHole As GMapPolygonHole = GMapObject
            Dim Coordinates As List(Of NetTopologySuite.Geometries.Coordinate)
            Dim LinearRing As NetTopologySuite.Geometries.LinearRing
            Dim Linearrings As New List(Of NetTopologySuite.Geometries.LinearRing)
            ' Each list in LstPointHoles becomes one interior ring. Points supplies the outer
            ' shell, and shell and holes are joined in one CreatePolygon call.
            For Each GMPointListHole As List(Of PointLatLng) In GMPolyHole.LstPointHoles
                Coordinates = GMPointListHole.Select(Function(e) New NetTopologySuite.Geometries.Coordinate(e.Lng, e.Lat)).ToList
                LinearRing = New NetTopologySuite.Geometries.LinearRing(Coordinates.ToArray)
                Linearrings.Add(LinearRing)
            Next
            Coordinates = GMPolyHole.Points.Select(Function(e) New NetTopologySuite.Geometries.Coordinate(e.Lng, e.Lat)).ToList
            LinearRing = New NetTopologySuite.Geometries.LinearRing(Coordinates.ToArray)
            GMapObjectToGeometry = Me.Factory.CreatePolygon(LinearRing, Linearrings.ToArray)
        ElseIf TypeOf GMapObject Is GMapRoute Then ' LineString
            Dim GMapLine As GMapRoute = GMapObject
            Dim Coordinates As List(Of NetTopologySuite.Geometries.Coordinate) = GMapLine.Points.Select(Function(e) New NetTopologySuite.Geometries.Coordinate(e.Lng, e.Lat)).ToList
            ' Route points become a LineString in their stored order.
            Dim LineString As NetTopologySuite.Geometries.LineString = Me.Factory.CreateLineString(Coordinates.ToArray)
            GMapObjectToGeometry = LineString
        ElseIf TypeOf GMapObject Is GMapMarker Then
            Dim MarkerGoogle As GMapMarker = GMapObject
            ' Only the marker's Position is kept; its icon, tooltip and Tag are not carried over
            ' to the Point.
            Dim Point As NetTopologySuite.Geometries.Point = Me.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(MarkerGoogle.Position.Lng, MarkerGoogle.Position.Lat))
            GMapObjectToGeometry = Point
        Else
            GMapObjectToGeometry = Nothing
        End If

    End Function

    ''' <summary>
    ''' Konvertiert eine Geometrie in ein GMap-Bildschirmobjekt
    ''' </summary>
    ''' <param name="Geometry">Geometrie</param>
    ''' <returns>Bildschirmgrafik</returns>
    Public Function GeometryToGMapObject(ByVal Geometry As Object, Optional ByVal Tag As Object = Nothing, Optional ByVal Name As String = "") As Object

        ' Each branch turns Y into latitude and X into longitude, the reverse of
        ' GMapObjectToGeometry, and copies Tag and Name onto the screen object it returns.
        If Geometry Is Nothing Then Return Nothing
        If TypeOf Geometry Is NetTopologySuite.Geometries.Polygon Then
            Dim Polygon As NetTopologySuite.Geometries.Polygon = DirectCast(Geometry, NetTopologySuite.Geometries.Polygon)


            ' Without holes, Polygon.Coordinates is just the shell, so a plain GMapPolygon is
            ' enough. With holes, the exterior ring and each interior ring are added separately to
            ' a GMapPolygonHole.
            If Polygon.Holes.Length = 0 Then
                Dim GMPoints As List(Of PointLatLng) = Polygon.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList
                Dim GMPoly As New GMapPolygon(GMPoints, "")
                GMPoly.Tag = Tag
                GMPoly.Name = Name
                Return GMPoly
            Else
                Dim GMPoints As List(Of PointLatLng) = Polygon.ExteriorRing.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList
                Dim GMPolyHole As New GMapPolygonHole(GMPoints, "")
                For Ctr As Integer = 0 To Polygon.Holes.Length - 1
                    GMPoints.Clear()
                    ' Each hole is read as a LineString's coordinates and added through
                    ' AddNormalHole, in the order NTS stores the holes.
                    GMPoints = CType(Polygon.Holes(Ctr), NetTopologySuite.Geometries.LineString).Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList
                    GMPolyHole.AddNormalHole(GMPoints)
                Next
                GMPolyHole.Tag = Tag
                GMPolyHole.Name = Name
                Return GMPolyHole
            End If

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPolygon Then
            Dim MultiPolygon As NetTopologySuite.Geometries.MultiPolygon = DirectCast(Geometry, NetTopologySuite.Geometries.MultiPolygon)
            ' Both branches return inside the first pass, so only the first member polygon is
            ' converted. An empty MultiPolygon skips the loop and reaches the final Return
            ' Nothing.
            For Ctr As Integer = 0 To MultiPolygon.NumGeometries - 1
                Dim Polygon As NetTopologySuite.Geometries.Polygon = DirectCast(MultiPolygon.Geometries(Ctr), NetTopologySuite.Geometries.Polygon)

                ' This writes Tag into the UserData of a polygon inside the caller's MultiPolygon,
                ' so the input geometry is changed as a side effect.
                Polygon.UserData = Tag

                If Polygon.Holes.Length = 0 Then
                    Dim GMPoints As List(Of PointLatLng) = Polygon.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList
                    Dim GMPoly As New GMapPolygon(GMPoints, "")
                    GMPoly.Tag = Tag
                    GMPoly.Name = Name
                    Return GMPoly
                Else
                    Dim GMPoints As List(Of PointLatLng) = Polygon.ExteriorRing.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList
                    Dim GMPolyHole As New GMapPolygonHole(GMPoints, "")
                    For InCtr As Integer = 0 To Polygon.Holes.Length - 1
                        GMPoints.Clear()
                        GMPoints = CType(Polygon.Holes(InCtr), NetTopologySuite.Geometries.LineString).Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList
                        GMPolyHole.AddNormalHole(GMPoints)
                    Next
                    GMPolyHole.Tag = Tag
                    GMPolyHole.Name = Name
                    Return GMPolyHole
                End If

            Next

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.LineString Then
            ' A LinearRing is also a LineString in NTS, so rings land here and become routes, not
            ' polygons.
            Dim LineString As NetTopologySuite.Geometries.LineString = DirectCast(Geometry, NetTopologySuite.Geometries.LineString)
            Dim GMPoints As List(Of PointLatLng) = LineString.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList
            Dim GMapLine As New GMapRoute(GMPoints, "")
            GMapLine.Tag = Tag
            GMapLine.Name = Name
            Return GMapLine
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiLineString Then
            Dim MultiLineString As NetTopologySuite.Geometries.MultiLineString = DirectCast(Geometry, NetTopologySuite.Geometries.MultiLineString)
            ' As with MultiPolygon, the return inside the loop means only the first line becomes a
            ' GMapRoute. An empty MultiLineString falls through to Return Nothing.
            For Ctr As Integer = 0 To MultiLineString.NumGeometries - 1
                Dim LineString As NetTopologySuite.Geometries.LineString = DirectCast(MultiLineString.Geometries(Ctr), NetTopologySuite.Geometries.LineString)
                Dim GMPoints As List(Of PointLatLng) = LineString.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList
                Dim GMapLine As New GMapRoute(GMPoints, "")
                GMapLine.Tag = Tag
                GMapLine.Name = Name
                Return GMapLine
            Next

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Point Then
            Dim Point As NetTopologySuite.Geometries.Point = DirectCast(Geometry, NetTopologySuite.Geometries.Point)

            ' Hier bitte nicht Kritisieren, diese Dokumentation wird per Doxygen übersetzt
            '''<img src="Images/MarkerG.png" />
            Dim Marker As New GMarkerGoogle(
                New GMap.NET.PointLatLng(Point.Y, Point.X),
                GMap.NET.WindowsForms.Markers.GMarkerGoogleType.red_small)

            ' The tooltip holds Name but is never shown automatically. Hit testing stays on so the
            ' marker can take mouse events, and Tag links it back to the caller's data.
            With Marker
                .ToolTipMode = MarkerTooltipMode.Never
                .ToolTipText = Name
                .IsHitTestVisible = True
                .Tag = Tag
            End With
            Return Marker

        End If

        ' Reached for MultiPoint, GeometryCollection and any other unmatched type, and for empty
        ' multi-geometries.
        Return Nothing
    End Function

    ''' <summary>
    ''' Konvertiert eine beliebige Geometrie in ein Polygon (nur für Kartierung)
    ''' </summary>
    ''' <param name="Geometry">Geometrie</param>
    ''' <returns>Polygon</returns>
    Public Function GeometryToPolygon(ByVal Geometry As NetTopologySuite.Geometries.Geometry) As NetTopologySuite.Geometries.Geometry
        ' Lines become polygons through LineStringToPolygon and polygonal input passes through
        ' unchanged. Points, Nothing and every other type give Nothing.
        Dim LineString As NetTopologySuite.Geometries.LineString
        Dim MultiLineString As NetTopologySuite.Geometries.MultiLineString
        Dim Polygons() As NetTopologySuite.Geometries.Polygon = Nothing


        If TypeOf Geometry Is NetTopologySuite.Geometries.MultiLineString Then
            MultiLineString = DirectCast(Geometry, NetTopologySuite.Geometries.MultiLineString)
            ' Polygons starts as Nothing, so ReDim Preserve simply allocates one slot per member
            ' line. A MultiLineString with no members gives an empty array and so an empty
            ' MultiPolygon.
            ReDim Preserve Polygons(MultiLineString.Count - 1)
            For Ctr As Integer = 0 To MultiLineString.Count - 1
                LineString = DirectCast(MultiLineString(Ctr), NetTopologySuite.Geometries.LineString)
                ' Each slot receives whatever LineStringToPolygon returns for that line, keeping
                ' the member order.
                Polygons(Ctr) = LineStringToPolygon(LineString)
            Next
            Return Me.Factory.CreateMultiPolygon(Polygons)

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.LineString Then
            LineString = DirectCast(Geometry, NetTopologySuite.Geometries.LineString)
            Return LineStringToPolygon(LineString)

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Polygon Then
            ' Polygonal input comes back as the same instance, not a copy.
            Return Geometry
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPolygon Then
            Return Geometry

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Point Then
            Return Nothing

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Erzeugt eine Liste von Zellencodes, die genau die Ausdehnung des Feldes XMin, YMin, XMax, YMax in der
    ''' Laea1-Gridprojektion haben. Das zugrunde liegende Koordinatensystem wird durch den PROJ4-String in PROJ4 
    ''' bestimmt und in in das klassische LAEA1-System (EPSG-Code 3035) umgerechnet
    ''' </summary>
    ''' <param name="xMin">Minimaler X-Wert</param>
    ''' <param name="yMin">Minimaler Y-Wert</param>
    ''' <param name="xMax">Maximaler X-Wert</param>
    ''' <param name="yMax">Maximaler Y-Wert</param>
    ''' <param name="PROJ4">Proj4-String des Ausgangskoordinatensystems</param>
    Public Function GetLAEA1CellCodes(ByVal xMin As Double, ByVal yMin As Double,
                                      ByVal xMax As Double, ByVal yMax As Double,
                                      ByVal PROJ4 As String) As List(Of Integer)
        Dim EPSG As Integer = 0
        Dim CellCodes As New List(Of Integer)

        Dim X As Integer = 0
        Dim Y As Integer = 0

        Dim Xleft As Integer = 0
        Dim XRight As Integer = 0
        Dim YTop As Integer = 0
        Dim YBottom As Integer = 0
        Dim Code As Integer = 0

        Dim CodeX As Integer = 0
        Dim CodeY As Integer = 0

        ' A PROJ4 string that resolves to 3035 skips every reprojection below. Any other EPSG code
        ' is used as the source system for each corner.
        EPSG = CoordSys.GetEPSGFromProj4String(PROJ4)

        ' Ecken bestimmen
        ' Wir starten in der Ecke links unten und gehen im Uhrzeigersinn um das Feld herum; dabei werden die Grenzen erweitert
        Dim X1 As Double = xMin
        Dim Y1 As Double = yMin

        ' ProjectPoint receives X1 and Y1, which are afterwards read as EPSG 3035 coordinates. If
        ' it returns False, the method stops and returns the still empty list.
        If EPSG <> 3035 Then
            'Auf LAEA (EPSG 3035) reprojizieren
            If Not Me.Proj.ProjectPoint(X1, Y1, EPSG, 3035) Then Return CellCodes
        End If
        ' The first corner sets all four bounds and the later corners only widen them. After
        ' reprojection the rectangle need not be axis-aligned, so any corner can hold an extreme
        ' column or row.
        Code = clsRasterFunctions.GetLAEA1Num(X1, Y1)
        ' A code of 0 is replaced by the grid edge nearest this corner, here column 1 and row 1.
        ' The other corners use 9999 for their right or top side.
        If Code = 0 Then
            CodeX = 1
            CodeY = 1
        Else
            ' The parse mirrors the construction at the end. Code 143213210 becomes the string
            ' "143213210"; Substring(1, 4) gives column 4321 and Substring(5) gives row 3210.
            CodeX = CInt(Code.ToString.Substring(1, 4))
            CodeY = CInt(Code.ToString.Substring(5))
        End If
        Xleft = CodeX
        XRight = CodeX
        YBottom = CodeY
        YTop = CodeY

        ' als nächstes Ecke links oben
        X1 = xMin
        Y1 = yMax

        If EPSG <> 3035 Then
            'Auf LAEA (EPSG 3035) reprojizieren
            If Not Me.Proj.ProjectPoint(X1, Y1, EPSG, 3035) Then Return CellCodes
        End If

        ' Berechnen und Erweitern
        Code = clsRasterFunctions.GetLAEA1Num(X1, Y1)
        ' Upper left falls back to column 1, row 9999, so a zero code here stretches the row range
        ' to the top edge.
        If Code = 0 Then
            CodeX = 1
            CodeY = 9999
        Else
            CodeX = CInt(Code.ToString.Substring(1, 4))
            CodeY = CInt(Code.ToString.Substring(5))
        End If

        If CodeX < Xleft Then Xleft = CodeX
        If CodeY < YBottom Then YBottom = CodeY
        If CodeX > XRight Then XRight = CodeX
        If CodeY > YTop Then YTop = CodeY

        ' als nächstes Ecke rechts oben
        X1 = xMax
        Y1 = yMax

        If EPSG <> 3035 Then
            'Auf LAEA (EPSG 3035) reprojizieren
            If Not Me.Proj.ProjectPoint(X1, Y1, EPSG, 3035) Then Return CellCodes
        End If


        ' Berechnen und Erweitern
        Code = clsRasterFunctions.GetLAEA1Num(X1, Y1)
        ' Upper right falls back to column 9999, row 9999.
        If Code = 0 Then
            CodeX = 9999
            CodeY = 9999
        Else
            CodeX = CInt(Code.ToString.Substring(1, 4))
            CodeY = CInt(Code.ToString.Substring(5))
        End If

        If CodeX < Xleft Then Xleft = CodeX
        If CodeY < YBottom Then YBottom = CodeY
        If CodeX > XRight Then XRight = CodeX
        If CodeY > YTop Then YTop = CodeY


        ' als nächstes Ecke rechts unten
        X1 = xMax
        Y1 = yMin

        If EPSG <> 3035 Then
            'Auf LAEA (EPSG 3035) reprojizieren
            If Not Me.Proj.ProjectPoint(X1, Y1, EPSG, 3035) Then Return CellCodes
        End If

        ' Berechnen und Erweitern
        Code = clsRasterFunctions.GetLAEA1Num(X1, Y1)
        ' Lower right falls back to column 9999, row 1.
        If Code = 0 Then
            CodeX = 9999
            CodeY = 1
        Else
            CodeX = CInt(Code.ToString.Substring(1, 4))
            CodeY = CInt(Code.ToString.Substring(5))
        End If

        If CodeX < Xleft Then Xleft = CodeX
        If CodeY < YBottom Then YBottom = CodeY
        If CodeX > XRight Then XRight = CodeX
        If CodeY > YTop Then YTop = CodeY

        ' Nun die Liste füllen
        If (XRight - Xleft) * (YTop - YBottom) > 3000 Then Return CellCodes
        For X = Xleft To XRight
            For Y = YBottom To YTop
                ' Every column from Xleft to XRight is paired with every row from YBottom to YTop,
                ' ordered column by column. The list therefore holds (XRight - Xleft + 1) * (YTop
                ' - YBottom + 1) codes; column 4321, row 3210 gives 143213210.
                CellCodes.Add(100000000 + X * 10000 + Y)
            Next
        Next

        Return CellCodes


    End Function

    ''' <summary>
    ''' Erzeugt eine Liste von Zellencodes, die genau die Ausdehnung des Feldes XMin, YMin, XMax, YMax in der
    ''' Laea10-Gridprojektion haben. Das zugrunde liegende Koordinatensystem wird durch den PROJ4-String in PROJ4 
    ''' bestimmt und in in das klassische LAEA-System (EPSG-Code 3035) umgerechnet
    ''' </summary>
    ''' <param name="xMin">Minimaler X-Wert</param>
    ''' <param name="yMin">Minimaler Y-Wert</param>
    ''' <param name="xMax">Maximaler X-Wert</param>
    ''' <param name="yMax">Maximaler Y-Wert</param>
    ''' <param name="PROJ4">Proj4-String des Ausgangskoordinatensystems</param>
    Public Function GetLAEA10CellCodes(ByVal xMin As Double, ByVal yMin As Double,
                                      ByVal xMax As Double, ByVal yMax As Double,
                                      ByVal PROJ4 As String) As List(Of Integer)
        Dim EPSG As Integer = 0
        Dim CellCodes As New List(Of Integer)

        Dim X As Integer = 0
        Dim Y As Integer = 0

        Dim Xleft As Integer = 0
        Dim XRight As Integer = 0
        Dim YTop As Integer = 0
        Dim YBottom As Integer = 0
        Dim Code As Integer = 0

        Dim CodeX As Integer = 0
        Dim CodeY As Integer = 0

        ' Runs the same four-corner algorithm as GetLAEA1CellCodes, but on eight-digit codes of
        ' the form 10000000 + column * 1000 + row.
        EPSG = CoordSys.GetEPSGFromProj4String(PROJ4)

        ' Ecken bestimmen
        ' Wir starten in der Ecke links unten und gehen im Uhrzeigersinn um das Feld herum; dabei werden die Grenzen erweitert
        Dim X1 As Double = xMin
        Dim Y1 As Double = yMin

        If EPSG <> 3035 Then
            'Auf LAEA (EPSG 3035) reprojizieren
            If Not Me.Proj.ProjectPoint(X1, Y1, EPSG, 3035) Then Return CellCodes
        End If
        ' Codes here have three-digit fields, so the fallbacks for a code of 0 use 1 and 999
        ' instead of 1 and 9999.
        Code = clsRasterFunctions.GetLAEA10Num(X1, Y1)
        If Code = 0 Then
            CodeX = 1
            CodeY = 1
        Else
            ' Code 10432321 becomes "10432321". Substring(2, 3) skips the leading "10" and gives
            ' column 432, and Substring(5) gives row 321, inverting the construction at the end.
            CodeX = CInt(Code.ToString.Substring(2, 3))
            CodeY = CInt(Code.ToString.Substring(5))
        End If
        Xleft = CodeX
        XRight = CodeX
        YBottom = CodeY
        YTop = CodeY

        ' als nächstes Ecke links oben
        X1 = xMin
        Y1 = yMax

        If EPSG <> 3035 Then
            'Auf LAEA (EPSG 3035) reprojizieren
            If Not Me.Proj.ProjectPoint(X1, Y1, EPSG, 3035) Then Return CellCodes
        End If

        ' Berechnen und Erweitern
        Code = clsRasterFunctions.GetLAEA10Num(X1, Y1)
        ' Upper left falls back to column 1, row 999.
        If Code = 0 Then
            CodeX = 1
            CodeY = 999
        Else
            CodeX = CInt(Code.ToString.Substring(2, 3))
            CodeY = CInt(Code.ToString.Substring(5))
        End If

        If CodeX < Xleft Then Xleft = CodeX
        If CodeY < YBottom Then YBottom = CodeY
        If CodeX > XRight Then XRight = CodeX
        If CodeY > YTop Then YTop = CodeY

        ' als nächstes Ecke rechts oben
        X1 = xMax
        Y1 = yMax

        If EPSG <> 3035 Then
            'Auf LAEA (EPSG 3035) reprojizieren
            If Not Me.Proj.ProjectPoint(X1, Y1, EPSG, 3035) Then Return CellCodes
        End If


        ' Berechnen und Erweitern
        Code = clsRasterFunctions.GetLAEA10Num(X1, Y1)
        ' Upper right falls back to column 999, row 999.
        If Code = 0 Then
            CodeX = 999
            CodeY = 999
        Else
            CodeX = CInt(Code.ToString.Substring(2, 3))
            CodeY = CInt(Code.ToString.Substring(5))
        End If

        If CodeX < Xleft Then Xleft = CodeX
        If CodeY < YBottom Then YBottom = CodeY
        If CodeX > XRight Then XRight = CodeX
        If CodeY > YTop Then YTop = CodeY


        ' als nächstes Ecke rechts unten
        X1 = xMax
        Y1 = yMin

        If EPSG <> 3035 Then
            'Auf LAEA (EPSG 3035) reprojizieren
            If Not Me.Proj.ProjectPoint(X1, Y1, EPSG, 3035) Then Return CellCodes
        End If

        ' Berechnen und Erweitern
        Code = clsRasterFunctions.GetLAEA10Num(X1, Y1)
        ' Lower right falls back to column 999, row 1.
        If Code = 0 Then
            CodeX = 999
            CodeY = 1
        Else
            CodeX = CInt(Code.ToString.Substring(2, 3))
            CodeY = CInt(Code.ToString.Substring(5))
        End If

        If CodeX < Xleft Then Xleft = CodeX
        If CodeY < YBottom Then YBottom = CodeY
        If CodeX > XRight Then XRight = CodeX
        If CodeY > YTop Then YTop = CodeY

        ' Nun die Liste füllen
        If (XRight - Xleft) * (YTop - YBottom) > 3000 Then Return CellCodes
        For X = Xleft To XRight
            For Y = YBottom To YTop
                ' Column 432, row 321 gives 10000000 + 432000 + 321 = 10432321, which the parse
                ' above reads back unchanged.
                CellCodes.Add(10000000 + X * 1000 + Y)
            Next
        Next

        Return CellCodes


    End Function

End Class

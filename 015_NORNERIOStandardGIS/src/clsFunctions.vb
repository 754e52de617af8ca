' Collects helpers for map display and geometry work: turning GMap providers into tile URL
' templates, closing polygon rings, converting between WKT and geometries, naming LAEA grid cells,
' finding the nearest point on a geometry, building file or database tile caches, resizing images
' and building links to public web maps. Most members are independent, shared functions that take
' all their input as arguments. The instance members share a geometry factory. Proj and CoordSys
' are created lazily on first use and then reused. No call order is required between members.
Option Strict Off
Option Explicit On

Imports DotSpatial.Data
Imports System.Linq
Imports System.Xml.Serialization
Imports System.IO
Imports GMap.NET.Internals
Imports GMap
Imports OpenLocationCode
Imports GMap.NET
Imports GMap.NET.CacheProviders
Imports GMap.NET.MapProviders

Imports NetTopologySuite.IO
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NetTopologySuite.Geometries
Imports DotSpatial.NTSExtension

Partial Public Class clsFunctions

    Private _Proj As clsProjection = Nothing
    Private _CoordSys As clsCoordinateSystems = Nothing
    Private _ValidMaps As List(Of GMapProvider) = Nothing

    Private _Data As clsData = Nothing
    ''' <summary>
    ''' Created with the instance; the Factory property hands out its GeometryFactory, which
    ''' GetClosestPoint uses to build points for containment tests.
    ''' </summary>
    Private _FactoryClass As New clsGeometryFactory

    Private ReadOnly Property Factory As GeometryFactory
        Get
            Return _FactoryClass.Factory
        End Get
    End Property

    ''' <summary>
    ''' Uses reflection to find the enum field whose name matches the value, and returns the text of
    ''' its first DescriptionAttribute. A member without that attribute returns its own name
    ''' instead.
    ''' </summary>
    Public Shared Function GetDescription(ByVal Richtung As eRichtung) As String
        Dim oMember As System.Reflection.FieldInfo = Richtung.GetType.GetField(Richtung.ToString)
        Dim oAttributes() As ComponentModel.DescriptionAttribute = DirectCast(oMember.GetCustomAttributes(GetType(ComponentModel.DescriptionAttribute), False), ComponentModel.DescriptionAttribute())

        If oAttributes.Length > 0 Then
            Return oAttributes(0).Description
        Else
            Return Richtung.ToString
        End If

    End Function

    ''' <summary>
    ''' Created on first access and reused for the lifetime of this instance; CoordSys follows the
    ''' same pattern.
    ''' </summary>
    Private ReadOnly Property Proj As clsProjection
        Get

            If _Proj Is Nothing Then _Proj = New clsProjection()
            Return _Proj
        End Get
    End Property

    Private ReadOnly Property CoordSys As clsCoordinateSystems
        Get
            If _CoordSys Is Nothing Then _CoordSys = New clsCoordinateSystems()
            Return _CoordSys
        End Get
    End Property

    ''' <summary>
    ''' Maps a provider to a URL template with {Z}, {X} and {Y} placeholders, or to some other
    ''' reference string for types without a template. TypeOf also matches derived classes, so a
    ''' provider deriving from a type checked earlier takes that earlier branch; the order of the
    ''' branches therefore matters. Nothing yields an empty string.
    ''' </summary>
    Public Shared Function GetMapProviderURLFormat(ByVal oMapProvider As GMapProvider) As String
        If oMapProvider Is Nothing Then Return ""

        If TypeOf oMapProvider Is GMap.Net.MapProviders.Maps34uDTKProvider Then
            Return "https://a.maps.multibasecs.de/styles/opendtk/{Z}/{X}/{Y}.png"

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.Maps34uOSMProvider Then
            Return "https://a.maps.multibasecs.de/styles/osm/{Z}/{X}/{Y}.png"

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.OpenTopoMapProvider Then
            Return "https://a.tile.opentopomap.org/{Z}/{X}/{Y}.png"
        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.WMTSBKGTopPlusOpen Then
            ' This template puts {Y} before {X} in the path, unlike the other fixed templates.
            Return "https://sgx.geodatenzentrum.de/wmts_topplus_web_open/tile/1.0.0/web/default/WEBMERCATOR/{Z}/{Y}/{X}.png"

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.OSMProvider Then
            Dim oProv As GMap.Net.MapProviders.OSMProvider = oMapProvider
            ' An OSMProvider whose format points at google.com yields only the site root, not a
            ' tile template.
            If oProv.UrlFormat.Contains("google.com") Then
                Return "https://www.google.com/"
            Else
                Return oProv.UrlFormat
            End If

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.WMTSProvider Then
            Dim oProv As GMap.Net.MapProviders.WMTSProvider = oMapProvider
            Dim result As String = ""

            ' Get the standard UrlFormat from the provider
            result = oProv.UrlFormat


            ' Replace ArcGIS parameters with XYZ parameters
            result = result.Replace("{0:00}", "{ZZ}")
            ' The zero-padded zoom form becomes {ZZ}, while the plain forms both become {Z}.
            result = result.Replace("{0:0}", "{Z}")
            result = result.Replace("{0}", "{Z}")

            ' Index 1 maps to Y and index 2 to X; for example "tile/{0}/{1}/{2}" ends as
            ' "tile/{Z}/{Y}/{X}".
            result = result.Replace("{1}", "{Y}")
            result = result.Replace("{2}", "{X}")

            Return result


        ElseIf TypeOf oMapProvider Is GMap.NET.MapProviders.OpenStreetMapGermanyProvider Then
            Return "https://a.tile.openstreetmap.de/{Z}/{X}/{Y}.png"

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.MapTilesOSMProvider Then
            ' For this type, the value of MapTilesFile is returned as is, not a URL template.
            Return DirectCast(oMapProvider, GMap.Net.MapProviders.MapTilesOSMProvider).MapTilesFile

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.WMSProvider Then
            Dim oProv As GMap.Net.MapProviders.WMSProvider = oMapProvider
            ' The check ignores case. A base URL that already carries a request parameter is
            ' returned unchanged; otherwise a capabilities request is appended with "&", so the
            ' base is expected to already contain a query part.
            If oProv.BasisURL.ToUpper.Contains("REQUEST") Then
                Return oProv.BasisURL
            Else
                Return oProv.BasisURL & "&request=getcapabilities"
            End If
        End If

        ' Any provider type not matched above falls back to its RefererUrl.
        Return oMapProvider.RefererUrl
    End Function
    ''' <summary>
    ''' Only a WMTSProvider yields a non-empty result. Its UrlFormatOverlay goes through the same
    ''' placeholder rewrite as in GetMapProviderURLFormat. Every other type, and Nothing, returns an
    ''' empty string.
    ''' </summary>
    Public Shared Function GetMapProviderURLFormatOverlay(ByVal oMapProvider As GMapProvider) As String
        If oMapProvider Is Nothing Then Return ""

        If TypeOf oMapProvider Is GMap.Net.MapProviders.Maps34uDTKProvider Then
            Return ""

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.Maps34uOSMProvider Then
            Return ""

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.OpenTopoMapProvider Then
            Return ""
        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.WMTSBKGTopPlusOpen Then
            Return ""

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.OSMProvider Then

            Return ""
        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.WMTSProvider Then
            Dim oProv As GMap.Net.MapProviders.WMTSProvider = oMapProvider
            Dim result As String = ""

            ' Get the overlay UrlFormat from the provider
            result = oProv.UrlFormatOverlay


            ' Replace ArcGIS parameters with XYZ parameters
            result = result.Replace("{0:00}", "{ZZ}")
            result = result.Replace("{0:0}", "{Z}")
            result = result.Replace("{0}", "{Z}")

            result = result.Replace("{1}", "{Y}")
            result = result.Replace("{2}", "{X}")

            Return result


        ElseIf TypeOf oMapProvider Is GMap.NET.MapProviders.OpenStreetMapGermanyProvider Then
            Return ""

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.MapTilesOSMProvider Then
            Return ""

        ElseIf TypeOf oMapProvider Is GMap.Net.MapProviders.WMSProvider Then

            Return ""
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Closes a ring by appending a copy of the first coordinate when the first and last
    ''' coordinates differ in X or Y. ByRef is needed because Array.Resize replaces the array. Fewer
    ''' than two coordinates are left untouched. Z is neither compared nor copied. Example:
    ''' (0,0),(1,0),(1,1) gains (0,0) and has four entries.
    ''' </summary>
    Public Sub CheckCoordinatesForPolygon(ByRef oCoordinates() As NetTopologySuite.Geometries.Coordinate)
        If oCoordinates.Length < 2 Then Return

        If oCoordinates(0).X <> oCoordinates(oCoordinates.Length - 1).X Or oCoordinates(0).Y <> oCoordinates(oCoordinates.Length - 1).Y Then
            Array.Resize(oCoordinates, oCoordinates.Length + 1)
            oCoordinates.SetValue(New NetTopologySuite.Geometries.Coordinate(oCoordinates(0).X, oCoordinates(0).Y), oCoordinates.Length - 1)
        End If
    End Sub
    ''' <summary>
    ''' List version of the same rule; the list is extended in place.
    ''' </summary>
    Public Sub CheckCoordinatesForPolygon(ByRef oCoordinates As List(Of NetTopologySuite.Geometries.Coordinate))
        If oCoordinates.Count < 2 Then Return

        If oCoordinates(0).X <> oCoordinates(oCoordinates.Count - 1).X Or oCoordinates(0).Y <> oCoordinates(oCoordinates.Count - 1).Y Then
            oCoordinates.Add(New NetTopologySuite.Geometries.Coordinate(oCoordinates(0).X, oCoordinates(0).Y))
        End If
    End Sub

    ''' <summary>
    ''' Example: 180 returns Math.PI.
    ''' </summary>
    Public Shared Function ConvertDecimalDegreesToRadians(ByVal degree As Double) As Double
        Return (degree * Math.PI / 180)
    End Function

    ''' <summary>
    ''' Any exception while opening is swallowed and Nothing is returned, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Shared Function OpenShapeFile(ByVal sFile As String) As Shapefile
        Dim oShapeFile As Shapefile = Nothing

        Try
            oShapeFile = Shapefile.OpenFile(sFile)
        Catch ex As Exception
            oShapeFile = Nothing
        End Try

        Return oShapeFile
    End Function

    Public Function WKTToGeometry(ByVal WKT As String) As NetTopologySuite.Geometries.Geometry
        ' Blank or whitespace-only text returns Nothing, and so does text the reader cannot read
        ' as a geometry.
        If WKT.Trim = "" Then Return Nothing
        Dim oReader As New WKTReader
        Dim oGeo As NetTopologySuite.Geometries.Geometry
        Try
            oGeo = oReader.Read(WKT)
        Catch ex As Exception
            Return Nothing
        End Try
        Return oGeo
    End Function


    ''' <summary>
    ''' Returns the WKT text of the geometry, the counterpart of WKTToGeometry.
    ''' </summary>
    Public Function GeometryToWKT(ByVal Geometry As NetTopologySuite.Geometries.Geometry) As String
        Return Geometry.ToText
    End Function

    ''' <summary>
    ''' Accepts only nine-digit codes with a leading 1. That digit is dropped, digits two to five
    ''' become the easting part and digits six to nine the northing part. Example: 145673210 gives
    ''' "1kmE4567N3210". Codes outside the range give an empty string.
    ''' </summary>
    Public Function GetLAEA1CellName(ByVal LAEA1CellCode As Integer) As String
        If LAEA1CellCode < 100000000 Then Return ""
        If LAEA1CellCode > 199999999 Then Return ""

        Return "1kmE" & LAEA1CellCode.ToString.Substring(1, 4) & "N" & LAEA1CellCode.ToString.Substring(5, 4)
    End Function

    ''' <summary>
    ''' Accepts eight-digit codes starting with 10. Those two digits are dropped, the next three
    ''' digits become the easting part and the last three the northing part. Example: 10432287 gives
    ''' "10kmE432N287".
    ''' </summary>
    Public Function GetLAEA10CellName(ByVal LAEACellCode As Integer) As String
        If LAEACellCode < 10000000 Then Return ""
        If LAEACellCode > 10999999 Then Return ""

        Return "10kmE" & LAEACellCode.ToString.Substring(2, 3) & "N" & LAEACellCode.ToString.Substring(5, 3)
    End Function

    ''' <summary>
    ''' Returns the coordinate on the geometry nearest to Point. For polygons, a point inside
    ''' returns Point itself; otherwise the nearest point on the ring from PolygonToLineString is
    ''' used. Multi-geometries compare the candidate from each part by the value GetLengthFromWGS84
    ''' returns and keep the smallest. Because the test is strict, the earliest part wins a tie.
    ''' Geometry types not listed, and multi-geometries with no parts, return Nothing.
    ''' </summary>
    Public Function GetClosestPoint(ByVal Geometry As NetTopologySuite.Geometries.Geometry, ByVal Point As NetTopologySuite.Geometries.Coordinate) As NetTopologySuite.Geometries.Coordinate
        Dim oClosestPoint As NetTopologySuite.Geometries.Coordinate = Nothing

        Dim oLS As NetTopologySuite.Geometries.LineString
        Dim oPolygon As NetTopologySuite.Geometries.Polygon

        Dim t As Double
        Dim oKP As NetTopologySuite.Geometries.Coordinate
        ' -1 marks that no candidate has been kept yet, so the first part always sets d.
        Dim d As Double = -1

        If TypeOf Geometry Is NetTopologySuite.Geometries.LineString Then
            Return CType(Geometry, NetTopologySuite.Geometries.LineString).ClosestPoint(Point)

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiLineString Then
            For p As Integer = 0 To Geometry.NumGeometries - 1
                oLS = Geometry.GetGeometryN(p)
                oKP = oLS.ClosestPoint(Point)
                t = GetLengthFromWGS84(oKP.X, oKP.Y, Point.X, Point.Y)
                If d = -1 Or t < d Then
                    ' The copy keeps only X and Y.
                    oClosestPoint = New NetTopologySuite.Geometries.Coordinate(oKP.X, oKP.Y)
                    d = t
                End If
            Next
            Return oClosestPoint

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Polygon Then
            If CType(Geometry, NetTopologySuite.Geometries.Polygon).Contains(Factory.CreatePoint(Point)) Then
                Return Point
            Else
                oLS = PolygonToLineString(Geometry)
                Return CType(oLS, NetTopologySuite.Geometries.LineString).ClosestPoint(Point)
            End If

        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPolygon Then
            For p As Integer = 0 To Geometry.NumGeometries - 1
                oPolygon = Geometry.GetGeometryN(p)

                ' A point inside any member polygon returns at once, skipping the remaining parts.
                If oPolygon.Contains(Factory.CreatePoint(Point)) Then
                    Return Point
                Else
                    oLS = PolygonToLineString(oPolygon)
                    oKP = CType(oLS, NetTopologySuite.Geometries.LineString).ClosestPoint(Point)
                    t = GetLengthFromWGS84(oKP.X, oKP.Y, Point.X, Point.Y)
                    If d = -1 Or t < d Then
                        oClosestPoint = New NetTopologySuite.Geometries.Coordinate(oKP.X, oKP.Y)
                        d = t
                    End If
                End If

            Next
            Return oClosestPoint
        End If

        Return Nothing
    End Function


    ''' <summary>
    ''' Returns Nothing for a blank folder, or when the folder is missing and cannot be created. It
    ''' then ensures a TileDBv3 subfolder exists; a failure here is not caught and reaches the
    ''' caller. An existing Data.mdb file there is deleted, and failures are ignored. Whether or not
    ''' Data.db exists, a new SQLitePureImageCache is returned with CacheLocation set to the given
    ''' folder, not to the subfolder.
    ''' </summary>
    Public Shared Function GetGMapFileCache(ByVal FileCacheFolder As String) As PureImageCache
        If FileCacheFolder.Trim = "" Then Return Nothing

        Try
            If IO.Directory.Exists(FileCacheFolder) = False Then IO.Directory.CreateDirectory(FileCacheFolder)
        Catch ex As Exception

        End Try

        If IO.Directory.Exists(FileCacheFolder) = False Then Return Nothing

        Dim oCacheFile As SQLitePureImageCache
        Dim sPath As String = FileCacheFolder
        If sPath.EndsWith("\") = False Then sPath = sPath & "\"
        sPath = sPath & "TileDBv3"

        If IO.Directory.Exists(sPath) = False Then IO.Directory.CreateDirectory(sPath)
        If IO.File.Exists(sPath & "\Data.mdb") Then
            Try
                IO.File.Delete(sPath & "\Data.mdb")
            Catch ex As Exception

            End Try
        End If

        If IO.File.Exists(sPath & "\Data.db") Then
            oCacheFile = New SQLitePureImageCache
            oCacheFile.CacheLocation = FileCacheFolder
            Return oCacheFile

        Else
            oCacheFile = New SQLitePureImageCache
            oCacheFile.CacheLocation = FileCacheFolder
            Return oCacheFile
        End If


    End Function

    ''' <summary>
    ''' Builds a database tile cache from a connection string parsed by clsUDLData. On failure it
    ''' returns Nothing and explains why in ErrMsg. A remote host must answer a ping within 500 ms
    ''' first. Only SQL Server also gets a trial connection. PostgreSQL and Oracle caches are
    ''' created and initialized without one. Any other DBMS value gives an error message.
    ''' </summary>
    Public Shared Function GetGMapServerCache(ByVal ConnectionString As String, Optional ByRef ErrMsg As String = "") As PureImageCache
        If ConnectionString.Trim = "" Then Return Nothing

        Dim MsSqlCache As MsSQLPureImageCache
        Dim PgSqlCache As PostgreSQLPureImageCache
        Dim OrClCache As OraclePureImageCache
        Dim ConStr As String

        Dim oNetwork As New Microsoft.VisualBasic.Devices.Network
        Dim oUDLData As New clsUDLData
        oUDLData.FromConnectionString(ConnectionString)

        Dim sHost As String = oUDLData.HostName
        ' Drops a port suffix, so "dbhost:5432" becomes "dbhost" before the ping.
        If sHost.Contains(":") = True Then
            Dim iPos As Integer = sHost.IndexOf(":", 0)
            sHost = sHost.Substring(0, iPos).Trim
        End If

        ' "localhost" is replaced by this machine's name, and the comparison ignores case, so a
        ' local server is never pinged.
        Dim sLocalHost As String = System.Net.Dns.GetHostName().Trim.ToLower

        If sHost.Trim.ToLower = "localhost" Then sHost = sLocalHost

        If sLocalHost <> sHost.Trim.ToLower Then
            If sHost.Trim <> "" Then
                Try
                    If oNetwork.Ping(sHost, 500) = False Then
                        ErrMsg = "Die Verbindungsprüfung zum Host (" & sHost & ") war nicht erfolgreich."
                        Return Nothing
                    End If
                Catch ex As Exception
                    ErrMsg = ex.Message
                    Return Nothing
                End Try
            End If
        End If


        Select Case oUDLData.DBMS
            Case Enums.eDBMS.eSQLServer
                ConStr = oUDLData.ConnectionString
                If ConStr.EndsWith(";") = False Then ConStr = ConStr & ";"
                ' The trial connection gets a 3 second timeout appended, so an unreachable server
                ' fails quickly.
                ConStr = ConStr & "Connection Timeout=3"

                Try
                    Dim oMSConnection As New SqlClient.SqlConnection(ConStr)
                    oMSConnection.Open()
                    oMSConnection.Close()
                    oMSConnection.Dispose()
                    oMSConnection = Nothing
                Catch ex As Exception
                    ErrMsg = ex.Message
                    Return Nothing
                End Try
                MsSqlCache = New MsSQLPureImageCache
                ' The cache receives the original connection string, not the one with the added
                ' timeout.
                MsSqlCache.ConnectionString = ConnectionString
                If MsSqlCache.Initialized = False Then MsSqlCache.Initialize()
                Return MsSqlCache

            Case Enums.eDBMS.ePostGreSQL
                ConStr = oUDLData.ConnectionString
                PgSqlCache = New PostgreSQLPureImageCache
                PgSqlCache.ConnectionString = ConnectionString
                If PgSqlCache.Initialized = False Then PgSqlCache.Initialize()
                Return PgSqlCache

            Case Enums.eDBMS.eOracle
                ConStr = oUDLData.ConnectionString
                OrClCache = New OraclePureImageCache
                OrClCache.ConnectionString = ConnectionString
                If OrClCache.Initialized = False Then OrClCache.Initialize()
                Return OrClCache
        End Select
        ErrMsg = "Kein ist kein unterstützes DBMS angegeben."

        Return Nothing
    End Function


    ''' <summary>
    ''' Scales the image to fit within maxWidth by maxHeight while keeping its aspect ratio. This
    ''' happens only when the image is too large, or when bStretch is set, which also enlarges small
    ''' images. Otherwise the same image object is returned. Example: 800x400 into 200x200 has a
    ''' ratio of 2, above 1, so the height becomes 400/(800/200)=100 and the width 200.
    ''' </summary>
    Public Shared Function AutoSizeImage(ByVal oBitmap As Image, ByVal maxWidth As Integer, ByVal maxHeight As Integer, Optional ByVal bStretch As Boolean = False) As Image
        Dim maxRatio As Double = maxWidth / maxHeight

        Dim newWidth As Integer = oBitmap.Width
        Dim newHeight As Integer = oBitmap.Height

        Dim realRatio As Double = newWidth / newHeight


        If newWidth > maxWidth Or newHeight > maxHeight Or bStretch = True Then

            ' A ratio at or below the box ratio means height is the limiting side. Example with
            ' bStretch: 100x200 into 400x400 has a ratio of 0.5, so the width becomes
            ' 100/(200/400)=200 and the height 400.
            If realRatio <= maxRatio Then
                newWidth = newWidth / (newHeight / maxHeight)
                newHeight = maxHeight
            Else
                newHeight = newHeight / (newWidth / maxWidth)
                newWidth = maxWidth
            End If

            Dim oNewImage As New System.Drawing.Bitmap(newWidth, newHeight)

            Using oGraphic As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(oNewImage)
                oGraphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                oGraphic.DrawImage(oBitmap, New Rectangle(0, 0, newWidth, newHeight))
            End Using
            Return oNewImage
        Else
            Return oBitmap
        End If

    End Function

    ''' <summary>
    ''' Example: Math.PI returns 180.
    ''' </summary>
    Public Shared Function ConvertRadiansToDecimalDegrees(ByVal radian As Double) As Double
        Return (radian / Math.PI * 180)
    End Function

    ''' <summary>
    ''' Builds a Google Maps query link with latitude (y) before longitude. Commas become dots, so
    ''' values written with decimal commas still form valid coordinates. The zoom is clamped to
    ''' 1..18, and "&amp;t=k" is added for satellite view. Example: x "8,5", y "53,1", zoom 25 gives
    ''' q=53.1,8.5&amp;z=18.
    ''' </summary>
    Public Function GetPointLink_GoogleMaps(ByVal xWGS84 As String, ByVal yWGS84 As String, ByVal ZoomLevel As Integer, ByVal UseSatelit As Boolean) As String
        If ZoomLevel < 1 Then ZoomLevel = 1
        If ZoomLevel > 18 Then ZoomLevel = 18

        Return "https://www.google.com/maps?q=" & yWGS84.ToString.Replace(",", ".") & "," & xWGS84.ToString.Replace(",", ".") & "&z=" & ZoomLevel & (IIf(UseSatelit = True, "&t=k", "")).ToString

    End Function

    ''' <summary>
    ''' Bing link with a latitude~longitude centre and style h when UseSatelit is set, otherwise r.
    ''' It also adds a pushpin labelled with PointCaption. Only spaces in the caption are encoded,
    ''' as %20; other characters are passed through unchanged.
    ''' </summary>
    Public Function GetPointLink_BingMaps(ByVal xWGS84 As String, ByVal yWGS84 As String, ByVal ZoomLevel As Integer, ByVal UseSatelit As Boolean, ByVal PointCaption As String) As String
        If ZoomLevel < 1 Then ZoomLevel = 1
        If ZoomLevel > 18 Then ZoomLevel = 18

        Return "https://www.bing.com/maps/?cp=" & yWGS84.ToString.Replace(",", ".") & "~" & xWGS84.ToString.Replace(",", ".") & "&lvl=" & ZoomLevel & "&style=" & (IIf(UseSatelit = True, "h", "r")).ToString & "&sp=point." & yWGS84.ToString.Replace(",", ".") & "_" & xWGS84.ToString.Replace(",", ".") & "_" & PointCaption.Replace(" ", "%20")
    End Function

    ''' <summary>
    ''' Places a marker via mlat/mlon and sets the view through the #map=zoom/lat/lon fragment, with
    ''' the zoom clamped to 1..18 as in the other link builders.
    ''' </summary>
    Public Function GetPointLink_OSM(ByVal xWGS84 As String, ByVal yWGS84 As String, ByVal ZoomLevel As Integer) As String
        If ZoomLevel < 1 Then ZoomLevel = 1
        If ZoomLevel > 18 Then ZoomLevel = 18

        Return "https://www.openstreetmap.org/?mlat=" & yWGS84.ToString.Replace(",", ".") & "&mlon=" & xWGS84.ToString.Replace(",", ".") & "&zoom=" & ZoomLevel & "#map=" & ZoomLevel & "/" & yWGS84.ToString.Replace(",", ".") & "/" & xWGS84.ToString.Replace(",", ".")
    End Function
End Class

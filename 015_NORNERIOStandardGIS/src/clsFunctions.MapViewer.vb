' Builds tile stores and reads provider settings for the map viewer, and turns map objects into
' NetTopologySuite geometries. A server store takes its SQL dialect from the provider keyword in
' an OLE DB connection string. A file store points at an SQLite database below a folder. Two other
' partial classes gain the TK25 EPSG constant and the map viewer that owns the WMS service list.
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.WebTile.Provider
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.WebTile.Geometrie

Partial Public Class clsFunctions

    ''' <summary>
    ''' The tile store on a database server named by an OLE DB connection string. Nothing (with the
    ''' reason in ErrorText) when the string is empty or names no known provider.
    ''' </summary>
    Public Shared Function GetWebTileServerSpeicher(ByVal ConnectionString As String, ByRef ErrorText As String) As IKachelSpeicher
        If String.IsNullOrWhiteSpace(ConnectionString) Then
            ErrorText = "Keine Verbindung zum Kartenspeicher angegeben."
            Return Nothing
        End If
        Dim udl As New NORNERIO.Standard.Components.clsUDLData()
        udl.FromConnectionString(ConnectionString)
        ' Lowercasing makes the provider checks case-insensitive. They are substring tests, so a
        ' versioned name such as "Provider=SQLOLEDB.1" still matches SQL Server.
        Dim anbieter As String = ConnectionString.ToLower
        Dim dialekt As SqlDialekt = Nothing
        If anbieter.Contains("provider=sqlncli") OrElse anbieter.Contains("provider=sqloledb") OrElse anbieter.Contains("provider=msoledbsql") Then
            dialekt = SqlDialekt.SqlServer
        ElseIf anbieter.Contains("provider=oracle") OrElse anbieter.Contains("provider=oraoledb") Then
            dialekt = SqlDialekt.Oracle
        ElseIf anbieter.Contains("provider=npgsql") OrElse anbieter.Contains("provider=postgres") Then
            dialekt = SqlDialekt.PostgreSql
        End If
        If dialekt Is Nothing Then
            ErrorText = "Unbekannter Datenbankanbieter für den Kartenspeicher."
            Return Nothing
        End If
        ' The store receives the connection string rebuilt by clsUDLData, not the text that was
        ' passed in.
        Return New DatenbankSpeicher(dialekt, udl.ConnectionString(True, False))
    End Function

    ''' <summary>The SQLite tile store below the folder (TileDBv3\Data.db).</summary>
    Public Shared Function GetWebTileFileSpeicher(ByVal Folder As String) As IKachelSpeicher
        Dim pfad As String = If(Folder, "")
        ' A backslash is added only to a non-empty folder that lacks one, so "C:\Maps" and
        ' "C:\Maps\" both give "C:\Maps\TileDBv3\Data.db". Nothing or "" gives the relative path
        ' "TileDBv3\Data.db".
        If pfad <> "" AndAlso Not pfad.EndsWith("\") Then pfad &= "\"
        Return New DatenbankSpeicher(SqlDialekt.Sqlite, "Data Source=" & pfad & "TileDBv3\Data.db")
    End Function

    ''' <summary>
    ''' Returns the URL pattern for URL tile providers and the base address for WMS providers. Any
    ''' other provider, or Nothing, gives "" because TypeOf is False for Nothing.
    ''' </summary>
    Public Shared Function GetMapProviderURLFormat(ByVal oMapProvider As WebTileProvider) As String
        If TypeOf oMapProvider Is UrlKachelProvider Then Return DirectCast(oMapProvider, UrlKachelProvider).Muster
        If TypeOf oMapProvider Is WmsKachelProvider Then Return DirectCast(oMapProvider, WmsKachelProvider).Grundanschrift
        Return ""
    End Function

    ''' <summary>Converts a map object (Vieleck, Linienzug, Markierung) into an NTS geometry (X = longitude).</summary>
    Public Function MapObjectToGeometry(ByVal MapObject As Object) As Object
        ' NTS coordinates take X first, so longitude goes to X and latitude to Y.
        Dim Koordinaten As Func(Of List(Of PunktLatLng), NetTopologySuite.Geometries.Coordinate()) =
            Function(p) p.Select(Function(e) New NetTopologySuite.Geometries.Coordinate(e.Lng, e.Lat)).ToArray
        If TypeOf MapObject Is Vieleck Then
            Dim c As New List(Of NetTopologySuite.Geometries.Coordinate)(Koordinaten(DirectCast(MapObject, Vieleck).Punkte))
            ' The count is checked before the ring is closed, so at least three distinct input
            ' points are required.
            If c.Count < 3 Then Return Nothing
            ' Polygon shells must be closed. The first point is copied to the end unless it
            ' already equals the last in 2D, so three points become a four-coordinate ring.
            If Not c(0).Equals2D(c(c.Count - 1)) Then c.Add(c(0).Copy)
            Return Me.Factory.CreatePolygon(c.ToArray)
        ElseIf TypeOf MapObject Is Linienzug Then
            Dim c = Koordinaten(DirectCast(MapObject, Linienzug).Punkte)
            ' A line string needs at least two points.
            If c.Length < 2 Then Return Nothing
            Return Me.Factory.CreateLineString(c)
        ElseIf TypeOf MapObject Is Markierung Then
            Dim p As PunktLatLng = DirectCast(MapObject, Markierung).Position
            Return Me.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(p.Lng, p.Lat))
        End If
        ' Any other object type, including Nothing, gives Nothing.
        Return Nothing
    End Function

End Class

Partial Public Class clsCoordinateSystems
    ''' <summary>The geographic system (ETRS89) the TK25 sheet grid is laid out in; see Proj4_TK25.</summary>
    Public Const EPSG_TK25 As Integer = eKnownEPSGSystems.Geogr_Koordinaten_ETRS_89
End Class

Partial Public Class clsWMSServices
    ''' <summary>The map viewer the service list belongs to.</summary>
    Public Property Eigentuemer As MapViewer
End Class

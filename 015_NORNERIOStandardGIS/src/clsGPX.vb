' Reads and writes GPX files as NetTopologySuite geometries kept in one in-memory list.
' LoadGPXFile walks the root element's direct children and passes each trk, wpt and rte node to an
' Insert_ method, which parses coordinates and elevation and appends a clsGPXItem to the shared
' _Geometries list; AddItem appends items directly. SaveGPXFile writes the gpx header, then
' WriteMetaData writes bounds over all items, then WriteData writes each item as a wpt or trk, and
' the partial file is deleted when a step reports failure. Numbers are always read and written
' with a point as decimal separator, whatever the current culture.
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports System.Xml
Imports System.Globalization
Imports ProjNet
Imports ProjNet.CoordinateSystems


''' <summary>
''' Shared PROJ.4 definition strings, returned fresh on each call.
''' </summary>
Public Class clsKonstanten
    Public Shared ReadOnly Property Proj4_TK25() As String
        Get
            ' Geographic longitude/latitude on the GRS80 ellipsoid.
            Return "+proj=longlat +ellps=GRS80 +no_defs"
        End Get
    End Property
    ''' <summary>
    ''' Lambert azimuthal equal-area in metres on GRS80, centred at latitude 52 and longitude 10
    ''' with the false easting and northing given in the string.
    ''' </summary>
    Public Shared ReadOnly Property Proj4_LAEA() As String
        Get
            Return "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs"
        End Get
    End Property
    Public Shared ReadOnly Property Proj4_WGS84() As String
        Get
            ' Geographic longitude/latitude on WGS84; the string carries a trailing space.
            Return "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "
        End Get
    End Property

    Public Shared ReadOnly Property Proj4_WebMercator() As String
        Get
            ' Spherical Mercator in metres on a sphere of radius 6378137, with datum shifts
            ' disabled by the null grid.
            Return "+proj=merc +a=6378137 +b=6378137 +lat_ts=0.0 +lon_0=0.0 +x_0=0.0 +y_0=0 +k=1.0 +units=m +nadgrids=@null +no_defs"
        End Get
    End Property

End Class

''' <summary>
''' One GPX feature: a geometry plus a name and an integer elevation in whatever unit the file used.
''' </summary>
Public Class clsGPXItem
    Private _Geometry As Geometry
    Private _Name As String
    Private _Elevation As Integer

    Public Property Geometry() As Geometry
        Get
            Return _Geometry
        End Get
        Set(ByVal value As Geometry)
            _Geometry = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            ' The name is stored trimmed, so assigning Nothing throws a NullReferenceException
            ' here. A new item keeps Name as Nothing until it is set.
            _Name = value.Trim
        End Set
    End Property
    Public Property Elevation() As Integer
        Get
            Return _Elevation
        End Get
        Set(ByVal value As Integer)
            _Elevation = value
        End Set
    End Property

    ''' <summary>
    ''' False only when the geometry is a Point; a Nothing geometry still yields True.
    ''' </summary>
    Public ReadOnly Property CanReturnLine() As Boolean
        Get
            If TypeOf (_Geometry) Is Point Then Return False
            Return True
        End Get
    End Property
    Public ReadOnly Property CanReturnPolygon() As Boolean
        Get
            If TypeOf (_Geometry) Is Point Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for points and otherwise hands the conversion to
    ''' clsFunctions.GeometryToPolygon.
    ''' </summary>
    Public ReadOnly Property Polygon() As Geometry
        Get
            Dim mFunc As New clsFunctions
            If Me.CanReturnPolygon = False Then Return Nothing
            Return mFunc.GeometryToPolygon(_Geometry)
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing for points and otherwise hands the conversion to
    ''' clsFunctions.GeometryToLine.
    ''' </summary>
    Public ReadOnly Property LineString() As Geometry
        Get
            Dim mFunc As New clsFunctions
            If Me.CanReturnPolygon = False Then Return Nothing
            Return mFunc.GeometryToLine(_Geometry)
        End Get
    End Property

End Class

Public Class clsGPX

    ''' <summary>
    ''' Holds the items in load or insertion order; Item, the counts, PointLineString and
    ''' SaveGPXFile all read this list.
    ''' </summary>
    Private _Geometries As New List(Of clsGPXItem)

    Public Sub New()

    End Sub

    Public Sub Clear()
        Me._Geometries.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return _Geometries.Count
        End Get
    End Property
    ''' <summary>
    ''' Each Count_ property is a full scan by runtime type. TypeOf also matches subclasses, so a
    ''' LinearRing is counted as a LineString.
    ''' </summary>
    Public ReadOnly Property Count_Points() As Integer
        Get
            Dim mCount As Integer = 0
            For Each oItem As clsGPXItem In _Geometries
                If TypeOf oItem.Geometry Is Point Then mCount += 1
            Next
            Return mCount
        End Get
    End Property
    Public ReadOnly Property Count_LineString() As Integer
        Get
            Dim mCount As Integer = 0
            For Each oItem As clsGPXItem In _Geometries
                If TypeOf oItem.Geometry Is LineString Then mCount += 1
            Next
            Return mCount
        End Get
    End Property
    Public ReadOnly Property Count_MultiLineString() As Integer
        Get
            Dim mCount As Integer = 0
            For Each oItem As clsGPXItem In _Geometries
                If TypeOf oItem.Geometry Is MultiLineString Then mCount += 1
            Next
            Return mCount
        End Get
    End Property
    Public ReadOnly Property Count_Polygon() As Integer
        Get
            Dim mCount As Integer = 0
            For Each oItem As clsGPXItem In _Geometries
                If TypeOf oItem.Geometry Is Polygon Then mCount += 1
            Next
            Return mCount
        End Get
    End Property
    Public ReadOnly Property Count_MultiPolygon() As Integer
        Get
            Dim mCount As Integer = 0
            For Each oItem As clsGPXItem In _Geometries
                If TypeOf oItem.Geometry Is MultiPolygon Then mCount += 1
            Next
            Return mCount
        End Get
    End Property

    ''' <summary>
    ''' Joins all Point items, in list order, into one LineString item named after the first point
    ''' with a non-empty name. Only consecutive duplicates are dropped: points
    ''' (1,1),(1,1),(2,3),(1,1) give (1,1),(2,3),(1,1). Returns Nothing when there are no points or
    ''' when building fails.
    ''' </summary>
    Public ReadOnly Property PointLineString() As clsGPXItem
        Get
            Dim oCord As Coordinate
            Dim mListCords As New List(Of Coordinate)
            Dim mItem As New clsGPXItem
            Dim mOldName As String = ""

            Try
                ' Without any points there is nothing to join.
                If Me.Count_Points = 0 Then Return Nothing

                'Extract Geometries
                For i As Integer = 0 To _Geometries.Count - 1
                    If TypeOf Me.Item(i).Geometry Is Point Then
                        ' A point with an empty name leaves mOldName empty, so the name of a later
                        ' point is used.
                        If mOldName = "" Then mOldName = Me.Item(i).Name
                        Dim mPoint As Point = Item(i).Geometry
                        oCord = New Coordinate(mPoint.X, mPoint.Y)
                        If mListCords.Count = 0 Then
                            mListCords.Add(oCord)
                        Else
                            'Add Coordinate only if its Not equal to predecessor
                            If mListCords(mListCords.Count - 1).X <> oCord.X Or mListCords(mListCords.Count - 1).Y <> oCord.Y Then mListCords.Add(oCord)
                        End If
                    End If
                Next

                If mListCords.Count = 0 Then Return Nothing

                'Create LineString
                With mItem
                    .Name = mOldName
                    ' A LineString needs zero or at least two coordinates. If all points share one
                    ' position, the constructor throws and the Catch returns Nothing.
                    .Geometry = New LineString(mListCords.ToArray())
                End With
                Return mItem

            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property
    ''' <summary>
    ''' An index out of range returns Nothing instead of throwing, so callers must check the result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As clsGPXItem
        Get
            If Index < 0 Then Return Nothing
            If Index >= Count Then Return Nothing
            Return _Geometries.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Returns False when the file is missing, is not well-formed XML or any insert fails. Items
    ''' parsed before a failure stay in the list, and the list is not cleared first, so repeated
    ''' loads add to what is already held.
    ''' </summary>
    Public Function LoadGPXFile(ByVal FileName As String) As Boolean


        Dim oXMLBase As XmlDocument = Nothing
        Dim oNode As XmlNode = Nothing
        Dim nRoot As XmlNode = Nothing
        Dim mResult As Boolean = True

        Try

            If System.IO.File.Exists(FileName) = False Then Return False

            oXMLBase = New XmlDocument()
            ' With no resolver, external DTDs or entities referenced by the file are not fetched
            ' during loading.
            oXMLBase.XmlResolver = Nothing
            oXMLBase.Load(FileName)

            'Get Root Node with corresponds to data Layer Name
            nRoot = oXMLBase.DocumentElement

            Dim i As Integer
            ' Only direct children of the root are examined; metadata and unknown elements are
            ' ignored. Matching uses the qualified name, so a prefixed tag such as "gpx:trk" is
            ' not recognised.
            For i = 0 To nRoot.ChildNodes.Count - 1
                oNode = nRoot.ChildNodes.Item(i)

                Select Case oNode.Name.Trim.ToLower
                    Case "trk"
                        ' VB's And does not short-circuit, so every remaining node is still
                        ' inserted after one fails; the overall result stays False.
                        mResult = mResult And Insert_TRK(oNode)

                    Case "wpt"
                        mResult = mResult And Insert_WPT(oNode)

                    Case "rte"
                        mResult = mResult And Insert_RTE(oNode)

                End Select

            Next

            Return mResult

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Adds the item as given; no check is made on its name or geometry.
    ''' </summary>
    Public Function AddItem(ByVal Item As clsGPXItem) As Boolean
        Try
            _Geometries.Add(Item)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Hoehe becomes the item's elevation. Name is trimmed by the item's setter, so a Nothing name
    ''' throws there and the method returns False without adding anything.
    ''' </summary>
    Public Function AddItem(ByVal Geometry As Geometry, ByVal Name As String, Optional ByVal Hoehe As Integer = 0) As Boolean
        Dim mItem As New clsGPXItem
        Try
            With mItem
                .Name = Name
                .Geometry = Geometry
                .Elevation = Hoehe
            End With
            _Geometries.Add(mItem)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Always overwrites: an existing file is deleted first, and False is returned if it could not
    ''' be removed.
    ''' </summary>
    Public Function SaveGPXFile(ByVal Filename As String) As Boolean

        Dim mXmlTextWriter As XmlTextWriter
        Try
            If System.IO.File.Exists(Filename) Then System.IO.File.Delete(Filename)
            If System.IO.File.Exists(Filename) Then Return False

            ' The writer creates the file immediately, which is why the failure paths below delete
            ' it again.
            mXmlTextWriter = New XmlTextWriter(Filename, System.Text.Encoding.GetEncoding("UTF-8"))
            With mXmlTextWriter
                .Formatting = Formatting.Indented
                .Indentation = 4

                .WriteStartDocument()
                .WriteStartElement("gpx")
                ' Attributes are written on the gpx start element before any child element, which
                ' XmlTextWriter requires.
                .WriteAttributeString("xmlns", "http://www.topografix.com/GPX/1/1")
                .WriteAttributeString("creator", "http://www.species-survey.example")
                .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                .WriteAttributeString("xsi:schemaLocation", "http://www.garmin.com/xmlschemas/GpxExtensions/v3 http://www.garmin.com/xmlschemas/GpxExtensions/v3/GpxExtensionsv3.xsd http://www.topografix.com/GPX/1/1 http://www.topografix.com/GPX/1/1/gpx.xsd")
            End With

            ' Metadata must come before the items so that the file follows GPX element order.
            If Me.WriteMetaData(mXmlTextWriter) = False Then
                mXmlTextWriter.Close()
                If System.IO.File.Exists(Filename) Then System.IO.File.Delete(Filename)
                Return False
            End If

            For i As Integer = 0 To Me.Count - 1
                ' An item whose Name is Nothing makes WriteData fail on Trim, which aborts the
                ' whole save and deletes the file.
                If WriteData(mXmlTextWriter, Item(i)) = False Then
                    mXmlTextWriter.Close()
                    If System.IO.File.Exists(Filename) Then System.IO.File.Delete(Filename)
                    Return False
                End If
            Next

            ' Close ends the still-open gpx element and the document before releasing the file.
            mXmlTextWriter.Close()
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Maps each geometry type to GPX markup. A Point becomes a wpt; LineString and Polygon become
    ''' a trk with one trkseg; multi-geometries become a trk with one trkseg per part. Other
    ''' geometry types write nothing and still return True.
    ''' </summary>
    Private Function WriteData(ByRef oXMLObj As XmlTextWriter, ByVal oItem As clsGPXItem) As Boolean
        Try


            Dim oPoint As Point
            Dim oLine As LineString
            Dim oPolygon As Polygon
            Dim oCoord As Coordinate
            Dim oMultiLine As MultiLineString
            Dim oMultiPolygon As MultiPolygon

            Dim mInt As Integer
            Dim mInt2 As Integer

            If TypeOf (oItem.Geometry) Is Point Then
                oPoint = oItem.Geometry

                'Write wpt
                With oXMLObj
                    .WriteStartElement("wpt")
                    ' Double.ToString follows the current culture, so a comma separator is
                    ' replaced: 7.5 formatted as "7,5" is written as "7.5".
                    .WriteAttributeString("lon", oPoint.X.ToString.Replace(",", "."))
                    .WriteAttributeString("lat", oPoint.Y.ToString.Replace(",", "."))

                    ' Elevation is an Integer, so its text is never empty and ele is always
                    ' written, even as "0".
                    WriteElement(oXMLObj, "ele", oItem.Elevation.ToString.Replace(",", "."))
                    WriteElement(oXMLObj, "name", oItem.Name.Trim)

                    .WriteEndElement()
                End With


            ElseIf TypeOf (oItem.Geometry) Is LineString Then
                oLine = oItem.Geometry

                With oXMLObj
                    'Write LINE
                    .WriteStartElement("trk")
                    ' The ele and name children are placed before trkseg, matching GPX order for a
                    ' trk.
                    WriteElement(oXMLObj, "ele", oItem.Elevation.ToString.Replace(",", "."))
                    WriteElement(oXMLObj, "name", oItem.Name.Trim)

                    .WriteStartElement("trkseg")
                    For Each oCoord In oLine.Coordinates
                        .WriteStartElement("trkpt")
                        .WriteAttributeString("lon", oCoord.X.ToString.Replace(",", "."))
                        .WriteAttributeString("lat", oCoord.Y.ToString.Replace(",", "."))
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                    .WriteEndElement()
                End With


            ElseIf TypeOf (oItem.Geometry) Is NetTopologySuite.Geometries.Polygon Then
                oPolygon = oItem.Geometry

                With oXMLObj
                    'Write LINE
                    .WriteStartElement("trk")
                    WriteElement(oXMLObj, "ele", oItem.Elevation.ToString.Replace(",", "."))
                    WriteElement(oXMLObj, "name", oItem.Name.Trim)

                    .WriteStartElement("trkseg")
                    ' Polygon.Coordinates runs through the shell and then any holes, so the rings
                    ' are joined into one segment, each ring repeating its first coordinate at its
                    ' end.
                    For Each oCoord In oPolygon.Coordinates
                        .WriteStartElement("trkpt")
                        .WriteAttributeString("lon", oCoord.X.ToString.Replace(",", "."))
                        .WriteAttributeString("lat", oCoord.Y.ToString.Replace(",", "."))
                        .WriteEndElement()
                    Next

                    .WriteEndElement()
                    .WriteEndElement()
                End With

            ElseIf TypeOf (oItem.Geometry) Is MultiLineString Then
                oMultiLine = oItem.Geometry

                With oXMLObj
                    'Write LINE
                    .WriteStartElement("trk")
                    WriteElement(oXMLObj, "ele", oItem.Elevation.ToString.Replace(",", "."))
                    WriteElement(oXMLObj, "name", oItem.Name.Trim)

                    ' Each component line gets its own trkseg, so reading the file back recreates
                    ' one segment per part.
                    For mInt = 0 To oMultiLine.Count - 1
                        oLine = oMultiLine.Item(mInt)
                        .WriteStartElement("trkseg")
                        For Each oCoord In oLine.Coordinates
                            .WriteStartElement("trkpt")
                            .WriteAttributeString("lon", oCoord.X.ToString.Replace(",", "."))
                            .WriteAttributeString("lat", oCoord.Y.ToString.Replace(",", "."))
                            .WriteEndElement()
                        Next
                        .WriteEndElement()
                    Next

                    .WriteEndElement()
                End With


            ElseIf TypeOf (oItem.Geometry) Is MultiPolygon Then
                oMultiPolygon = oItem.Geometry

                With oXMLObj
                    'Write LINE
                    .WriteStartElement("trk")
                    WriteElement(oXMLObj, "ele", oItem.Elevation.ToString.Replace(",", "."))
                    WriteElement(oXMLObj, "name", oItem.Name.Trim)

                    For mInt2 = 0 To oMultiPolygon.Count - 1
                        oPolygon = oMultiPolygon.Item(mInt2)
                        .WriteStartElement("trkseg")
                        ' A polygon's shell and holes end up together in that polygon's single
                        ' trkseg.
                        For Each oCoord In oPolygon.Coordinates
                            .WriteStartElement("trkpt")
                            .WriteAttributeString("lon", oCoord.X.ToString.Replace(",", "."))
                            .WriteAttributeString("lat", oCoord.Y.ToString.Replace(",", "."))
                            .WriteEndElement()
                        Next
                        .WriteEndElement()
                    Next

                    .WriteEndElement()
                End With

            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Grows one extent over all item geometries through clsFunctions.AddToExtent. When the extent
    ''' is still Nothing afterwards, as with an empty list, the bounds element is left out and only
    ''' the link is written.
    ''' </summary>
    Private Function WriteMetaData(ByRef oXMLObj As XmlTextWriter) As Boolean
        Dim mExtent As DotSpatial.Data.Extent = Nothing
        Dim mFunc As New clsFunctions

        Try

            For i As Integer = 0 To Me.Count - 1
                mFunc.AddToExtent(mExtent, Me.Item(i).Geometry)
            Next

            With oXMLObj
                .WriteStartElement("metadata")
                If mExtent IsNot Nothing Then
                    .WriteStartElement("bounds")
                    ' Longitudes are X and latitudes are Y, matching how the Insert_ methods build
                    ' coordinates from lon and lat.
                    .WriteAttributeString("minlon", mExtent.MinX.ToString.Replace(",", "."))
                    .WriteAttributeString("minlat", mExtent.MinY.ToString.Replace(",", "."))
                    .WriteAttributeString("maxlon", mExtent.MaxX.ToString.Replace(",", "."))
                    .WriteAttributeString("maxlat", mExtent.MaxY.ToString.Replace(",", "."))
                    .WriteEndElement()
                End If
                .WriteStartElement("link")
                .WriteAttributeString("href", "http://www.species-survey.example")
                WriteElement(oXMLObj, "text", "MultiBaseCS - Die moderne Artenerfassung")
                .WriteEndElement()
                .WriteEndElement()
            End With

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Skips the element entirely when the tag or the trimmed value is empty, so blank names are
    ''' not written. Errors here are swallowed and never stop the save.
    ''' </summary>
    Private Sub WriteElement(ByRef oXMLObj As XmlTextWriter, ByVal TagName As String, ByVal Value As String)
        Try

            If TagName.Trim = "" Then Return
            If Value.Trim = "" Then Return

            With oXMLObj
                .WriteStartElement(TagName)
                .WriteString(Value)
                .WriteEndElement()
            End With

        Catch ex As Exception
            'Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Builds one Point item from a wpt node. The name and elevation come from child elements, and
    ''' the coordinates come from the lon and lat attributes. A missing lon or lat attribute throws
    ''' on .Value, and the method returns False without adding an item.
    ''' </summary>
    Private Function Insert_WPT(ByVal oNode As XmlNode) As Boolean
        Dim nChild As XmlNode = Nothing
        Dim intWertHoehe As Integer
        Dim oCord As Coordinate = Nothing
        Dim mFeatureName As String = ""
        Dim mItem As clsGPXItem
        Dim x As String
        Dim y As String
        Dim i As Integer

        Try

            intWertHoehe = 0
            For i = 0 To oNode.ChildNodes.Count - 1
                nChild = oNode.ChildNodes.Item(i)

                Select Case nChild.Name.Trim.ToLower
                    Case "name"
                        mFeatureName = nChild.InnerText.Trim
                    Case "ele", "elevation"
                        ' Non-numeric elevation text is ignored here; the trk and rte readers have
                        ' no such check.
                        If IsNumeric(nChild.InnerText.Trim) Then
                            ' Repeated ele elements are combined as a running average: 100, then
                            ' 200, gives CInt(150) = 150; a further 300 gives CInt(225) = 225.
                            ' CInt rounds halves to even, so 150.5 becomes 150. A first value of 0
                            ' leaves the next value taken as is.
                            If intWertHoehe = 0 Then
                                intWertHoehe = CInt(Double.Parse(nChild.InnerText.Replace(",", "."), CultureInfo.InvariantCulture))
                            Else
                                intWertHoehe = CInt((intWertHoehe + CInt(Double.Parse(nChild.InnerText.Replace(",", "."), CultureInfo.InvariantCulture))) / 2)
                            End If
                        End If
                End Select

            Next

            'ATTENTION: Firma Garmin speichert Koordinaten neuerdings mit PUNKT und nicht KOMMA (dann kann es Probleme beim konv. geben. Deshalb  Punkt erzwingen
            Dim dX As Double
            ' X holds the longitude and Y the latitude.
            Dim dY As Double
            x = oNode.Attributes("lon").Value
            y = oNode.Attributes("lat").Value

            ' Coordinates are read with point or comma as decimal separator, whatever the
            ' current culture, e.g. "7.5" and "7,5" both give 7.5.
            ' Non-numeric coordinates drop the waypoint silently and still return True.
            If ParseCoordinate(x, dX) And ParseCoordinate(y, dY) Then
                oCord = New Coordinate(dX, dY)
                mItem = New clsGPXItem
                With mItem
                    .Name = mFeatureName
                    .Elevation = intWertHoehe
                    .Geometry = New Point(oCord)
                End With
                _Geometries.Add(mItem)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Accepts a comma or a point as decimal separator. Because every comma becomes a point, a
    ''' value with thousands separators such as "1,234.5" fails to parse.
    ''' </summary>
    Private Function ParseCoordinate(ByVal Value As String, ByRef Result As Double) As Boolean
        Return Double.TryParse(Value.Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, Result)
    End Function
    ''' <summary>
    ''' Reads a trk node in two passes. The first counts trkseg children to size the segment array.
    ''' The second builds one LineString per segment and reads the name and elevation. One segment
    ''' yields a LineString item and several yield a MultiLineString.
    ''' </summary>
    Private Function Insert_TRK(ByVal oNode As XmlNode) As Boolean
        Dim oChild As XmlNode = Nothing
        Dim oInsideChild As XmlNode = Nothing
        Dim oGeometry As Geometry = Nothing
        Dim oCord As Coordinate = Nothing
        Dim mFeatureName As String = ""
        Dim intHoehe As Integer = 0
        Dim mLines As List(Of Coordinate) = Nothing
        Dim mItem As clsGPXItem
        Dim mLine As LineString = Nothing
        Dim mLineArrayString() As LineString = Nothing
        Dim mSegmentCount As Integer = 0
        Dim mSegmentIndex As Integer = 0
        Dim i, x As Integer
        Dim y As String
        Dim z As String
        Dim m As MultiLineString

        Try

            'Get the Number of LineStrings to check if MultiLineString is necessary
            For i = 0 To oNode.ChildNodes.Count - 1
                oInsideChild = oNode.ChildNodes.Item(i)
                If oInsideChild.Name.Trim.ToLower = "trkseg" Then mSegmentCount += 1
            Next

            ' A track without segments adds nothing and reports failure.
            If mSegmentCount = 0 Then Return False
            Array.Resize(mLineArrayString, mSegmentCount)

            For i = 0 To oNode.ChildNodes.Count - 1
                oInsideChild = oNode.ChildNodes.Item(i)

                Select Case oInsideChild.Name.Trim.ToLower

                    Case "trkseg" 'Liniensegment 
                        mLines = New List(Of Coordinate)
                        For x = 0 To oInsideChild.ChildNodes.Count - 1
                            oChild = oInsideChild.ChildNodes.Item(x)
                            If oChild.Name.Trim.ToLower = "trkpt" Then
                                Dim dY As Double
                                Dim dZ As Double
                                y = oChild.Attributes("lon").Value
                                z = oChild.Attributes("lat").Value
                                ' Track points with unparseable coordinates are skipped, not
                                ' treated as errors.
                                If ParseCoordinate(y, dY) And ParseCoordinate(z, dZ) Then
                                    oCord = New Coordinate(dY, dZ)
                                    mLines.Add(oCord)
                                End If
                            End If
                        Next

                        ' A segment left with exactly one usable point throws here, and the whole
                        ' track is dropped with False. With no usable points it becomes an empty
                        ' LineString.
                        mLine = New LineString(mLines.ToArray())
                        mLineArrayString(mSegmentIndex) = mLine
                        mSegmentIndex += 1


                    Case "name"
                        mFeatureName = oInsideChild.InnerText.Trim

                    Case "ele", "elevation"
                        If intHoehe = 0 Then
                            ' Unlike Insert_WPT there is no numeric check, so non-numeric ele text
                            ' throws, the track is not added and the method returns False.
                            ' Repeated values are averaged the same way as for waypoints.
                            intHoehe = CInt(Double.Parse(oInsideChild.InnerText.Replace(",", "."), CultureInfo.InvariantCulture))
                        Else
                            intHoehe = CInt((intHoehe + CInt(Double.Parse(oInsideChild.InnerText.Replace(",", "."), CultureInfo.InvariantCulture))) / 2)
                        End If

                End Select

            Next

            ' With one segment, mLine is the only segment built, so the plain LineString is stored
            ' instead of a one-part MultiLineString.
            If mSegmentCount = 1 Then
                'Normal LINE 
                mItem = New clsGPXItem
                'add Line
                With mItem
                    .Name = mFeatureName
                    .Elevation = intHoehe
                    .Geometry = mLine
                End With
                _Geometries.Add(mItem)

            Else
                'Multi LINE 
                m = New MultiLineString(mLineArrayString)
                mItem = New clsGPXItem
                'add Multiline
                With mItem
                    .Name = mFeatureName
                    .Elevation = intHoehe
                    .Geometry = m
                End With
                _Geometries.Add(mItem)
            End If


            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Builds one LineString item from the rtept children of a rte node, in document order,
    ''' skipping points whose coordinates do not parse. A route with no usable points is still
    ''' added, with an empty LineString. A route with exactly one usable point throws in the
    ''' constructor and returns False.
    ''' </summary>
    Private Function Insert_RTE(ByVal oNode As XmlNode) As Boolean

        Dim oChild As XmlNode = Nothing
        Dim oGeometry As Geometry = Nothing
        Dim oCord As Coordinate = Nothing
        Dim mFeatureName As String = ""
        Dim intHoehe As Integer = 0
        Dim mLines As List(Of Coordinate) = Nothing
        Dim mItem As clsGPXItem
        Dim mLine As LineString = Nothing
        Dim mPoly As Polygon = Nothing
        Dim i As Integer
        Dim x As String
        Dim y As String

        Try

            mLines = New List(Of Coordinate)

            intHoehe = 0
            For i = 0 To oNode.ChildNodes.Count - 1
                oChild = oNode.ChildNodes.Item(i)

                Select Case oChild.Name.Trim.ToLower
                    Case "rtept"
                        Dim dX As Double
                        Dim dY As Double
                        x = oChild.Attributes("lon").Value
                        y = oChild.Attributes("lat").Value
                        If ParseCoordinate(x, dX) And ParseCoordinate(y, dY) Then
                            oCord = New Coordinate(dX, dY)
                            mLines.Add(oCord)
                        End If

                    Case "name"
                        mFeatureName = oChild.InnerText.Trim

                    Case "ele", "elevation"
                        If intHoehe = 0 Then
                            ' There is no numeric check here, so invalid ele text throws and the
                            ' route is dropped with False. Repeated values use the same running
                            ' average as for waypoints.
                            intHoehe = CInt(Double.Parse(oChild.InnerText.Replace(",", "."), CultureInfo.InvariantCulture))
                        Else
                            intHoehe = CInt((intHoehe + CInt(Double.Parse(oChild.InnerText.Replace(",", "."), CultureInfo.InvariantCulture))) / 2)
                        End If

                End Select

            Next

            mLine = New LineString(mLines.ToArray())
            mItem = New clsGPXItem
            'add Line
            With mItem
                .Name = mFeatureName
                .Geometry = mLine
                .Elevation = intHoehe
            End With
            _Geometries.Add(mItem)

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

End Class

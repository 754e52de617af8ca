' Reads GPX, KML and KMZ files into one in-memory list of named, foldered NetTopologySuite
' geometries, and writes that list out again as KML or GPX. LoadFile picks a reader by file
' extension. The readers walk the XML and hand each recognised element to an Insert_* method,
' which parses coordinates (KML text goes through Get_KML_LineString or Get_KML_Polygon) and
' appends an item to _Geometries. Loading appends to whatever is already held, so Clear must run
' first to replace the contents. The Count properties, Item and PointLineString filter that shared
' list by folder name, ignoring case and surrounding spaces. The Save methods walk it through Item
' and emit one element per item through the per-format Write* methods and WriteElement.
Imports System.IO
Imports System.Xml
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Keeps a flat list rather than a tree of folders: the folder is only a string on each item, so
''' grouping, counting and indexing by folder are all done by rescanning the list on every call.
''' </summary>
Public Class clsXMLGeometry
    ''' <summary>
    ''' Holds every item in load or insertion order. Every reader and both AddItem overloads append
    ''' here, Clear empties it, and nothing here removes a single entry. Item indexes and every
    ''' Count property are computed from this list on each call.
    ''' </summary>
    Private _Geometries As New List(Of clsXMLGeometryItem)
    ''' <summary>
    ''' Supplies, through the Factory property, the GeometryFactory used for every point, line,
    ''' polygon and multi-geometry built while loading and by PointLineString.
    ''' </summary>
    Private _FactoryClass As New clsGeometryFactory

#Region "Properties"

    ''' <summary>All features read, in file order.</summary>
    Public ReadOnly Property Objekte As List(Of clsXMLGeometryItem)
        Get
            ' Returns the list object itself, so changes a caller makes to the returned list act
            ' directly on the items this class counts, indexes and saves.
            Return _Geometries
        End Get
    End Property

    Public ReadOnly Property Folders As List(Of String)
        Get
            ' Builds the distinct folder names in first-seen order. Names are trimmed but compared
            ' case-sensitively here, so items in "Tracks" and "tracks" give two entries, even
            ' though Count("tracks") would count both.
            Dim lstResult As New List(Of String)
            For Each GeometryItem In _Geometries
                If lstResult.Contains(GeometryItem.Folder.Trim) = True Then
                Else
                    lstResult.Add(GeometryItem.Folder.Trim)
                End If
            Next
            Return lstResult
        End Get
    End Property

    Public ReadOnly Property Count(Optional FolderName As String = "") As Integer
        Get
            ' An empty or all-space FolderName counts every item. Otherwise an item matches when
            ' both names are equal after trimming and lowercasing, so Count(" TRACKS ") counts
            ' items whose folder is "Tracks".
            Dim IntResult As Integer = 0
            For Each GeometryItem In _Geometries
                If FolderName.Trim <> "" AndAlso GeometryItem.Folder.Trim.ToLower <> FolderName.Trim.ToLower Then
                Else
                    IntResult = IntResult + 1
                End If
            Next
            Return IntResult
        End Get
    End Property

    Public ReadOnly Property Count_Points(Optional FolderName As String = "") As Integer
        Get
            Dim IntResult As Integer = 0
            For Each GeometryItem In _Geometries
                ' TypeOf ... Is also accepts subclasses. The folder test below runs only after the
                ' type test has passed, and uses the same trimmed, lowercase comparison as Count.
                If TypeOf (GeometryItem.Geometry) Is Point Then
                Else
                    Continue For
                End If
                If FolderName.Trim <> "" Then
                    If GeometryItem.Folder.Trim.ToLower <> FolderName.Trim.ToLower Then Continue For
                End If
                IntResult += 1
            Next
            Return IntResult
        End Get
    End Property

    ''' <summary>
    ''' Private shortcut to the factory held by _FactoryClass, so every geometry built in this class
    ''' comes from the same factory instance.
    ''' </summary>
    Private ReadOnly Property Factory As GeometryFactory
        Get
            Return _FactoryClass.Factory
        End Get
    End Property

    Public ReadOnly Property Count_LineString(Optional FolderName As String = "") As Integer
        Get
            Dim IntResult As Integer = 0
            For Each GeometryItem In _Geometries
                ' In NetTopologySuite LinearRing derives from LineString, so ring geometries are
                ' counted here as well.
                If TypeOf (GeometryItem.Geometry) Is LineString Then
                Else
                    Continue For
                End If
                If FolderName.Trim <> "" Then
                    If GeometryItem.Folder.Trim.ToLower <> FolderName.Trim.ToLower Then Continue For
                End If
                IntResult += 1
            Next
            Return IntResult
        End Get
    End Property

    Public ReadOnly Property Count_MultiLineString(Optional FolderName As String = "") As Integer
        Get
            Dim IntResult As Integer = 0
            For Each GeometryItem In _Geometries
                ' Counts only MultiLineString items, which in this class come from GPX tracks with
                ' several segments or from KML MultiGeometry elements holding lines.
                If TypeOf (GeometryItem.Geometry) Is MultiLineString Then
                Else
                    Continue For
                End If
                If FolderName.Trim <> "" Then
                    If GeometryItem.Folder.Trim.ToLower <> FolderName.Trim.ToLower Then Continue For
                End If
                IntResult += 1
            Next
            Return IntResult
        End Get
    End Property

    Public ReadOnly Property Count_Polygon(Optional FolderName As String = "") As Integer
        Get
            Dim IntResult As Integer = 0
            For Each GeometryItem In _Geometries
                ' Only single polygons are counted; a MultiPolygon is a different type and is
                ' counted by Count_MultiPolygon.
                If TypeOf (GeometryItem.Geometry) Is Polygon Then
                Else
                    Continue For
                End If
                If FolderName.Trim <> "" Then
                    If GeometryItem.Folder.Trim.ToLower <> FolderName.Trim.ToLower Then Continue For
                End If
                IntResult += 1
            Next
            Return IntResult
        End Get
    End Property

    Public ReadOnly Property Count_MultiPolygon(Optional FolderName As String = "") As Integer
        Get
            Dim IntResult As Integer = 0
            For Each GeometryItem In _Geometries
                ' Counts MultiPolygon items, which the readers build from KML MultiGeometry
                ' elements that contain at least one polygon.
                If TypeOf (GeometryItem.Geometry) Is MultiPolygon Then
                Else
                    Continue For
                End If
                If FolderName.Trim <> "" Then
                    If GeometryItem.Folder.Trim.ToLower <> FolderName.Trim.ToLower Then Continue For
                End If
                IntResult += 1
            Next
            Return IntResult
        End Get
    End Property

    ''' <summary>
    ''' Joins the Point items of one folder, or of all items when FolderName is empty, into a single
    ''' LineString in list order. The result is a new item that is not added to the list. It is
    ''' Nothing when there are no matching points or when building the line fails.
    ''' </summary>
    Public ReadOnly Property PointLineString(Optional FolderName As String = "") As clsXMLGeometryItem
        Get
            Dim lstLinestring As New List(Of Coordinate)
            Dim CoordAct As Coordinate
            Dim GeomAct As Point
            Dim XMLItem As New clsXMLGeometryItem
            Dim Name As String = ""
            Try
                ' Returns before any work when the folder holds no points, so callers get Nothing
                ' rather than an empty line.
                If Me.Count_Points(FolderName) = 0 Then Return Nothing

                ' z indexes the whole list: Item(z) is called without a folder, so it returns the
                ' z-th item overall, and the folder filter is applied in the next lines.
                For z As Integer = 0 To _Geometries.Count - 1
                    If TypeOf (Item(z).Geometry) Is Point Then Else Continue For
                    If FolderName.Trim <> "" Then
                        If Item(z).Folder.Trim.ToLower <> FolderName.Trim.ToLower Then Continue For
                    End If
                    ' The new line takes the name of the first matching point and ignores the
                    ' names of the others.
                    If Name = "" Then Name = Item(z).Name
                    ' The assignment to a Point variable is only reached after the type test
                    ' above, so the implicit conversion always succeeds here.
                    GeomAct = Item(z).Geometry
                    CoordAct = New Coordinate(GeomAct.X, GeomAct.Y)
                    ' A point is skipped when it has the same X and Y as the last coordinate
                    ' added. Points at (1,2), (1,2), (3,4), (1,2) give the three coordinates
                    ' (1,2), (3,4), (1,2). Only neighbours are compared, so a position that
                    ' returns later is kept.
                    If lstLinestring.Count = 0 Then lstLinestring.Add(CoordAct) Else If lstLinestring(lstLinestring.Count - 1).X <> CoordAct.X Or lstLinestring(lstLinestring.Count - 1).Y <> CoordAct.Y Then lstLinestring.Add(CoordAct)
                Next

                If lstLinestring.Count = 0 Then Return Nothing
                With XMLItem
                    ' The folder is set to FolderName exactly as passed, untrimmed, and is empty
                    ' when no folder filter was given.
                    .Folder = FolderName
                    .Name = Name
                    ' NetTopologySuite rejects a LineString with exactly one coordinate. If all
                    ' matching points sit on one position, the list holds one coordinate, the
                    ' factory throws, and the catch below returns Nothing.
                    .Geometry = Factory.CreateLineString(lstLinestring.ToArray)
                End With
                PointLineString = XMLItem

            Catch ex As Exception
                PointLineString = Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Index counts only items of the given folder, so Item(0, "Tracks") is the first Tracks item
    ''' even if other folders come before it. Index is zero-based; anything outside 0 to
    ''' Count(FolderName) - 1 returns Nothing.
    ''' </summary>
    Public ReadOnly Property Item(Index As Integer, Optional FolderName As String = "") As clsXMLGeometryItem
        Get
            Dim IntAct As Integer = 0
            If Index < 0 Then Return Nothing
            ' This bound check calls Count, which scans the whole list once before the search scan
            ' below starts.
            If Index >= Me.Count(FolderName) Then Return Nothing
            For Each GeometryItem In _Geometries
                If FolderName.Trim <> "" AndAlso GeometryItem.Folder.Trim.ToLower <> FolderName.Trim.ToLower Then

                Else
                    ' IntAct advances only on items that pass the folder filter, so it is the
                    ' item's position within its folder.
                    If IntAct = Index Then
                        Return GeometryItem
                    Else
                        IntAct += 1
                    End If
                End If
            Next
            Return Nothing
        End Get
    End Property

#End Region

#Region "Import"

    ''' <summary>
    ''' Reads a KML file, or the first file entry inside a KMZ archive, and appends one item per
    ''' recognised Placemark geometry inside named Folder elements. It returns False when the file
    ''' is missing, on any exception, or when any single insert fails. Items added before a failure
    ''' stay in the list.
    ''' </summary>
    Private Function LoadKMLFile(FileName As String) As Boolean
        LoadKMLFile = False
        Try
            Dim blnSuccess As Boolean = True
            ' A missing file is reported as False before any parsing or zip handling starts.
            If Not File.Exists(FileName) Then Return False
            Dim xmlDocumentItem As New XmlDocument
            ' A .kmz file is read as a zip archive, and its content is loaded as XML text instead
            ' of from the file path.
            If Path.GetExtension(FileName).Trim.ToLower = ".kmz" Then
                Dim zip As ZipFile
                Dim zipEntry As ZipEntry
                zip = New ZipFile(FileName)
                Try
                For i As Integer = 0 To zip.Count - 1
                    zipEntry = zip(i)

                    ' Only the first entry that is a file is parsed; Exit For stops after it, so
                    ' later files in the archive are never read. An archive with no file entry
                    ' leaves the document empty, no folders are found, and the method returns True
                    ' without adding anything.
                    If zipEntry.IsFile Then
                        Using stmstream As Stream = zip.GetInputStream(zipEntry)
                            Using srStream As New StreamReader(stmstream)
                                Dim strResult As String = srStream.ReadToEnd
                                xmlDocumentItem.LoadXml(strResult)
                            End Using
                        End Using
                        Exit For
                    End If
                Next
                Finally
                    ' The Finally closes the archive even when reading or parsing the entry
                    ' throws; that exception then reaches the outer catch and the method returns
                    ' False.
                    zip.Close()
                End Try
            Else
                xmlDocumentItem.Load(FileName)
            End If

            Dim xmlNodes As XmlNodeList
            Dim xmlFolder As String
            ' GetElementsByTagName returns Folder elements at every depth in document order, so
            ' nested folders are also visited, each under its own name. Placemarks that are not
            ' direct children of some Folder are never read.
            xmlNodes = xmlDocumentItem.GetElementsByTagName("Folder")

            For Each xmlNode As XmlNode In xmlNodes
                xmlFolder = ""
                ' If a folder has several name children, the last one wins because each match
                ' overwrites xmlFolder.
                For Each xmlNodeChild As XmlNode In xmlNode.ChildNodes
                    Select Case xmlNodeChild.Name.Trim.ToLower
                        Case "name".ToLower
                            xmlFolder = xmlNodeChild.InnerText.Trim
                    End Select
                Next
                ' Folders without a non-empty name are skipped completely, together with all their
                ' placemarks.
                If xmlFolder.Trim = "" Then Continue For
                For Each xmlNodeChild As XmlNode In xmlNode.ChildNodes
                    Select Case xmlNodeChild.Name.Trim.ToLower
                        Case "Placemark".ToLower
                            ' Every geometry child of the Placemark triggers an insert, and each
                            ' insert receives the whole Placemark node and searches its children
                            ' again itself.
                            For Each xmlNodePlacemark As XmlNode In xmlNodeChild.ChildNodes
                                Select Case xmlNodePlacemark.Name.Trim.ToLower
                                    Case "Polygon".ToLower
                                        ' VB And does not short-circuit, so every following insert
                                        ' still runs after one has failed, and blnSuccess stays
                                        ' False from then on.
                                        blnSuccess = blnSuccess And Me.Insert_KML_Polygon(xmlNodeChild, xmlFolder)
                                    Case "LineString".ToLower
                                        blnSuccess = blnSuccess And Me.Insert_KML_LineString(xmlNodeChild, xmlFolder)
                                    Case "Point".ToLower
                                        blnSuccess = blnSuccess And Me.Insert_KML_Point(xmlNodeChild, xmlFolder)
                                    Case "MultiGeometry".ToLower
                                        blnSuccess = blnSuccess And Me.Insert_KML_MultiGeometry(xmlNodeChild, xmlFolder)
                                End Select
                            Next
                    End Select
                Next
            Next
            ' True means every recognised geometry was inserted. Elements with other names are
            ' ignored and do not make the result False.
            Return blnSuccess
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lädt XML-Geometrien (GPX- oder KML-Datei)
    ''' </summary>
    ''' <param name="FileName">Dateiname</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadFile(FileName As String) As Boolean
        LoadFile = False
        Try
            ' The extension decides the format, ignoring case and spaces, and the file content is
            ' not checked. Any other extension returns False without reading. Existing items are
            ' kept, so loading two files in a row merges them.
            Select Case Path.GetExtension(FileName).Trim.ToLower
                Case ".gpx"
                    Return Me.LoadGPXFile(FileName)
                Case ".kml", ".kmz"
                    Return Me.LoadKMLFile(FileName)
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads a GPX file and appends one item per trk, wpt and rte element found directly under the
    ''' root element. Elements nested deeper, or with other names, are ignored. It returns False for
    ''' a missing file, on any exception, or when any insert fails.
    ''' </summary>
    Private Function LoadGPXFile(FileName As String) As Boolean
        LoadGPXFile = False
        Dim xmlDocument As XmlDocument = Nothing
        Dim xmlNode As XmlNode = Nothing
        Dim xmlNodeElement As XmlNode = Nothing
        Dim blnSuccess As Boolean = True
        Try
            If Not File.Exists(FileName) Then Return False
            xmlDocument = New XmlDocument
            xmlDocument.Load(FileName)
            xmlNodeElement = xmlDocument.DocumentElement
            ' Only direct children of the document element are examined, so waypoints inside
            ' routes or tracks are not read as separate points.
            For i As Integer = 0 To xmlNodeElement.ChildNodes.Count - 1
                xmlNode = xmlNodeElement.ChildNodes(i)
                Select Case xmlNode.Name.Trim.ToLower
                    Case "trk"
                        ' The non-short-circuit And lets the remaining elements load after a
                        ' failed one, while the overall result becomes False.
                        blnSuccess = blnSuccess And Me.Insert_GPX_TRK(xmlNode)
                    Case "wpt"
                        blnSuccess = blnSuccess And Me.Insert_GPX_WPT(xmlNode)
                    Case "rte"
                        blnSuccess = blnSuccess And Me.Insert_GPX_RTE(xmlNode)
                End Select
            Next
            Return blnSuccess
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends the item as given, without copying it and without checking its geometry, folder or
    ''' name.
    ''' </summary>
    Public Function AddItem(Item As clsXMLGeometryItem) As Boolean
        AddItem = False
        Try
            _Geometries.Add(Item)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a new item from the arguments. Folder is not assigned, so it keeps whatever value
    ''' clsXMLGeometryItem starts with, and Folders or Count then treat the item under that value.
    ''' </summary>
    Public Function AddItem(Geometry As Geometry, Name As String, Optional Hoehe As Integer = 0) As Boolean
        AddItem = False
        Dim Item As New clsXMLGeometryItem
        Try
            With Item
                .Name = Name
                .Geometry = Geometry
                .Elevation = Hoehe
            End With
            _Geometries.Add(Item)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


#End Region
#Region "Export"

    ''' <summary>
    ''' Writes every item, in list order, as a KML Placemark. Any existing file is deleted first. If
    ''' one item fails to write, the partial file is removed and False is returned.
    ''' </summary>
    Public Function SaveKMLFile(Filename As String) As Boolean
        SaveKMLFile = False
        Try
            If File.Exists(Filename) Then
                File.Delete(Filename)
            End If
            ' If the delete did not take effect, the method stops rather than writing over the old
            ' file.
            If File.Exists(Filename) Then Return False
            ' The False argument makes the UTF-8 encoding write no byte order mark at the start of
            ' the file.
            Dim objUTF8 As New System.Text.UTF8Encoding(False)
            Dim xmlItem As New XmlTextWriter(Filename, objUTF8)
            With xmlItem
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                .WriteStartElement("kml")
                .WriteAttributeString("xmlns", "http://www.opengis.net/kml/2.2")
                .WriteAttributeString("creator", "http://www.species-survey.example")
                .WriteStartElement("Document")
            End With

            ' Item(i) without a folder walks every item regardless of folder, and each call
            ' rescans the list from the start.
            For i As Integer = 0 To Me.Count() - 1
                If Me.WriteDataKML(xmlItem, Me.Item(i)) = False Then
                    ' The writer is closed before the delete, because the file cannot be deleted
                    ' while the writer still holds it open.
                    xmlItem.Close()
                    If File.Exists(Filename) Then
                        File.Delete(Filename)
                    End If
                    Return False
                End If
            Next

            ' Only the Document element is ended explicitly here; the kml root element is still
            ' open when Close runs.
            xmlItem.WriteEndElement()
            xmlItem.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a GPX file with a metadata block first, then one wpt or trk element per item in list
    ''' order. Any existing file is deleted first, and a failure in the metadata or in any item
    ''' removes the partial file and returns False.
    ''' </summary>
    Public Function SaveGPXFile(Filename As String) As Boolean
        SaveGPXFile = False
        Try
            If File.Exists(Filename) Then
                File.Delete(Filename)
            End If
            If File.Exists(Filename) Then Return False
            Dim objUTF8 As New System.Text.UTF8Encoding(False)
            Dim xmlItem As New XmlTextWriter(Filename, objUTF8)
            With xmlItem
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                .WriteStartElement("gpx")
                .WriteAttributeString("xmlns", "http://www.topografix.com/GPX/1/1")
                .WriteAttributeString("creator", "http://www.species-survey.example")
                .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                .WriteAttributeString("xsi:schemaLocation", "http://www.garmin.com/xmlschemas/GpxExtensions/v3 http://www.garmin.com/xmlschemas/GpxExtensions/v3/GpxExtensionsv3.xsd http://www.topografix.com/GPX/1/1 http://www.topografix.com/GPX/1/1/gpx.xsd")
            End With
            ' The metadata is written before the items, so its bounds cover every item that
            ' follows.
            If Me.WriteMetaDataGPX(xmlItem) = False Then
                xmlItem.Close()
                If File.Exists(Filename) Then
                    File.Delete(Filename)
                End If
                Return False
            End If

            ' As in SaveKMLFile, each Item(i) call rescans the list from the start, and items are
            ' written regardless of folder.
            For i As Integer = 0 To Me.Count() - 1
                If Me.WriteDataGPX(xmlItem, Me.Item(i)) = False Then
                    xmlItem.Close()
                    If File.Exists(Filename) Then
                        File.Delete(Filename)
                    End If
                    Return False
                End If
            Next

            ' No end element is written for gpx here; the root is still open when Close is called.
            xmlItem.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Emits one Placemark for a Point, LineString, Polygon, MultiLineString or MultiPolygon item.
    ''' Coordinates are written as x,y,elevation tuples separated by spaces, and every vertex
    ''' repeats the item's single Elevation value. It returns False only when an exception occurs.
    ''' </summary>
    Private Function WriteDataKML(ByRef oXMLObj As XmlTextWriter, oItem As clsXMLGeometryItem) As Boolean
        WriteDataKML = False
        Dim sbResult As New StringBuilder
        Try
            'XML-Objekte anlegen

            With oXMLObj
                If TypeOf (oItem.Geometry) Is Point Then
                    Dim gmPoint As Point
                    gmPoint = oItem.Geometry
                    ' ToString uses the current culture, so a decimal comma is turned into a dot:
                    ' 10,5 and 50,25 become "10.5,50.25". Any other culture-specific characters in
                    ' the number are left as they are.
                    sbResult.Append(gmPoint.X.ToString.Replace(",", ".") & "," & gmPoint.Y.ToString.Replace(",", "."))
                    ' Elevation is an integer written with CStr, so "10.5,50.25,0" is the result
                    ' for an item with no height.
                    sbResult.Append("," & CStr(oItem.Elevation))
                    ' WriteElement leaves out the name element when the name is empty after
                    ' trimming.
                    .WriteStartElement("Placemark")
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    .WriteStartElement("Point")
                    Me.WriteElement(oXMLObj, "coordinates", sbResult.ToString)
                    .WriteEndElement()
                    .WriteEndElement()
                ElseIf TypeOf (oItem.Geometry) Is LineString Then
                    Dim gmPolyline As LineString
                    gmPolyline = oItem.Geometry
                    ' Vertices are joined with single spaces; the length check keeps a space from
                    ' being written before the first tuple.
                    For Each oCoord In gmPolyline.Coordinates
                        If sbResult.Length > 0 Then sbResult.Append(" ")
                        sbResult.Append(oCoord.X.ToString.Replace(",", ".") & "," & oCoord.Y.ToString.Replace(",", "."))
                        sbResult.Append("," & CStr(oItem.Elevation))
                    Next
                    .WriteStartElement("Placemark")
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    .WriteStartElement("LineString")
                    Me.WriteElement(oXMLObj, "coordinates", sbResult.ToString)
                    .WriteEndElement()
                    ' A fixed line style is written inside each Placemark, so every exported line
                    ' looks the same regardless of the item.
                    .WriteStartElement("Style")
                    .WriteStartElement("LineStyle")
                    Me.WriteElement(oXMLObj, "color", "50F00014")
                    Me.WriteElement(oXMLObj, "width", "3")
                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndElement()
                ElseIf TypeOf (oItem.Geometry) Is Polygon Then
                    Dim gmPolygon As Polygon
                    gmPolygon = oItem.Geometry
                    ' Only the shell goes into outerBoundaryIs; the holes are written separately
                    ' below.
                    For Each oCoord In gmPolygon.Shell.Coordinates
                        If sbResult.Length > 0 Then sbResult.Append(" ")
                        sbResult.Append(oCoord.X.ToString.Replace(",", ".") & "," & oCoord.Y.ToString.Replace(",", "."))
                        sbResult.Append("," & CStr(oItem.Elevation))
                    Next
                    .WriteStartElement("Placemark")
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    .WriteStartElement("Polygon")
                    .WriteStartElement("outerBoundaryIs")
                    .WriteStartElement("LinearRing")
                    Me.WriteElement(oXMLObj, "coordinates", sbResult.ToString)
                    .WriteEndElement()
                    .WriteEndElement()
                    ' Each hole gets its own innerBoundaryIs ring. sbResult is cleared first so
                    ' the outer ring's tuples are not repeated.
                    For Each oHole In gmPolygon.Holes
                        sbResult.Clear()
                        For Each oCoord In oHole.Coordinates
                            If sbResult.Length > 0 Then sbResult.Append(" ")
                            sbResult.Append(oCoord.X.ToString.Replace(",", ".") & "," & oCoord.Y.ToString.Replace(",", "."))
                            sbResult.Append("," & CStr(oItem.Elevation))
                        Next
                        .WriteStartElement("innerBoundaryIs")
                        .WriteStartElement("LinearRing")
                        Me.WriteElement(oXMLObj, "coordinates", sbResult.ToString)
                        .WriteEndElement()
                        .WriteEndElement()
                    Next
                    ' Ends the Polygon element; the Style element that follows belongs to the
                    ' Placemark.
                    .WriteEndElement()
                    .WriteStartElement("Style")
                    .WriteStartElement("PolyStyle")
                    Me.WriteElement(oXMLObj, "color", "ff0000cc")
                    Me.WriteElement(oXMLObj, "colorMode", "random")
                    Me.WriteElement(oXMLObj, "outline", "1")
                    Me.WriteElement(oXMLObj, "fill", "0")
                    .WriteEndElement()
                    .WriteStartElement("LineStyle")
                    Me.WriteElement(oXMLObj, "color", "ff0000cc")
                    Me.WriteElement(oXMLObj, "width", "3")
                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndElement()
                ElseIf TypeOf (oItem.Geometry) Is MultiLineString Then
                    Dim gmMultiLine As MultiLineString
                    Dim gmLine As LineString
                    gmMultiLine = oItem.Geometry

                    .WriteStartElement("Placemark")
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    .WriteStartElement("MultiGeometry")

                    ' Each member line becomes its own LineString inside one MultiGeometry,
                    ' sharing the Placemark's name and style.
                    For jx As Integer = 0 To gmMultiLine.Count - 1
                        sbResult.Clear()
                        gmLine = gmMultiLine(jx)
                        For Each oCoord In gmLine.Coordinates
                            If sbResult.Length > 0 Then sbResult.Append(" ")
                            sbResult.Append(oCoord.X.ToString.Replace(",", ".") & "," & oCoord.Y.ToString.Replace(",", "."))
                            sbResult.Append("," & CStr(oItem.Elevation))
                        Next

                        .WriteStartElement("LineString")
                        Me.WriteElement(oXMLObj, "coordinates", sbResult.ToString)
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                    .WriteStartElement("Style")
                    .WriteStartElement("LineStyle")
                    Me.WriteElement(oXMLObj, "color", "50F00014")
                    Me.WriteElement(oXMLObj, "width", "3")
                    .WriteEndElement()
                    .WriteEndElement()
                    .WriteEndElement()

                ElseIf TypeOf (oItem.Geometry) Is MultiPolygon Then
                    Dim gmMultiPolygon As MultiPolygon
                    Dim gmPolygon As Polygon
                    gmMultiPolygon = oItem.Geometry
                    .WriteStartElement("Placemark")
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    .WriteStartElement("MultiGeometry")
                    ' Each member polygon is written with its shell and holes exactly as in the
                    ' single Polygon case, inside one MultiGeometry.
                    For jx As Integer = 0 To gmMultiPolygon.Count - 1
                        sbResult.Clear()
                        gmPolygon = gmMultiPolygon(jx)
                        For Each oCoord In gmPolygon.Shell.Coordinates
                            If sbResult.Length > 0 Then sbResult.Append(" ")
                            sbResult.Append(oCoord.X.ToString.Replace(",", ".") & "," & oCoord.Y.ToString.Replace(",", "."))
                            sbResult.Append("," & CStr(oItem.Elevation))
                        Next
                        .WriteStartElement("Polygon")
                        .WriteStartElement("outerBoundaryIs")
                        .WriteStartElement("LinearRing")
                        Me.WriteElement(oXMLObj, "coordinates", sbResult.ToString)
                        .WriteEndElement()
                        .WriteEndElement()
                        For Each oHole In gmPolygon.Holes
                            sbResult.Clear()
                            For Each oCoord In oHole.Coordinates
                                If sbResult.Length > 0 Then sbResult.Append(" ")
                                sbResult.Append(oCoord.X.ToString.Replace(",", ".") & "," & oCoord.Y.ToString.Replace(",", "."))
                                sbResult.Append("," & CStr(oItem.Elevation))
                            Next
                            .WriteStartElement("innerBoundaryIs")
                            .WriteStartElement("LinearRing")
                            Me.WriteElement(oXMLObj, "coordinates", sbResult.ToString)
                            .WriteEndElement()
                            .WriteEndElement()
                        Next
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                    .WriteStartElement("Style")
                    .WriteStartElement("PolyStyle")
                    Me.WriteElement(oXMLObj, "color", "ff0000cc")
                    Me.WriteElement(oXMLObj, "colorMode", "random")
                    Me.WriteElement(oXMLObj, "outline", "1")
                    Me.WriteElement(oXMLObj, "fill", "0")
                    .WriteEndElement()
                    .WriteStartElement("LineStyle")
                    Me.WriteElement(oXMLObj, "color", "ff0000cc")
                    Me.WriteElement(oXMLObj, "width", "3")
                    .WriteEndElement()
                    .WriteEndElement()
                    ' Ends the Placemark for the MultiPolygon case.
                    .WriteEndElement()
                End If

            End With
            ' A geometry of any other type, for example a MultiPoint, writes nothing and still
            ' returns True, so the export leaves it out silently.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps each item to GPX. A Point becomes a wpt; a LineString, Polygon, MultiLineString or
    ''' MultiPolygon becomes a trk with ele and name followed by track segments. Coordinates go into
    ''' lon and lat attributes with X as lon and Y as lat.
    ''' </summary>
    Private Function WriteDataGPX(ByRef oXMLObj As XmlTextWriter, oItem As clsXMLGeometryItem) As Boolean
        WriteDataGPX = False
        Dim strValue As String = ""

        Try
            'XML-Objekte anlegen
            With oXMLObj
                If TypeOf (oItem.Geometry) Is Point Then
                    Dim gmPoint As Point
                    gmPoint = oItem.Geometry
                    .WriteStartElement("wpt")
                    ' Both replacements turn culture-formatted numbers into dot-decimal text; the
                    ' first one also removes a space that follows a comma.
                    strValue = gmPoint.X.ToString.Replace(", ", ".").Replace(",", ".")
                    .WriteAttributeString("lon", strValue)
                    strValue = gmPoint.Y.ToString.Replace(", ", ".").Replace(",", ".")
                    .WriteAttributeString("lat", strValue)
                    ' The elevation text is never empty, since 0 gives "0", so the ele element is
                    ' always written; the name is left out when empty.
                    strValue = oItem.Elevation.ToString.Replace(", ", ".").Replace(",", ".")
                    Me.WriteElement(oXMLObj, "ele", strValue)
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    .WriteEndElement()
                ElseIf TypeOf (oItem.Geometry) Is LineString Then
                    Dim gmPolyline As LineString
                    gmPolyline = oItem.Geometry
                    ' A line becomes one trk with a single trkseg holding one trkpt for each
                    ' vertex. Per-point heights are not written, only the item's single ele value.
                    .WriteStartElement("trk")
                    strValue = oItem.Elevation.ToString.Replace(", ", ".").Replace(",", ".")
                    Me.WriteElement(oXMLObj, "ele", strValue)
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    .WriteStartElement("trkseg")
                    For Each oCoord In gmPolyline.Coordinates
                        .WriteStartElement("trkpt")
                        strValue = oCoord.X.ToString.Replace(", ", ".").Replace(",", ".")
                        .WriteAttributeString("lon", strValue)
                        strValue = oCoord.Y.ToString.Replace(", ", ".").Replace(",", ".")
                        .WriteAttributeString("lat", strValue)
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                    .WriteEndElement()

                ElseIf TypeOf (oItem.Geometry) Is Polygon Then
                    Dim gmPolygon As Polygon
                    gmPolygon = oItem.Geometry
                    .WriteStartElement("trk")
                    strValue = oItem.Elevation.ToString.Replace(", ", ".").Replace(",", ".")
                    Me.WriteElement(oXMLObj, "ele", strValue)
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    .WriteStartElement("trkseg")
                    ' Polygon.Coordinates lists the shell followed by any holes, so all rings end
                    ' up in one trkseg one after the other.
                    For Each oCoord In gmPolygon.Coordinates
                        .WriteStartElement("trkpt")
                        strValue = oCoord.X.ToString.Replace(", ", ".").Replace(",", ".")
                        .WriteAttributeString("lon", strValue)
                        strValue = oCoord.Y.ToString.Replace(", ", ".").Replace(",", ".")
                        .WriteAttributeString("lat", strValue)
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                    .WriteEndElement()
                ElseIf TypeOf (oItem.Geometry) Is MultiLineString Then
                    Dim gmMultiLine As MultiLineString
                    Dim gmLine As LineString
                    gmMultiLine = oItem.Geometry
                    .WriteStartElement("trk")
                    strValue = oItem.Elevation.ToString.Replace(", ", ".").Replace(",", ".")
                    Me.WriteElement(oXMLObj, "ele", strValue)
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    ' Each member line of the MultiLineString gets its own trkseg inside the same
                    ' trk.
                    For jx As Integer = 0 To gmMultiLine.Count - 1
                        gmLine = gmMultiLine(jx)
                        .WriteStartElement("trkseg")
                        For Each oCoord In gmLine.Coordinates
                            .WriteStartElement("trkpt")
                            strValue = oCoord.X.ToString.Replace(", ", ".").Replace(",", ".")
                            .WriteAttributeString("lon", strValue)
                            strValue = oCoord.Y.ToString.Replace(", ", ".").Replace(",", ".")
                            .WriteAttributeString("lat", strValue)
                            .WriteEndElement()
                        Next
                        .WriteEndElement()
                    Next
                    .WriteEndElement()

                ElseIf TypeOf (oItem.Geometry) Is MultiPolygon Then
                    Dim gmMultiPolygon As MultiPolygon
                    Dim gmPolygon As Polygon
                    gmMultiPolygon = oItem.Geometry
                    .WriteStartElement("trk")
                    strValue = oItem.Elevation.ToString.Replace(", ", ".").Replace(",", ".")
                    Me.WriteElement(oXMLObj, "ele", strValue)
                    Me.WriteElement(oXMLObj, "name", oItem.Name.Trim)
                    For jx As Integer = 0 To gmMultiPolygon.Count - 1
                        gmPolygon = gmMultiPolygon(jx)
                        .WriteStartElement("trkseg")
                        ' Each member polygon becomes one trkseg; its shell and hole coordinates
                        ' follow each other within that segment.
                        For Each oCoord In gmPolygon.Coordinates
                            .WriteStartElement("trkpt")
                            strValue = oCoord.X.ToString.Replace(", ", ".").Replace(",", ".")
                            .WriteAttributeString("lon", strValue)
                            strValue = oCoord.Y.ToString.Replace(", ", ".").Replace(",", ".")
                            .WriteAttributeString("lat", strValue)
                            .WriteEndElement()
                        Next
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                End If

            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the GPX metadata block: a bounds element built from the items' geometries, and a
    ''' fixed link element. It returns False on any exception, which makes SaveGPXFile abandon and
    ''' delete the file.
    ''' </summary>
    Private Function WriteMetaDataGPX(ByRef oXMLObj As XmlTextWriter) As Boolean
        WriteMetaDataGPX = False
        Dim oExtent As Extent = Nothing
        Dim oFunctions As New clsFunctions

        Try
            ' Every item's geometry, across all folders, is passed to AddToExtent together with
            ' oExtent, which starts as Nothing; the bounds below are read from oExtent after this
            ' loop.
            For ix As Integer = 0 To Me.Count() - 1
                oFunctions.AddToExtent(oExtent, Me.Item(ix).Geometry)
            Next

            With oXMLObj
                .WriteStartElement("metadata")
                .WriteStartElement("bounds")
                ' Min and max X are written as lon and Y as lat, using the same dot-decimal
                ' conversion as the item coordinates.
                .WriteAttributeString("minlon", oExtent.MinX.ToString.Replace(", ", ".").Replace(",", "."))
                .WriteAttributeString("minlat", oExtent.MinY.ToString.Replace(", ", ".").Replace(",", "."))
                .WriteAttributeString("maxlon", oExtent.MaxX.ToString.Replace(", ", ".").Replace(",", "."))
                .WriteAttributeString("maxlat", oExtent.MaxY.ToString.Replace(", ", ".").Replace(",", "."))
                .WriteEndElement()
                ' The link element carries an href attribute and a fixed text child.
                .WriteStartElement("link")
                .WriteAttributeString("href", "http://www.species-survey.example")
                Me.WriteElement(oXMLObj, "text", "MultiBaseCS - Die moderne Artenerfassung")
                .WriteEndElement()
                .WriteEndElement()
            End With

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Writes a simple text element, or nothing at all when the tag or the value is empty after
    ''' trimming. Exceptions are swallowed, so a failure here does not make the calling write method
    ''' return False.
    ''' </summary>
    Private Sub WriteElement(ByRef oXMLObj As XmlTextWriter, TagName As String, Value As String)
        Try
            If TagName.Trim = "" Then Exit Sub
            ' Skipping all-space values keeps empty name and similar elements out of the output.
            If Value.Trim = "" Then Exit Sub

            With oXMLObj
                .WriteStartElement(TagName)
                .WriteString(Value)
                .WriteEndElement()
            End With

        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Empties the item list; the geometry factory is kept.
    ''' </summary>
    Public Sub Clear()
        _Geometries.Clear()
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Turns one GPX wpt element into a Point item in the fixed folder "Wegpunkte", using its name
    ''' and elevation children. It returns True even when lon or lat is not numeric, in which case
    ''' nothing is added.
    ''' </summary>
    Private Function Insert_GPX_WPT(oNode As XmlNode) As Boolean
        Insert_GPX_WPT = False
        Dim strLongitude As String
        Dim strLatitude As String
        Dim oCoord As Coordinate = Nothing
        Dim oGeometryItem As clsXMLGeometryItem
        Dim strName As String = ""
        Dim oNodeAct As XmlNode = Nothing
        Dim intElevation As Integer = 0
        Try
            For ix As Integer = 0 To oNode.ChildNodes.Count - 1
                oNodeAct = oNode.ChildNodes(ix)
                Select Case oNodeAct.Name.Trim.ToLower
                    Case "name"
                        strName = oNodeAct.InnerText.Trim
                    ' Several ele children are folded into a running pairwise mean: 100, 200, 300
                    ' give 150 and then 225. A first value of 0 counts as unset, so the next value
                    ' replaces it instead of being averaged with it.
                    Case "ele", "elevation"
                        If IsNumber(oNodeAct.InnerText.Trim) Then
                            If intElevation = 0 Then
                                ' Dots are replaced by commas before the text reaches IsNumber and
                                ' CDbl_DE, and CInt rounds to whole metres, for example 123.6
                                ' becomes 124.
                                intElevation = CInt(BaseClasses.clsGlobalFunctions.CDbl_DE(oNodeAct.InnerText.Replace(".", ",")))
                            Else
                                ' The division gives a Double that is converted back to Integer,
                                ' rounding halves to even: 100 and 201 give 150.5 and then 150.
                                intElevation = (intElevation + CInt(BaseClasses.clsGlobalFunctions.CDbl_DE(oNodeAct.InnerText.Replace(".", ",")))) / 2
                            End If
                        End If
                End Select
            Next

            ' A wpt without a lon or lat attribute makes Attributes return Nothing, the Value
            ' access throws, and the method returns False.
            strLongitude = oNode.Attributes("lon").Value.Replace(".", ",")
            strLatitude = oNode.Attributes("lat").Value.Replace(".", ",")
            If IsNumber(strLongitude) AndAlso IsNumber(strLatitude) Then
                oCoord = New Coordinate(BaseClasses.clsGlobalFunctions.CDbl_DE(strLongitude), BaseClasses.clsGlobalFunctions.CDbl_DE(strLatitude))

                oGeometryItem = New clsXMLGeometryItem
                With oGeometryItem
                    ' Every waypoint goes into this fixed folder name, whatever the GPX file calls
                    ' it.
                    .Folder = "Wegpunkte"
                    .Name = strName
                    .Elevation = intElevation
                    .Geometry = Factory.CreatePoint(oCoord)
                End With
                _Geometries.Add(oGeometryItem)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a Point item from a Placemark node: the last Point child supplies the coordinates and
    ''' the last name child supplies the name. It returns False when the Point or its coordinates
    ''' element is missing, or when longitude or latitude is not numeric.
    ''' </summary>
    Private Function Insert_KML_Point(oNode As XmlNode, sFolderName As String) As Boolean
        Insert_KML_Point = False
        Dim strCoordinate As String = ""
        Dim strCoordinates() As String
        Dim oNodeCoordinates As XmlNode = Nothing
        Dim oGeometry As Geometry = Nothing
        Dim oItem As clsXMLGeometryItem
        Dim strName As String = ""
        Dim intElevation As Integer = 0
        Try
            oNodeCoordinates = Nothing
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "Point".ToLower Then oNodeCoordinates = oSubNode
                If oSubNode.Name.Trim.ToLower = "name".ToLower Then strName = oSubNode.InnerText
            Next
            If oNodeCoordinates Is Nothing Then Return False
            ' The search moves down from the Placemark to its Point child, so the next loop looks
            ' for coordinates inside the Point.
            oNode = oNodeCoordinates
            oNodeCoordinates = Nothing
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "coordinates".ToLower Then
                    oNodeCoordinates = oSubNode
                    Exit For
                End If
            Next
            If oNodeCoordinates Is Nothing Then Return False

            strCoordinate = oNodeCoordinates.InnerText
            ' Only the first two comma-separated values are used as X and Y, and an optional third
            ' one as height: "10.5,50.1,320" gives X 10.5, Y 50.1 and elevation 320.
            strCoordinates = strCoordinate.Split(New Char() {","c})
            If strCoordinates.Length < 2 Then Return False

            Dim strX As String = strCoordinates(0).Replace(".", ",")
            Dim strY As String = strCoordinates(1).Replace(".", ",")
            If IsNumber(strX) = False Then Return False
            If IsNumber(strY) = False Then Return False

            oGeometry = Factory.CreatePoint(New Coordinate(BaseClasses.clsGlobalFunctions.CDbl_DE(strX), BaseClasses.clsGlobalFunctions.CDbl_DE(strY)))
            'Höhe?
            If strCoordinates.Length > 2 Then
                ' strX is reused for the height text; a non-numeric third value is ignored and the
                ' point is still added.
                strX = strCoordinates(2).Replace(".", ",")
                If IsNumber(strX) Then intElevation = CInt(BaseClasses.clsGlobalFunctions.CDbl_DE(strX))
            End If

            oItem = New clsXMLGeometryItem
            With oItem
                .Name = strName
                .Folder = sFolderName
                ' A height of 0 is not assigned, so the item keeps the Elevation it was created
                ' with.
                If intElevation <> 0 Then .Elevation = intElevation
                .Geometry = oGeometry
            End With
            _Geometries.Add(oItem)
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Wraps the geometry built by Get_KML_LineString from the Placemark's LineString child into an
    ''' item with the Placemark's name. It returns False when no LineString child yields a geometry.
    ''' </summary>
    Private Function Insert_KML_LineString(oNode As XmlNode, sFolderName As String) As Boolean
        Insert_KML_LineString = False
        Dim oGeometry As Geometry = Nothing
        Dim oItem As clsXMLGeometryItem
        Dim strName As String = ""
        Try
            For Each oSubNode As XmlNode In oNode.ChildNodes
                ' With several LineString children the last one wins, and it replaces any geometry
                ' from earlier ones, even a successfully built one.
                If oSubNode.Name.Trim.ToLower = "LineString".ToLower Then oGeometry = Me.Get_KML_LineString(oSubNode)
                If oSubNode.Name.Trim.ToLower = "name".ToLower Then strName = oSubNode.InnerText
            Next
            If oGeometry Is Nothing Then Return False

            oItem = New clsXMLGeometryItem
            With oItem
                .Name = strName
                .Folder = sFolderName
                ' Get_KML_LineString stores the mean height in UserData; it becomes the item's
                ' Elevation only when it is present and numeric.
                If oGeometry.UserData Is Nothing = False Then If IsNumber(oGeometry.UserData.ToString) = True Then .Elevation = oGeometry.UserData
                .Geometry = oGeometry
            End With
            _Geometries.Add(oItem)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as Insert_KML_LineString, but with the Placemark's Polygon child parsed by
    ''' Get_KML_Polygon.
    ''' </summary>
    Private Function Insert_KML_Polygon(oNode As XmlNode, sFolderName As String) As Boolean
        Insert_KML_Polygon = False
        Dim oGeometry As Geometry = Nothing
        Dim oItem As clsXMLGeometryItem
        Dim strName As String = ""
        Try
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "Polygon".ToLower Then oGeometry = Me.Get_KML_Polygon(oSubNode)
                If oSubNode.Name.Trim.ToLower = "name".ToLower Then strName = oSubNode.InnerText
            Next
            If oGeometry Is Nothing Then Return False

            oItem = New clsXMLGeometryItem
            With oItem
                .Name = strName
                .Folder = sFolderName
                ' UserData carries the mean height of the outer ring from Get_KML_Polygon, or
                ' stays Nothing when no vertex had a third value.
                If oGeometry.UserData Is Nothing = False Then If IsNumber(oGeometry.UserData.ToString) = True Then .Elevation = oGeometry.UserData
                .Geometry = oGeometry
            End With
            _Geometries.Add(oItem)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses the first outerBoundaryIs/LinearRing/coordinates path under a KML Polygon into a
    ''' polygon without holes, since innerBoundaryIs elements are not read. The rounded mean of the
    ''' vertex heights goes into UserData. It returns Nothing when a step of the path is missing or
    ''' when building the polygon throws.
    ''' </summary>
    Private Function Get_KML_Polygon(oNode As XmlNode) As Polygon
        Get_KML_Polygon = Nothing
        Dim strCoordinates As String = ""
        Dim strValues() As String
        Dim strCoordinate() As String
        Dim oFuncs As New clsFunctions
        Dim oNodeAct As XmlNode = Nothing
        Dim oPolygon As Polygon = Nothing
        Dim oCoord As Coordinate = Nothing
        Dim lstCoord As New List(Of Coordinate)
        Dim strX As String = ""
        Dim strY As String = ""
        Dim intAverageElevation As Integer = 0
        Dim intCountElevation As Integer = 0
        Try
            oNodeAct = Nothing
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "outerBoundaryIs".ToLower Then
                    oNodeAct = oSubNode
                    Exit For
                End If
            Next
            If oNodeAct Is Nothing Then Return Nothing
            oNode = oNodeAct
            oNodeAct = Nothing
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "LinearRing".ToLower Then
                    oNodeAct = oSubNode
                    Exit For
                End If
            Next
            If oNodeAct Is Nothing Then Return Nothing
            oNode = oNodeAct

            oNodeAct = Nothing
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "coordinates".ToLower Then
                    oNodeAct = oSubNode
                    Exit For
                End If
            Next
            If oNodeAct Is Nothing Then Return Nothing

            strCoordinates = oNodeAct.InnerText
            ' Line breaks are turned into spaces so tuples on separate lines split the same way as
            ' tuples on one line. Tabs are not converted and would stay inside a tuple.
            strCoordinates = strCoordinates.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace(vbCr, " ")
            strValues = strCoordinates.Split(New Char() {" "c})
            For Each strValue In strValues
                If strValue.Trim = "" Then Continue For
                ' Empty pieces from repeated spaces are skipped above; a piece with fewer than two
                ' comma parts is skipped here.
                strCoordinate = strValue.Split(New Char() {","c})
                If strCoordinate.Length < 2 Then Continue For


                strX = strCoordinate(0).Replace(".", ",")
                strY = strCoordinate(1).Replace(".", ",")
                ' A tuple with a non-numeric X or Y is dropped, but its height, if numeric, is
                ' still counted below.
                If IsNumber(strX) And IsNumber(strY) Then
                    oCoord = New Coordinate(BaseClasses.clsGlobalFunctions.CDbl_DE(strX), BaseClasses.clsGlobalFunctions.CDbl_DE(strY))
                    lstCoord.Add(oCoord)
                End If

                If strCoordinate.Length > 2 Then
                    strX = strCoordinate(2).Replace(".", ",")
                    If IsNumber(strX) Then
                        intCountElevation += 1
                        intAverageElevation = intAverageElevation + CInt(BaseClasses.clsGlobalFunctions.CDbl_DE(strX))
                    End If
                End If

            Next

            ' The coordinate list is passed to CheckCoordinatesForPolygon before the polygon is
            ' built, so any change it makes to the list is what CreatePolygon receives.
            oFuncs.CheckCoordinatesForPolygon(lstCoord)
            ' NetTopologySuite requires a closed shell of at least four coordinates; if the list
            ' does not form one, the factory throws and the catch returns Nothing.
            oPolygon = Factory.CreatePolygon(lstCoord.ToArray)
            ' Heights are summed as whole numbers and then averaged: 100, 200 and 250 give 550 / 3
            ' = 183.33, which CInt stores as 183.
            If intCountElevation > 0 Then oPolygon.UserData = CInt(intAverageElevation / (intCountElevation))
            Return oPolygon
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Parses the coordinates child of a KML LineString exactly like Get_KML_Polygon parses its
    ''' ring, and returns the line with the rounded mean height in UserData, or Nothing when there
    ''' is no coordinates element or on an exception.
    ''' </summary>
    Private Function Get_KML_LineString(oNode As XmlNode) As LineString
        Get_KML_LineString = Nothing
        Dim strCoordinates As String = ""
        Dim strValues() As String
        Dim strCoordinate() As String

        Dim oNodeAct As XmlNode = Nothing
        Dim pgLine As LineString = Nothing
        Dim oCoord As Coordinate = Nothing
        Dim lstCoord As New List(Of Coordinate)
        Dim strX As String = ""
        Dim strY As String = ""
        Dim intAverageElevation As Integer = 0
        Dim intCountElevation As Integer = 0
        Try
            oNodeAct = Nothing
            ' Only the first coordinates child is read; any later ones are ignored.
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "coordinates".ToLower Then
                    oNodeAct = oSubNode
                    Exit For
                End If
            Next
            If oNodeAct Is Nothing Then Return Nothing

            strCoordinates = oNodeAct.InnerText
            strCoordinates = strCoordinates.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace(vbCr, " ")
            strValues = strCoordinates.Split(New Char() {" "c})
            For Each strValue In strValues
                If strValue.Trim = "" Then Continue For
                strCoordinate = strValue.Split(New Char() {","c})
                If strCoordinate.Length < 2 Then Continue For

                strX = strCoordinate(0).Replace(".", ",")
                strY = strCoordinate(1).Replace(".", ",")
                If IsNumber(strX) And IsNumber(strY) Then
                    oCoord = New Coordinate(BaseClasses.clsGlobalFunctions.CDbl_DE(strX), BaseClasses.clsGlobalFunctions.CDbl_DE(strY))
                    lstCoord.Add(oCoord)
                End If
                'Höhe?
                If strCoordinate.Length > 2 Then
                    strX = strCoordinate(2).Replace(".", ",")
                    If IsNumber(strX) Then
                        intCountElevation += 1
                        intAverageElevation = intAverageElevation + CInt(BaseClasses.clsGlobalFunctions.CDbl_DE(strX))
                    End If
                End If
            Next
            ' A coordinates element with no valid tuple gives an empty LineString, while exactly
            ' one valid tuple makes the factory throw and the method return Nothing.
            pgLine = Factory.CreateLineString(lstCoord.ToArray)
            If intCountElevation > 0 Then pgLine.UserData = CInt(intAverageElevation / (intCountElevation))
            Return pgLine
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns a Placemark holding a MultiGeometry into one item: a MultiPolygon when at least one
    ''' polygon was parsed, otherwise a MultiLineString. Points inside the MultiGeometry are not
    ''' read. It returns False when no member yields a geometry.
    ''' </summary>
    Private Function Insert_KML_MultiGeometry(oNode As XmlNode, sFolderName As String) As Boolean
        Insert_KML_MultiGeometry = False
        Dim pgPolygon As Polygon = Nothing
        Dim pgLinestring As LineString = Nothing
        Dim lstPolygons As New List(Of Polygon)
        Dim lstLinestrings As New List(Of LineString)
        Dim arrPolygons() As Polygon = Nothing
        Dim arrLinestrings() As LineString = Nothing
        Dim gmGeometry As clsXMLGeometryItem

        Dim strName As String = ""
        Dim intCounter As Integer = 0
        Dim intSum As Integer = 0
        Dim intCountElevation As Integer = 0
        Try
            ' The name is taken from the Placemark itself, the last name child winning, not from
            ' the members.
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "name".ToLower Then strName = oSubNode.InnerText
            Next
            For Each oSubNode As XmlNode In oNode.ChildNodes
                If oSubNode.Name.Trim.ToLower = "MultiGeometry".ToLower Then
                    For Each oSubNode2 As XmlNode In oSubNode.ChildNodes
                        If oSubNode2.Name.Trim.ToLower = "Polygon".ToLower Then
                            ' Members that Get_KML_Polygon or Get_KML_LineString cannot parse are
                            ' left out and do not fail the whole Placemark.
                            pgPolygon = Me.Get_KML_Polygon(oSubNode2)
                            If pgPolygon Is Nothing = False Then lstPolygons.Add(pgPolygon)
                        End If
                        If oSubNode2.Name.Trim.ToLower = "LineString".ToLower Then
                            pgLinestring = Me.Get_KML_LineString(oSubNode2)
                            If pgLinestring Is Nothing = False Then lstLinestrings.Add(pgLinestring)
                        End If
                    Next
                End If
            Next

            ' Polygons take precedence: once any polygon was parsed, the method returns here and
            ' all parsed line members are dropped.
            If lstPolygons.Count > 0 Then
                Array.Resize(arrPolygons, lstPolygons.Count)
                intCounter = 0
                For Each pgPolygon In lstPolygons
                    ' Only members whose UserData passes IsNumber after NZ contribute to the
                    ' height mean; members without heights do not count toward the divisor.
                    If IsNumber(NZ(pgPolygon.UserData, "")) Then
                        intCountElevation += 1
                        intSum += CInt(pgPolygon.UserData)
                    End If
                    arrPolygons(intCounter) = pgPolygon
                    intCounter += 1
                Next
                gmGeometry = New clsXMLGeometryItem
                With gmGeometry
                    .Name = strName
                    .Folder = sFolderName
                    ' Math.Round rounds halves to even: member heights 100 and 201 give 150.5,
                    ' stored as 150.
                    If intCountElevation > 0 Then .Elevation = Math.Round(intSum / intCountElevation)
                    .Geometry = Factory.CreateMultiPolygon(arrPolygons)
                End With
                _Geometries.Add(gmGeometry)
                Return True
            End If

            ' This branch is only reached when no polygon was parsed, so intSum and
            ' intCountElevation still hold their starting values of zero.
            If lstLinestrings.Count > 0 Then
                Array.Resize(arrLinestrings, lstLinestrings.Count)
                intCounter = 0
                For Each pgLinestring In lstLinestrings
                    If IsNumber(NZ(pgLinestring.UserData, "")) Then
                        intCountElevation += 1
                        intSum += CInt(pgLinestring.UserData)
                    End If
                    arrLinestrings(intCounter) = pgLinestring
                    intCounter += 1
                Next
                gmGeometry = New clsXMLGeometryItem
                With gmGeometry
                    .Name = strName
                    .Folder = sFolderName
                    If intCountElevation > 0 Then .Elevation = Math.Round(intSum / intCountElevation)
                    .Geometry = Factory.CreateMultiLineString(arrLinestrings)
                End With
                _Geometries.Add(gmGeometry)
                Return True
            End If

            ' Neither polygons nor lines were parsed, so nothing is added and the caller's success
            ' flag turns False.
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns a GPX trk into one item in the folder "Tracks": a LineString for a single trkseg, or a
    ''' MultiLineString with one line per trkseg. A track without segments returns False, and any
    ''' segment the factory rejects makes the whole track fail.
    ''' </summary>
    Private Function Insert_GPX_TRK(oNode As XmlNode) As Boolean
        Insert_GPX_TRK = False
        Dim oNodeAct As XmlNode = Nothing
        Dim oNodeAct2 As XmlNode = Nothing
        Dim gmGeometry As Geometry = Nothing
        Dim oCoord As Coordinate = Nothing
        Dim strLongitude As String
        Dim strLatitude As String
        Dim gmGeometryItem As clsXMLGeometryItem

        Dim strName As String = ""
        Dim intElevation As Integer = 0
        Dim lstCoordinates As List(Of Coordinate) = Nothing
        Dim intCountTracks As Integer = 0
        Dim ptLineString As LineString = Nothing
        Dim arrLineStrings() As LineString = Nothing
        Dim intIx As Integer = 0

        Try
            ' Segments are counted first so the line array can be sized before the second pass
            ' fills it in order.
            For ix1 As Integer = 0 To oNode.ChildNodes.Count - 1
                oNodeAct = oNode.ChildNodes(ix1)
                If oNodeAct.Name.Trim.ToLower = "trkseg" Then intCountTracks += 1
            Next
            If intCountTracks = 0 Then Return False
            Array.Resize(arrLineStrings, intCountTracks)
            For ix1 As Integer = 0 To oNode.ChildNodes.Count - 1
                oNodeAct = oNode.ChildNodes(ix1)
                Select Case oNodeAct.Name.Trim.ToLower
                    Case "trkseg"
                        ' Each trkseg starts a new coordinate list, so its points never join a
                        ' neighbouring segment.
                        lstCoordinates = New List(Of Coordinate)
                        For ix2 As Integer = 0 To oNodeAct.ChildNodes.Count - 1
                            oNodeAct2 = oNodeAct.ChildNodes(ix2)
                            If oNodeAct2.Name.Trim.ToLower = "trkpt" Then
                                ' A trkpt without lon or lat throws here, which ends the whole
                                ' track with False.
                                strLongitude = oNodeAct2.Attributes("lon").Value.Replace(".", ",")
                                strLatitude = oNodeAct2.Attributes("lat").Value.Replace(".", ",")
                                If IsNumber(strLongitude) And IsNumber(strLatitude) Then
                                    oCoord = New Coordinate(BaseClasses.clsGlobalFunctions.CDbl_DE(strLongitude), BaseClasses.clsGlobalFunctions.CDbl_DE(strLatitude))
                                    lstCoordinates.Add(oCoord)
                                End If
                            End If
                        Next
                        ' A segment with exactly one valid point makes the factory throw, and the
                        ' track is dropped; a segment with no valid points becomes an empty line.
                        ptLineString = Factory.CreateLineString(lstCoordinates.ToArray)
                        arrLineStrings(intIx) = ptLineString
                        intIx += 1


                    Case "name"
                        strName = oNodeAct.InnerText.Trim
                    ' Only trk-level ele children are read, not those of the track points. Commas
                    ' become dots and the text is parsed with the invariant culture, so
                    ' non-numeric text throws and the track is dropped.
                    Case "ele", "elevation"
                        If intElevation = 0 Then
                            intElevation = CInt(Double.Parse(oNodeAct.InnerText.Replace(",", "."), Globalization.CultureInfo.InvariantCulture))
                        Else
                            ' The same running pairwise mean as for waypoints: 100, 200, 300 give
                            ' 150 and then 225, rounding halves to even on conversion.
                            intElevation = (intElevation + CInt(Double.Parse(oNodeAct.InnerText.Replace(",", "."), Globalization.CultureInfo.InvariantCulture))) / 2
                        End If
                End Select


            Next

            ' With one segment ptLineString still holds that segment's line, so it is stored
            ' directly instead of being wrapped in a multi-geometry.
            If intCountTracks = 1 Then
                gmGeometryItem = New clsXMLGeometryItem
                With gmGeometryItem
                    .Folder = "Tracks"
                    .Name = strName
                    .Elevation = intElevation
                    .Geometry = ptLineString
                End With
                _Geometries.Add(gmGeometryItem)
            Else
                gmGeometryItem = New clsXMLGeometryItem
                With gmGeometryItem
                    .Folder = "Tracks"
                    .Name = strName
                    .Elevation = intElevation
                    .Geometry = Factory.CreateMultiLineString(arrLineStrings)
                End With
                _Geometries.Add(gmGeometryItem)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns a GPX rte into one LineString item in the folder "Routen", built from its rtept
    ''' elements in document order. Route points with non-numeric lon or lat are skipped; any
    ''' exception returns False and adds nothing.
    ''' </summary>
    Private Function Insert_GPX_RTE(oNode As XmlNode) As Boolean
        Insert_GPX_RTE = False
        Dim oNodeAct As XmlNode = Nothing
        Dim oGeometry As Geometry = Nothing
        Dim oCoord As Coordinate = Nothing
        Dim strLongitude As String
        Dim strLatitude As String
        Dim oItem As clsXMLGeometryItem
        Dim strName As String = ""
        Dim intElevation As Integer = 0
        Dim lstCoordinates As List(Of Coordinate) = Nothing
        Dim lnTrack As LineString = Nothing
        Dim pgPolygon As Polygon = Nothing
        Dim intCount As Integer = 0
        Try

            ' All route points share one list, so a route always becomes a single line, never a
            ' multi-line.
            lstCoordinates = New List(Of Coordinate)
            For ix As Integer = 0 To oNode.ChildNodes.Count - 1
                oNodeAct = oNode.ChildNodes(ix)

                Select Case oNodeAct.Name.Trim.ToLower
                    Case "rtept"
                        strLongitude = oNodeAct.Attributes("lon").Value.Replace(".", ",")
                        strLatitude = oNodeAct.Attributes("lat").Value.Replace(".", ",")
                        If IsNumber(strLongitude) And IsNumber(strLatitude) Then
                            oCoord = New Coordinate(BaseClasses.clsGlobalFunctions.CDbl_DE(strLongitude), BaseClasses.clsGlobalFunctions.CDbl_DE(strLatitude))
                            lstCoordinates.Add(oCoord)
                        End If
                    Case "name"
                        strName = oNodeAct.InnerText.Trim
                    Case "ele", "elevation"
                        If intElevation = 0 Then
                            ' Route-level heights are parsed with the invariant culture after
                            ' comma-to-dot replacement and folded pairwise, as in Insert_GPX_TRK.
                            intElevation = CInt(Double.Parse(oNodeAct.InnerText.Replace(",", "."), Globalization.CultureInfo.InvariantCulture))
                        Else
                            intElevation = (intElevation + CInt(Double.Parse(oNodeAct.InnerText.Replace(",", "."), Globalization.CultureInfo.InvariantCulture))) / 2
                        End If
                End Select

            Next
            oItem = New clsXMLGeometryItem
            With oItem
                .Folder = "Routen"
                .Name = strName
                ' A route without valid points becomes an empty LineString and is still added,
                ' while a route with exactly one point makes the factory throw and nothing is
                ' added.
                .Geometry = Factory.CreateLineString(lstCoordinates.ToArray)
                .Elevation = intElevation
            End With
            _Geometries.Add(oItem)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class

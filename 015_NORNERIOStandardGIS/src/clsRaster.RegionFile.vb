' Builds grids of region cells as DotSpatial feature sets and reads region details from a region
' XML file. In clsRaster, AllRasterValues makes hierarchical tile codes by appending a digit from
' 1 to 4 for each subdivision level. RasterFeatures uses those codes to emit either the base cells
' or their child polygons, reprojected to a requested PROJ4 system when needed, with optional
' bounding-box columns and a SQL filter string per feature. clsRegionFile reads the region name
' when it is constructed or when SetRegion is called. The first read of each of its properties
' builds the overview images, the clsRaster and the Orte data from that same file and caches the
' result. SetRegion clears those caches, so the next access reloads from the new file.
Imports NORNERIO.Standard.Data
Imports NORNERIO.Standard.Components
Imports System.Xml
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports NetTopologySuite.Geometries
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Collections.Generic


Partial Public Class clsRaster

    ''' <summary>
    ''' The numeric values 1 to 7 are explicit, so integers that are stored or compared keep their
    ''' meaning if members are reordered.
    ''' </summary>
    Enum eRasterType
        Germany_ETRS_LAEA_1 = 1
        Germany_ETRS_LAEA_10 = 2
        Germany_ETRS_LAEA_100 = 3
        Germany_TK_25 = 4
        Germany_Geo_Minutes = 5
        Germany_Geo_Minutes_Nord_Sued = 6
        Germany_ETRS_LAEA_10_WGS84 = 7
    End Enum


    ''' <summary>
    ''' Advances oItems by one subdivision level in place: an empty list becomes the four top-level
    ''' codes, and every existing code is replaced by its four children, formed by appending one
    ''' decimal digit.
    ''' </summary>
    Private Sub AddRasterStepValues(ByRef oItems As List(Of Integer))

        Try

            ' A snapshot is needed because oItems is cleared and refilled; adding to it while
            ' enumerating it would throw.
            Dim t As List(Of Integer) = New List(Of Integer)

            ' An empty list marks the first level, so the level-one codes are seeded directly.
            If oItems.Count = 0 Then

                oItems.Add(1)
                oItems.Add(2)
                oItems.Add(3)
                oItems.Add(4)

            Else

                For Each value As Integer In oItems
                    t.Add(value)
                Next

                oItems.Clear()

                For Each valuex As Integer In t

                    Dim value As Integer = valuex
                    ' The digit is appended as text: 3 gives 31, 32, 33 and 34, and 12 gives 121
                    ' to 124. A code longer than nine digits can exceed Int32 (4444444444 does),
                    ' so CInt throws, the catch swallows it, and the list keeps only the codes
                    ' added so far.
                    oItems.Add(CInt(value.ToString & "1"))
                    oItems.Add(CInt(value.ToString & "2"))
                    oItems.Add(CInt(value.ToString & "3"))
                    oItems.Add(CInt(value.ToString & "4"))

                Next

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Calls AddRasterStepValues once per level, so n levels give 4^n codes, each n digits long and
    ''' using only digits 1 to 4. For n = 2 the result is 11, 12, 13, 14, 21 … 44 (16 codes), in
    ''' that order. For n ≤ 0 the loop never runs, and an empty list is returned.
    ''' </summary>
    Public Function AllRasterValues(ByVal RasterLength As Integer) As List(Of Integer)

        Dim oList As List(Of Integer) = New List(Of Integer)

        Try

            For i = 1 To RasterLength

                AddRasterStepValues(oList)

            Next

            Return oList

        Catch ex As Exception

            Return oList

        End Try

    End Function

    Public ReadOnly Property RasterFeaturesPROJ4 As String
        Get
            Return _RasterFeaturesPROJ4
        End Get
    End Property

    Public ReadOnly Property DataFilePath As String
        Get
            Return _RasterXMLFile
        End Get
    End Property

    Public ReadOnly Property RasterFeaturesName As String
        Get
            Return _RasterFeaturesName
        End Get
    End Property

    Public ReadOnly Property RasterFeaturesGUID As String
        Get
            Return _RasterFeaturesGUID
        End Get
    End Property

    ''' <summary>
    ''' Returns a new FeatureSet in the requested PROJ4 system; the stored source set is never
    ''' modified. RasterLenth 0 copies the base cells. RasterLenth n &gt; 0 emits the 4^n child
    ''' polygons of every raster item. AddRasterSQL adds envelope and SQL filter columns. On any
    ''' exception the result is Nothing.
    ''' </summary>
    Public ReadOnly Property RasterFeatures(ByVal PROJ4 As String, Optional ByVal RasterLenth As Integer = 0, Optional ByVal AddRasterSQL As Boolean = False) As FeatureSet

        Get

            Dim oPRJSBSfrom As clsCoordinateSystem = New clsCoordinateSystem(_RasterFeaturesPROJ4)
            Dim oPRJSBSto As clsCoordinateSystem = New clsCoordinateSystem(PROJ4)

            Dim oSHPFeaturesReprojected As FeatureSet = New FeatureSet

            Dim oPRJSBSfromOpen As clsCoordinateSystem = Nothing
            Dim oPRJSBStoOpen As clsCoordinateSystem = Nothing

            Dim Reprojected As Boolean = False
            ' A separate source instance is used for the comparison below, while oPRJSBSfrom and
            ' oPRJSBSto are used only for their PROJ4 strings.
            oPRJSBSfromOpen = New clsCoordinateSystem(_RasterFeaturesPROJ4)

            ' A False result from the source system's default indexer for the requested PROJ4
            ' string marks the output for reprojection.
            If oPRJSBSfromOpen(PROJ4) = False Then
                Reprojected = True
                ' The target instance is created only here. Every later EPSG check reads it after
                ' "Reprojected = True AndAlso", so it is never dereferenced while Nothing.
                oPRJSBStoOpen = New clsCoordinateSystem(PROJ4)
            End If

            ' Zero means no subdivision. Any other value selects the child-tile branch below.
            If RasterLenth = 0 Then

                Try

                    oSHPFeaturesReprojected = New FeatureSet

                    With oSHPFeaturesReprojected

                        .DataTable.Columns.Add("Name")
                        .DataTable.Columns.Add("Value")

                        If AddRasterSQL = True Then
                            .DataTable.Columns.Add("xMin", System.Type.GetType("System.Double"))
                            .DataTable.Columns.Add("yMin", System.Type.GetType("System.Double"))
                            .DataTable.Columns.Add("xMax", System.Type.GetType("System.Double"))
                            .DataTable.Columns.Add("yMax", System.Type.GetType("System.Double"))
                            .DataTable.Columns.Add("SQLQuery")
                        End If

                    End With 'oSHPFeatures

                    Dim t As Integer

                    For t = 0 To _RasterFeatures.Features.Count - 1

                        Dim oGeometry As Geometry = _RasterFeatures.Features(t).ToShape.ToGeometry
                        Dim oPolygon As Geometry = oGeometry

                        ' When EPSG 3035 is either the source or the target, each geometry is
                        ' projected on its own before it is added. In every other reprojection
                        ' case, the whole set is projected once after the loop, so exactly one of
                        ' the two paths runs.
                        If (Reprojected = True AndAlso (oPRJSBSfromOpen.EPSG = 3035 Or oPRJSBStoOpen.EPSG = 3035)) Then

                            _Proj.ProjectGeometry(oPolygon, _RasterFeaturesPROJ4, oPRJSBSto.PROJ4String)

                        End If

                        Dim newFeature As Feature = New Feature(oPolygon)
                        Dim oFeature As IFeature = oSHPFeaturesReprojected.AddFeature(newFeature)

                        With oFeature

                            .DataRow("Name") = _RasterFeatures.Features(t).DataRow("Name")
                            .DataRow("Value") = _RasterFeatures.Features(t).DataRow("Value")


                            If AddRasterSQL = True Then

                                ' The envelope is read from the source feature, so these values
                                ' stay in the source system even when the output geometry is
                                ' reprojected.
                                .DataRow("xMin") = _RasterFeatures.Features(t).Envelope.Minimum.X
                                .DataRow("yMin") = _RasterFeatures.Features(t).Envelope.Minimum.Y
                                .DataRow("xMax") = _RasterFeatures.Features(t).Envelope.Maximum.X
                                .DataRow("yMax") = _RasterFeatures.Features(t).Envelope.Maximum.Y
                                ' Commas are replaced so cultures with a decimal comma still
                                ' produce dot decimals. For example, 8,5 becomes 8.5, which gives
                                ' text like "(xWGS84 >= 8.5 AND yWGS84 >= 50.1 AND xWGS84 <= 8.6
                                ' AND yWGS84 <= 50.2)".
                                .DataRow("SQLQuery") = "(xWGS84 >= " & _RasterFeatures.Features(t).Envelope.Minimum.X.ToString.Replace(",", ".") & " AND yWGS84 >= " & _RasterFeatures.Features(t).Envelope.Minimum.Y.ToString.Replace(",", ".") & " AND xWGS84 <= " & _RasterFeatures.Features(t).Envelope.Maximum.X.ToString.Replace(",", ".") & " AND yWGS84 <= " & _RasterFeatures.Features(t).Envelope.Maximum.Y.ToString.Replace(",", ".") & ")"

                            End If

                        End With

                    Next

                    If (Reprojected = True AndAlso (oPRJSBSfromOpen.EPSG <> 3035 And oPRJSBStoOpen.EPSG <> 3035)) Then

                        ' Identical PROJ4 strings skip the set-wide projection, even though the
                        ' coordinate-system check above flagged a difference.
                        If _RasterFeaturesPROJ4 <> oPRJSBSto.PROJ4String Then

                            _Proj.ProjectFeatureSet(oSHPFeaturesReprojected, _RasterFeaturesPROJ4, oPRJSBSto.PROJ4String)

                        End If

                    End If

                    Return oSHPFeaturesReprojected

                Catch ex As Exception

                    ' Assigning to the property name sets its return value, so the Get ends and
                    ' returns Nothing.
                    RasterFeatures = Nothing

                End Try

            Else

                Try

                    oSHPFeaturesReprojected = New FeatureSet

                    With oSHPFeaturesReprojected

                        .DataTable.Columns.Add("Name")
                        .DataTable.Columns.Add("Value")

                        ' One level of subdivision is labelled by compass quadrant. Deeper levels
                        ' store the numeric tile code instead.
                        If RasterLenth = 1 Then
                            .DataTable.Columns.Add("Quadrant")
                        Else
                            .DataTable.Columns.Add("Raster")
                        End If

                        If AddRasterSQL = True Then
                            .DataTable.Columns.Add("xMin", System.Type.GetType("System.Double"))
                            .DataTable.Columns.Add("yMin", System.Type.GetType("System.Double"))
                            .DataTable.Columns.Add("xMax", System.Type.GetType("System.Double"))
                            .DataTable.Columns.Add("yMax", System.Type.GetType("System.Double"))
                            .DataTable.Columns.Add("SQLQuery")

                        End If

                    End With 'oSHPFeatures

                    Dim oSHPFeaturesID As Integer

                    ' Raster items are fetched by index from 0 to NumRaster − 1. Any index that
                    ' yields Nothing is skipped and adds no features.
                    For oSHPFeaturesID = 0 To NumRaster - 1

                        Dim oSHPFeaturesItem As clsRasterItem = GetRasterByID(oSHPFeaturesID)

                        If oSHPFeaturesItem Is Nothing = False Then

                            ' The code list depends only on RasterLenth, so every item gets the
                            ' same codes, in the same order.
                            Dim oListRaster As List(Of Integer) = AllRasterValues(RasterLenth)

                            For Each TileNumberX As Integer In oListRaster

                                ' ChildPolygon turns a tile code such as 23 into that child cell's
                                ' geometry within this item.
                                Dim oGeometry As Geometry = oSHPFeaturesItem.ChildPolygon(TileNumberX)
                                Dim oPolygon As Geometry = oGeometry

                                If (Reprojected = True AndAlso (oPRJSBSfromOpen.EPSG = 3035 Or oPRJSBStoOpen.EPSG = 3035)) Then

                                    _Proj.ProjectGeometry(oPolygon, _RasterFeaturesPROJ4, oPRJSBSto.PROJ4String)

                                End If

                                Dim newFeature As Feature = New Feature(oGeometry)
                                Dim oFeature As IFeature = oSHPFeaturesReprojected.AddFeature(newFeature)

                                With oFeature

                                    .DataRow("Name") = oSHPFeaturesItem.Name
                                    .DataRow("Value") = oSHPFeaturesItem.Value

                                    If RasterLenth = 1 Then

                                        ' With RasterLenth 1, the codes can only be 1 to 4, so
                                        ' every feature gets one of the four labels.
                                        Select Case TileNumberX

                                            Case 1

                                                .DataRow("Quadrant") = "NW"

                                            Case 2

                                                .DataRow("Quadrant") = "NO"

                                            Case 3

                                                .DataRow("Quadrant") = "SW"

                                            Case 4

                                                .DataRow("Quadrant") = "SO"

                                        End Select

                                    Else

                                        ' For RasterLenth 2, a feature here stores a code such as
                                        ' 23.
                                        .DataRow("Raster") = TileNumberX

                                    End If

                                    If AddRasterSQL = True Then

                                        ' Unlike the base-cell branch, the envelope comes from the
                                        ' added feature. It therefore reflects any per-geometry
                                        ' projection, but not the set-wide projection applied
                                        ' after the loop.
                                        .DataRow("xMin") = newFeature.Envelope.Minimum.X
                                        .DataRow("yMin") = newFeature.Envelope.Minimum.Y
                                        .DataRow("xMax") = newFeature.Envelope.Maximum.X
                                        .DataRow("yMax") = newFeature.Envelope.Maximum.Y
                                        .DataRow("SQLQuery") = "(xWGS84 >= " & newFeature.Envelope.Minimum.X.ToString.Replace(",", ".") & " AND yWGS84 >= " & newFeature.Envelope.Minimum.Y.ToString.Replace(",", ".") & " AND xWGS84 <= " & newFeature.Envelope.Maximum.X.ToString.Replace(",", ".") & " AND yWGS84 <= " & newFeature.Envelope.Maximum.Y.ToString.Replace(",", ".") & ")"

                                    End If

                                End With

                            Next

                        End If

                    Next

                    If (Reprojected = True AndAlso (oPRJSBSfromOpen.EPSG <> 3035 And oPRJSBStoOpen.EPSG <> 3035)) Then

                        If _RasterFeaturesPROJ4 <> oPRJSBSto.PROJ4String Then

                            _Proj.ProjectFeatureSet(oSHPFeaturesReprojected, _RasterFeaturesPROJ4, oPRJSBSto.PROJ4String)

                        End If

                    End If

                    Return oSHPFeaturesReprojected

                Catch ex As Exception

                    ' Any failure, including one in ChildPolygon or in projection, discards the
                    ' partially built set.
                    Return Nothing

                End Try

            End If

        End Get

    End Property

End Class

''' <summary>
''' Wraps one region XML file. The region name is read eagerly, while the overview images, the
''' raster and the Orte data are each loaded on first access and then cached until SetRegion points
''' the object at another file.
''' </summary>
Public Class clsRegionFile

    Private _DataFilePath As String = ""
    Private _RegionName As String = ""

    Private _OverViewMap As clsGeoRefImage = Nothing
    Private _OverViewMap2 As clsGeoRefImage = Nothing

    Private _Raster As clsRaster = Nothing
    Private _OrteDataFile As NORNERIO.Standard.Data.clsDataOrte = Nothing

    Sub New(ByVal DataFilePath As String)

        Try

            'Clear-Class
            _DataFilePath = DataFilePath

            _OverViewMap = Nothing
            _OverViewMap2 = Nothing
            _OrteDataFile = Nothing
            _Raster = Nothing

            ' A missing file leaves the region name as the empty string, and the lazy properties
            ' later find nothing to load.
            If System.IO.File.Exists(_DataFilePath) = True Then

                Dim XMLDoc As System.Xml.XPath.XPathDocument = New System.Xml.XPath.XPathDocument(_DataFilePath)
                Dim NAV As XPath.XPathNavigator = XMLDoc.CreateNavigator()

                NAV.MoveToRoot()

                ' Only the first MBCSRegion element anywhere in the document supplies the name;
                ' any exception while reading is swallowed.
                Dim NOD As XPath.XPathNodeIterator = NAV.Select("//MBCSRegion")
                NOD.MoveNext()

                _RegionName = NOD.Current.GetAttribute("RegionName", "")

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Does the same work as the constructor, but on an existing instance. Clearing the four caches
    ''' forces the lazy properties to reload from the new path. If the new file is missing, the
    ''' previous region name is kept.
    ''' </summary>
    Public Sub SetRegion(ByVal DataFilePath As String)

        Try

            'Clear-Class
            _DataFilePath = DataFilePath

            _OverViewMap = Nothing
            _OverViewMap2 = Nothing
            _OrteDataFile = Nothing
            _Raster = Nothing

            If System.IO.File.Exists(_DataFilePath) = True Then

                Dim XMLDoc As System.Xml.XPath.XPathDocument = New System.Xml.XPath.XPathDocument(_DataFilePath)
                Dim NAV As XPath.XPathNavigator = XMLDoc.CreateNavigator()

                NAV.MoveToRoot()

                Dim NOD As XPath.XPathNodeIterator = NAV.Select("//MBCSRegion")
                NOD.MoveNext()

                _RegionName = NOD.Current.GetAttribute("RegionName", "")

            End If

        Catch ex As Exception

        End Try

    End Sub

    Public ReadOnly Property DataFilePath As String

        Get

            Return _DataFilePath

        End Get

    End Property

    Public ReadOnly Property RegionName As String

        Get

            Return _RegionName

        End Get

    End Property

    ''' <summary>
    ''' If loading fails, the field stays Nothing, so every later read tries the file again.
    ''' </summary>
    Public ReadOnly Property OverViewMap As clsGeoRefImage
        Get

            If _OverViewMap Is Nothing Then

                SetOverviewMap()

            End If

            Return _OverViewMap

        End Get
    End Property

    ''' <summary>
    ''' Built by SetOverviewMap2 from the MBCSOverviewMapSW element; it follows the same lazy,
    ''' retry-on-Nothing rule as OverViewMap.
    ''' </summary>
    Public ReadOnly Property OverViewMap_Grey As clsGeoRefImage
        Get

            If _OverViewMap2 Is Nothing Then

                SetOverviewMap2()

            End If

            Return _OverViewMap2

        End Get
    End Property

    Public ReadOnly Property Raster As clsRaster
        Get

            If _Raster Is Nothing Then

                ' The clsRaster is built once from the region file path and reused until SetRegion
                ' clears it.
                _Raster = New clsRaster(_DataFilePath)

            End If

            Return _Raster

        End Get
    End Property

    Public ReadOnly Property Orte As NORNERIO.Standard.Data.clsDataOrte
        Get

            If _OrteDataFile Is Nothing = True Then

                ' Created with False and filled from the region file once; later reads return the
                ' same instance.
                _OrteDataFile = New NORNERIO.Standard.Data.clsDataOrte(False)
                _OrteDataFile.AddOrte(_DataFilePath)

                Return _OrteDataFile

            Else

                Return _OrteDataFile

            End If

        End Get
    End Property

    ''' <summary>
    ''' Loads the image and geographic extent from the first MBCSOverviewMap element under
    ''' MBCSRegion. _OverViewMap is set only when the image decodes, and any failure leaves it
    ''' Nothing.
    ''' </summary>
    Private Sub SetOverviewMap()

        Try

            Dim oImage As clsImage = New clsImage
            Dim oBitmap As Image

            Try

                ' Returning here leaves the cache Nothing, so OverViewMap keeps returning Nothing
                ' for a missing file.
                If System.IO.File.Exists(_DataFilePath) = False Then Exit Sub

                Dim XMLDoc As System.Xml.XPath.XPathDocument = New System.Xml.XPath.XPathDocument(_DataFilePath)
                Dim NAV As XPath.XPathNavigator = XMLDoc.CreateNavigator()

                Dim NOD As XPath.XPathNodeIterator = NAV.Select("//MBCSRegion/MBCSOverviewMap")
                NOD.MoveNext()

                Dim t As String

                t = NOD.Current.GetAttribute("MapImage", "")

                Dim MapImage() As Byte

                Try

                    ' The MapImage attribute text becomes bytes, and those bytes become an image.
                    ' Any decoding failure yields no map at all, instead of an error.
                    MapImage = NORNERIO.Standard.Components.clsGlobalFunctions.StringToByteArray(t)
                    oBitmap = oImage.ByteArray2Image(MapImage)

                Catch ex As Exception

                    oBitmap = Nothing

                End Try

                Dim MapxMin As Double
                Dim MapxMax As Double
                Dim MapyMin As Double
                Dim MapyMax As Double

                Dim oSTR As String

                oSTR = NOD.Current.GetAttribute("MapxMin", "")

                ' A missing or non-numeric bound stays 0. CDbl parses with the current culture, so
                ' the decimal separator in the file has to match it.
                If IsNumeric(oSTR) = True Then

                    MapxMin = CDbl(oSTR)

                End If

                oSTR = NOD.Current.GetAttribute("MapxMax", "")

                If IsNumeric(oSTR) = True Then

                    MapxMax = CDbl(oSTR)

                End If

                oSTR = NOD.Current.GetAttribute("MapyMin", "")

                If IsNumeric(oSTR) = True Then

                    MapyMin = CDbl(oSTR)

                End If

                oSTR = NOD.Current.GetAttribute("MapyMax", "")

                If IsNumeric(oSTR) = True Then

                    MapyMax = CDbl(oSTR)

                End If

                If Not (oBitmap Is Nothing) Then

                    ' DotSpatial's Extent takes its arguments in the order xMin, yMin, xMax, yMax,
                    ' which is not the order the attributes were read.
                    _OverViewMap = New clsGeoRefImage(oBitmap, New DotSpatial.Data.Extent(MapxMin, MapyMin, MapxMax, MapyMax))

                    ' The PROJ4 string is read only once an image exists; an empty attribute gives
                    ' an empty PROJ4.
                    oSTR = NOD.Current.GetAttribute("MapPROJ4", "")

                    _OverViewMap.PROJ4 = oSTR

                End If

            Catch ex As Exception

            End Try

        Catch ex As Exception

            _OverViewMap = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Same steps as SetOverviewMap, but reading the MBCSOverviewMapSW element and filling
    ''' _OverViewMap2.
    ''' </summary>
    Private Sub SetOverviewMap2()

        Try

            Dim oImage As clsImage = New clsImage
            Dim oBitmap As Image

            Try

                If System.IO.File.Exists(_DataFilePath) = False Then Exit Sub

                Dim XMLDoc As System.Xml.XPath.XPathDocument = New System.Xml.XPath.XPathDocument(_DataFilePath)
                Dim NAV As XPath.XPathNavigator = XMLDoc.CreateNavigator()

                Dim NOD As XPath.XPathNodeIterator = NAV.Select("//MBCSRegion/MBCSOverviewMapSW")
                NOD.MoveNext()

                Dim t As String

                t = NOD.Current.GetAttribute("MapImage", "")

                Dim MapImage() As Byte

                Try

                    MapImage = NORNERIO.Standard.Components.clsGlobalFunctions.StringToByteArray(t)
                    oBitmap = oImage.ByteArray2Image(MapImage)

                Catch ex As Exception

                    oBitmap = Nothing

                End Try

                Dim MapxMin As Double
                Dim MapxMax As Double
                Dim MapyMin As Double
                Dim MapyMax As Double

                Dim oSTR As String

                oSTR = NOD.Current.GetAttribute("MapxMin", "")

                If IsNumeric(oSTR) = True Then

                    MapxMin = CDbl(oSTR)

                End If

                oSTR = NOD.Current.GetAttribute("MapxMax", "")

                If IsNumeric(oSTR) = True Then

                    MapxMax = CDbl(oSTR)

                End If

                oSTR = NOD.Current.GetAttribute("MapyMin", "")

                If IsNumeric(oSTR) = True Then

                    MapyMin = CDbl(oSTR)

                End If

                oSTR = NOD.Current.GetAttribute("MapyMax", "")

                If IsNumeric(oSTR) = True Then

                    MapyMax = CDbl(oSTR)

                End If

                If Not (oBitmap Is Nothing) Then

                    _OverViewMap2 = New clsGeoRefImage(oBitmap, New DotSpatial.Data.Extent(MapxMin, MapyMin, MapxMax, MapyMax))

                    oSTR = NOD.Current.GetAttribute("MapPROJ4", "")

                    _OverViewMap2.PROJ4 = oSTR

                End If

            Catch ex As Exception

            End Try

        Catch ex As Exception

            _OverViewMap2 = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' As the default property, regionFile(point, proj4) asks the raster for the item at the
    ''' point's X and Y in the given system, returning Nothing if the lookup throws.
    ''' </summary>
    Default Public ReadOnly Property RasterItem(ByVal Point As Coordinate, ByVal PROJ4 As String) As clsRasterItem

        Get

            Try

                Return Raster(Point.X, Point.Y, PROJ4)

            Catch x As Exception

                Return Nothing

            End Try

        End Get

    End Property

    ''' <summary>
    ''' Unlike RasterItem, this has no handler, so a failed lookup, or one that yields Nothing,
    ''' raises the exception to the caller.
    ''' </summary>
    Public ReadOnly Property RasterItemValue(ByVal Point As Coordinate, ByVal PROJ4 As String, ByVal Length As Integer) As Integer

        Get

            Dim RsterItem As clsRasterItem = Raster(Point.X, Point.Y, PROJ4)

            Return RsterItem.GetRasterValue(Point.X, Point.Y, PROJ4, Length, 1)

        End Get
    End Property

End Class

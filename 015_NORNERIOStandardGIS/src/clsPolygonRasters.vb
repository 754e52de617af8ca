' Breaks a polygon into square cells in WGS 84 degrees (EPSG 4326), keeping cells that lie fully
' inside it as extents and the clipped pieces of boundary cells as geometries. AddPolygon repairs
' and reprojects the input, lays a 0.5-degree grid over its envelope and hands each cell to
' GetChildRasters. That method asks GetRasterStatus how the cell relates to the polygon and
' recursively splits boundary cells into quarters down to 0.125 degrees, where it clips them
' instead. Results accumulate across calls in Rasters_Filled and Rasters_Cutted until ClearRasters
' empties them.
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries

Public Class clsPolygonRasters
    Private Enum eRasterStatus
        Contains = 1
        Intersects = 2
        Outside = 3
    End Enum
    ''' <summary>
    ''' Subdivision levels, with cell sides of 0.5, 0.25 and 0.125 degrees for Stufe_1, Stufe_2 and
    ''' Stufe_3.
    ''' </summary>
    Private Enum eRasterStep
        Stufe_1 = 1
        Stufe_2 = 2
        Stufe_3 = 3
    End Enum
    Private Const cRasterWidthBasis As Double = 0.5
    ''' <summary>
    ''' Whole cells found inside polygons, as extents in EPSG 4326 degrees.
    ''' </summary>
    Private _Rasters_Filled As New List(Of Extent)
    ''' <summary>
    ''' Clipped pieces of the smallest cells along polygon boundaries.
    ''' </summary>
    Private _Rasters_Cutted As New List(Of Geometry)
    Private _Projection As clsProjection = Nothing
    Private _CoordinateSystem As clsCoordinateSystems = Nothing
    Private _FactoryClass As New clsGeometryFactory

    Private ReadOnly Property Factory As GeometryFactory
        Get
            Return _FactoryClass.Factory
        End Get
    End Property


    Private ReadOnly Property Projection As clsProjection
        Get
            If _Projection Is Nothing Then _Projection = New clsProjection
            Return _Projection
        End Get
    End Property
    Private ReadOnly Property CoordinateSystem As clsCoordinateSystems
        Get
            If _CoordinateSystem Is Nothing Then _CoordinateSystem = New clsCoordinateSystems
            Return _CoordinateSystem
        End Get
    End Property
    Public ReadOnly Property Rasters_Filled As List(Of Extent)
        Get
            Return _Rasters_Filled
        End Get
    End Property
    Public ReadOnly Property Rasters_Cutted As List(Of Geometry)
        Get
            Return _Rasters_Cutted
        End Get
    End Property
    Public Sub ClearRasters()
        _Rasters_Filled.Clear()
        _Rasters_Cutted.Clear()
    End Sub
    ''' <summary>
    ''' Classifies one square cell, whose side depends on RasterStep, against the polygon; any
    ''' exception makes the cell count as Outside, so it is dropped.
    ''' </summary>
    Private Function GetRasterStatus(ByVal oGeometry As Geometry, ByVal xMin As Double, ByVal yMin As Double, ByVal RasterStep As eRasterStep) As eRasterStatus
        Dim RasterX As Double
        Dim Coordinates As New List(Of Coordinate)
        Dim BufferedGeometry As Geometry = Nothing
        Try
            Select Case RasterStep
                Case eRasterStep.Stufe_1
                    RasterX = 0.5
                Case eRasterStep.Stufe_2
                    RasterX = 0.25
                Case eRasterStep.Stufe_3
                    RasterX = 0.125
            End Select
            ' A closed ring of five coordinates, with the first repeated as the last, is needed to
            ' build the square cell polygon.
            Coordinates.Add(New Coordinate(xMin, yMin))
            Coordinates.Add(New Coordinate(xMin, yMin + RasterX))
            Coordinates.Add(New Coordinate(xMin + RasterX, yMin + RasterX))
            Coordinates.Add(New Coordinate(xMin + RasterX, yMin))
            Coordinates.Add(New Coordinate(xMin, yMin))
            BufferedGeometry = Factory.CreatePolygon(Coordinates.ToArray)
            If Not BufferedGeometry.IsValid Then BufferedGeometry = BufferedGeometry.Buffer(0)
            ' Contains is tested before Intersects because a contained cell also intersects, and
            ' only a cell that is not contained should be subdivided or clipped.
            If oGeometry.Contains(BufferedGeometry) Then Return eRasterStatus.Contains
            If oGeometry.Intersects(BufferedGeometry) Then Return eRasterStatus.Intersects
            Return eRasterStatus.Outside
        Catch ex As Exception
            Return eRasterStatus.Outside
        End Try
    End Function
    ''' <summary>
    ''' Recursively sorts one cell into the two lists that are passed ByRef and created on first
    ''' use; False means a clip failed or an exception occurred, and it propagates up to AddPolygon.
    ''' </summary>
    Private Function GetChildRasters(ByVal oGeometry As Geometry, ByVal xMin As Double, ByVal yMin As Double, ByVal RasterStep As eRasterStep,
                                     ByRef oRasters_Contains As List(Of Extent), ByRef oRasters_Intersect As List(Of Geometry)) As Boolean
        Dim RasterX As Double
        Dim Coordinates As New List(Of Coordinate)
        Dim BufferedGeometry As Geometry = Nothing
        Dim IntersectGeometry As Geometry = Nothing
        Try
            If oRasters_Contains Is Nothing Then oRasters_Contains = New List(Of Extent)
            If oRasters_Intersect Is Nothing Then oRasters_Intersect = New List(Of Geometry)
            Select Case RasterStep
                Case eRasterStep.Stufe_1
                    RasterX = 0.5
                Case eRasterStep.Stufe_2
                    RasterX = 0.25
                Case eRasterStep.Stufe_3
                    RasterX = 0.125
            End Select
            Select Case GetRasterStatus(oGeometry, xMin, yMin, RasterStep)
                Case eRasterStatus.Outside
                    Return True
                Case eRasterStatus.Contains
                    oRasters_Contains.Add(New Extent(xMin, yMin, xMin + RasterX, yMin + RasterX))
                    Return True
                Case Else

                    ' At the smallest level the cell is not split further; the polygon is clipped
                    ' to the cell, and only pieces with non-zero area are kept, so cells that
                    ' merely touch the boundary add nothing.
                    Select Case RasterStep
                        Case eRasterStep.Stufe_3
                            Coordinates.Add(New Coordinate(xMin, yMin))
                            Coordinates.Add(New Coordinate(xMin, yMin + RasterX))
                            Coordinates.Add(New Coordinate(xMin + RasterX, yMin + RasterX))
                            Coordinates.Add(New Coordinate(xMin + RasterX, yMin))
                            Coordinates.Add(New Coordinate(xMin, yMin))
                            BufferedGeometry = Factory.CreatePolygon(Coordinates.ToArray)
                            Try
                                IntersectGeometry = oGeometry.Intersection(BufferedGeometry)
                                If IntersectGeometry Is Nothing Then Return True
                                If IntersectGeometry.Area = 0 Then Return True
                                oRasters_Intersect.Add(IntersectGeometry)
                                Return True
                            Catch ex As Exception
                                Return False
                            End Try
                    End Select

                    ' For a boundary cell at a coarser level, this moves one level finer and
                    ' halves the side length. For example, a 0.5 cell at (7, 47) yields four 0.25
                    ' cells at (7, 47), (7, 47.25), (7.25, 47) and (7.25, 47.25).
                    Select Case RasterStep
                        Case eRasterStep.Stufe_1 : RasterStep = eRasterStep.Stufe_2
                        Case eRasterStep.Stufe_2 : RasterStep = eRasterStep.Stufe_3
                    End Select
                    Select Case RasterStep
                        Case eRasterStep.Stufe_1
                            RasterX = 0.5
                        Case eRasterStep.Stufe_2
                            RasterX = 0.25
                        Case eRasterStep.Stufe_3
                            RasterX = 0.125
                    End Select
                    If Not GetChildRasters(oGeometry, xMin, yMin, RasterStep, oRasters_Contains, oRasters_Intersect) Then Return False
                    If Not GetChildRasters(oGeometry, xMin, yMin + RasterX, RasterStep, oRasters_Contains, oRasters_Intersect) Then Return False
                    If Not GetChildRasters(oGeometry, xMin + RasterX, yMin, RasterStep, oRasters_Contains, oRasters_Intersect) Then Return False
                    If Not GetChildRasters(oGeometry, xMin + RasterX, yMin + RasterX, RasterStep, oRasters_Contains, oRasters_Intersect) Then Return False
                    Return True

            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Results are gathered into local lists and copied to the public lists only after every cell
    ''' succeeds, so a False return leaves Rasters_Filled and Rasters_Cutted unchanged.
    ''' </summary>
    Public Function AddPolygon(ByVal oGeometry As Geometry, ByVal EPSG As Integer) As Boolean

        Dim LeftRaster As Double
        Dim RightRaster As Double
        Dim BottomRaster As Double
        Dim TopRaster As Double
        Dim oContainRasters As List(Of Extent) = Nothing
        Dim oIntersectRasters As List(Of Geometry) = Nothing
        Try

            If oGeometry Is Nothing Then Return False
            If EPSG = 0 Then Return False
            ' Invalid polygons are repaired with a zero-width buffer; any other invalid geometry
            ' type is rejected.
            If Not oGeometry.IsValid Then
                Select Case oGeometry.OgcGeometryType
                    Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                        oGeometry = oGeometry.Buffer(0)
                    Case Else
                        Return False
                End Select
            End If
            ' The grid arithmetic below works in degrees, so a geometry in any other EPSG code is
            ' first reprojected to 4326, and a failed projection aborts the call.
            If EPSG <> 4326 Then
                If Not Projection.ProjectGeometry(oGeometry, EPSG, 4326) Then Return False
            End If

            ' The grid snaps outwards to whole degrees: for MinX 7.3 and MaxX 8.6, cells start at
            ' 7, 7.5, 8 and 8.5, covering 7 to 9. Because RightRaster is at least LeftRaster +
            ' 0.5, each loop runs at least once, which also creates both result lists.
            LeftRaster = Math.Floor(oGeometry.EnvelopeInternal.MinX)
            BottomRaster = Math.Floor(oGeometry.EnvelopeInternal.MinY)
            RightRaster = Math.Floor(oGeometry.EnvelopeInternal.MaxX) + 1
            TopRaster = Math.Floor(oGeometry.EnvelopeInternal.MaxY) + 1
            RightRaster -= 0.5
            TopRaster -= 0.5
            For i As Double = LeftRaster To RightRaster Step 0.5
                For q As Double = BottomRaster To TopRaster Step 0.5
                    If Not GetChildRasters(oGeometry, i, q, eRasterStep.Stufe_1, oContainRasters, oIntersectRasters) Then Return False
                Next
            Next

            For Each oContainRaster In oContainRasters
                _Rasters_Filled.Add(oContainRaster)
            Next
            For Each oIntersectRaster In oIntersectRasters
                _Rasters_Cutted.Add(oIntersectRaster)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

' Holds one find location as a point in EPSG 4326 and derives from it the grid cells, quadrants
' and projected coordinates of the TK25 and LAEA raster systems. Setters accept coordinates in a
' PROJ4 or EPSG system, or a raster cell plus sub-cell value, store the point, record a tolerance
' and raise CoordsChanged. Derived properties cache each result with the _X/_Y it was computed
' from and recompute only when those differ, so getters chain lazily: TK25Quadrant needs
' TK25RasterExtent, which needs TK25Raster, which needs the TK25 projection. Output methods
' project the stored point into a requested system through one scratch _CoordSys that each call
' reloads.
Imports NORNERIO.Standard.GIS


Public Class clsFundpunkt

  ''' <summary>
  ''' Raised by the setters and by Clear after the stored point or tolerance is written; early
  ''' exits, and the EPSG overload when the point is unchanged, raise nothing.
  ''' </summary>
  Public Event CoordsChanged()


  Private _Proj As New NORNERIO.Standard.GIS.clsProjection
  Private _CoordSysWGS As New clsCoordinateSystem(4326)
  ''' <summary>
  ''' Scratch system shared by the setters and the GetCoordinate methods; each call reloads it, so
  ''' its content only reflects the last call.
  ''' </summary>
  Private _CoordSys As New clsCoordinateSystem
  Private _GISFunctions As New NORNERIO.Standard.GIS.clsFunctions

  ''' <summary>
  ''' The stored point in EPSG 4326; HasCoordinates checks X against 180 and Y against 90, and
  ''' treats (0,0) as no point.
  ''' </summary>
  Private _X As Double = 0
  Private _Y As Double = 0
  ''' <summary>
  ''' Projected coordinates, each pair followed by the _X/_Y it was computed from; keys starting at
  ''' 0 match the unset point (0,0).
  ''' </summary>
  Private _X_LAEA As Double = 0
  Private _Y_LAEA As Double = 0
  Private _X_LAEA_X As Double = 0
  Private _Y_LAEA_Y As Double = 0
  Private _X_TK25 As Double = 0
  Private _Y_TK25 As Double = 0
  Private _X_TK25_X As Double = 0
  Private _Y_TK25_Y As Double = 0


  ''' <summary>
  ''' Lazy caches for raster numbers, extents, quadrants and raster values, each keyed by the _X/_Y
  ''' it was computed for.
  ''' </summary>
  Private _TK25RasterItem As Integer = 0
  Private _TK25RasterItem_X As Double = 0
  Private _TK25RasterItem_Y As Double = 0
  Private _LAEARasterItem As Integer = 0
  Private _LAEARasterItem_X As Double = 0
  Private _LAEARasterItem_Y As Double = 0
  Private _LAEA1RasterItem As Integer = 0
  Private _LAEA1RasterItem_X As Double = 0
  Private _LAEA1RasterItem_Y As Double = 0


  Private _TK25RasterExtent As DotSpatial.Data.Extent = Nothing
  Private _TK25RasterExtent_X As Double = 0
  Private _TK25RasterExtent_Y As Double = 0
  Private _LAEARasterExtent As DotSpatial.Data.Extent = Nothing
  Private _LAEARasterExtent_X As Double = 0
  Private _LAEARasterExtent_Y As Double = 0

  Private _TK25Quadrant As Integer = 0
  Private _TK25Quadrant_X As Double = 0
  Private _TK25Quadrant_Y As Double = 0
  Private _LAEAQuadrant As Integer = 0
  Private _LAEAQuadrant_X As Double = 0
  Private _LAEAQuadrant_Y As Double = 0

  Private _TK25RasterValue As Integer = 0
  Private _TK25RasterValue_X As Double = 0
  Private _TK25RasterValue_Y As Double = 0
  Private _LAEARasterValue As Integer = 0
  Private _LAEARasterValue_X As Double = 0
  Private _LAEARasterValue_Y As Double = 0

  Private _Toleranz As clsEnums.eToleranz

  ''' <summary>
  ''' EPSG 4326 is reapplied on every read, so the instance describes that system whenever it is
  ''' used, whatever was done to it in between.
  ''' </summary>
  Private ReadOnly Property CoordSysWGS As clsCoordinateSystem
    Get
      _CoordSysWGS.FromEPSG(4326)
      Return _CoordSysWGS
    End Get
  End Property

  Public ReadOnly Property X_TK25 As Double
    Get
      UpdateTK25Coords()
      Return _X_TK25
    End Get
  End Property

  Public ReadOnly Property Y_TK25 As Double
    Get
      UpdateTK25Coords()
      Return _Y_TK25
    End Get
  End Property

  Public ReadOnly Property X_LAEA As Double
    Get
      UpdateLAEACoords()
      Return _X_LAEA
    End Get
  End Property

  Public ReadOnly Property Y_LAEA As Double
    Get
      UpdateLAEACoords()
      Return _Y_LAEA
    End Get
  End Property

  ''' <summary>
  ''' Loads the given PROJ4 system into _CoordSys and tests whether a projection to WGS succeeds; if
  ''' it fails, the point becomes (0,0) with tolerance ungenau. The event is raised in all cases.
  ''' </summary>
  Public Sub SetNewFundpunkt(ByVal X As Double, ByVal Y As Double, ByVal PROJ4 As String)
    _CoordSys.FromPROJ4String(PROJ4)

    If Not _CoordSys.IsEqual(CoordSysWGS.PROJ4String) Then
      If _Proj.ProjectPoint(X, Y, PROJ4, CoordSysWGS.PROJ4String) Then
        _X = X
        _Y = Y
        _Toleranz = clsEnums.eToleranz.genau_bis_100_m
      Else
        _X = 0
        _Y = 0
        _Toleranz = clsEnums.eToleranz.ungenau ' nicht genau
      End If
    Else
      _X = X
      _Y = Y
      _Toleranz = clsEnums.eToleranz.genau_bis_100_m 'genau
    End If
    RaiseEvent CoordsChanged()

  End Sub


  ''' <summary>
  ''' EPSG 0 is ignored without an event. EPSG 4326 skips projection, otherwise ProjX/ProjY are
  ''' projected to WGS; on failure the point is cleared to (0,0) as ungenau. If the result equals
  ''' the stored point, nothing changes and no event is raised.
  ''' </summary>
  Public Sub SetNewFundpunkt(ByVal X As Double, ByVal Y As Double, ByVal EPSG As Integer)
    Dim ProjX As Double = X
    Dim ProjY As Double = Y

    If EPSG = 0 Then Exit Sub

    _CoordSys.FromEPSG(EPSG)
    If EPSG <> 4326 Then
      If Not _Proj.ProjectPoint(ProjX, ProjY, _CoordSys.PROJ4String, CoordSysWGS.PROJ4String) Then
        _X = 0
        _Y = 0
        _Toleranz = clsEnums.eToleranz.ungenau
        RaiseEvent CoordsChanged()
        Exit Sub
      End If
    End If

    If ProjX = _X And ProjY = _Y Then Exit Sub
    _X = ProjX
    _Y = ProjY
    _Toleranz = clsEnums.eToleranz.genau_bis_100_m
    RaiseEvent CoordsChanged()

  End Sub

  ''' <summary>
  ''' An unknown TK25 number leaves the point untouched and raises no event. Otherwise the point
  ''' becomes the WGS centre of the addressed cell, and the tolerance follows the digit count of
  ''' RasterValue: 0 gives Raster_MTB, 23 has two digits and gives Raster_4tel_Quadrant, six or more
  ''' digits give genau_bis_100_m.
  ''' </summary>
  Public Sub SetNewFundpunktTK25(ByVal TK25Raster As Integer, ByVal RasterValue As Integer)
    Dim RasterItem As clsRasterItem = _GISFunctions.GetTK25Item(TK25Raster)
    If RasterItem Is Nothing Then Exit Sub
    Dim C As NetTopologySuite.Geometries.Coordinate = RasterItem.GetRasterCenter(RasterValue, CoordSysWGS.PROJ4String)
    _X = C.X
    _Y = C.Y

    If RasterValue = 0 Then
      _Toleranz = clsEnums.eToleranz.Raster_MTB
    Else
      Select Case RasterValue.ToString.Length
        Case 1 : _Toleranz = clsEnums.eToleranz.Raster_Quadrant
        Case 2 : _Toleranz = clsEnums.eToleranz.Raster_4tel_Quadrant
        Case 3 : _Toleranz = clsEnums.eToleranz.Raster_16tel_Quadrant
        Case 4 : _Toleranz = clsEnums.eToleranz.genau_500_bis_1000_m
        Case 5 : _Toleranz = clsEnums.eToleranz.genau_100_bis_500_m
        Case Else
          _Toleranz = clsEnums.eToleranz.genau_bis_100_m
      End Select
    End If
    RaiseEvent CoordsChanged()
  End Sub

  ''' <summary>
  ''' Same steps as SetNewFundpunktTK25, with the cell looked up in the LAEA 10 km grid.
  ''' </summary>
  Public Sub SetNewFundpunktLAEA(ByVal LAEARaster As Integer, ByVal RasterValue As Integer)
    Dim RasterItem As clsRasterItem = _GISFunctions.GetLAEA10Item(LAEARaster)
    If RasterItem Is Nothing Then Exit Sub
    Dim C As NetTopologySuite.Geometries.Coordinate = RasterItem.GetRasterCenter(RasterValue, CoordSysWGS.PROJ4String)
    _X = C.X
    _Y = C.Y

    If RasterValue = 0 Then
      _Toleranz = clsEnums.eToleranz.Raster_MTB
    Else
      Select Case RasterValue.ToString.Length
        Case 1 : _Toleranz = clsEnums.eToleranz.Raster_Quadrant
        Case 2 : _Toleranz = clsEnums.eToleranz.Raster_4tel_Quadrant
        Case 3 : _Toleranz = clsEnums.eToleranz.Raster_16tel_Quadrant
        Case 4 : _Toleranz = clsEnums.eToleranz.genau_500_bis_1000_m
        Case 5 : _Toleranz = clsEnums.eToleranz.genau_100_bis_500_m
        Case Else
          _Toleranz = clsEnums.eToleranz.genau_bis_100_m
      End Select
    End If
    RaiseEvent CoordsChanged()
  End Sub

  Public ReadOnly Property Toleranz As clsEnums.eToleranz
    Get
      Return _Toleranz
    End Get
  End Property

  ''' <summary>
  ''' Example: (200, 10) fails the longitude range and (0,0) counts as unset, so both give False and
  ''' every dependent getter returns 0, "" or Nothing.
  ''' </summary>
  Public ReadOnly Property HasCoordinates As Boolean
    Get
      If _X = 0 And _Y = 0 Then Return False
      If Math.Abs(_X) > 180 Then Return False
      If Math.Abs(_Y) > 90 Then Return False
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Computes the TK25 number from the EPSG 4258 coordinates of X_TK25/Y_TK25 and caches it for the
  ''' current point.
  ''' </summary>
  Public ReadOnly Property TK25Raster As Integer
    Get
      If Not HasCoordinates Then Return 0
      If _TK25RasterItem_X <> _X OrElse Not _TK25RasterItem_Y = _Y Then
        _TK25RasterItem = clsRasterFunctions.GetTK25Num(X_TK25, Y_TK25)
        _TK25RasterItem_X = _X
        _TK25RasterItem_Y = _Y
      End If
      Return _TK25RasterItem
    End Get
  End Property


  ''' <summary>
  ''' Skips work while the stored point matches the cache key; otherwise projects a copy from EPSG
  ''' 4326 to EPSG 4258 and records which point produced it.
  ''' </summary>
  Private Sub UpdateTK25Coords()
    Dim ProjX As Double = _X
    Dim ProjY As Double = _Y

    If _X = _X_TK25_X AndAlso _Y = _Y_TK25_Y Then Exit Sub
    _Proj.ProjectPoint(ProjX, ProjY, 4326, 4258)
    _X_TK25_X = _X
    _Y_TK25_Y = _Y
    _X_TK25 = ProjX
    _Y_TK25 = ProjY

  End Sub

  ''' <summary>
  ''' Same caching as UpdateTK25Coords, using the WGS-to-LAEA projection; X_LAEA, Y_LAEA and every
  ''' LAEA getter depend on it.
  ''' </summary>
  Private Sub UpdateLAEACoords()
    Dim ProjX As Double = _X
    Dim ProjY As Double = _Y

    If _X = _X_LAEA_X AndAlso _Y = _Y_LAEA_Y Then Exit Sub
    _Proj.ProjectPointWGS84ToLAEA(ProjX, ProjY)
    _X_LAEA_X = _X
    _Y_LAEA_Y = _Y
    _X_LAEA = ProjX
    _Y_LAEA = ProjY

  End Sub


  Public ReadOnly Property LAEA1CellCode As Integer
    Get
      If Not HasCoordinates Then Return 0
      If _LAEA1RasterItem_X <> _X OrElse Not _LAEA1RasterItem_Y = _Y Then
        _LAEA1RasterItem = clsRasterFunctions.GetLAEA1Num(X_LAEA, Y_LAEA)
        _LAEA1RasterItem_X = _X
        _LAEA1RasterItem_Y = _Y
      End If
      Return _LAEA1RasterItem
    End Get
  End Property

  Public ReadOnly Property LAEA10CellCode As Integer
    Get
      If Not HasCoordinates Then Return 0
      If _LAEARasterItem_X <> _X OrElse Not _LAEARasterItem_Y = _Y Then
        _LAEARasterItem = clsRasterFunctions.GetLAEA10Num(X_LAEA, Y_LAEA)
        _LAEARasterItem_X = _X
        _LAEARasterItem_Y = _Y
      End If
      Return _LAEARasterItem
    End Get
  End Property

  ''' <summary>
  ''' Only eight-digit codes from 10000000 to 10999999 produce a name. Example: 10432288 gives
  ''' "10kmE432N288", taking digits 3–5 as E and 6–8 as N.
  ''' </summary>
  Public ReadOnly Property LAEA10CellName As String
    Get
      Dim LAEA10CellCode As Integer? = Me.LAEA10CellCode
      If LAEA10CellCode = 0 Then Return ""
      If LAEA10CellCode.Value.ToString.Length <> 8 Then Return ""
      If LAEA10CellCode < 10000000 Then Return ""
      If LAEA10CellCode > 10999999 Then Return ""
      Return "10kmE" & LAEA10CellCode.ToString.Substring(2, 3) & "N" & LAEA10CellCode.ToString.Substring(5, 3)
    End Get
  End Property

  ''' <summary>
  ''' Same rules as LAEA10CellName with the 1 km code and prefix.
  ''' </summary>
  Public ReadOnly Property LAEA1CellName As String
    Get
      Dim LAEA1CellCode As Integer? = Me.LAEA1CellCode
      If LAEA1CellCode = 0 Then Return ""
      If LAEA1CellCode.Value.ToString.Length <> 8 Then Return ""
      If LAEA1CellCode < 10000000 Then Return ""
      If LAEA1CellCode > 10999999 Then Return ""
      Return "1kmE" & LAEA1CellCode.ToString.Substring(2, 3) & "N" & LAEA1CellCode.ToString.Substring(5, 3)
    End Get
  End Property

  ''' <summary>
  ''' Maps TK25Quadrant values 1 to 4 to their labels; 0, returned when there are no coordinates,
  ''' gives "".
  ''' </summary>
  Public ReadOnly Property TK25Quadrant_Text As String
    Get
      Select Case TK25Quadrant
        Case 1 : Return "NW"
        Case 2 : Return "NO"
        Case 3 : Return "SW"
        Case 4 : Return "SO"
        Case Else : Return ""
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Extent of the TK25 sheet from TK25Raster, cached per stored point; Nothing when there are no
  ''' coordinates.
  ''' </summary>
  Public ReadOnly Property TK25RasterExtent As DotSpatial.Data.Extent
    Get
      If Not HasCoordinates Then Return Nothing
      If Not _TK25RasterExtent_X = _X Or Not _TK25RasterExtent_Y = _Y Then
        _TK25RasterExtent = clsRasterFunctions.GetTK25Extent(TK25Raster)
        _TK25RasterExtent_X = _X
        _TK25RasterExtent_Y = _Y
      End If
      Return _TK25RasterExtent
    End Get
  End Property

  Public ReadOnly Property LAEA10CellExtent As DotSpatial.Data.Extent
    Get
      If Not HasCoordinates Then Return Nothing
      If _LAEARasterExtent_X <> _X OrElse Not _LAEARasterExtent_Y = _Y Then
        _LAEARasterExtent = clsRasterFunctions.GetLAEA10Extent(LAEA10CellCode)
        _LAEARasterExtent_X = _X
        _LAEARasterExtent_Y = _Y
      End If
      Return _LAEARasterExtent
    End Get
  End Property

  ''' <summary>
  ''' Locates the TK25 coordinates inside the sheet extent, so the TK25Raster, TK25RasterExtent and
  ''' projection caches are filled first.
  ''' </summary>
  Public ReadOnly Property TK25Quadrant As Integer
    Get
      If Not HasCoordinates Then Return 0
      If _TK25Quadrant_X <> _X OrElse Not _TK25Quadrant_Y = _Y Then
        _TK25Quadrant = clsRasterFunctions.GetRasterQuadrant(X_TK25, Y_TK25, TK25RasterExtent)
        _TK25Quadrant_X = _X
        _TK25Quadrant_Y = _Y
      End If
      Return _TK25Quadrant
    End Get
  End Property

  ''' <summary>
  ''' Same as TK25Quadrant, using the LAEA coordinates and the 10 km cell extent.
  ''' </summary>
  Public ReadOnly Property LAEA10Quadrant As Integer
    Get
      If Not HasCoordinates Then Return 0
      If _LAEAQuadrant_X <> _X OrElse Not _LAEAQuadrant_Y = _Y Then
        _LAEAQuadrant = clsRasterFunctions.GetRasterQuadrant(X_LAEA, Y_LAEA, LAEA10CellExtent)
        _LAEAQuadrant_X = _X
        _LAEAQuadrant_Y = _Y
      End If
      Return _LAEAQuadrant
    End Get
  End Property

  ''' <summary>
  ''' Default indexer. The computed value is truncated to its first Length digits: a cached 1234
  ''' gives 12 for Length 2 and stays 1234 for Length 6. Length 0 or no coordinates return 0.
  ''' </summary>
  Default Public ReadOnly Property TK25RasterValue(ByVal Length As Integer) As Integer
    Get
      If Length = 0 Then Return 0
      If Not HasCoordinates Then Return 0
      If Not _TK25RasterValue_X = _X Or Not _TK25RasterValue_Y = _Y Then
        _TK25RasterValue = clsRasterFunctions.GetRasterValue(X_TK25, Y_TK25, TK25RasterExtent, Length)
        _TK25RasterValue_X = _X
        _TK25RasterValue_Y = _Y
      End If
      If _TK25RasterValue = 0 Then Return 0
      If _TK25RasterValue.ToString.Length >= Length Then
        Return CInt(_TK25RasterValue.ToString.Substring(0, Length))
      Else
        Return CInt(_TK25RasterValue.ToString())
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same truncation as TK25RasterValue, computed within the LAEA 10 km cell.
  ''' </summary>
  Public ReadOnly Property LAEA10RasterValue(ByVal Length As Integer) As Integer
    Get
      If Length = 0 Then Return 0
      If Not HasCoordinates Then Return 0
      If Not _LAEARasterValue_X = _X Or Not _LAEARasterValue_Y = _Y Then
        _LAEARasterValue = clsRasterFunctions.GetRasterValue(X_LAEA, Y_LAEA, LAEA10CellExtent, Length)
        _LAEARasterValue_X = _X
        _LAEARasterValue_Y = _Y
      End If
      If _LAEARasterValue = 0 Then Return 0
      If _LAEARasterValue.ToString.Length >= Length Then
        Return CInt(_LAEARasterValue.ToString.Substring(0, Length))
      Else
        Return CInt(_LAEARasterValue.ToString())
      End If
    End Get
  End Property


  ''' <summary>
  ''' X and Y hide an invalid stored point by returning 0.
  ''' </summary>
  Public ReadOnly Property X As Double
    Get
      If Not HasCoordinates Then Return 0
      Return _X
    End Get
  End Property

  Public ReadOnly Property Y As Double
    Get
      If Not HasCoordinates Then Return 0
      Return _Y
    End Get
  End Property

  ''' <summary>
  ''' PROJ4, RefSystemName and EPSG always describe the WGS system, because the point is only ever
  ''' stored in EPSG 4326.
  ''' </summary>
  Public ReadOnly Property PROJ4 As String
    Get
      Return CoordSysWGS.PROJ4String
    End Get
  End Property

  Public ReadOnly Property RefSystemName As String
    Get
      Return CoordSysWGS.Name
    End Get
  End Property

  Public ReadOnly Property EPSG As Integer
    Get
      Return CoordSysWGS.EPSG
    End Get
  End Property

  ''' <summary>
  ''' An empty PROJ4 means WGS. A point outside the target's extended bounds returns Nothing with
  ''' RefSystem set to WGS. A target equal to WGS returns a copy of the stored point. Otherwise it
  ''' returns the projected coordinate with a new RefSystem built from the same PROJ4 string, or
  ''' Nothing if projection fails.
  ''' </summary>
  Public Function GetCoordinate(ByVal PROJ4 As String,
                                Optional ByRef RefSystem As clsCoordinateSystem = Nothing) As NetTopologySuite.Geometries.Coordinate

    If Not HasCoordinates Then Return Nothing

    If PROJ4 = "" Then PROJ4 = CoordSysWGS.PROJ4String

    _CoordSys.FromPROJ4String(PROJ4)

    If Not _CoordSys.IsInBoundsExtended(New NetTopologySuite.Geometries.Coordinate(_X, _Y), CoordSysWGS.PROJ4String) Then
      RefSystem = CoordSysWGS
      Return Nothing
    End If

    If Not _CoordSys.IsEqual(CoordSysWGS.PROJ4String) Then
      Dim C As New NetTopologySuite.Geometries.Coordinate(_X, _Y)
      If _Proj.ProjectPoint(C, CoordSysWGS.PROJ4String, PROJ4) Then
        RefSystem = New clsCoordinateSystem
        RefSystem.FromPROJ4String(PROJ4)
        Return C
      Else
        Return Nothing
      End If
    Else
      RefSystem = CoordSysWGS
      Return New NetTopologySuite.Geometries.Coordinate(_X, _Y)
    End If

  End Function

  ''' <summary>
  ''' Unlike the PROJ4 overload, this one always returns a coordinate: (0,0) when there is no point,
  ''' and the WGS point with RefSystem WGS when the point is out of bounds or projection fails.
  ''' Callers must check RefSystem to learn which system the result is in.
  ''' </summary>
  Public Function GetCoordinate(ByVal EPSG As Integer,
                                Optional ByRef RefSystem As clsCoordinateSystem = Nothing) As NetTopologySuite.Geometries.Coordinate

    If Not HasCoordinates Then
      RefSystem = CoordSysWGS
      Return New NetTopologySuite.Geometries.Coordinate(0, 0)
    End If

    If EPSG = 0 Then EPSG = CoordSysWGS.EPSG

    _CoordSys.FromEPSG(EPSG)

    If Not _CoordSys.IsInBoundsExtended(New NetTopologySuite.Geometries.Coordinate(_X, _Y), CoordSysWGS.PROJ4String) Then
      RefSystem = CoordSysWGS
      Return New NetTopologySuite.Geometries.Coordinate(_X, _Y)
    End If

    If Not _CoordSys.IsEqual(CoordSysWGS.PROJ4String) Then
      Dim C As New NetTopologySuite.Geometries.Coordinate(_X, _Y)
      If _Proj.ProjectPoint(C, CoordSysWGS.PROJ4String, _CoordSys.PROJ4String) Then
        RefSystem = New clsCoordinateSystem(EPSG)
        Return C
      Else
        RefSystem = CoordSysWGS
        Return New NetTopologySuite.Geometries.Coordinate(_X, _Y)
      End If
    Else
      RefSystem = CoordSysWGS
      Return New NetTopologySuite.Geometries.Coordinate(_X, _Y)
    End If

  End Function

  ''' <summary>
  ''' Tries the four EPSG codes in list order. The first whose bounds contain the stored point
  ''' decides the result: the projected coordinate with RefSystem for that code, or Nothing if
  ''' projecting fails, without trying the later codes.
  ''' </summary>
  Public Function GetCoordinateGK(Optional ByRef RefSystem As clsCoordinateSystem = Nothing) As NetTopologySuite.Geometries.Coordinate

    Dim GKs As New List(Of Integer)
    Dim C As New NetTopologySuite.Geometries.Coordinate(_X, _Y)

    GKs.Add(31466)
    GKs.Add(31467)
    GKs.Add(31468)
    GKs.Add(31469)
    For Each g As Integer In GKs
      _CoordSys.FromEPSG(g)
      If _CoordSys.IsInBounds(C, CoordSysWGS.PROJ4String) Then
        If _Proj.ProjectPoint(C, CoordSysWGS.PROJ4String, _CoordSys.PROJ4String) Then
          RefSystem = New clsCoordinateSystem(g)
          Return C
        End If
        Return Nothing
      End If
    Next
    Return Nothing

  End Function


  ''' <summary>
  ''' EPSG 0 selects WGS before the call is passed on with the given Length and RefSystem.
  ''' </summary>
  Public Function GetUserRasterPoint(ByVal EPSG As Integer, ByVal Length As Integer,
                                     Optional ByRef RefSystem As clsCoordinateSystem = Nothing) As NetTopologySuite.Geometries.Coordinate
    If EPSG = 0 Then EPSG = CoordSysWGS.EPSG
    Dim Sys As New clsCoordinateSystem(EPSG)
    Return GetUserRasterPoint(CInt(Sys.PROJ4String), Length, RefSystem)
  End Function

  ''' <summary>
  ''' Finds the TK25 item that contains the stored point, computes its raster value at the given
  ''' Length, and returns the centre of that sub-cell in the requested system. It returns Nothing
  ''' when there is no point or no item.
  ''' </summary>
  Public Function GetTK25RasterPoint(ByVal PROJ4 As String, ByVal Length As Integer,
                                     Optional ByRef RefSystem As clsCoordinateSystem = Nothing) As NetTopologySuite.Geometries.Coordinate

    If Not HasCoordinates Then Return Nothing

    If PROJ4 = "" Then PROJ4 = CoordSysWGS.PROJ4String

    Dim RasterItem As clsRasterItem = _GISFunctions.GetTK25Item(_X, _Y, CoordSysWGS.PROJ4String)
    If RasterItem Is Nothing Then Return Nothing
    Dim RasterValue As Integer = RasterItem.GetRasterValue(_X, _Y, CoordSysWGS.PROJ4String, Length, 1)
    Dim p As NetTopologySuite.Geometries.Coordinate = RasterItem.GetRasterCenter(RasterValue, PROJ4)
    Return p

  End Function

  ''' <summary>
  ''' Converts the EPSG code, 0 meaning WGS, to its PROJ4 string and delegates to the PROJ4
  ''' overload.
  ''' </summary>
  Public Function GetTK25RasterPoint(ByVal EPSG As Integer, ByVal Length As Integer,
                                     Optional ByRef RefSystem As clsCoordinateSystem = Nothing) As NetTopologySuite.Geometries.Coordinate
    If EPSG = 0 Then EPSG = CoordSysWGS.EPSG
    Dim Sys As New clsCoordinateSystem(EPSG)
    Return GetTK25RasterPoint(Sys.PROJ4String, Length, RefSystem)
  End Function


  ''' <summary>
  ''' Same steps as GetTK25RasterPoint, using the LAEA 10 km item that contains the stored point.
  ''' </summary>
  Public Function GetLAEA10RasterPoint(ByVal PROJ4 As String, ByVal Length As Integer,
                                     Optional ByRef RefSystem As clsCoordinateSystem = Nothing) As NetTopologySuite.Geometries.Coordinate

    If Not HasCoordinates Then Return Nothing

    If PROJ4 = "" Then PROJ4 = CoordSysWGS.PROJ4String

    Dim RasterItem As clsRasterItem = _GISFunctions.GetLAEA10Item(_X, _Y, CoordSysWGS.PROJ4String)
    If RasterItem Is Nothing Then Return Nothing
    Dim RasterValue As Integer = RasterItem.GetRasterValue(_X, _Y, CoordSysWGS.PROJ4String, Length, 1)
    Dim p As NetTopologySuite.Geometries.Coordinate = RasterItem.GetRasterCenter(RasterValue, PROJ4)
    Return p

  End Function

  ''' <summary>
  ''' Converts the EPSG code, 0 meaning WGS, to its PROJ4 string and delegates to the PROJ4
  ''' overload.
  ''' </summary>
  Public Function GetLAEA10RasterPoint(ByVal EPSG As Integer, ByVal Length As Integer,
                                     Optional ByRef RefSystem As clsCoordinateSystem = Nothing) As NetTopologySuite.Geometries.Coordinate
    If EPSG = 0 Then EPSG = CoordSysWGS.EPSG
    Dim Sys As New clsCoordinateSystem(EPSG)
    Return GetLAEA10RasterPoint(Sys.PROJ4String, Length, RefSystem)
  End Function


  ''' <summary>
  ''' Sets the point to (0,0), which HasCoordinates treats as unset, so cached derived values are no
  ''' longer returned.
  ''' </summary>
  Public Sub Clear()
    _X = 0
    _Y = 0
    _Toleranz = clsEnums.eToleranz.ungenau
    RaiseEvent CoordsChanged()
  End Sub
End Class

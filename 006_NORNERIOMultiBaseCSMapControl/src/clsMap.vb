' Keeps a Fundpunkt position, display geometries and drawing permissions, passes them to one of
' two map forms and collects what the user picked. Callers first load state through SetFundpunkt
' and the AddGeometrie overloads, which sort geometries into polygon, line and point lists.
' ShowDialog or Show then picks frmMap or frmMapGMap from the MapType localisation option, reuses
' or recreates that form, and copies the state onto it. ShowDialog reads the result once the modal
' form closes. Show returns at once, and its results arrive through the forms' Apply events, which
' raise SetNewFundpunkt or SetUserGeometries. Before the web tile map opens, GMap_DataMaintenance
' trims the tile cache, limited by a timestamp kept in the registry.
Imports System.Drawing
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Topology
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.TourExplorer


Public Class clsMap

    ''' <summary>
    ''' Section name under which GMap_DataMaintenance reads and saves the time of its last run,
    ''' together with the application title and the key LastGMapDataMaintenance.
    ''' </summary>
    Const cRegistryName As String = "MapControl.clsMap"

    ''' <summary>
    ''' Target projection for every result point. When a form returns a Fundpunkt, its coordinate is
    ''' converted with this PROJ4 string, so Fundpunkt_X and Fundpunkt_Y become longitude and
    ''' latitude whenever the conversion succeeds.
    ''' </summary>
    Private Const cResultProj4 As String = "proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "
    ''' <summary>
    ''' The GUID_Ort overload of AddGeometrie passes this code because it treats the geometry stored
    ''' on a clsOrt as already being in this system.
    ''' </summary>
    Private Const cResultEPSG As Integer = 4326 'WGS84

    Enum eMapModus
        Map = 1
        OverviewMap = 2
    End Enum

    Enum eMapFunction
        SetPoint = 1
        Pan = 2
        ZoomOut = 3
        ZoomIn = 4
        DrawPoint = 5
        DrawRect = 6
        DrawLine = 7
        DrawPolygon = 8
    End Enum

    ''' <summary>
    ''' Selects what ClearGeometries empties. Fundpunkt is not a list; it resets the stored point
    ''' through SetFundpunkt(0, 0, 0).
    ''' </summary>
    Enum eGeometrieTypes
        Points = 1
        Lines = 2
        Polygons = 3
        Fundpunkt = 4
    End Enum

    ''' <summary>
    ''' Passed to each map form when the form is constructed. In ShowDialog, only Fundpunktanzeige
    ''' copies the returned point into the Fundpunkt fields, so a successful dialog in
    ''' Digitalisierung mode leaves the point unchanged.
    ''' </summary>
    Enum eMapControlModus
        Fundpunktanzeige = 1
        Digitalisierung = 2
    End Enum

    ''' <summary>
    ''' Marker style handed to frmMapGMap as MarkerType; frmMap does not receive it.
    ''' </summary>
    Enum eGMapMarkerTypes
        GoogleGreen = 1
        GoogleRed = 2
        Cross = 3
    End Enum

    ''' <summary>
    ''' Application context shared with the forms, clsOrt and clsOptionen. It provides options,
    ''' registry and database helpers and the error log. ErrorDebugInfo is set before risky steps so
    ''' that a logged error carries the last step reached.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' Reused by every AddGeometrie overload: each call sets EPSG and then reads PROJ4String back,
    ''' so the value held here only means something for the call in progress.
    ''' </summary>
    Private _Coords As New clsCoordinateSystem
    ''' <summary>
    ''' _X, _Y and _FundpunktPROJ4 together describe the current Fundpunkt. ShowDialog and Show
    ''' treat the point as set only when X or Y is non-zero and the PROJ4 string is not empty.
    ''' </summary>
    Private _X As Double = 0
    Private _Y As Double = 0
    Private _FundpunktPROJ4 As String = ""
    ''' <summary>
    ''' _Raster, _Raster_GUID, _RasterValue_1 and _RasterValue_Num are filled only when a form
    ''' returns a raster item. SetFundpunkt and ClearGeometries do not reset them, so they keep
    ''' earlier values until the next raster item replaces them.
    ''' </summary>
    Private _Raster As Integer = 0
    Private _Raster_GUID As String = ""
    ''' <summary>
    ''' Result of GetRasterValue with a length of 1. It is exposed as Fundpunkt_Raster_Quadrant and
    ''' sent as the Quadrant argument of SetNewFundpunkt.
    ''' </summary>
    Private _RasterValue_1 As Integer = 0
    Private _RasterValue_Num As Integer = 0
    ''' <summary>
    ''' Length argument for the second GetRasterValue call, whose result becomes _RasterValue_Num.
    ''' It can be changed through Result_RasterValueLength.
    ''' </summary>
    Private _RasterValue_Numbers As Integer = 4
    ''' <summary>
    ''' When True, the result raster item comes from the form's FundpunktRasterItemGerman; otherwise
    ''' it comes from FundpunktRasterItem.
    ''' </summary>
    Private _ResultGermanyTK25Raster As Boolean = True

    Private _MapControlModus As eMapControlModus = eMapControlModus.Fundpunktanzeige

    Private _AllowEdit As Boolean = True
    Private _AllowUserDrawPoints As Boolean = False
    Private _AllowUserDrawRects As Boolean = False
    Private _AllowUserDrawLines As Boolean = False
    Private _AllowUserDrawPolygons As Boolean = False
    ''' <summary>
    ''' Forwarded with the other drawing flags to whichever form is shown. This class only stores
    ''' these flags and copies them before each display.
    ''' </summary>
    Private _AllowUserDrawOnlyOne As Boolean = True

    ''' <summary>
    ''' Cleared at the start of ShowDialog and Show, then replaced by the form's UserGeometries list
    ''' when the user applies drawn geometries.
    ''' </summary>
    Private _UserGeometries As New List(Of Geometry)

    ''' <summary>
    ''' Passed to the form as ZoomToRaster before each display.
    ''' </summary>
    Private _ZoomToRaster As Integer = 0


    ''' <summary>
    ''' Display geometries sorted by AddGeometrie. Each list is assigned to the form on every
    ''' ShowDialog or Show call and is emptied only by ClearGeometries, so geometries added earlier
    ''' are shown again on later calls.
    ''' </summary>
    Private _Geom_Polygons As New List(Of clsGeometry)
    Private _Geom_Points As New List(Of clsGeometry)
    Private _Geom_Lines As New List(Of clsGeometry)

    ''' <summary>
    ''' Raised by the forms' ApplyCoordinates handlers after the point and raster fields are
    ''' updated. Quadrant carries _RasterValue_1 and RasterValue carries _RasterValue_Num, the same
    ''' values the Fundpunkt_ properties then return.
    ''' </summary>
    Public Event SetNewFundpunkt(ByVal X As Double, ByVal Y As Double, ByVal PROJ4 As String, ByVal Raster As Integer, ByVal Quadrant As Integer, ByVal RasterValue As Integer, ByVal RasterSystemGUID As String)
    ''' <summary>
    ''' Raised by the forms' ApplyGeometries handlers with the list just stored in _UserGeometries.
    ''' </summary>
    Public Event SetUserGeometries(ByVal Geometries As List(Of Geometry))

    ''' <summary>
    ''' Sent to frmMap as Maps_InterpolationMode only by the first map type branch of ShowDialog and
    ''' of Show.
    ''' </summary>
    Private _Maps_InterpolationMode As Drawing2D.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear

    ''' <summary>
    ''' Both forms are kept between calls so that later displays can reuse them. WithEvents links
    ''' their ApplyCoordinates, ApplyGeometries and LoadedFirstMap events to the handlers below.
    ''' frmMapGMap serves the web tile map type and frmMap serves every other type.
    ''' </summary>
    Private WithEvents _frmMapGMap As frmMapGMap
    Private WithEvents _frmMap As frmMap

    ''' <summary>
    ''' Label passed to frmMapGMap as PlaceName.
    ''' </summary>
    Private _GMap_PlaceName As String = "Fundpunkt"

    Private _GMap_MarkerType As eGMapMarkerTypes = eGMapMarkerTypes.GoogleGreen

    ''' <summary>
    ''' A form that already exists received the old application object in its constructor and keeps
    ''' it after this value is replaced.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the field's current list object. ShowDialog and Show empty that object, and applying
    ''' geometries swaps in the form's list, so read this property again after each display instead
    ''' of keeping an earlier reference.
    ''' </summary>
    Public ReadOnly Property UserGeometries() As List(Of Geometry)
        Get
            Return _UserGeometries
        End Get
    End Property

    ''' <summary>
    ''' Given to a form only when the form is constructed, so a reused form keeps the mode it was
    ''' built with. ShowDialog's result handling reads the current value.
    ''' </summary>
    Public Property MapControlModus() As eMapControlModus
        Get
            Return _MapControlModus
        End Get
        Set(ByVal value As eMapControlModus)
            _MapControlModus = value
        End Set
    End Property

    Public Property GMap_MarkerType() As eGMapMarkerTypes
        Get
            Return _GMap_MarkerType
        End Get
        Set(ByVal value As eGMapMarkerTypes)
            _GMap_MarkerType = value
        End Set
    End Property

    Public Property ZoomToRaster() As Integer
        Get
            Return _ZoomToRaster
        End Get
        Set(ByVal value As Integer)
            _ZoomToRaster = value
        End Set
    End Property

    Public Property AllowUserDrawOnlyOne() As Boolean
        Get
            Return _AllowUserDrawOnlyOne
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawOnlyOne = value
        End Set
    End Property

    Public Property AllowUserDrawRects() As Boolean
        Get
            Return _AllowUserDrawRects
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawRects = value
        End Set
    End Property

    Public Property AllowUserDrawPolygons() As Boolean
        Get
            Return _AllowUserDrawPolygons
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawPolygons = value
        End Set
    End Property

    Public Property AllowUserDrawPoints() As Boolean
        Get
            Return _AllowUserDrawPoints
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawPoints = value
        End Set
    End Property

    Public Property AllowUserDrawLines() As Boolean
        Get
            Return _AllowUserDrawLines
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawLines = value
        End Set
    End Property

    Public Property AllowEdit() As Boolean
        Get
            Return _AllowEdit
        End Get
        Set(ByVal value As Boolean)
            _AllowEdit = value
        End Set
    End Property

    Public Property Result_ReturnGermanyTK25Raster() As Boolean
        Get
            Return _ResultGermanyTK25Raster
        End Get
        Set(ByVal value As Boolean)
            _ResultGermanyTK25Raster = value
        End Set
    End Property

    ''' <summary>
    ''' Length passed to GetRasterValue for Fundpunkt_Raster_Value; the default is 4.
    ''' </summary>
    Public Property Result_RasterValueLength() As Integer
        Get
            Return _RasterValue_Numbers
        End Get
        Set(ByVal value As Integer)
            _RasterValue_Numbers = value
        End Set
    End Property

    Public Property GMap_PlaceName() As String
        Get
            Return _GMap_PlaceName
        End Get
        Set(ByVal value As String)
            ' The value is trimmed before it is stored, and assigning Nothing throws a
            ' NullReferenceException because Trim is called on it.
            _GMap_PlaceName = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Zero, together with Fundpunkt_Y, while no point is set. After a result it holds WGS84
    ''' longitude if the conversion worked, otherwise a value in the projection given by
    ''' Fundpunkt_PROJ4.
    ''' </summary>
    Public ReadOnly Property Fundpunkt_X() As Double
        Get
            Return _X
        End Get
    End Property

    Public ReadOnly Property Fundpunkt_Y() As Double
        Get
            Return _Y
        End Get
    End Property

    Public ReadOnly Property Fundpunkt_PROJ4() As String
        Get
            Return _FundpunktPROJ4
        End Get
    End Property

    ''' <summary>
    ''' Builds a new clsCoordinateSystem from the stored PROJ4 string on every read and returns the
    ''' EPSG code it reports.
    ''' </summary>
    Public ReadOnly Property Fundpunkt_EPSG() As Integer
        Get
            Dim Coords As New clsCoordinateSystem(_FundpunktPROJ4)

            Return Coords.EPSG
        End Get
    End Property

    Public ReadOnly Property Fundpunkt_Raster() As Integer
        Get
            Return _Raster
        End Get
    End Property

    Public ReadOnly Property Fundpunkt_Raster_GUID() As String
        Get
            Return _Raster_GUID
        End Get
    End Property

    Public ReadOnly Property Fundpunkt_Raster_Quadrant() As Integer
        Get
            Return _RasterValue_1
        End Get
    End Property

    Public ReadOnly Property Fundpunkt_Raster_Value() As Integer
        Get
            Return _RasterValue_Num
        End Get
    End Property

    ''' <summary>
    ''' Stores a starting point for the next display. The EPSG code is turned into a PROJ4 string
    ''' through clsCoordinateSystem, and only that string is kept. The point is cleared and False
    ''' returned when EPSG is 0 or building the coordinate system throws. X and Y are not checked,
    ''' yet (0, 0) is later treated as unset. Raster fields are left untouched.
    ''' </summary>
    Public Function SetFundpunkt(ByVal X As Double, ByVal Y As Double, ByVal EPSG As Integer) As Boolean
        Try
            ' EPSG 0 is the reset that ClearGeometries uses for eGeometrieTypes.Fundpunkt.
            If EPSG = 0 Then
                _X = 0
                _Y = 0
                _FundpunktPROJ4 = ""
                Return False
            End If

            Dim Coords As New clsCoordinateSystem(EPSG)

            _X = X
            _Y = Y
            _FundpunktPROJ4 = Coords.PROJ4String

            Return True
        Catch ex As Exception
            ' Any exception leaves the point in the same cleared state as EPSG 0.
            _X = 0
            _Y = 0
            _FundpunktPROJ4 = ""
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Core overload that the other three call. It resolves EPSG to a PROJ4 string, wraps the
    ''' geometry in a clsGeometry with that string and the zoom flag, sets style by geometry kind,
    ''' and appends the result to the matching list. A null geometry, an EPSG code with an empty
    ''' PROJ4 string, an unhandled geometry type or any exception returns False and adds nothing.
    ''' </summary>
    Public Function AddGeometrie(ByVal Geometry As Geometry, ByVal EPSG As Integer, ByVal FillColor As Color, ByVal LineColor As Color, ByVal LineWidth As Integer, PercentTransparent As Integer, ByVal IsZoomTo As Boolean) As Boolean
        Try
            _Coords.EPSG = EPSG
            If _Coords.PROJ4String = "" Then Return False

            If Geometry Is Nothing Then Return False

            If TypeOf Geometry Is Polygon Or TypeOf Geometry Is MultiPolygon Then
                Dim PolyGeom As New clsGeometry(Geometry, _Coords.PROJ4String, IsZoomTo)

                With PolyGeom
                    .FillColor = FillColor
                    .LineColor = LineColor
                    .LineWidth = LineWidth

                    ' Maps the percentage to a hatch density using the first matching upper bound.
                    ' Example: 15 fails < 6 and < 11 and matches < 21, giving Percent20; 73
                    ' matches < 76, giving Percent75. A negative value matches < 6 and gets
                    ' Percent05.
                    Select Case PercentTransparent
                        ' Exactly 0 gives the Horizontal hatch and keeps the fill colour.
                        Case 0
                            .FillPercent = Drawing2D.HatchStyle.Horizontal

                        Case < 6
                            .FillPercent = Drawing2D.HatchStyle.Percent05

                        Case < 11
                            .FillPercent = Drawing2D.HatchStyle.Percent10

                        Case < 21
                            .FillPercent = Drawing2D.HatchStyle.Percent20

                        Case < 26
                            .FillPercent = Drawing2D.HatchStyle.Percent25

                        Case < 31
                            .FillPercent = Drawing2D.HatchStyle.Percent30

                        Case < 41
                            .FillPercent = Drawing2D.HatchStyle.Percent40

                        Case < 51
                            .FillPercent = Drawing2D.HatchStyle.Percent50

                        Case < 61
                            .FillPercent = Drawing2D.HatchStyle.Percent60

                        Case < 71
                            .FillPercent = Drawing2D.HatchStyle.Percent70

                        Case < 76
                            .FillPercent = Drawing2D.HatchStyle.Percent75

                        Case < 81
                            .FillPercent = Drawing2D.HatchStyle.Percent80

                        Case < 91
                            .FillPercent = Drawing2D.HatchStyle.Percent90

                        ' From 91 upwards the Horizontal hatch is used and the fill colour passed
                        ' in is replaced by Color.Transparent.
                        Case Else
                            .FillPercent = Drawing2D.HatchStyle.Horizontal
                            .FillColor = Color.Transparent

                    End Select
                End With

                ' Each clsGeometry carries the PROJ4 string of its own call, so geometries in
                ' different projections can share one list.
                _Geom_Polygons.Add(PolyGeom)

                Return True


            ElseIf TypeOf Geometry Is LineString Or TypeOf Geometry Is MultiLineString Then
                ' Lines use only line colour and width; FillColor and PercentTransparent are not
                ' applied.
                Dim LineGeom As New clsGeometry(Geometry, _Coords.PROJ4String, IsZoomTo)

                With LineGeom
                    .LineColor = LineColor
                    .LineWidth = LineWidth
                End With

                _Geom_Lines.Add(LineGeom)

                Return True

            ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Point Or TypeOf Geometry Is MultiPoint Then
                ' Points use fill colour and width; LineColor and PercentTransparent are not
                ' applied.
                Dim LineGeom As New clsGeometry(Geometry, _Coords.PROJ4String, IsZoomTo)

                With LineGeom
                    .FillColor = FillColor
                    .LineWidth = LineWidth
                End With

                _Geom_Points.Add(LineGeom)

                Return True
            End If

            ' Reached for geometry types outside the three families, for example a plain
            ' GeometryCollection, and nothing is stored.
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overload for geometry text in the form read by clsFunctions.MapWindow4String2Geometry. Blank
    ''' text, or text that yields no geometry, returns False; a Nothing string throws inside the Try
    ''' and also returns False. The parsed geometry then goes through the core overload with the
    ''' same EPSG code.
    ''' </summary>
    Public Function AddGeometrie(ByVal MW4GeometrieString As String, ByVal EPSG As Integer, ByVal FillColor As Color, ByVal LineColor As Color, ByVal LineWidth As Integer, PercentTransparent As Integer, ByVal IsZoomTo As Boolean) As Boolean
        Try
            _Coords.EPSG = EPSG
            If _Coords.PROJ4String = "" Then Return False

            If MW4GeometrieString.Trim = "" Then Return False

            ' EPSG is already checked above, so an unknown code fails before any parsing is
            ' attempted.
            Dim Geom As Geometry = NORNERIO.Standard.GIS.clsFunctions.MapWindow4String2Geometry(MW4GeometrieString)
            If Geom Is Nothing Then Return False

            Return AddGeometrie(Geom, EPSG, FillColor, LineColor, LineWidth, PercentTransparent, IsZoomTo)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overload for a single coordinate pair in the projection given by EPSG. It builds a
    ''' NetTopologySuite Point, which the core overload stores in the point list.
    ''' </summary>
    Public Function AddGeometrie(ByVal X As Double, ByVal Y As Double, ByVal EPSG As Integer, ByVal FillColor As Color, ByVal LineColor As Color, ByVal LineWidth As Integer, PercentTransparent As Integer, ByVal IsZoomTo As Boolean) As Boolean
        Try
            _Coords.EPSG = EPSG
            If _Coords.PROJ4String = "" Then Return False

            ' (0, 0) is refused as meaning no point, which matches the test applied to the stored
            ' Fundpunkt.
            If X = 0 And Y = 0 Then Return False

            Dim Geom As Geometry = New NetTopologySuite.Geometries.Point(X, Y)

            Return AddGeometrie(Geom, EPSG, FillColor, LineColor, LineWidth, PercentTransparent, IsZoomTo)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the place with this GUID through clsOrt and adds its geometry as WGS84. A blank GUID,
    ''' a place without geometry, or an exception while loading returns False.
    ''' </summary>
    Public Function AddGeometrie(ByVal GUID_Ort As String, ByVal FillColor As Color, ByVal LineColor As Color, ByVal LineWidth As Integer, PercentTransparent As Integer, ByVal IsZoomTo As Boolean) As Boolean
        Try
            If GUID_Ort.Trim = "" Then Return False

            Dim Ort As New clsOrt(_App, GUID_Ort, False)
            If Ort.Geometry Is Nothing Then Return False

            Return AddGeometrie(Ort.Geometry, cResultEPSG, FillColor, LineColor, LineWidth, PercentTransparent, IsZoomTo)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Empties one geometry list or resets the stored point. A value outside the enum does nothing.
    ''' Until cleared here, added geometries reappear on every later display.
    ''' </summary>
    Public Sub ClearGeometries(ByVal Type As eGeometrieTypes)
        Select Case Type
            Case eGeometrieTypes.Lines
                _Geom_Lines.Clear()

            Case eGeometrieTypes.Points
                _Geom_Points.Clear()

            Case eGeometrieTypes.Polygons
                _Geom_Polygons.Clear()

            Case eGeometrieTypes.Fundpunkt
                ' Resets only _X, _Y and _FundpunktPROJ4; raster results stay as they were.
                SetFundpunkt(0, 0, 0)

        End Select
    End Sub

    ''' <summary>
    ''' Shows the configured map modally and copies its result back into this object. Returns True
    ''' when the dialog ended with OK or the user applied coordinates; in Fundpunktanzeige mode the
    ''' chosen point is then stored. Returns False on cancel, on a map type no branch handles, when
    ''' the form reports its map data or viewer missing, or on an exception, which is logged.
    ''' </summary>
    Public Function ShowDialog(Optional ByRef Owner As Form = Nothing) As Boolean

        Dim Access As New clsAccess
        Dim Fundpunkt As clsFundpunkt = Nothing
        Dim OK As DialogResult = DialogResult.Cancel
        Dim RasterItem As clsRasterItem = Nothing

        Dim Options As New NORNERIO.MultiBaseCS.BaseClasses.clsOptionen(Me._App)

        Try
            ' Error state and user geometries from the previous display are cleared first.
            ' ErrorDebugInfo then describes only this run, and a dialog closed without applying
            ' geometries leaves UserGeometries empty.
            _App.ClearErrorInfos()

            _UserGeometries.Clear()

            ' The incoming point is recorded for the error log before any form is touched.
            _App.ErrorDebugInfo = "SetNewFundpunkt: " & _X.ToString & ", " & _Y.ToString & " (PROJ4: " & _FundpunktPROJ4 & ")"

            ' The stored point goes to the form only when it is set. Otherwise Fundpunkt stays
            ' Nothing and the form opens without a point.
            If (_X <> 0 Or _Y <> 0) And _FundpunktPROJ4 <> "" Then
                Fundpunkt = New clsFundpunkt

                Fundpunkt.SetNewFundpunkt(_X, _Y, _FundpunktPROJ4)
            End If

            ' Each frmMap branch follows the same pattern. If no form exists, one is created; if
            ' the form was last set up for another map type, it is disposed and rebuilt; otherwise
            ' it is reused after InitMapData. Zoom, geometries, point and permissions are then
            ' copied and the form is shown modally. A map type not listed here leaves OK at
            ' Cancel.
            Select Case Options.LocalizationSettings.MapType
                Case clsEnums.eMapTypes.ArcGIS
                    _App.ErrorDebugInfo = "Images"
                    If _frmMap Is Nothing Then
                        _frmMap = New frmMap(_App, _MapControlModus)
                    ElseIf _frmMap.MapType <> clsEnums.eMapTypes.ArcGIS Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(_App, _MapControlModus)
                    Else
                        _frmMap.InitMapData()
                    End If

                    With _frmMap
                        .ZoomToRaster = _ZoomToRaster
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        ' MapType is the value the next call compares against when deciding
                        ' whether this form can be reused.
                        .MapType = clsEnums.eMapTypes.ArcGIS

                        .Maps_InterpolationMode = _Maps_InterpolationMode

                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .AllowEdit = _AllowEdit
                    End With

                    OK = _frmMap.ShowDialog(Owner)

                    ' IsApplyCoordinates overrides the DialogResult the form closed with, so
                    ' applying a point always counts as success. The raster item is then chosen by
                    ' _ResultGermanyTK25Raster.
                    If _frmMap.IsApplyCoordinates Then
                        OK = DialogResult.OK

                        Fundpunkt = _frmMap.Fundpunkt

                        RasterItem = _frmMap.FundpunktRasterItem

                        If _ResultGermanyTK25Raster Then
                            RasterItem = _frmMap.FundpunktRasterItemGerman
                        Else
                            RasterItem = _frmMap.FundpunktRasterItem
                        End If

                    ElseIf _frmMap.IsApplyGeometries Then
                        ' Geometries are taken only when no point was applied. The form's list
                        ' replaces the field, and OK keeps the form's own dialog result.
                        _UserGeometries = _frmMap.UserGeometries
                    End If

                Case clsEnums.eMapTypes.MagicMaps
                    _App.ErrorDebugInfo = "MagicMaps"

                    If _frmMap Is Nothing Then
                        _frmMap = New frmMap(_App, _MapControlModus)
                    ElseIf _frmMap.MapType <> clsEnums.eMapTypes.MagicMaps Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(_App, _MapControlModus)
                    Else
                        _frmMap.InitMapData()
                    End If

                    With _frmMap
                        ' Checked after the form is created or reused. If the form reports no map
                        ' data, a message is shown and False is returned without displaying the
                        ' map.
                        If .HasMagicMaps = False Then
                            MessageBox.Show("Auf Ihrem System sind keine MagicMaps Karten installiert, oder Sie sind nicht verfügbar.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If

                        .ZoomToRaster = _ZoomToRaster
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .MapType = clsEnums.eMapTypes.MagicMaps

                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .AllowEdit = _AllowEdit
                    End With

                    OK = _frmMap.ShowDialog(Owner)

                    If _frmMap.IsApplyCoordinates Then
                        OK = DialogResult.OK

                        Fundpunkt = _frmMap.Fundpunkt

                        RasterItem = _frmMap.FundpunktRasterItem

                        If _ResultGermanyTK25Raster Then
                            RasterItem = _frmMap.FundpunktRasterItemGerman
                        Else
                            RasterItem = _frmMap.FundpunktRasterItem
                        End If
                    ElseIf _frmMap.IsApplyGeometries Then
                        _UserGeometries = _frmMap.UserGeometries
                    End If

                Case clsEnums.eMapTypes.PMF

                    _App.ErrorDebugInfo = "PMF"

                    If _frmMap Is Nothing Then
                        _frmMap = New frmMap(_App, _MapControlModus)
                    ElseIf _frmMap.MapType <> clsEnums.eMapTypes.PMF Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(_App, _MapControlModus)
                    Else
                        _frmMap.InitMapData()
                    End If

                    With _frmMap
                        .MapType = clsEnums.eMapTypes.PMF

                        ' Here MapType is assigned before IsPMFInit is tested, while the other
                        ' frmMap branches set it after the geometries. If the check fails, a
                        ' message is shown and False is returned.
                        If .IsPMFInit = False Then
                            MessageBox.Show("Die ArcReader-Kartenanzeige konnte nicht geöffnet werden. Möglicherweise ist der ArcReader nicht oder in der falschen Version installiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If

                        .ZoomToRaster = _ZoomToRaster
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .AllowEdit = _AllowEdit
                    End With

                    OK = _frmMap.ShowDialog(Owner)

                    If _frmMap.IsApplyCoordinates Then
                        OK = DialogResult.OK

                        Fundpunkt = _frmMap.Fundpunkt

                        RasterItem = _frmMap.FundpunktRasterItem

                        If _ResultGermanyTK25Raster Then
                            RasterItem = _frmMap.FundpunktRasterItemGerman
                        Else
                            RasterItem = _frmMap.FundpunktRasterItem
                        End If
                    ElseIf _frmMap.IsApplyGeometries Then
                        _UserGeometries = _frmMap.UserGeometries
                    End If

                Case clsEnums.eMapTypes.WMS
                    _App.ErrorDebugInfo = "WMS"

                    If _frmMap Is Nothing Then
                        _frmMap = New frmMap(_App, _MapControlModus)
                    ElseIf _frmMap.MapType <> clsEnums.eMapTypes.WMS Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(_App, _MapControlModus)
                    Else
                        _frmMap.InitMapData()
                    End If

                    With _frmMap
                        .ZoomToRaster = _ZoomToRaster
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .MapType = clsEnums.eMapTypes.WMS

                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .AllowEdit = _AllowEdit
                    End With

                    OK = _frmMap.ShowDialog(Owner)

                    If _frmMap.IsApplyCoordinates Then
                        OK = DialogResult.OK

                        Fundpunkt = _frmMap.Fundpunkt

                        RasterItem = _frmMap.FundpunktRasterItem

                        If _ResultGermanyTK25Raster Then
                            RasterItem = _frmMap.FundpunktRasterItemGerman
                        Else
                            RasterItem = _frmMap.FundpunktRasterItem
                        End If
                    ElseIf _frmMap.IsApplyGeometries Then
                        _UserGeometries = _frmMap.UserGeometries
                    End If

                Case clsEnums.eMapTypes.WebTileServer
                    ' The tile cache is trimmed before the web map opens. Its result is ignored,
                    ' so a failed maintenance does not stop the display.
                    GMap_DataMaintenance()

                    _App.ErrorDebugInfo = "WebTileServer"

                    ' frmMapGMap is created once and then reused as it is, with no map type
                    ' comparison and no InitMapData call.
                    If _frmMapGMap Is Nothing Then _frmMapGMap = New frmMapGMap(_App, _MapControlModus)

                    With _frmMapGMap
                        .ZoomToRaster = _ZoomToRaster
                        .PlaceName = _GMap_PlaceName
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .AllowEdit = _AllowEdit
                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .MarkerType = _GMap_MarkerType
                    End With

                    OK = _frmMapGMap.ShowDialog(Owner)

                    If _frmMapGMap.IsApplyCoordinates Then
                        OK = DialogResult.OK

                        Fundpunkt = _frmMapGMap.Fundpunkt

                        RasterItem = _frmMapGMap.FundpunktRasterItem

                        If _ResultGermanyTK25Raster Then
                            RasterItem = _frmMapGMap.FundpunktRasterItemGerman
                        Else
                            RasterItem = _frmMapGMap.FundpunktRasterItem
                        End If
                    ElseIf _frmMapGMap.IsApplyGeometries Then
                        _UserGeometries = _frmMapGMap.UserGeometries
                    End If
            End Select

            ' Only DialogResult.OK, whether from the form or forced by IsApplyCoordinates, leads
            ' to True.
            Select Case OK
                Case DialogResult.OK
                    Select Case _MapControlModus
                        Case eMapControlModus.Fundpunktanzeige
                            _App.ErrorDebugInfo = "Result OK"

                            If Not Fundpunkt Is Nothing Then
                                If Fundpunkt.HasCoordinates Then
                                    ' WGS84
                                    Dim Coord As Coordinate = Fundpunkt.GetCoordinate(cResultProj4, Nothing)

                                    ' GetCoordinate converts the form's point to cResultProj4. If
                                    ' it returns Nothing, the point keeps the form's own
                                    ' projection, and Fundpunkt_PROJ4 then tells which system X
                                    ' and Y are in.
                                    If Not Coord Is Nothing Then
                                        _FundpunktPROJ4 = cResultProj4
                                        _X = Coord.X
                                        _Y = Coord.Y
                                    Else
                                        _FundpunktPROJ4 = Fundpunkt.PROJ4
                                        _X = Fundpunkt.X
                                        _Y = Fundpunkt.Y
                                    End If

                                    _App.ErrorDebugInfo = "Fundpunkt: " & _X.ToString & ", " & _Y.ToString & " (PROJ4: " & _FundpunktPROJ4 & ")"

                                    ' Raster values are computed from the stored result
                                    ' coordinates and projection. The call with length 1 gives the
                                    ' quadrant, and the call with Result_RasterValueLength
                                    ' (default 4) gives the raster value. Without a raster item,
                                    ' the previous raster fields stay.
                                    If Not RasterItem Is Nothing Then
                                        _Raster = RasterItem.Value
                                        _RasterValue_1 = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, 1, 1)
                                        _RasterValue_Num = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, _RasterValue_Numbers, 1)
                                        _Raster_GUID = RasterItem.RasterSystemGUID
                                    End If
                                End If
                            End If
                    End Select

                    ' True is also returned in Digitalisierung mode, where only UserGeometries may
                    ' have changed.
                    Return True

                Case Else
                    Return False

            End Select

        Catch ex As Exception
            ' The exception is logged with ErrorDebugInfo, which names the last step reached, such
            ' as the map type branch or Result OK.
            _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.MapControl", "clsMap", "ShowDialog", _App.ErrorNumber, _App.ErrorLine, _App.ErrorDebugInfo, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Modeless counterpart of ShowDialog. It prepares and shows the same forms, then returns True
    ''' as soon as the form is on screen. Results are not read here; the ApplyCoordinates and
    ''' ApplyGeometries handlers update the fields later and raise SetNewFundpunkt or
    ''' SetUserGeometries. Errors go to a message box instead of the error log.
    ''' </summary>
    Public Function Show() As Boolean

        Dim Access As New clsAccess
        Dim Fundpunkt As clsFundpunkt = Nothing
        Dim OK As DialogResult = DialogResult.Cancel
        Dim RasterItem As clsRasterItem = Nothing
        Dim Options As New NORNERIO.MultiBaseCS.BaseClasses.clsOptionen(Me._App)

        Try
            _UserGeometries.Clear()

            If (_X <> 0 Or _Y <> 0) And _FundpunktPROJ4 <> "" Then
                Fundpunkt = New clsFundpunkt

                Fundpunkt.SetNewFundpunkt(_X, _Y, _FundpunktPROJ4)
            End If

            ' Form selection works as in ShowDialog, except that a reused frmMap is not passed
            ' through InitMapData.
            Select Case Options.LocalizationSettings.MapType
                Case clsEnums.eMapTypes.ArcGIS

                    If _frmMap Is Nothing Then
                        _frmMap = New frmMap(Application, _MapControlModus)
                    ElseIf _frmMap.MapType <> clsEnums.eMapTypes.ArcGIS Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(Application, _MapControlModus)
                    End If

                    With _frmMap
                        .ZoomToRaster = _ZoomToRaster
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .MapType = clsEnums.eMapTypes.ArcGIS

                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .Maps_InterpolationMode = _Maps_InterpolationMode

                        .AllowEdit = _AllowEdit
                    End With

                    ' Show does not block, so control returns to the caller while the map stays
                    ' open. The form stays referenced in _frmMap for later calls and for Dispose.
                    _frmMap.Show()

                Case clsEnums.eMapTypes.MagicMaps
                    If _frmMap Is Nothing Then
                        _frmMap = New frmMap(Application, _MapControlModus)
                    ElseIf _frmMap.MapType <> clsEnums.eMapTypes.MagicMaps Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(Application, _MapControlModus)
                    End If

                    With _frmMap
                        If .HasMagicMaps = False Then
                            MessageBox.Show("Auf Ihrem System sind keine MagicMaps Karten installiert, oder Sie sind nicht verfügbar.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If

                        .ZoomToRaster = _ZoomToRaster
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .MapType = clsEnums.eMapTypes.MagicMaps

                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .AllowEdit = _AllowEdit
                    End With

                    _frmMap.Show()

                Case clsEnums.eMapTypes.PMF
                    If _frmMap Is Nothing Then
                        _frmMap = New frmMap(Application, _MapControlModus)
                    ElseIf _frmMap.MapType <> clsEnums.eMapTypes.PMF Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(Application, _MapControlModus)
                    End If

                    With _frmMap
                        If .IsPMFInit = False Then
                            MessageBox.Show("Die ArcReader-Kartenanzeige konnte nicht geöffnet werden. Möglicherweise ist der ArcReader nicht oder in der falschen Version installiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If

                        .ZoomToRaster = _ZoomToRaster
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .MapType = clsEnums.eMapTypes.PMF

                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .AllowEdit = _AllowEdit
                    End With

                    _frmMap.Show()

                Case clsEnums.eMapTypes.WMS
                    If _frmMap Is Nothing Then
                        _frmMap = New frmMap(Application, _MapControlModus)
                    ElseIf _frmMap.MapType <> clsEnums.eMapTypes.WMS Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(Application, _MapControlModus)
                    End If

                    With _frmMap
                        .ZoomToRaster = _ZoomToRaster
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .MapType = clsEnums.eMapTypes.WMS

                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .AllowEdit = _AllowEdit
                    End With

                    _frmMap.Show()

                Case clsEnums.eMapTypes.WebTileServer
                    ' As in ShowDialog, the cache is trimmed first and the result is ignored.
                    GMap_DataMaintenance()

                    If _frmMapGMap Is Nothing Then _frmMapGMap = New frmMapGMap(Application, _MapControlModus)

                    With _frmMapGMap
                        .ZoomToRaster = _ZoomToRaster
                        .PlaceName = _GMap_PlaceName
                        .ClearZoomExtent()
                        .Geom_Lines = _Geom_Lines
                        .Geom_Points = _Geom_Points
                        .Geom_Polygons = _Geom_Polygons

                        .Fundpunkt = Fundpunkt

                        .AllowEdit = _AllowEdit
                        .AllowUserDrawLines = _AllowUserDrawLines
                        .AllowUserDrawPoints = _AllowUserDrawPoints
                        .AllowUserDrawPolygons = _AllowUserDrawPolygons
                        .AllowUserDrawRects = _AllowUserDrawRects
                        .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne

                        .MarkerType = _GMap_MarkerType
                    End With

                    _frmMapGMap.Show()
            End Select

            ' Also reached for a map type that no branch handles, in which case no form is shown.
            Return True

        Catch ex As Exception
            MessageBox.Show("Es ist ein Fehler aufgetreten." & vbNewLine & vbNewLine & "Prozedur: clsMap.Show" & vbNewLine & "Error: " & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs when frmMapGMap reports applied coordinates. It repeats ShowDialog's result handling
    ''' without checking MapControlModus: the point is converted to WGS84 where possible, the raster
    ''' item is chosen by _ResultGermanyTK25Raster and its values are computed, and SetNewFundpunkt
    ''' is raised. A missing point, or one without coordinates, exits without changing fields or
    ''' raising the event.
    ''' </summary>
    Private Sub _frmMapGMap_ApplyCoordinates() Handles _frmMapGMap.ApplyCoordinates
        Dim FP As clsFundpunkt = Nothing
        Dim Coord As Coordinate
        Dim RasterItem As clsRasterItem = Nothing

        Dim DialogResult As DialogResult = _frmMapGMap.DialogResult

        FP = _frmMapGMap.Fundpunkt

        If FP Is Nothing Then Exit Sub
        If FP.HasCoordinates = False Then Exit Sub

        ' WGS84
        Coord = FP.GetCoordinate(cResultProj4, Nothing)

        ' If the conversion to cResultProj4 yields Nothing, the form's own projection and
        ' coordinates are kept.
        If Not Coord Is Nothing Then
            _FundpunktPROJ4 = cResultProj4
            _X = Coord.X
            _Y = Coord.Y
        Else
            _FundpunktPROJ4 = FP.PROJ4
            _X = FP.X
            _Y = FP.Y
        End If

        If _ResultGermanyTK25Raster Then
            RasterItem = _frmMapGMap.FundpunktRasterItemGerman
        Else
            RasterItem = _frmMapGMap.FundpunktRasterItem
        End If

        ' Without a raster item, the raster fields keep their earlier values and are still sent in
        ' the event.
        If Not RasterItem Is Nothing Then
            _Raster = RasterItem.Value
            _RasterValue_1 = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, 1, 1)
            _RasterValue_Num = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, _RasterValue_Numbers, 1)
            _Raster_GUID = RasterItem.RasterSystemGUID
        End If

        ' Raised after every field is updated, so handlers can also read the Fundpunkt_
        ' properties.
        RaiseEvent SetNewFundpunkt(_X, _Y, _FundpunktPROJ4, _Raster, _RasterValue_1, _RasterValue_Num, _Raster_GUID)
    End Sub

    ''' <summary>
    ''' Same handling as the frmMapGMap handler, but the point and raster items are read from
    ''' frmMap.
    ''' </summary>
    Private Sub _frmMap_ApplyCoordinates() Handles _frmMap.ApplyCoordinates
        Dim FP As clsFundpunkt = Nothing
        Dim Coord As Coordinate
        Dim RasterItem As clsRasterItem = Nothing

        Dim DialogResult As DialogResult = _frmMap.DialogResult

        FP = _frmMap.Fundpunkt

        If FP Is Nothing Then Exit Sub
        If FP.HasCoordinates = False Then Exit Sub

        ' WGS84
        Coord = FP.GetCoordinate(cResultProj4, Nothing)

        If Not Coord Is Nothing Then
            _FundpunktPROJ4 = cResultProj4
            _X = Coord.X
            _Y = Coord.Y
        Else
            _FundpunktPROJ4 = FP.PROJ4
            _X = FP.X
            _Y = FP.Y
        End If

        If _ResultGermanyTK25Raster Then
            RasterItem = _frmMap.FundpunktRasterItemGerman
        Else
            RasterItem = _frmMap.FundpunktRasterItem
        End If

        If Not RasterItem Is Nothing Then
            _Raster = RasterItem.Value
            _RasterValue_1 = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, 1, 1)
            _RasterValue_Num = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, _RasterValue_Numbers, 1)
            _Raster_GUID = RasterItem.RasterSystemGUID
        End If

        RaiseEvent SetNewFundpunkt(_X, _Y, _FundpunktPROJ4, _Raster, _RasterValue_1, _RasterValue_Num, _Raster_GUID)
    End Sub

    ''' <summary>
    ''' Disposes both cached forms and drops the references, so the next ShowDialog or Show builds
    ''' new ones. GC.Collect then forces an immediate garbage collection.
    ''' </summary>
    Public Sub Dispose()
        If Not _frmMap Is Nothing Then
            _frmMap.Dispose()
        End If

        If Not _frmMapGMap Is Nothing Then
            _frmMapGMap.Dispose()
        End If

        _frmMap = Nothing
        _frmMapGMap = Nothing

        GC.Collect()
    End Sub

    ''' <summary>
    ''' Replaces the field with the form's list, so UserGeometries afterwards returns that list, and
    ''' passes it on to subscribers.
    ''' </summary>
    Private Sub _frmMapGMap_ApplyGeometries() Handles _frmMapGMap.ApplyGeometries
        _UserGeometries = _frmMapGMap.UserGeometries

        RaiseEvent SetUserGeometries(_UserGeometries)
    End Sub

    ''' <summary>
    ''' Same as the handler above, for frmMap.
    ''' </summary>
    Private Sub _frmMap_ApplyGeometries() Handles _frmMap.ApplyGeometries
        _UserGeometries = _frmMap.UserGeometries

        RaiseEvent SetUserGeometries(_UserGeometries)
    End Sub

    ''' <summary>
    ''' Runs when frmMapGMap reports its first loaded map. It grows the form by one pixel each way
    ''' and then restores the size, refreshing and processing pending window messages after each
    ''' step, so the form goes through a resize and a redraw. Any exception here is ignored.
    ''' </summary>
    Private Sub _frmMapGMap_LoadedFirstMap() Handles _frmMapGMap.LoadedFirstMap
        Dim MapWidth As Integer
        Dim MapHeight As Integer

        Try

            MapWidth = _frmMapGMap.Width
            MapHeight = _frmMapGMap.Height

            ' Example: an 800 x 600 form becomes 801 x 601, is refreshed, and then returns to 800
            ' x 600.
            _frmMapGMap.Size = New Size(MapWidth + 1, MapHeight + 1)

            _frmMapGMap.Refresh()
            ' DoEvents processes the pending resize and paint messages before the size is changed
            ' back.
            System.Windows.Forms.Application.DoEvents()

            _frmMapGMap.Size = New Size(MapWidth, MapHeight)

            _frmMapGMap.Refresh()
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Trims the web tile cache by age and by count. It uses a server database through OLE DB when
    ''' that connection string is set and the runtime is not Mono; otherwise it uses the local
    ''' SQLite file Data.gmdb. Deletions run only when the registry timestamp is at least a whole
    ''' day old, and each deletion also needs GMap_UseDataMaintenance. Returns True after a run or
    ''' when skipped as too recent, and False when nothing is configured, the cache is missing or an
    ''' error occurs.
    ''' </summary>
    Public Function GMap_DataMaintenance() As Boolean
        Dim sqLiteConn As SQLite.SQLiteConnection = Nothing
        Dim oleConn As OleDb.OleDbConnection = Nothing
        Dim Lastrun As String
        Dim strSqL As String = ""

        Dim Options As New NORNERIO.MultiBaseCS.BaseClasses.clsOptionen(Me._App)

        Try
            ' With neither a server connection string nor a local cache folder, there is no cache
            ' to maintain.
            If Me.Application.Parameter.ConnectionStringWebTileServer.Value.Trim = "" And Me.Application.Parameter.WebTileFileCache.Value.Trim = "" Then Return False

            ' Mono has no OLE DB: its OleDbConnection constructor throws, and the finaliser of that
            ' half-made object throws again and ends the program. Under Mono the server cache is left
            ' out, so oleConn stays Nothing and the local cache branch below runs.
            If Me.Application.Parameter.ConnectionStringWebTileServer.Value.Trim <> "" AndAlso Type.GetType("Mono.Runtime") Is Nothing Then
                oleConn = New OleDb.OleDbConnection
                ' The SQLOLEDB provider prefix is added to the configured string. Integrated
                ' Security=True is rewritten to SSPI, the value this provider accepts for Windows
                ' authentication.
                oleConn.ConnectionString = "Provider=SQLOLEDB.1;" & _
                                           "Persist Security Info=False;" & _
                                           Me.Application.Parameter.ConnectionStringWebTileServer.Value.Replace("Integrated Security=True", "Integrated Security=SSPI")

                ' A failure to open throws and is logged by the Catch below.
                oleConn.Open()
            End If

            ' Schema preparation runs on every call, before the daily check. The InsertDate
            ' column, with a default of getdate(), and its index are added when missing.
            If Not oleConn Is Nothing Then
                If Me._App.NetObjects.Access.ExistField(oleConn, "GMapNETcache", "InsertDate", Nothing) = False Then
                    strSqL = "ALTER TABLE GMapNETcache " & _
                             "ADD InsertDate datetime DEFAULT getdate()"

                    Me._App.ErrorDebugInfo = strSqL
                    Me._App.NetObjects.Access.Execute(oleConn, strSqL, 0, Nothing)
                End If

                ' An empty string from ExistIndex is taken to mean there is no index on
                ' InsertDate.
                If Me._App.NetObjects.Access.ExistIndex(oleConn, "GMapNETcache", "InsertDate", 0, Nothing) = "" Then
                    strSqL = "CREATE INDEX" & _
                             " IDX_InsertDate" & _
                             " ON GMapNETcache" & _
                             " (InsertDate)"

                    Me._App.ErrorDebugInfo = strSqL
                    Me._App.NetObjects.Access.Execute(oleConn, strSqL, 0, Nothing)
                End If

                ' The column is checked again after the ALTER TABLE. If it is still missing, the
                ' connection is closed and False is returned, because both deletions depend on it.
                If Me._App.NetObjects.Access.ExistField(oleConn, "GMapNETcache", "InsertDate", Nothing) = False Then
                    oleConn.Close()
                    Return False
                End If
            End If

            ' The last run is stored as DateTime ticks in text form. The default "0" makes the
            ' difference span centuries, so the first run goes ahead.
            Lastrun = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "LastGMapDataMaintenance", "0")
            If IsNumeric(Lastrun) Then
                Dim diff As Long = Now.Ticks - CLng(Lastrun)
                Dim timeDiff As New TimeSpan(diff)
                ' TimeSpan.Days counts whole days, so a run less than 24 hours ago skips
                ' maintenance and returns True. Example: a last run 10 hours ago gives Days 0 and
                ' is skipped; 30 hours ago gives Days 1 and runs. A non-numeric stored value
                ' bypasses this check.
                If timeDiff.Days = 0 Then
                    If Not oleConn Is Nothing Then oleConn.Close()
                    Return True
                End If
            End If

            If Not oleConn Is Nothing Then
                ' On the server with neither an age limit nor a count limit, nothing is deleted.
                ' False is returned and no timestamp is saved, so the next call checks again.
                If Options.LocalizationSettings.GMap_MaxKachelAge = 0 And Options.LocalizationSettings.GMap_MaxKachelCount = 0 Then
                    oleConn.Close()
                    Return False
                End If

                Me._App.ClearErrorInfos()

                ' Rows without an InsertDate get the current time, so from this run on they take
                ' part in the age and count trims as new tiles.
                strSqL = "UPDATE GMapNETcache SET InsertDate=getdate() WHERE InsertDate IS NULL"
                Me._App.ErrorDebugInfo = strSqL
                Me._App.NetObjects.Access.Execute(oleConn, strSqL, 0, Nothing)

                If Options.LocalizationSettings.GMap_MaxKachelAge > 0 And Me.Application.Map.GMap_UseDataMaintenance Then
                    ' Age limit in days. The subquery picks the 2500 oldest InsertDate values
                    ' older than GMap_MaxKachelAge, and every row carrying one of those timestamps
                    ' is deleted, so a large backlog is removed over several daily runs. Example:
                    ' with a limit of 30, a tile inserted 31 days ago qualifies and one inserted
                    ' 30 days ago does not.
                    strSqL = "DELETE FROM GMapNETcache" & _
                         " WHERE INSERTDate" & _
                         " IN (SELECT TOP 2500 (INSERTDate)" & _
                         " FROM GMapNETcache" & _
                         " WHERE DATEDIFF(day, InsertDate, getdate()) > " & Options.LocalizationSettings.GMap_MaxKachelAge & _
                         " ORDER BY INSERTDate" & _
                         ")"

                    Me._App.ErrorDebugInfo = strSqL
                    Me._App.NetObjects.Access.Execute(oleConn, strSqL, 0, Nothing)
                End If

                If Options.LocalizationSettings.GMap_MaxKachelCount > 0 And Me.Application.Map.GMap_UseDataMaintenance Then
                    ' Count limit. Tiles are keyed by Type, Zoom, X and Y joined with underscores,
                    ' and every key outside the GMap_MaxKachelCount newest by InsertDate is
                    ' deleted. Example: with a limit of 100000, only the 100000 most recently
                    ' inserted keys remain.
                    strSqL = "DELETE FROM GMapNETcache" & _
                             " WHERE CAST(Type AS VARCHAR)+'_'+CAST(Zoom AS VARCHAR)+'_'+CAST(X AS VARCHAR)+'_'+CAST(Y AS VARCHAR)" & _
                             " NOT IN (SELECT TOP(" & Options.LocalizationSettings.GMap_MaxKachelCount & ")" & _
                             " CAST(Type AS VARCHAR)+'_'+CAST(Zoom AS VARCHAR)+'_'+CAST(X AS VARCHAR)+'_'+CAST(Y AS VARCHAR)" & _
                             " FROM GMapNETcache" & _
                             " ORDER BY InsertDate DESC)"

                    Me._App.ErrorDebugInfo = strSqL
                    Me._App.NetObjects.Access.Execute(oleConn, strSqL, 0, Nothing)
                End If

                oleConn.Close()
                ' The timestamp is saved only after the deletions, so an exception during them
                ' keeps the old value and the next call tries again.
                Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "LastGMapDataMaintenance", Now.Ticks.ToString)

                Return True
            Else
                ' The configured folder and TileDBv5\en\Data.gmdb are joined as they are, with no
                ' separator added. A missing file returns False.
                If System.IO.File.Exists(Me.Application.Parameter.WebTileFileCache.Value & "TileDBv5\en\Data.gmdb") = False Then Return False

                ' ConnectDatabase supplies the SQLite connection, which is opened here and closed
                ' at the end or in the Catch.
                sqLiteConn = Me._App.NetObjects.Access.ConnectDatabase(Me.Application.Parameter.WebTileFileCache.Value & "TileDBv5\en\Data.gmdb", "", True, False)

                sqLiteConn.Open()

                If Options.LocalizationSettings.GMap_MaxKachelAge > 0 And Me.Application.Map.GMap_UseDataMaintenance Then
                    ' Age limit in seconds: days times 24 * 60 * 60, so 30 days gives 2592000.
                    ' STRFTIME('%s') turns both now and cachetime into Unix seconds. As on the
                    ' server, up to 2500 of the oldest qualifying cachetime values are selected,
                    ' and every row with one of them is deleted.
                    strSqL = "DELETE FROM Tiles" & _
                             " WHERE cachetime" & _
                             " IN (SELECT cachetime" & _
                             " FROM Tiles" & _
                             " WHERE STRFTIME('%s','now') - STRFTIME('%s',cachetime) > " & Options.LocalizationSettings.GMap_MaxKachelAge * 24 * 60 * 60 & _
                             " ORDER BY cachetime" & _
                             " LIMIT 2500" & _
                             ")"

                    Me._App.ErrorDebugInfo = strSqL
                    Me._App.NetObjects.Access.Execute(sqLiteConn, strSqL, 0, Nothing)
                End If

                If Options.LocalizationSettings.GMap_MaxKachelCount > 0 And Me.Application.Map.GMap_UseDataMaintenance Then
                    ' Count limit: keeps the GMap_MaxKachelCount rows with the newest cachetime
                    ' and deletes every other Tiles row by ID.
                    strSqL = "DELETE FROM Tiles WHERE ID NOT IN (SELECT ID" & _
                                                               " FROM Tiles" & _
                                                               " ORDER BY cachetime DESC" & _
                                                               " LIMIT " & Options.LocalizationSettings.GMap_MaxKachelCount & _
                                                              ")"

                    Me._App.ErrorDebugInfo = strSqL
                    Me._App.NetObjects.Access.Execute(sqLiteConn, strSqL, 0, Nothing)
                End If

                ' TilesData rows whose ID no longer appears in Tiles are removed, which clears
                ' data left behind by either trim above.
                If Me.Application.Map.GMap_UseDataMaintenance And (Options.LocalizationSettings.GMap_MaxKachelAge > 0 Or Options.LocalizationSettings.GMap_MaxKachelCount > 0) Then
                    strSqL = "DELETE FROM TilesData WHERE ID NOT IN (SELECT ID FROM Tiles)"

                    Me._App.ErrorDebugInfo = strSqL
                    Me._App.NetObjects.Access.Execute(sqLiteConn, strSqL, 0, Nothing)
                End If

                sqLiteConn.Close()
                ' Unlike the server branch, this branch saves the timestamp and returns True even
                ' when no limit is set.
                Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "LastGMapDataMaintenance", Now.Ticks.ToString)

                Return True
            End If
        Catch ex As Exception
            ' The failure is logged with the last SQL text held in ErrorDebugInfo, and whichever
            ' connection was created is closed.
            Me._App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.MapControl", "clsMap", "GMap_DataMaintenance", Me._App.ErrorNumber, Me._App.ErrorLine, Me._App.ErrorDebugInfo, True)
            If Not oleConn Is Nothing Then oleConn.Close()
            If Not sqLiteConn Is Nothing Then sqLiteConn.Close()
            Return False
        End Try
    End Function
End Class

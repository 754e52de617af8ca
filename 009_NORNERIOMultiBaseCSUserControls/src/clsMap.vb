' Gathers geometries, a find point and drawing permissions from callers, shows them on one of two
' map forms, and reads back a picked point or user-drawn geometries. Callers fill the polygon,
' line and point lists through the AddGeometrie overloads, and set the find point with
' SetFundpunkt. ShowDialog or Show then picks frmMap (Images or WMS) or frmMapGMap (WebTileServer)
' from the configured map type, builds or reuses that form and pushes all stored state into it.
' After the modal dialog closes, the picked point is converted to WGS84 longitude/latitude and
' raster values are read for it. While a non-modal Show form is open, its ApplyCoordinates and
' ApplyGeometries events update the same fields and raise SetNewFundpunkt or SetUserGeometries.
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsMap

#Region "Strukturen"

    ''' <summary>
    ''' One vertex being edited, with its screen point and map coordinate. The previous and next
    ''' screen points are Nullable, so a neighbour can be absent; the three indexes and the feature
    ''' type locate the vertex within its feature.
    ''' </summary>
    Public Structure udtEditPoint
        Public Point As System.Drawing.Point
        Public Coordinate As Coordinate
        Public Point_Prev As System.Drawing.Point?
        Public Point_Next As System.Drawing.Point?
        Public Point_Index As Integer
        Public Hole_Index As Integer
        Public Feature_Index As Integer
        Public Feature_Type As DotSpatial.Data.FeatureType
    End Structure

#End Region

#Region "ENUmerationen"

    Public Enum eGMapMarkerTypes
        GoogleGreen = 1
        GoogleRed = 2
        Cross = 3
    End Enum

    ''' <summary>
    ''' Fundpunktanzeige is the only mode in which ShowDialog reads the picked point back after an
    ''' OK result.
    ''' </summary>
    Public Enum eMapControlModus
        Fundpunktanzeige = 1
        Digitalisierung = 2
    End Enum

    Public Enum eMapFunction
        SetPoint = 1
        Pan = 2
        ZoomOut = 3
        ZoomIn = 4
        DrawPoint = 5
        DrawRect = 6
        DrawLine = 7
        DrawPolygon = 8
        EditFeatures = 9
    End Enum

    Public Enum eMapModus
        Map = 1
        OverviewMap = 2
    End Enum

    ''' <summary>
    ''' No member has the value 0, so ClearGeometries treats its default argument Nothing (0) as
    ''' "clear everything".
    ''' </summary>
    Public Enum eGeometrieTypes
        Points = 1
        Lines = 2
        Polygons = 3
        Fundpunkt = 4
        UserGeometries = 5
    End Enum

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' Raised from the ApplyCoordinates handlers. Quadrant receives the raster value read with
    ''' length 1, and RasterValue receives the one read with Result_RasterValueLength.
    ''' </summary>
    Public Event SetNewFundpunkt(ByVal X As Double, ByVal Y As Double, ByVal PROJ4 As String, ByVal Raster As Integer, ByVal Quadrant As Integer, ByVal RasterValue As Integer, ByVal RasterSystemGUID As String)
    Public Event SetUserGeometries(ByVal Geometries As List(Of Geometry))

#End Region

#Region "Properties - Public"
    ''' <summary>
    ''' Every picked point is converted into this WGS84 longitude/latitude PROJ4 definition when
    ''' that conversion succeeds.
    ''' </summary>
    Private Const cResultProj4 As String = "proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "

    Public Property Application() As clsApplication
    ''' <summary>
    ''' Length passed to GetRasterValue for Fundpunkt_Raster_Value. The constructor sets it to 4;
    ''' the quadrant value always uses length 1.
    ''' </summary>
    Public Property Result_RasterValueLength() As Integer

    ''' <summary>
    ''' Shared by every AddGeometrie call, so its PROJ4String always reflects the most recent EPSG
    ''' passed in.
    ''' </summary>
    Private _Coords As New clsCoordinateSystem
    Private _X As Double = 0
    Private _Y As Double = 0
    ''' <summary>
    ''' An empty string means no find point is set. Show and ShowDialog then pass Nothing as the
    ''' form's Fundpunkt.
    ''' </summary>
    Private _FundpunktPROJ4 As String = ""
    Private _Raster As Integer = 0
    Private _Raster_GUID As String = ""
    Private _RasterValue_1 As Integer = 0
    Private _RasterValue_Num As Integer = 0

    Private _MapControlModus As eMapControlModus = eMapControlModus.Fundpunktanzeige
    Private _AllowEdit As Boolean = True

    Private _AllowUserDrawPoints As Boolean = False
    Private _AllowUserDrawRects As Boolean = False
    Private _AllowUserDrawLines As Boolean = False
    Private _AllowUserDrawPolygons As Boolean = False
    Private _AllowUserDrawOnlyOne As Boolean = True
    ''' <summary>
    ''' Replaced wholesale whenever a form applies geometries or AddUserGeometries is called, so any
    ''' reference a caller kept earlier may no longer be the current list.
    ''' </summary>
    Private _UserGeometries As New List(Of Geometry)
    Private _ZoomToRaster As Integer = 0
    Private _Geom_Polygons As New List(Of clsMapGeometry)
    Private _Geom_Points As New List(Of clsMapGeometry)
    Private _Geom_Lines As New List(Of clsMapGeometry)
    ''' <summary>
    ''' Handed only to frmMap, and only when the map type is Images.
    ''' </summary>
    Private _Maps_InterpolationMode As Drawing2D.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear

    Public ReadOnly Property UserGeometries() As List(Of Geometry)
        Get
            Return _UserGeometries
        End Get
    End Property

    ''' <summary>
    ''' Like the other writable properties below, the setter stores the value and forwards it to
    ''' whichever map form already exists, so an open form follows the change at once. Any form
    ''' created later receives it from Show or ShowDialog.
    ''' </summary>
    Public Property MapControlModus() As eMapControlModus
        Get
            Return _MapControlModus
        End Get
        Set(ByVal value As eMapControlModus)
            _MapControlModus = value
            If _frmMap IsNot Nothing Then _frmMap.MapControlModus = _MapControlModus
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.MapControlModus = _MapControlModus
        End Set
    End Property

    Public Property GMap_MarkerType() As eGMapMarkerTypes
        Get
            Return _GMap_MarkerType
        End Get
        Set(ByVal value As eGMapMarkerTypes)
            _GMap_MarkerType = value
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.MarkerType = _GMap_MarkerType
        End Set
    End Property

    Public Property ZoomToRaster() As Integer
        Get
            Return _ZoomToRaster
        End Get
        Set(ByVal value As Integer)
            _ZoomToRaster = value
            If _frmMap IsNot Nothing Then _frmMap.ZoomToRaster = _ZoomToRaster
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.ZoomToRaster = _ZoomToRaster
        End Set
    End Property

    Public Property AllowUserDrawOnlyOne() As Boolean
        Get
            Return _AllowUserDrawOnlyOne
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawOnlyOne = value
            If _frmMap IsNot Nothing Then _frmMap.AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne
        End Set
    End Property

    Public Property AllowUserDrawRects() As Boolean
        Get
            Return _AllowUserDrawRects
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawRects = value
            If _frmMap IsNot Nothing Then _frmMap.AllowUserDrawRects = _AllowUserDrawRects
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.AllowUserDrawRects = _AllowUserDrawRects
        End Set
    End Property

    Public Property AllowUserDrawPolygons() As Boolean
        Get
            Return _AllowUserDrawPolygons
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawPolygons = value
            If _frmMap IsNot Nothing Then _frmMap.AllowUserDrawPolygons = _AllowUserDrawPolygons
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.AllowUserDrawPolygons = _AllowUserDrawPolygons
        End Set
    End Property

    Public Property AllowUserDrawPoints() As Boolean
        Get
            Return _AllowUserDrawPoints
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawPoints = value
            If _frmMap IsNot Nothing Then _frmMap.AllowUserDrawPoints = _AllowUserDrawPoints
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.AllowUserDrawPoints = _AllowUserDrawPoints
        End Set
    End Property

    Public Property AllowUserDrawLines() As Boolean
        Get
            Return _AllowUserDrawLines
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawLines = value
            If _frmMap IsNot Nothing Then _frmMap.AllowUserDrawLines = _AllowUserDrawLines
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.AllowUserDrawLines = _AllowUserDrawLines
        End Set
    End Property

    Public Property AllowEdit() As Boolean
        Get
            Return _AllowEdit
        End Get
        Set(ByVal value As Boolean)
            _AllowEdit = value
            If _frmMap IsNot Nothing Then _frmMap.AllowEdit = _AllowEdit
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.AllowEdit = _AllowEdit
        End Set
    End Property

    ''' <summary>
    ''' The value must not be Nothing, because Trim is called on it. Leading and trailing blanks are
    ''' removed before the name is stored and forwarded.
    ''' </summary>
    Public Property GMap_PlaceName() As String
        Get
            Return _GMap_PlaceName
        End Get
        Set(ByVal value As String)
            _GMap_PlaceName = value.Trim
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.PlaceName = _GMap_PlaceName
        End Set
    End Property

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
    ''' Builds a new coordinate system from the stored PROJ4 string on every read. After
    ''' ClearGeometries or a failed SetFundpunkt, that string is empty.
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

    ''' <summary>
    ''' Raster value read with length 1 at the picked point. It keeps its previous value when no
    ''' raster item was returned.
    ''' </summary>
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

#End Region

#Region "Properties - Private"

    Private WithEvents _frmMapGMap As frmMapGMap
    Private WithEvents _frmMap As frmMap

    Private _GMap_PlaceName As String = "Fundpunkt"
    Private _GMap_MarkerType As eGMapMarkerTypes = eGMapMarkerTypes.GoogleGreen

#End Region

#Region "Methoden - Public"

    ''' <summary>
    ''' Each instance creates its own clsApplication, which the overloads and forms use for
    ''' settings, point creation and place loading.
    ''' </summary>
    Public Sub New()
        Application = New clsApplication
        Result_RasterValueLength = 4
    End Sub

    ''' <summary>
    ''' An EPSG of 0 resets X, Y and PROJ4 and returns False. Any other code is converted to its
    ''' PROJ4 string and stored with X and Y unchanged. The coordinates are not checked against that
    ''' system.
    ''' </summary>
    Public Function SetFundpunkt(ByVal X As Double, ByVal Y As Double, ByVal EPSG As Integer) As Boolean
        If EPSG = 0 Then
            _X = 0
            _Y = 0
            _FundpunktPROJ4 = ""
            Return False
        Else
            Dim Coords As New clsCoordinateSystem(EPSG)
            _X = X
            _Y = Y
            _FundpunktPROJ4 = Coords.PROJ4String
            Return True
        End If
    End Function

    Public Sub AddUserGeometrie(ByVal Geometry As Geometry)
        _UserGeometries.Add(Geometry)
    End Sub

    ''' <summary>
    ''' Stores the passed list itself rather than a copy, so later AddUserGeometrie calls add to the
    ''' caller's list.
    ''' </summary>
    Public Sub AddUserGeometries(ByVal Geometries As List(Of Geometry))
        _UserGeometries = Geometries
    End Sub

    ''' <summary>
    ''' Because VB's Or evaluates both sides and Nothing equals 0, calling with no argument clears
    ''' all five kinds. For example, Type = Points satisfies only the second test and clears only
    ''' _Geom_Points.
    ''' </summary>
    Public Sub ClearGeometries(Optional ByVal Type As eGeometrieTypes = Nothing)
        If Type = Nothing Or Type = eGeometrieTypes.Lines Then
            _Geom_Lines.Clear()
        End If

        If Type = Nothing Or Type = eGeometrieTypes.Points Then
            _Geom_Points.Clear()
        End If

        If Type = Nothing Or Type = eGeometrieTypes.Polygons Then
            _Geom_Polygons.Clear()
        End If

        ' Clears the point through SetFundpunkt's EPSG = 0 branch. The raster fields keep their
        ' last values.
        If Type = Nothing Or Type = eGeometrieTypes.Fundpunkt Then
            SetFundpunkt(0, 0, 0)
        End If

        If Type = Nothing Or Type = eGeometrieTypes.UserGeometries Then
            _UserGeometries.Clear()
            ' Clearing user geometries also switches any existing form back to the ZoomIn tool.
            If Me._frmMapGMap IsNot Nothing Then Me._frmMapGMap.SetNewMapFunction(eMapFunction.ZoomIn)
            If Me._frmMap IsNot Nothing Then Me._frmMap.SetNewMapFunction(eMapFunction.ZoomIn)
        End If

    End Sub

    ''' <summary>
    ''' Chooses default styling by geometry kind and assumes EPSG 4326 input. Background lines and
    ''' polygons get lighter line colours (0,200,255 and 255,155,155) than normal ones. Points get
    ''' red with width 15. Any other OGC type, such as a GeometryCollection, returns False.
    ''' </summary>
    Public Function AddGeometrie(ByVal Geometry As Geometry, Optional ByVal PercentTransparent As Integer = 30, Optional ByVal IsZoomTo As Boolean = True, Optional IsBackgroundGeometry As Boolean = False) As Boolean
        If Geometry Is Nothing Then Return False

        Select Case Geometry.OgcGeometryType
            Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                If IsBackgroundGeometry = True Then
                    Return AddGeometrie(Geometry, 4326, Color.FromArgb(0, 0, 0), Color.FromArgb(0, 200, 255), 1, PercentTransparent, IsZoomTo)
                Else
                    Return AddGeometrie(Geometry, 4326, Color.FromArgb(0, 0, 0), Color.FromArgb(0, 0, 255), 1, PercentTransparent, IsZoomTo)
                End If
            Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                If IsBackgroundGeometry = True Then
                    Return AddGeometrie(Geometry, 4326, Color.FromArgb(255, 255, 255), Color.FromArgb(255, 155, 155), 3, PercentTransparent, IsZoomTo)
                Else
                    Return AddGeometrie(Geometry, 4326, Color.FromArgb(255, 255, 255), Color.FromArgb(255, 0, 0), 3, PercentTransparent, IsZoomTo)
                End If
            Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
                Return AddGeometrie(Geometry, 4326, Color.FromArgb(255, 0, 0), Color.FromArgb(255, 0, 0), 15, PercentTransparent, IsZoomTo)
        End Select

        Return False

    End Function

    ''' <summary>
    ''' Converts the EPSG to PROJ4 first; an unknown code (empty PROJ4) rejects the geometry before
    ''' it is inspected. Each accepted geometry is wrapped in clsMapGeometry and appended to the
    ''' list for its kind, to be handed to a form on the next Show or ShowDialog.
    ''' </summary>
    Public Function AddGeometrie(ByVal Geometry As Geometry, ByVal EPSG As Integer, ByVal FillColor As Color, ByVal LineColor As Color, ByVal LineWidth As Integer, ByVal PercentTransparent As Integer, ByVal IsZoomTo As Boolean) As Boolean
        _Coords.FromEPSG(EPSG)
        If _Coords.PROJ4String = "" Then Return False
        If Geometry Is Nothing Then Return False

        If TypeOf Geometry Is Polygon Or TypeOf Geometry Is MultiPolygon Then
            Dim Geom As New clsMapGeometry(Geometry, _Coords.PROJ4String, IsZoomTo)

            With Geom
                .FillColor = FillColor
                .LineColor = LineColor
                .LineWidth = LineWidth

                ' Cases are tested in order and the first match wins. For example, 30 gives
                ' Percent30, 35 gives Percent40 and 0 gives Horizontal. A negative value falls
                ' into Percent05. Anything of 91 or more gives Horizontal with a transparent fill.
                Select Case PercentTransparent
                    Case Is = 0
                        .FillPercent = Drawing2D.HatchStyle.Horizontal
                    Case Is < 6
                        .FillPercent = Drawing2D.HatchStyle.Percent05
                    Case Is < 11
                        .FillPercent = Drawing2D.HatchStyle.Percent10
                    Case Is < 21
                        .FillPercent = Drawing2D.HatchStyle.Percent20
                    Case Is < 26
                        .FillPercent = Drawing2D.HatchStyle.Percent25
                    Case Is < 31
                        .FillPercent = Drawing2D.HatchStyle.Percent30
                    Case Is < 41
                        .FillPercent = Drawing2D.HatchStyle.Percent40
                    Case Is < 51
                        .FillPercent = Drawing2D.HatchStyle.Percent50
                    Case Is < 61
                        .FillPercent = Drawing2D.HatchStyle.Percent60
                    Case Is < 71
                        .FillPercent = Drawing2D.HatchStyle.Percent70
                    Case Is < 76
                        .FillPercent = Drawing2D.HatchStyle.Percent75
                    Case Is < 81
                        .FillPercent = Drawing2D.HatchStyle.Percent80
                    Case Is < 91
                        .FillPercent = Drawing2D.HatchStyle.Percent90
                    Case Else
                        .FillPercent = Drawing2D.HatchStyle.Horizontal
                        .FillColor = Color.Transparent
                End Select

            End With

            _Geom_Polygons.Add(Geom)

            Return True

        ElseIf TypeOf Geometry Is LineString Or TypeOf Geometry Is MultiLineString Then
            Dim Geom As New clsMapGeometry(Geometry, _Coords.PROJ4String, IsZoomTo)

            With Geom
                .LineColor = LineColor
                .LineWidth = LineWidth
            End With

            _Geom_Lines.Add(Geom)
            Return True

        ElseIf TypeOf Geometry Is Point Or TypeOf Geometry Is MultiPoint Then
            Dim Geom As New clsMapGeometry(Geometry, _Coords.PROJ4String, IsZoomTo)

            With Geom
                .FillColor = FillColor
                .LineWidth = LineWidth
            End With

            _Geom_Points.Add(Geom)
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Rejects an unknown EPSG and the exact origin (both X and Y zero). It builds a point and
    ''' passes the same EPSG on, which the geometry overload resolves a second time.
    ''' </summary>
    Public Function AddGeometrie(ByVal X As Double, ByVal Y As Double, ByVal EPSG As Integer, ByVal FillColor As Color, ByVal LineColor As Color, ByVal LineWidth As Integer, ByVal PercentTransparent As Integer, ByVal IsZoomTo As Boolean) As Boolean
        _Coords.FromEPSG(EPSG)

        If _Coords.PROJ4String = "" Then Return False
        If X = 0 And Y = 0 Then Return False

        Dim Geometry As Geometry = Me.Application.NetObjects.CreatePoint(X, Y)

        Return AddGeometrie(Geometry, EPSG, FillColor, LineColor, LineWidth, PercentTransparent, IsZoomTo)

    End Function

    ''' <summary>
    ''' A blank GUID, or a place without geometry, returns False. The place's geometry is always
    ''' treated as EPSG 4326.
    ''' </summary>
    Public Function AddGeometrie(ByVal GUID_Ort As String, ByVal FillColor As Color, ByVal LineColor As Color, ByVal LineWidth As Integer, ByVal PercentTransparent As Integer, ByVal IsZoomTo As Boolean) As Boolean

        If GUID_Ort.Trim = "" Then Return False

        Dim Ort As New clsOrt(Me.Application, GUID_Ort, False)

        If Ort.Geometry Is Nothing Then Return False

        Return AddGeometrie(Ort.Geometry, 4326, FillColor, LineColor, LineWidth, PercentTransparent, IsZoomTo)

    End Function

    ''' <summary>
    ''' Returns True only when the dialog ends with OK or a point is applied on frmMap. An
    ''' unrecognised map type leaves Result at Cancel and returns False. Owner is used when given;
    ''' otherwise the application's main window owns the dialog.
    ''' </summary>
    Public Function ShowDialog(Optional ByRef Owner As Form = Nothing) As Boolean
        Dim Fundpunkt As clsFundpunkt = Nothing
        Dim Result As DialogResult = DialogResult.Cancel
        Dim RasterItem As clsRasterItem = Nothing
        Dim Access As New clsAccess

        ' The ErrorDebugInfo strings set along the way record how far the method got, so error
        ' reports show the last stage reached.
        Application.ClearErrorInfos()
        Application.ErrorDebugInfo = "SetNewFundpunkt: " & _X.ToString & ", " & _Y.ToString & " (PROJ4: " & _FundpunktPROJ4 & ")"

        ' A find point is shown only when a PROJ4 string exists and at least one coordinate is
        ' non-zero.
        If (_X <> 0 Or _Y <> 0) And _FundpunktPROJ4 <> "" Then
            Fundpunkt = New clsFundpunkt
            Fundpunkt.SetNewFundpunkt(_X, _Y, _FundpunktPROJ4)
        End If

        Dim Coord As Coordinate

        Select Case Application.Optionen.LocalizationSettings.MapType
            Case eMapTypes.Images
                Application.ErrorDebugInfo = "Images"
                ' The form is reused only while it already has the requested map type; then
                ' InitMapData reloads its data. A form of the other type is disposed and rebuilt,
                ' because Images and WMS share the one _frmMap field.
                If _frmMap Is Nothing Then
                    _frmMap = New frmMap(Application, _MapControlModus)
                Else
                    If Not _frmMap.MapType = eMapTypes.Images Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(Application, _MapControlModus)
                    Else
                        _frmMap.InitMapData()
                    End If
                End If

                With _frmMap
                    .ZoomToRaster = _ZoomToRaster
                    ' The zoom extent is cleared before the geometries are added, so the new
                    ' extent is built only from the state passed in here.
                    .ClearZoomExtent()
                    .AddLines(_Geom_Lines)
                    .AddPoints(_Geom_Points)
                    .AddPolygons(_Geom_Polygons)
                    .SetUserGeometrys(_UserGeometries)
                    .Fundpunkt = Fundpunkt
                    .MapType = eMapTypes.Images
                    .Maps_InterpolationMode = _Maps_InterpolationMode
                    .AllowUserDrawLines = _AllowUserDrawLines
                    .AllowUserDrawPoints = _AllowUserDrawPoints
                    .AllowUserDrawPolygons = _AllowUserDrawPolygons
                    .AllowUserDrawRects = _AllowUserDrawRects
                    .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne
                    .AllowEdit = _AllowEdit
                End With

                If Owner IsNot Nothing Then
                    Result = _frmMap.ShowDialog(Owner)
                Else
                    Result = _frmMap.ShowDialog(Application.System.MainWindow)
                End If

                ' Applying coordinates counts as OK regardless of how the dialog closed. Applying
                ' geometries only copies the geometries and leaves the dialog's own result.
                If _frmMap.IsApplyCoordinates Then
                    Result = DialogResult.OK
                    Fundpunkt = _frmMap.Fundpunkt
                    RasterItem = _frmMap.FundpunktRasterItem
                ElseIf _frmMap.IsApplyGeometries Then
                    _UserGeometries = _frmMap.GetUserGeometries()
                End If

            Case eMapTypes.WMS
                Application.ErrorDebugInfo = "WMS"
                If _frmMap Is Nothing Then
                    _frmMap = New frmMap(Application, _MapControlModus)
                Else
                    If Not _frmMap.MapType = eMapTypes.WMS Then
                        _frmMap.Dispose()
                        _frmMap = New frmMap(Application, _MapControlModus)
                    Else
                        _frmMap.InitMapData()
                    End If
                End If

                With _frmMap
                    .ZoomToRaster = _ZoomToRaster
                    .ClearZoomExtent()
                    .AddLines(_Geom_Lines)
                    .AddPoints(_Geom_Points)
                    .AddPolygons(_Geom_Polygons)
                    .SetUserGeometrys(_UserGeometries)
                    .Fundpunkt = Fundpunkt
                    .MapType = eMapTypes.WMS
                    .AllowUserDrawLines = _AllowUserDrawLines
                    .AllowUserDrawPoints = _AllowUserDrawPoints
                    .AllowUserDrawPolygons = _AllowUserDrawPolygons
                    .AllowUserDrawRects = _AllowUserDrawRects
                    .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne
                    .AllowEdit = _AllowEdit
                End With

                If Owner IsNot Nothing Then
                    Result = _frmMap.ShowDialog(Owner)
                Else
                    Result = _frmMap.ShowDialog(Application.System.MainWindow)
                End If

                If _frmMap.IsApplyCoordinates Then
                    Result = DialogResult.OK
                    Fundpunkt = _frmMap.Fundpunkt
                    RasterItem = _frmMap.FundpunktRasterItem
                ElseIf _frmMap.IsApplyGeometries Then
                    _UserGeometries = _frmMap.GetUserGeometries()
                End If

            ' Data maintenance runs before every WebTileServer display. The GMap form is created
            ' once and then reused without re-initialisation.
            Case eMapTypes.WebTileServer
                GMap_DataMaintenance()
                Application.ErrorDebugInfo = "WebTileServer"
                If _frmMapGMap Is Nothing Then _frmMapGMap = New frmMapGMap(Application, _MapControlModus)

                With _frmMapGMap
                    .ZoomToRaster = _ZoomToRaster
                    .PlaceName = _GMap_PlaceName
                    .ClearZoomExtent()
                    .AddLines(_Geom_Lines)
                    .AddPoints(_Geom_Points)
                    .AddPolygons(_Geom_Polygons)
                    .SetUserGeometrys(_UserGeometries)
                    .Fundpunkt = Fundpunkt
                    .AllowEdit = _AllowEdit
                    .AllowUserDrawLines = _AllowUserDrawLines
                    .AllowUserDrawPoints = _AllowUserDrawPoints
                    .AllowUserDrawPolygons = _AllowUserDrawPolygons
                    .AllowUserDrawRects = _AllowUserDrawRects
                    .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne
                    .MarkerType = _GMap_MarkerType
                End With

                If Owner IsNot Nothing Then
                    Result = _frmMapGMap.ShowDialog(Owner)
                Else
                    Result = _frmMapGMap.ShowDialog(Application.System.MainWindow)
                End If

                ' Here the dialog's own result is kept. Picked coordinates are read back below
                ' only if that result is OK.
                If _frmMapGMap.IsApplyCoordinates Then
                    Fundpunkt = _frmMapGMap.Fundpunkt
                    RasterItem = _frmMapGMap.FundpunktRasterItem
                ElseIf _frmMapGMap.IsApplyGeometries Then
                    _UserGeometries = _frmMapGMap.GetUserGeometries()
                End If
        End Select

        If Result = DialogResult.OK Then
            ' In Digitalisierung mode nothing more is read back; an OK result still returns True.
            Select Case _MapControlModus
                Case eMapControlModus.Fundpunktanzeige
                    Application.ErrorDebugInfo = "Result OK"
                    If Fundpunkt IsNot Nothing AndAlso Fundpunkt.HasCoordinates Then
                        ' If conversion to WGS84 returns Nothing, the point's own PROJ4 string and
                        ' coordinates are stored unchanged.
                        Coord = Fundpunkt.GetCoordinate(cResultProj4)
                        If Coord IsNot Nothing Then
                            _FundpunktPROJ4 = cResultProj4
                            _X = Coord.X
                            _Y = Coord.Y
                        Else
                            _FundpunktPROJ4 = Fundpunkt.PROJ4
                            _X = Fundpunkt.X
                            _Y = Fundpunkt.Y
                        End If

                        Application.ErrorDebugInfo = "Fundpunkt: " & _X.ToString & ", " & _Y.ToString & " (PROJ4: " & _FundpunktPROJ4 & ")"

                        ' Raster values are read at the coordinates just stored, in whichever
                        ' projection was kept. Without a raster item, the previous raster fields
                        ' stay as they were.
                        If RasterItem IsNot Nothing Then
                            _Raster = CInt(RasterItem.Value)
                            _RasterValue_1 = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, 1, 1)
                            _RasterValue_Num = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, Result_RasterValueLength, 1)
                            _Raster_GUID = RasterItem.RasterSystemGUID
                        End If
                    End If
            End Select

            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Opens the form non-modally and always returns True. Results arrive later through the
    ''' ApplyCoordinates and ApplyGeometries handlers. Unlike ShowDialog, a reused form of the same
    ''' type is not re-initialised with InitMapData.
    ''' </summary>
    Public Function Show() As Boolean
        Dim Fundpunkt As clsFundpunkt = Nothing
        Dim Result As DialogResult = DialogResult.Cancel
        Dim RasterItem As clsRasterItem = Nothing

        If (_X <> 0 Or _Y <> 0) And _FundpunktPROJ4 <> "" Then
            Fundpunkt = New clsFundpunkt
            Fundpunkt.SetNewFundpunkt(_X, _Y, _FundpunktPROJ4)
        End If

        Select Case Application.Optionen.LocalizationSettings.MapType
            Case eMapTypes.Images
                If _frmMap Is Nothing Then
                    _frmMap = New frmMap(Application, _MapControlModus)
                Else
                    ' The colon joins both statements to the If, so dispose and re-create happen
                    ' only when the existing form has the other map type.
                    If Not _frmMap.MapType = eMapTypes.Images Then _frmMap.Dispose() : _frmMap = New frmMap(Application, _MapControlModus)
                End If

                With _frmMap
                    .ZoomToRaster = _ZoomToRaster
                    .ClearZoomExtent()
                    .AddLines(_Geom_Lines)
                    .AddPoints(_Geom_Points)
                    .AddPolygons(_Geom_Polygons)
                    .SetUserGeometrys(_UserGeometries)
                    .Fundpunkt = Fundpunkt
                    .MapType = eMapTypes.Images
                    .AllowUserDrawLines = _AllowUserDrawLines
                    .AllowUserDrawPoints = _AllowUserDrawPoints
                    .AllowUserDrawPolygons = _AllowUserDrawPolygons
                    .AllowUserDrawRects = _AllowUserDrawRects
                    .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne
                    .Maps_InterpolationMode = _Maps_InterpolationMode
                    .AllowEdit = _AllowEdit
                End With

                _frmMap.Show()

            Case eMapTypes.WMS
                If _frmMap Is Nothing Then
                    _frmMap = New frmMap(Application, _MapControlModus)
                Else
                    If Not _frmMap.MapType = eMapTypes.WMS Then _frmMap.Dispose() : _frmMap = New frmMap(Application, _MapControlModus)
                End If

                With _frmMap
                    .ZoomToRaster = _ZoomToRaster
                    .ClearZoomExtent()
                    .AddLines(_Geom_Lines)
                    .AddPoints(_Geom_Points)
                    .AddPolygons(_Geom_Polygons)
                    .SetUserGeometrys(_UserGeometries)
                    .Fundpunkt = Fundpunkt
                    .MapType = eMapTypes.WMS
                    .AllowUserDrawLines = _AllowUserDrawLines
                    .AllowUserDrawPoints = _AllowUserDrawPoints
                    .AllowUserDrawPolygons = _AllowUserDrawPolygons
                    .AllowUserDrawRects = _AllowUserDrawRects
                    .AllowUserDrawOnlyOne = _AllowUserDrawOnlyOne
                    .AllowEdit = _AllowEdit
                End With

                _frmMap.Show()

            Case eMapTypes.WebTileServer
                GMap_DataMaintenance()
                If _frmMapGMap Is Nothing Then _frmMapGMap = New frmMapGMap(Application, _MapControlModus)

                With _frmMapGMap
                    .ZoomToRaster = _ZoomToRaster
                    .PlaceName = _GMap_PlaceName
                    .ClearZoomExtent()
                    .AddLines(_Geom_Lines)
                    .AddPoints(_Geom_Points)
                    .AddPolygons(_Geom_Polygons)
                    .SetUserGeometrys(_UserGeometries)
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

        Return True

    End Function

    ''' <summary>
    ''' Assigning Nothing to a WithEvents field also detaches this class's handlers from the old
    ''' form. Any exception raised while disposing is swallowed.
    ''' </summary>
    Public Sub Dispose()
        Try
            If _frmMap IsNot Nothing Then _frmMap.Dispose()
            _frmMap = Nothing
            If _frmMapGMap IsNot Nothing Then _frmMapGMap.Dispose()
            _frmMapGMap = Nothing
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Methoden - Private"

    ''' <summary>
    ''' Runs while a non-modal GMap form stays open. It applies the same WGS84 conversion and raster
    ''' lookup as ShowDialog, then raises SetNewFundpunkt. Nothing is stored or raised when the form
    ''' has no point with coordinates.
    ''' </summary>
    Private Sub _frmMapGMap_ApplyCoordinates() Handles _frmMapGMap.ApplyCoordinates
        Dim Result As DialogResult = _frmMapGMap.DialogResult
        Dim RasterItem As clsRasterItem
        Dim Fundpunkt As clsFundpunkt = _frmMapGMap.Fundpunkt

        If Fundpunkt IsNot Nothing AndAlso Fundpunkt.HasCoordinates Then
            Dim Coord As Coordinate
            Coord = Fundpunkt.GetCoordinate(cResultProj4)
            If Coord IsNot Nothing Then
                _FundpunktPROJ4 = cResultProj4
                _X = Coord.X
                _Y = Coord.Y
            Else
                _FundpunktPROJ4 = Fundpunkt.PROJ4
                _X = Fundpunkt.X
                _Y = Fundpunkt.Y
            End If

            RasterItem = _frmMapGMap.FundpunktRasterItem
            If RasterItem IsNot Nothing Then
                _Raster = CInt(RasterItem.Value)
                _RasterValue_1 = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, 1, 1)
                _RasterValue_Num = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, Result_RasterValueLength, 1)
                _Raster_GUID = RasterItem.RasterSystemGUID
            End If

            RaiseEvent SetNewFundpunkt(_X, _Y, _FundpunktPROJ4, _Raster, _RasterValue_1, _RasterValue_Num, _Raster_GUID)
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of the GMap handler for frmMap. It updates the same fields in the same order, so
    ''' both forms report points identically.
    ''' </summary>
    Private Sub _frmMap_ApplyCoordinates() Handles _frmMap.ApplyCoordinates
        Dim Result As DialogResult = _frmMap.DialogResult
        Dim RasterItem As clsRasterItem
        Dim Fundpunkt As clsFundpunkt = _frmMap.Fundpunkt

        If Fundpunkt IsNot Nothing AndAlso Fundpunkt.HasCoordinates Then
            Dim Coord As Coordinate
            Coord = Fundpunkt.GetCoordinate(cResultProj4)
            If Coord IsNot Nothing Then
                _FundpunktPROJ4 = cResultProj4
                _X = Coord.X
                _Y = Coord.Y
            Else
                _FundpunktPROJ4 = Fundpunkt.PROJ4
                _X = Fundpunkt.X
                _Y = Fundpunkt.Y
            End If

            RasterItem = _frmMap.FundpunktRasterItem
            If RasterItem IsNot Nothing Then
                _Raster = CInt(RasterItem.Value)
                _RasterValue_1 = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, 1, 1)
                _RasterValue_Num = RasterItem.GetRasterValue(_X, _Y, _FundpunktPROJ4, Result_RasterValueLength, 1)
                _Raster_GUID = RasterItem.RasterSystemGUID
            End If

            RaiseEvent SetNewFundpunkt(_X, _Y, _FundpunktPROJ4, _Raster, _RasterValue_1, _RasterValue_Num, _Raster_GUID)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the stored list with the form's geometries and hands that same list to
    ''' SetUserGeometries subscribers.
    ''' </summary>
    Private Sub _frmMapGMap_ApplyGeometries() Handles _frmMapGMap.ApplyGeometries
        _UserGeometries = _frmMapGMap.GetUserGeometries()
        RaiseEvent SetUserGeometries(_UserGeometries)
    End Sub

    Private Sub _frmMap_ApplyGeometries() Handles _frmMap.ApplyGeometries
        _UserGeometries = _frmMap.GetUserGeometries()
        RaiseEvent SetUserGeometries(_UserGeometries)
    End Sub

    ''' <summary>
    ''' Grows the form by one pixel and shrinks it back, with a refresh and message pump after each
    ''' step. This makes the form lay out and repaint twice once its first map has loaded, and its
    ''' final size equals the original.
    ''' </summary>
    Private Sub _frmMapGMap_LoadedFirstMap() Handles _frmMapGMap.LoadedFirstMap
        Dim Width As Integer = _frmMapGMap.Width
        Dim Height As Integer = _frmMapGMap.Height

        _frmMapGMap.Size = New Size(Width + 1, Height + 1)
        _frmMapGMap.Refresh()
        System.Windows.Forms.Application.DoEvents()

        _frmMapGMap.Size = New Size(Width, Height)
        _frmMapGMap.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Delegates to the shared GMap maintenance routine with False as the second argument. Show and
    ''' ShowDialog do not use the Boolean it returns.
    ''' </summary>
    Private Function GMap_DataMaintenance() As Boolean
        Return Application.NetObjects.Functions.GMap_DataMaintenance(Application, False)
    End Function

#End Region

End Class

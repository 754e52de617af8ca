Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' One German state (or Germany as a whole) with its sheet and cell lists.
''' The repository holds no state boundaries, so a state is described by its bounding rectangle in
''' WGS84; TK25 sheets and LAEA cells are those that touch that rectangle.
''' </summary>
Partial Public Class clsBundesland

    ''' <summary>xMin, yMin, xMax, yMax in WGS84 (longitude/latitude).</summary>
    Private Shared ReadOnly _Bounds As New Dictionary(Of eBundeslaender, Double()) From {
        {eBundeslaender.Baden_Wuerttemberg, {7.51, 47.53, 10.5, 49.79}},
        {eBundeslaender.Bayern, {8.97, 47.27, 13.84, 50.56}},
        {eBundeslaender.Berlin, {13.09, 52.34, 13.76, 52.68}},
        {eBundeslaender.Brandenburg, {11.27, 51.36, 14.77, 53.56}},
        {eBundeslaender.Bremen, {8.48, 53.01, 8.99, 53.61}},
        {eBundeslaender.Hamburg, {9.73, 53.39, 10.33, 53.74}},
        {eBundeslaender.Hessen, {7.77, 49.39, 10.24, 51.66}},
        {eBundeslaender.Mecklenburg_Vorpommern, {10.59, 53.11, 14.41, 54.68}},
        {eBundeslaender.Niedersachsen, {6.65, 51.29, 11.6, 53.89}},
        {eBundeslaender.Nordrhein_Westfalen, {5.87, 50.32, 9.46, 52.53}},
        {eBundeslaender.Rheinland_Pfalz, {6.11, 48.97, 8.51, 50.94}},
        {eBundeslaender.Saarland, {6.36, 49.11, 7.4, 49.64}},
        {eBundeslaender.Sachsen, {11.87, 50.17, 15.04, 51.68}},
        {eBundeslaender.Sachsen_Anhalt, {10.56, 50.94, 13.19, 53.04}},
        {eBundeslaender.Schleswig_Holstein, {7.87, 53.36, 11.31, 55.06}},
        {eBundeslaender.Thüringen, {9.88, 50.2, 12.65, 51.65}},
        {eBundeslaender.Deutschland, {5.87, 47.27, 15.04, 55.06}}}

    Private _Bundesland As eBundeslaender
    Private _TK25 As List(Of Integer) = Nothing
    Private _LAEA10 As List(Of Integer) = Nothing
    Private _LAEA1 As List(Of Integer) = Nothing
    Private _Functions As clsFunctions = Nothing

    Public Sub New(Bundesland As eBundeslaender)
        _Bundesland = Bundesland
    End Sub

    Public Property Bundesland As eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(value As eBundeslaender)
            If value <> _Bundesland Then _Bundesland = value : _TK25 = Nothing : _LAEA10 = Nothing : _LAEA1 = Nothing
        End Set
    End Property

    Public ReadOnly Property Name As String
        Get
            Select Case _Bundesland
                Case eBundeslaender.Baden_Wuerttemberg : Return "Baden-Württemberg"
                Case eBundeslaender.Mecklenburg_Vorpommern : Return "Mecklenburg-Vorpommern"
                Case eBundeslaender.Nordrhein_Westfalen : Return "Nordrhein-Westfalen"
                Case eBundeslaender.Rheinland_Pfalz : Return "Rheinland-Pfalz"
                Case eBundeslaender.Sachsen_Anhalt : Return "Sachsen-Anhalt"
                Case eBundeslaender.Schleswig_Holstein : Return "Schleswig-Holstein"
                Case eBundeslaender.Other_Region : Return "Andere Region"
                Case Else : Return _Bundesland.ToString()
            End Select
        End Get
    End Property

    Private ReadOnly Property Functions As clsFunctions
        Get
            If _Functions Is Nothing Then _Functions = New clsFunctions
            Return _Functions
        End Get
    End Property

    ''' <summary>The WGS84 rectangle of the state; Nothing for a region without one.</summary>
    Public ReadOnly Property BoundsWGS84 As Envelope
        Get
            Dim b As Double() = Nothing
            If Not _Bounds.TryGetValue(_Bundesland, b) Then Return Nothing
            Return New Envelope(b(0), b(2), b(1), b(3))
        End Get
    End Property

    ''' <summary>The outline of the state in WGS84 (see GeometryPROJ4).</summary>
    Public ReadOnly Property Geometry As Geometry
        Get
            Dim e = BoundsWGS84
            If e Is Nothing Then Return Nothing
            Return New GeometryFactory().ToGeometry(e)
        End Get
    End Property

    Public ReadOnly Property GeometryPROJ4 As String
        Get
            Return clsCoordinateSystems.Proj4_WGS84
        End Get
    End Property

    ''' <summary>The TK25 sheet numbers of the state.</summary>
    Public ReadOnly Property TK25RasterNums As List(Of Integer)
        Get
            If _TK25 Is Nothing Then
                Dim e = BoundsWGS84
                _TK25 = If(e Is Nothing, New List(Of Integer), Functions.GetTK25Nums(e.MinX, e.MinY, e.MaxX, e.MaxY, clsCoordinateSystems.Proj4_WGS84))
            End If
            Return _TK25
        End Get
    End Property

    ''' <summary>The 10 km LAEA cell codes of the state.</summary>
    Public ReadOnly Property LAEA10CellCodes As List(Of Integer)
        Get
            If _LAEA10 Is Nothing Then
                Dim e = BoundsWGS84
                _LAEA10 = If(e Is Nothing, New List(Of Integer), Functions.GetLAEA10CellCodes(e.MinX, e.MinY, e.MaxX, e.MaxY, clsCoordinateSystems.Proj4_WGS84))
            End If
            Return _LAEA10
        End Get
    End Property

    ''' <summary>The 1 km LAEA cell codes of the state.</summary>
    Public ReadOnly Property LAEA1CellCodes As List(Of Integer)
        Get
            If _LAEA1 Is Nothing Then
                Dim e = BoundsWGS84
                _LAEA1 = If(e Is Nothing, New List(Of Integer), Functions.GetLAEA1CellCodes(e.MinX, e.MinY, e.MaxX, e.MaxY, clsCoordinateSystems.Proj4_WGS84))
            End If
            Return _LAEA1
        End Get
    End Property

    ''' <summary>
    ''' The state a point lies in (the smallest state rectangle holding it, so the city states win
    ''' over their neighbours); Other_Region outside Germany, 0 when the point cannot be projected.
    ''' </summary>
    Public Function BundeslandFromPoint(Point As Coordinate, PROJ4 As String) As eBundeslaender
        Dim x As Double = Point.X, y As Double = Point.Y
        Dim cs As New clsCoordinateSystems
        Dim EPSG As Integer = cs.GetEPSGFromProj4String(PROJ4)
        If EPSG <> 4326 Then
            If EPSG = 0 OrElse New clsProjection().ProjectPoint(x, y, EPSG, 4326) = False Then Return 0
        End If
        Dim best As eBundeslaender = eBundeslaender.Other_Region
        Dim bestArea As Double = Double.MaxValue
        For Each kv In _Bounds
            If kv.Key = eBundeslaender.Deutschland Then Continue For
            Dim b = kv.Value
            If x >= b(0) AndAlso x <= b(2) AndAlso y >= b(1) AndAlso y <= b(3) Then
                Dim area As Double = (b(2) - b(0)) * (b(3) - b(1))
                If area < bestArea Then bestArea = area : best = kv.Key
            End If
        Next
        Return best
    End Function

End Class

''' <summary>
''' Course angles on the sphere.
''' </summary>
Public NotInheritable Class clsGeoCoordinate

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The initial course (degrees clockwise from north, 0 to 360) from one WGS84 point (X = longitude)
    ''' to another along the great circle.
    ''' </summary>
    Public Shared Function CourseAngle(StartPoint As Point, EndPoint As Point) As Double
        Dim lat1 As Double = StartPoint.Y * Math.PI / 180, lat2 As Double = EndPoint.Y * Math.PI / 180
        Dim dLon As Double = (EndPoint.X - StartPoint.X) * Math.PI / 180
        Dim a As Double = Math.Atan2(Math.Sin(dLon) * Math.Cos(lat2), Math.Cos(lat1) * Math.Sin(lat2) - Math.Sin(lat1) * Math.Cos(lat2) * Math.Cos(dLon))
        Return (a * 180 / Math.PI + 360) Mod 360
    End Function

End Class

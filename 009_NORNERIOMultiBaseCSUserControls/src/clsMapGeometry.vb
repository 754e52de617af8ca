''' <summary>
''' Bundles a NetTopologySuite geometry with the PROJ4 string describing its coordinate system, a
''' zoom flag, and styling values for outline and fill. Every property simply stores and returns its
''' backing field, with no validation or conversion, so callers must supply consistent values
''' themselves.
''' </summary>
Public Class clsMapGeometry
    Private _Geometry As NetTopologySuite.Geometries.Geometry
    Private _ZoomTo As Boolean
    Private _PROJ4 As String

    Private _FillColor As Color
    Public Property Geometry As NetTopologySuite.Geometries.Geometry
        Get
            Return _Geometry
        End Get
        Set(value As NetTopologySuite.Geometries.Geometry)
            _Geometry = value
        End Set
    End Property

    Public Property IsZoomTo As Boolean
        Get
            Return _ZoomTo
        End Get
        Set(value As Boolean)
            _ZoomTo = value
        End Set
    End Property

    Public Property PROJ4 As String
        Get
            Return _PROJ4
        End Get
        Set(value As String)
            _PROJ4 = value
        End Set
    End Property
    Private _FillPercent As Drawing2D.HatchStyle

    ''' <summary>
    ''' Despite its name, this holds a Drawing2D.HatchStyle pattern, not a numeric percentage.
    ''' </summary>
    Public Property FillPercent As Drawing2D.HatchStyle
        Get
            Return _FillPercent
        End Get
        Set(value As Drawing2D.HatchStyle)
            _FillPercent = value
        End Set
    End Property
    Private _LineWidth As Integer

    Public Property LineWidth As Integer
        Get
            Return _LineWidth
        End Get
        Set(value As Integer)
            _LineWidth = value
        End Set
    End Property
    Private _LineColor As Color

    Public Property LineColor As Color
        Get
            Return _LineColor
        End Get
        Set(value As Color)
            _LineColor = value
        End Set
    End Property

    Public Property FillColor As Color
        Get
            Return _FillColor
        End Get
        Set(value As Color)
            _FillColor = value
        End Set
    End Property


    ''' <summary>
    ''' Leaves Geometry and PROJ4 as Nothing, IsZoomTo False, LineWidth 0 and both colors
    ''' Color.Empty until assigned.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets only geometry, projection and zoom flag, so line width, colors and hatch style keep
    ''' their defaults unless set afterwards.
    ''' </summary>
    Public Sub New(Geometry As NetTopologySuite.Geometries.Geometry, PROJ4 As String, IsZoomTo As Boolean)
        _Geometry = Geometry
        _PROJ4 = PROJ4
        _ZoomTo = IsZoomTo
    End Sub
End Class

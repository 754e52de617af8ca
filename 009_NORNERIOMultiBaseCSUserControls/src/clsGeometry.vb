' Holds one DotSpatial geometry together with the settings needed to show it on a GMap.NET map: a
' PROJ4 string, fill and line styling, a marker type, an optional image and size, a layer key, a
' zoom flag and a free tag. Each property only reads or writes its own private field. No setter
' validates or converts its value, so callers must supply consistent settings.
Imports GMap.NET.WindowsForms.Markers
Imports DotSpatial.Topology

Public Class clsGeometry
    ''' <summary>
    ''' Stays Nothing until the Geometry property is set; the setter stores the reference it is
    ''' given.
    ''' </summary>
    Private _Geometry As Geometry
    Private _ZoomTo As Boolean

    Private _PROJ4 As String


    ''' <summary>
    ''' Color fields start as Color.Empty until a caller assigns a color.
    ''' </summary>
    Private _FillColor As Color
    Private _LineColor As Color
    ''' <summary>
    ''' Any Integer is accepted, including zero (the default) and negative widths.
    ''' </summary>
    Private _LineWidth As Integer
    ''' <summary>
    ''' Despite its name, this holds a HatchStyle pattern rather than a number. If it is never set,
    ''' it keeps the enum's zero value, HatchStyle.Horizontal.
    ''' </summary>
    Private _FillPercent As Drawing2D.HatchStyle
    Private _LayerKey As String
    Private _Tag As Object

    Private _Marker As GMarkerGoogleType
    Public Property Marker() As GMarkerGoogleType
        Get
            Return _Marker
        End Get
        Set(ByVal value As GMarkerGoogleType)
            _Marker = value
        End Set
    End Property


    Private _Image As Image
    Public Property Image() As Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Image)
            _Image = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to Size.Empty (0 by 0) when no size is assigned.
    ''' </summary>
    Private _ImageSize As Size
    Public Property ImageSize() As Size
        Get
            Return _ImageSize
        End Get
        Set(ByVal value As Size)
            _ImageSize = value
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Return _Tag
        End Get
        Set(ByVal value As Object)
            _Tag = value
        End Set
    End Property
    Public Property Geometry() As Geometry
        Get
            Return _Geometry
        End Get
        Set(ByVal value As Geometry)
            _Geometry = value
        End Set
    End Property

    Public Property LayerKey() As String
        Get
            Return _LayerKey
        End Get
        Set(ByVal value As String)
            _LayerKey = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes _ZoomTo under a different name; it is False unless set.
    ''' </summary>
    Public Property IsZoomTo() As Boolean
        Get
            Return _ZoomTo
        End Get
        Set(ByVal value As Boolean)
            _ZoomTo = value
        End Set
    End Property
    ''' <summary>
    ''' The string is stored exactly as given and is not parsed here.
    ''' </summary>
    Public Property PROJ4() As String
        Get
            Return _PROJ4
        End Get
        Set(ByVal value As String)
            _PROJ4 = value
        End Set
    End Property

    Public Property FillPercent() As Drawing2D.HatchStyle
        Get
            Return _FillPercent
        End Get
        Set(ByVal value As Drawing2D.HatchStyle)
            _FillPercent = value
        End Set
    End Property

    Public Property LineWidth() As Integer
        Get
            Return _LineWidth
        End Get
        Set(ByVal value As Integer)
            _LineWidth = value
        End Set
    End Property

    Public Property LineColor() As Color
        Get
            Return _LineColor
        End Get
        Set(ByVal value As Color)
            _LineColor = value
        End Set
    End Property

    Public Property FillColor() As Color
        Get
            Return _FillColor
        End Get
        Set(ByVal value As Color)
            _FillColor = value
        End Set
    End Property

End Class

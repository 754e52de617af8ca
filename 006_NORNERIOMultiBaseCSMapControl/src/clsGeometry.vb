' Carries a DotSpatial geometry with the PROJ4 text for its coordinate system, a zoom-to flag, and
' the hatch, line and fill styling used to draw it; it only stores values and checks nothing.
Imports DotSpatial.Topology
Imports System.Drawing.Drawing2D

Public Class clsGeometry

#Region "Fields"

  Private _Geometry As Geometry
  Private _ZoomTo As Boolean
  Private _PROJ4 As String

#End Region

#Region "Properties"

  Public Property Geometry As Geometry

    Get
      Return _Geometry
    End Get
    Set(value As Geometry)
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
  ''' <summary>
  ''' The proj4 string of this geometry should be filled from tblKSes.
  ''' </summary>
  Public Property PROJ4() As String

    Get
      Return _PROJ4
    End Get
    Set(value As String)
      _PROJ4 = value
    End Set
  End Property

  ''' <summary>
  ''' Holds a Drawing2D hatch pattern rather than a number, despite the name.
  ''' </summary>
  Public Property FillPercent As HatchStyle

  Public Property LineWidth As Integer

  Public Property LineColor As Drawing.Color

  Public Property FillColor As Drawing.Color

#End Region ' Properties

#Region "Constructor"

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Style properties are not set here and keep their type defaults (zero width, empty colors)
  ''' until assigned.
  ''' </summary>
  Public Sub New(Geometry As Geometry, PROJ4 As String, IsZoomTo As Boolean)
    _Geometry = Geometry
    _PROJ4 = PROJ4
    _ZoomTo = IsZoomTo
  End Sub


#End Region ' Constructor

End Class

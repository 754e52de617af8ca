' Holds the map form's overlay layers and its settings for mode, user drawing and marker type.
' Setting Application passes the application object on to the form's Krypton manager, its options
' object and the overview map.
Imports System.Threading

Imports Ak.Standard.Geo
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tools.Geo
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Options
Imports DotSpatial.Topology
Imports DotSpatial.Projections
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing.Drawing2D

Partial Public Class frmMapGMap
    Inherits System.Windows.Forms.Form

    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

    ''' <summary>
    ''' Each geometry kind has its own overlay, with a parallel set of User_ overlays beside them.
    ''' </summary>
    Public Property OL_FindSpots As GMapOverlay
    Public Property OL_Points As GMapOverlay
    Public Property OL_Lines As GMapOverlay
    Public Property OL_Polygons As GMapOverlay
    Public Property OL_User_Points As GMapOverlay
    Public Property OL_User_Lines As GMapOverlay
    Public Property OL_User_Polygons As GMapOverlay

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' The value must not be Nothing, because its System member is read on the next line.
            _App = value
            ' The form takes the application's own Krypton manager rather than creating one, so
            ' both use the same instance.
            KryptonManager = _App.System.KryptonManager
            ' A new options object is built on every assignment, bound to the newly set
            ' application.
            _Optionen = New clsOptionen(_App)
            OverViewMap.Application = _App
        End Set
    End Property

    Public Property MapControlModus As clsMap.eMapControlModus
        Get
            Return _MapControlModus
        End Get
        Set(value As clsMap.eMapControlModus)
            _MapControlModus = value
        End Set
    End Property

    Public Property AllowUserDrawOnlyOne As Boolean
        Get
            Return _AllowUserDrawOnlyOne
        End Get
        Set(value As Boolean)
            _AllowUserDrawOnlyOne = value
        End Set
    End Property

    Public Property MarkerType As clsMap.eGMapMarkerTypes
        Get
            Return _MarkerType
        End Get
        Set(value As clsMap.eGMapMarkerTypes)
            ' The value is stored before SetFundpunkt runs, so that call sees the new marker type.
            _MarkerType = value
            SetFundpunkt()
        End Set
    End Property

    Public Property AllowUserDrawRects As Boolean
        Get
            Return _AllowUserDrawRects
        End Get
        Set(value As Boolean)
            _AllowUserDrawRects = value
        End Set
    End Property

End Class

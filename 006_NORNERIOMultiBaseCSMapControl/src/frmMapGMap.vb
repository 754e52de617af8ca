' Declares the designer components, working state, constants and public events of a Windows Forms
' map window built around a GMap.NET map control, with a toolbar, status bar, overview map, place
' search and two timers. Each control field is declared WithEvents, so handler methods bind to it
' through Handles clauses and not AddHandler calls. Dispose frees the designer's component
' container before the base form tears down its own handles. The three public events are how code
' that owns the form is told about applied coordinates, applied geometries and the first loaded
' map.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports GMap.NET.CacheProviders
Imports GMap.NET.Internals
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS

''' <summary>
''' Dieses Formular kann alleine oder mit dem Control zusammen verwendet werden.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMapGMap

    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form dispose still runs when disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not from the
            ' finalizer path. The Nothing check covers a form whose designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same disposing flag is passed on so the base form applies the same
            ' explicit-versus-finalizer rule.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to a WithEvents field detaches its Handles-bound handlers from the
    ''' old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OverViewMap As UserControls.OverViewMap
    ''' <summary>
    ''' The map surface itself. Zoom, pan and marker work go through this control.
    ''' </summary>
    Friend WithEvents GMapControl As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents cmdSetPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDeletePoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdPan As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdSeachOrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdDeletePoint2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdApply As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdMapModus As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This is a drop-down button, not a combo box, so its choices live as items in its drop-down
    ''' list.
    ''' </summary>
    Friend WithEvents cboMapType As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents stlReferenzsystem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlRasterItem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlCoordinates As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlMap As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlRegion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cboRegion As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cboBundeslaender As System.Windows.Forms.ToolStripDropDownButton
    ''' <summary>
    ''' A Windows Forms Timer ticks on the UI thread, so its handler can update status labels
    ''' without marshalling.
    ''' </summary>
    Friend WithEvents TimerCoords As System.Windows.Forms.Timer
    Friend WithEvents cmdZoomToPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchPlaces As UserControls.SearchPlaces
    Friend WithEvents cmdRefreshPic As System.Windows.Forms.ToolStripButton
    Friend WithEvents TimerOverViewIcon As System.Windows.Forms.Timer
    Friend WithEvents cmdEditData As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdVectorVisible As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSavePicture As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdShowGridLines As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomToGeometries As System.Windows.Forms.ToolStripButton
    Friend WithEvents KryptonSplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents stlCacheDataBase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlConnection As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdAddUserPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAddUserRect As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAddUserLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAddUserPoly As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdClearUserObjects As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator_Editor As System.Windows.Forms.ToolStripSeparator

#Region " Private Constants "
    ''' <summary>
    ''' Name of registry key for startup!
    ''' </summary>
    Private Const cRegistryName As String = "MapControl.frmMap"

#End Region

#Region " Private Properites"

    ''' <summary>
    ''' The Frozen Windox for running some background processes
    ''' </summary>
    Private WithEvents _frmWait As New NORNERIO.Standard.frmWait

    ''' <summary>
    ''' These reference fields have no initializer and stay Nothing until assigned, so code using
    ''' them must run after that assignment.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Private _Optionen As NORNERIO.MultiBaseCS.BaseClasses.clsOptionen

    ''' <summary>
    ''' An enum field starts at its zero-valued member until set.
    ''' </summary>
    Private _MapModus As clsMap.eMapModus

    Private _Bundesland As clsBundesland
    Private _RegionFile As clsRegionFile

    'Remember it!
    Private _ValidMaps As Collection

    Private _Fundpunkt As clsFundpunkt
    Private _FundpunktRasterItem As clsRasterItem

    'GMAP Data
    Private _SQLCache As MsSQLPureImageCache
    ''' <summary>
    ''' Starts False, so editing is off until something enables it.
    ''' </summary>
    Private _AllowEdit As Boolean

    Private _PlaceName As String

    'Der erste Start
    Private _ZoomToRaster As Integer

    Private _MarkerType As clsMap.eGMapMarkerTypes

    ''' <summary>
    ''' Vektor Einstellungen
    ''' </summary>
    Private _Geom_ZoomExtent As Extent
    ''' <summary>
    ''' Both extents are DotSpatial reference objects that stay Nothing until computed. Code zooming
    ''' to them has to allow for that.
    ''' </summary>
    Private _Geom_ZoomExtent_All As Extent

#Region " User Drawing (Rectangle) "

    'User Drawing
    Private _User_Point_Start As System.Drawing.Point
    ''' <summary>
    ''' System.Drawing.Point is a structure, so this point and _User_Point_Start both start at (0,0)
    ''' rather than Nothing.
    ''' </summary>
    Private _User_Point_Current As System.Drawing.Point

    ''' <summary>
    ''' Starts as an empty rectangle with zero location and size.
    ''' </summary>
    Private _User_Rect As Rectangle

#End Region

#End Region

#Region " Konstante "
    ''' <summary>
    ''' A Proj4 definition of geographic WGS84 longitude/latitude in degrees, the same frame
    ''' GMap.NET's latitude/longitude positions use.
    ''' </summary>
    Private Const Proj4WGS As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"
    ''' <summary>
    ''' A GMap.NET zoom level. With 256-pixel tiles, level 14 makes the world 256 × 2^14 = 4,194,304
    ''' pixels wide.
    ''' </summary>
    Private Const PointZoom As Integer = 14

#End Region

#Region " Events "

    ''' <summary>
    ''' RaiseEvent on an event with no subscribers does nothing, so raising these events needs no
    ''' Nothing check.
    ''' </summary>
    Public Event ApplyCoordinates As ApplyCoordinatesEventHandler

    Public Event ApplyGeometries As ApplyGeometriesEventHandler

    Public Event LoadedFirstMap As LoadedFirstMapEventHandler

#End Region

#Region "Layer Overlay"

#End Region


End Class

' Declares half of a partial Windows Forms map window: its toolbar, status bar, map and overview
' controls, and the private state they share. The state covers the current map type, a find point
' with its raster item, the state/region/image-catalog selection, WMS services, and pixel points
' for user drawing. Geometry lists, DotSpatial feature sets and map layers are declared in
' parallel per kind: polygons, polylines, points, their vertex points and user objects. Two public
' events let an owner receive coordinates and geometries, and Dispose releases the designer's
' component container before the base form.
Imports DotSpatial.Symbology
Imports DotSpatial.Topology
Imports DotSpatial.Data
Imports System.ComponentModel
Imports DotSpatial.Projections

Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.TourExplorer

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Options

Imports System.Drawing.Drawing2D

Imports DotSpatial.Controls


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's Dispose run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone; components stays Nothing if the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents OverViewMap As NORNERIO.MultiBaseCS.UserControls.OverViewMap
    ''' <summary>
    ''' WithEvents lets Handles clauses on this DotSpatial Map bind and unbind automatically
    ''' whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents Map As DotSpatial.Controls.Map

    ''' <summary>
    ''' The toolbar buttons below carry WithEvents so their Click handlers can be wired with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdSetPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDeletePoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdPan As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdZoomToPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSeachOrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdDeletePoint2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdApply As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdMapModus As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' These three are drop-down buttons rather than combo boxes, so choices live in DropDownItems
    ''' and a selection arrives as an item click.
    ''' </summary>
    Friend WithEvents cboMapType As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cboBundeslaender As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cboRegion As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents stlReferenzsystem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlRasterItem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlCoordinates As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlMap As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlRegion As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can update the status
    ''' labels directly.
    ''' </summary>
    Friend WithEvents TimerCoords As System.Windows.Forms.Timer
    Friend WithEvents cmdRefreshPic As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdVectorVisible As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSavePicture As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdZoomToGeometries As System.Windows.Forms.ToolStripButton
    Friend WithEvents KryptonSplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents cmdAddUserPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAddUserRect As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAddUserLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAddUserPoly As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdClearUserObjects As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchPlaces As NORNERIO.MultiBaseCS.UserControls.SearchPlaces
    Friend WithEvents cmdSavePictureEx As System.Windows.Forms.ToolStripButton


#Region "Member"

    Private Const cRegistryName As String = "MapControl.frmMap"

    Private _App As clsApplication
    Private _Optionen As clsOptionen

    ''' <summary>
    ''' The wait form is created when the field initializes, so it exists from construction; _frmPMF
    ''' has no New and stays Nothing until assigned, and its events attach only then.
    ''' </summary>
    Private WithEvents _frmWait As New NORNERIO.Standard.frmWait
    Private WithEvents _frmPMF As frmMapPMF

    Private _MapType As clsEnums.eMapTypes

    Private _Fundpunkt As clsFundpunkt
    Private _FundpunktRasterItem As clsRasterItem

    Private _Bundesland As clsBundesland
    Private _RegionFile As clsRegionFile
    Private _ImageCatalog As clsImageCatalog

    Private _WMSServices As clsWMSServices
    Private _WMSService As clsWMSService

    Private _ZoomToRaster As Integer
    Private _AllowEdit As Boolean

#Region "User zeichnen"

    ''' <summary>
    ''' System.Drawing.Point holds integer pixel coordinates, so the start and current points are
    ''' screen positions, not map coordinates.
    ''' </summary>
    Private _User_Point_Start As Drawing.Point
    Private _User_Point_Current As Drawing.Point

    ''' <summary>
    ''' Rectangle is likewise integer-based and holds pixels.
    ''' </summary>
    Private _User_Rect As Rectangle

#End Region

#Region "Geometries"

    ''' <summary>
    ''' None of these lists is created here, so each is Nothing until assigned and must be checked
    ''' or created before use.
    ''' </summary>
    Private _Geom_Polygons As List(Of clsGeometry)
    Private _Geom_Points As List(Of clsGeometry)
    Private _Geom_Lines As List(Of clsGeometry)

    ''' <summary>
    ''' Extent is DotSpatial's map-coordinate bounding box, separate from the pixel-based drawing
    ''' fields above.
    ''' </summary>
    Private _Geom_ZoomExtent_All As Extent
    Private _Geom_ZoomExtent As Extent

#End Region

#Region "Map FeatureSets"

    ''' <summary>
    ''' Each feature set has a matching map layer declared below, one pair per geometry kind.
    ''' </summary>
    Private _FeatureSet_Fundpunkt As IFeatureSet
    Private _FeatureSet_Polygons As IFeatureSet
    Private _FeatureSet_PolyLines As IFeatureSet
    Private _FeatureSet_Points As IFeatureSet

    Private _FeatureSet_Polygon_Points As IFeatureSet
    Private _FeatureSet_PolyLine_Points As IFeatureSet

    Private _FeatureSet_User_Points As IFeatureSet
    Private _FeatureSet_User_Lines As IFeatureSet
    Private _FeatureSet_User_Polygons As IFeatureSet

#End Region

#Region "Map Layers"

    ''' <summary>
    ''' The image layer is typed as the general IMapLayer, unlike the feature layers, so it can hold
    ''' a layer that is not a feature layer.
    ''' </summary>
    Private _Layer_Image As IMapLayer
    Private _Layer_Fundpunkt As IMapFeatureLayer
    Private _Layer_Polygons As IMapFeatureLayer
    Private _Layer_PolyLines As IMapFeatureLayer
    Private _Layer_Points As IMapFeatureLayer

    Private _Layer_Polygons_Points As IMapFeatureLayer
    Private _Layer_PolyLines_Points As IMapFeatureLayer

    Private _Layer_User_Points As IMapFeatureLayer
    Private _Layer_User_Lines As IMapFeatureLayer
    Private _Layer_User_Polygons As IMapFeatureLayer

#End Region

    ''' <summary>
    ''' PROJ.4 definition of geographic WGS84, so coordinates under it are longitude and latitude in
    ''' degrees.
    ''' </summary>
    Private Const _WGSPROJ4 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"

    Private Const _PointExtentDiffX As Double = 0.02
    Private Const _PointExtentDiffY As Double = 0.006

    ''' <summary>
    ''' Declared as Object, so any member access on it is late-bound and resolved only at run time.
    ''' </summary>
    Private OL_User_Rects As Object

#End Region


#Region "Events"

    ''' <summary>
    ''' RaiseEvent on these does nothing when no handler is attached, so the form works without a
    ''' subscriber.
    ''' </summary>
    Public Event ApplyCoordinates As ApplyCoordinatesEventHandler
    Public Event ApplyGeometries As ApplyGeometriesEventHandler


#End Region

End Class

' Declares the state of a Windows Forms user control that pairs GMap.NET map display with
' DotSpatial projection types: helper objects, a tile cache, two map overlays, mouse state, the
' last zoom and position, and fixed WGS84 and overlay-ID constants. Its Dispose override releases
' the designer's component container before handing off to the base control.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips

Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Controls

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Win32API

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GMapViewer
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private _Registry As clsRegistry
    Private _GMapMaps As clsGMapMaps
    Private _WMSServices As clsWMSServices
    Private _CoordSysWGS84 As clsCoordinateSystem
    Private _CoordSys As clsCoordinateSystems
    Private _Proj As clsProjection
    Private _Proxy As clsProxyProperties
    Private _Func As clsFunctions
    Private _Acc As clsAccess
    Private _Icon As System.Drawing.Image
    Private _LastItemTag As Object
    Private _TileCache As PureImageCache
    Private _OverlayFindspot As GMapOverlay
    Private _OverlaySelection As GMapOverlay
    Private _IsMouseDown As Boolean
    Private _Last_ZoomStep As Double
    Private _Last_Position As PointLatLng

    ''' <summary>
    ''' Proj.4 definition of geographic WGS84 longitude/latitude, the same coordinate system that
    ''' EPSG code 4326 below identifies.
    ''' </summary>
    Private Const cProj4WGS As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"
    Private Const cEPSGWGS As Integer = 4326
    Private Const cPointZoom As Integer = 14
    Private Const cOverlayIDFindspot As String = "#FINDSPOT#"
    Private Const cOverlayIDRaster As String = "#RASTER#"
    Private Const cOverlayIDSelection As String = "#SELECTION#"
    Private Const cRectExpand As Double = 0.0002

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' The container is released only on an explicit dispose, not during finalization, and
            ' is skipped when the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

' Holds the designer half of a DevExpress user control that shows a web-tile map, plus the private
' state that the rest of the class works on. InitializeComponent builds Panel_Main to fill the
' control. Inside it sit the map control and a hidden panel that holds a zoom-mode picture. It
' also creates two 200 ms timers and a tooltip controller, all registered in the components
' container so that Dispose can release them. The fields cover status-bar texts and widths,
' coordinate-system objects, user drawing state, string-keyed overlay dictionaries, initialization
' flags and fixed overlay IDs.
Imports NetTopologySuite.Geometries

Imports DevExpress.Utils

Imports NORNERIO.Standard.GIS.Core.Extensions
Imports NORNERIO.Standard.WebTile.Geometrie
Imports DevExpress.XtraEditors.Filtering.Templates

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MapViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the container throws, so
        ' the control's own handle and child controls are still released.
        Try
            ' The components field is only set by InitializeComponent. Disposing it releases both
            ' timers and the tooltip controller that were created with it. When disposing is
            ' False, managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class disposes the child controls too, so Panel_Main, Panel_NoMap, picNoMap
            ' and MapControl need no separate call here.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Me.MapControl = New NORNERIO.Standard.WebTile.Steuerung.WebTileViewer()
Me.TimerCoords = New System.Windows.Forms.Timer(Me.components)
Me.Panel_Main = New DevExpress.XtraEditors.PanelControl()
Me.Panel_NoMap = New DevExpress.XtraEditors.PanelControl()
Me.picNoMap = New DevExpress.XtraEditors.PictureEdit()
Me.ToolTipController = New DevExpress.Utils.ToolTipController(Me.components)
Me.TimerToolTip = New System.Windows.Forms.Timer(Me.components)
CType(Me.Panel_Main, System.ComponentModel.ISupportInitialize).BeginInit()
Me.Panel_Main.SuspendLayout()
CType(Me.Panel_NoMap, System.ComponentModel.ISupportInitialize).BeginInit()
Me.Panel_NoMap.SuspendLayout()
CType(Me.picNoMap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'MapControl
'
Me.MapControl.ZiehenErlaubt = True
Me.MapControl.Location = New System.Drawing.Point(12, 15)
Me.MapControl.MaxZoom = 2
Me.MapControl.MinZoom = 2
Me.MapControl.Name = "MapControl"
Me.MapControl.KachelgitterZeigen = False
Me.MapControl.Size = New System.Drawing.Size(150, 150)
Me.MapControl.TabIndex = 0
Me.MapControl.TabStop = False
'
'TimerCoords
'
Me.TimerCoords.Interval = 200
'
'Panel_Main
'
Me.Panel_Main.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
Me.Panel_Main.Controls.Add(Me.Panel_NoMap)
Me.Panel_Main.Controls.Add(Me.MapControl)
Me.Panel_Main.Dock = System.Windows.Forms.DockStyle.Fill
Me.Panel_Main.Location = New System.Drawing.Point(0, 0)
Me.Panel_Main.Name = "Panel_Main"
Me.Panel_Main.Size = New System.Drawing.Size(552, 386)
Me.Panel_Main.TabIndex = 4
'
'Panel_NoMap
'
Me.Panel_NoMap.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
Me.Panel_NoMap.Controls.Add(Me.picNoMap)
Me.Panel_NoMap.Location = New System.Drawing.Point(334, 15)
Me.Panel_NoMap.Name = "Panel_NoMap"
Me.Panel_NoMap.Size = New System.Drawing.Size(169, 150)
Me.Panel_NoMap.TabIndex = 4
Me.Panel_NoMap.Visible = False
'
'picNoMap
'
Me.picNoMap.Dock = System.Windows.Forms.DockStyle.Fill
Me.picNoMap.Location = New System.Drawing.Point(0, 0)
Me.picNoMap.Name = "picNoMap"
Me.picNoMap.Size = New System.Drawing.Size(169, 150)
Me.picNoMap.Properties.AllowFocused = False
Me.picNoMap.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
Me.picNoMap.Properties.ShowMenu = False
Me.picNoMap.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
Me.picNoMap.TabIndex = 0
Me.picNoMap.TabStop = False
'
'TimerToolTip
'
Me.TimerToolTip.Interval = 200
'
'MapViewer
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.Controls.Add(Me.Panel_Main)
Me.Name = "MapViewer"
Me.Size = New System.Drawing.Size(552, 386)
CType(Me.Panel_Main, System.ComponentModel.ISupportInitialize).EndInit()
Me.Panel_Main.ResumeLayout(False)
CType(Me.Panel_NoMap, System.ComponentModel.ISupportInitialize).EndInit()
Me.Panel_NoMap.ResumeLayout(False)
CType(Me.picNoMap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)

End Sub

    ''' <summary>
    ''' The designer sets MinZoom and MaxZoom both to 2 and allows dragging. WithEvents lets Handles
    ''' clauses in the other half of the class attach to this control's events.
    ''' </summary>
    Friend WithEvents MapControl As WebTile.Steuerung.WebTileViewer
    ''' <summary>
    ''' The designer sets the interval to 200 ms but leaves Enabled at its default False, so the
    ''' timer only ticks once it is started.
    ''' </summary>
    Friend WithEvents TimerCoords As System.Windows.Forms.Timer
    Friend WithEvents Panel_Main As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' This panel starts hidden and shares Panel_Main with MapControl; picNoMap is docked to fill
    ''' it.
    ''' </summary>
    Friend WithEvents Panel_NoMap As DevExpress.XtraEditors.PanelControl
    Friend WithEvents picNoMap As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents ToolTipController As DevExpress.Utils.ToolTipController
    Friend WithEvents TimerToolTip As Windows.Forms.Timer

#Region "Window-Control-Handling"
    'Variablen
    Private _RegistryName As String
    Private _AppTitle As String
    Private _AppType As Integer

    ''' <summary>
    ''' This is the only object field here created at construction; _Bars and the bars below start
    ''' as Nothing until they are assigned.
    ''' </summary>
    Private _Ressourcen As New NORNERIO.Standard.RessourcenFiles.clsRessourcen 'Referenz auf Ressourcen-Objekt
    Private _Bars As NORNERIO.Standard.DevEx.clsBars 'Referenz auf DevEx-Menüleisten und Statusleisten Objekt
    Private _ToolBar As DevExpress.XtraBars.Bar
    Private _StatusBar As DevExpress.XtraBars.Bar

    Private _ToolBarVisible As Boolean
    Private _StatusBarVisible As Boolean

    Private _StatusReferenzLang As String
    Private _StatusReferenzKurz As String
    Private _StatusKarte As String

    Private _StatusKoordinaten As String
    ''' <summary>
    ''' This width is paired with _StatusKoordinaten, just as _StatusGekuerztBreite pairs with
    ''' _StatusGekuerztText.
    ''' </summary>
    Private _StatusKoordinatenBreite As Integer

    Private _StatusZoomLang As String
    Private _StatusZoomKurz As String

    Private _StatusGekuerztText As String
    Private _StatusGekuerztBreite As Integer
    Private _StatusGekuerzt As String

    ''' <summary>
    ''' Because a Dictionary holds each key once, every eMapMenu value can map to at most one icon
    ''' here and one hint text in _StatusHinweise.
    ''' </summary>
    Private _StatusSymbole As New Dictionary(Of eMapMenu, NORNERIO.Standard.RessourcenFiles.eIcons16)
    Private _StatusHinweise As New Dictionary(Of eMapMenu, String)

    ''' <summary>
    ''' Callers subscribe to these four events to react to clicks and selections in the control.
    ''' </summary>
    Public Event ItemClicked As ItemClickedEventHandler
    Public Event MouseClicked As MouseClickedEventHandler
    Public Event ContextMenu_MapType_BeforeOpening As ContextMenu_MapType_BeforeOpeningEventHandler
    Public Event ItemsSelected As ItemsSelectedEventHandler
#End Region
#Region "Variablen"
    'Globale Variablen
    Private _Registry As NORNERIO.Standard.BaseClasses.clsRegistry 'Referenz auf das Registry-Zugriff Objekt für die GIS-Module-Menüleisten Anordnung
    Private _Maps As clsWebTileDienste
    Private _WMSServices As clsWMSServices
    Private _CoordSysWGS84 As clsCoordinateSystem
    Private _CoordSys As clsCoordinateSystems
    Private _Proj As clsProjection
    Private _Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties
    Private _Func As clsFunctions
    Private _Acc As NORNERIO.Standard.Components.clsAccess
    ''' <summary>
    ''' A single factory instance is created with the control and kept for its whole lifetime.
    ''' </summary>
    Private _FactoryClass As New clsGeometryFactory

    Private _MapUserStartPoint As System.Drawing.Point 'Punkt für das Starten von Formen
    Private _MapUserCurrentPoint As System.Drawing.Point 'Punkt für das Zeichnen von Formen
    Private _MapUserRect As Rectangle
    ''' <summary>
    ''' Points are stored as latitude/longitude values, not as screen points like _MapUserStartPoint
    ''' and _MapUserCurrentPoint.
    ''' </summary>
    Private _MapUserPoints As New List(Of PunktLatLng)
    Private _MapUserColor As Color
    Private _MapUserDashStyle As Drawing2D.DashStyle
    Private _MapUserWidth As Integer

    Private _Icon_Point As PunktLatLng
    Private _Icon As Image

    ''' <summary>
    ''' Both init flags start False, as Boolean fields do in .NET, so the control and the map begin
    ''' as not initialized.
    ''' </summary>
    Private _IsInit As Boolean 'Flag zum Init das Controls
    Private _IsInitMap As Boolean 'Flag zum Init der Karte
    Private _IsSetMapPadding As Boolean
    Private _IsShowToolTips As Boolean

    Private _MapFunction As eMapFunction

    Private _IsLoaded As Boolean
    Private _NoBackgroundMap As Boolean
    Private _DienstVorOhneHintergrund As WebTile.Provider.WebTileProvider
    Private _FundpunktMarkerType As WebTile.Steuerung.Nadelart

    Private _PlaceName As String

    Private _LastItemTag As Object

    Private _Fundpunkt_X As Double
    Private _Fundpunkt_Y As Double

    Private _IsShowButtonZoomToGeometries As Boolean
    Private _IsShowButtonZoomToFundpunkt As Boolean
    Private _IsShowButtonDrawPolygonFill As Boolean
    Private _IsShowButtonVectorVisible As Boolean
    Private _IsShowButtonSelectItems As Boolean

    Private _IsNoCheckWebConnection As Boolean
    Private _IsCacheUsed As Boolean 'Caching von Kacheln wird benutzt
    Private _FileCacheFolder As String 'Folder für Kartenkacheln
    Private _ServerCacheConnectionString As String
    Private _ServerCacheConnectionError As String 'Fehlertext bei Datenbankverbindungen
    Private _TileCache As WebTile.Kacheln.IKachelSpeicher
    Private _RasterType As clsFunctions.eRasterType

    'Own Constants
    Private Const cProj4WGS As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"
    ''' <summary>
    ''' EPSG 4326 is the code for WGS84 geographic coordinates, which is the same system that the
    ''' cProj4WGS string describes.
    ''' </summary>
    Private Const cEPSGWGS As Integer = 4326
    Private Const cPointZoom As Integer = 14

    ''' <summary>
    ''' These are fixed string keys for the built-in findspot, raster and selection overlays.
    ''' </summary>
    Private Const cOverlayIDFindspot As String = "#FINDSPOT#"
    Private Const cOverlayIDRaster As String = "#RASTER#"
    Private Const cOverlayIDSelection As String = "#SELECTION#"

    Private Const cRectExpand As Double = 0.0002

    Private _OverlayFindspot As WebTile.Steuerung.Kartenebene
    Private _OverlaySelection As WebTile.Steuerung.Kartenebene
    ''' <summary>
    ''' All three collections are keyed or filled by string overlay IDs and start empty.
    ''' </summary>
    Private _Overlays As New Dictionary(Of String, clsMapOverlay)
    Private _LayerPositions As New Dictionary(Of String, Integer)
    Private _UpdateVisibleLayers As New List(Of String)

    Private _OverlayMaps As New Dictionary(Of String, clsWMSService) 'Kartemnen verfügbar in der Overlayebene

    Private _IsMouseDown As Boolean
    Private _Last_ZoomStep As Double
    Private _Last_Position As WebTile.Geometrie.PunktLatLng
    Private _Last_Position_MouseDown As WebTile.Geometrie.PunktLatLng
    Private _Timer_ToolTip As String
#End Region

#Region "Private Properties"
    ''' <summary>
    ''' These two cache fields hold an EPSG number and a PROJ4 string alongside _Anzeigesystem.
    ''' </summary>
    Private _AnzeigeEPSG_Cache As Integer 'EPSG-Nummer aus Cache
    Private _AnzeigePROJ4_Cache As String 'PROJ4-String aus Cache
    Private _Anzeigesystem As clsCoordinateSystem
#End Region

    Private _IdentifyWMSKey As String

#Region "Watchdog für die Verfügbarkeit der Dienste"
    Private _DienstwahlLaeuft As Boolean
#End Region

    Private _Bundeslandkunde As clsBundesland

    Private Const Treffertoleranz As Integer = 10

    ''' <summary>
    ''' These integer constants are the fixed sizes used to lay out the status bar items.
    ''' </summary>
    Private Const cStatusSymbolBreite As Integer = 24
    Private Const cStatusInnenabstand As Integer = 10
    Private Const cStatusAbstand As Integer = 2
    Private Const cStatusRandRechts As Integer = 12
    Private Const cStatusKarteMindestbreite As Integer = 60

End Class

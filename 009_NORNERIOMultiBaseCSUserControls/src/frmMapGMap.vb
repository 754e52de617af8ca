Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports ComponentFactory.Krypton.Ribbon
Imports DevExpress.Utils.Drawing
Imports ComponentFactory.Krypton.Toolkit
Imports GMap.NET

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMapGMap
    Inherits KryptonForm

    'Die ist für den Windows Form-Designer erforderlich.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is always disposed, even if disposing the
        ' designer components throws. The components are released only when disposing is True, not
        ' when called from the finalizer.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Konstanten und Membervaribalen"

#Region "Klassen Var"
    Private Const cRegistryName As String = "UserControls.frmMap"
    Private _App As BaseClasses.clsApplication
    Private _MapModus As clsMap.eMapModus
    Private _MapFunction As clsMap.eMapFunction
    Private _Bundesland As NORNERIO.Standard.GIS.clsBundesland
    Private _Ribbon As New NORNERIO.Standard.KryptonEx.clsRibbon
    Private _DialogResult As DialogResult
    Private _FundpunktRasterItem As NORNERIO.Standard.GIS.clsRasterItem

    Private _SQLCache As GMap.NET.CacheProviders.MsSQLPureImageCache
    Private _GMapMaps As NORNERIO.Standard.GIS.clsGMapMaps
    Private _WMSServices As NORNERIO.Standard.GIS.clsWMSServices

#End Region

#Region "Sonstige Var"

    Private _PlaceName As String
    Private _MarkerType As clsMap.eGMapMarkerTypes

    Private _FileCache As GMap.NET.PureImageCache
    Private _ServerCache As GMap.NET.PureImageCache
    Private _PolygonFillBrush As SolidBrush

    Private _Geom_ZoomExtent As Extent
    Private _Geom_ZoomExtent_All As Extent
    ''' <summary>
    ''' This is a nullable value. Nothing means that no view area has been stored yet, so it must be
    ''' checked with HasValue before Value is read.
    ''' </summary>
    Private _Last_ViewArea As RectLatLng?

    Private _User_Point_Start As Point
    Private _User_Point_Current As Point
    Private _User_Points As List(Of PointLatLng)
    Private _User_Pen_Color As Color
    Private _User_Pen_DashStyle As System.Drawing.Drawing2D.DashStyle
    Private _User_Pen_Width As Integer
    Private _User_Rect As Rectangle
    Private _User_Drawing As Boolean
    Private _User_Edit_Point_Index As Integer
    Private _User_Edit_Points As List(Of clsMap.udtEditPoint)
    Private _User_Edit_LastMode As clsMap.eMapFunction

#Region "Kontextmenüs zur Kartenbedienung"

#End Region

#End Region

#End Region

#Region "Konstanten und Membervariablen der Geodaten Anwendung"

#Region "Formulargröße"


    Private _IsMouseDown As Boolean

    Private _Last_ZoomStep As Double
    Private _Last_Position As PointLatLng

#End Region

#End Region

#Region "Events"
    Public Event ApplyCoordinates As ApplyCoordinatesEventHandler
    Public Event ApplyGeometries As ApplyGeometriesEventHandler
    Public Event LoadedFirstMap As LoadedFirstMapEventHandler
#End Region

#Region "Konstanten"
#End Region

#Region "Konstante der Oberflächenkomponenten"


#Region "Ribbon"
    ''' <summary>
    ''' The ribbon groups, menus and menu commands use separate blocks of numbers (1000s, 1500s,
    ''' 2000s). A new value should stay inside its block so that no group, menu and command share
    ''' the same number.
    ''' </summary>
    Const cRibbon_Group_Fundpunkt As Integer = 1000
    Const cRibbon_Group_Kartenmodus As Integer = 1001
    Const cRibbon_Group_Ansicht As Integer = 1002
    Const cRibbon_Group_Tools As Integer = 1003
    Const cRibbon_Group_Speichern As Integer = 1004
    Const cRibbon_Group_Kartentools As Integer = 1005

#End Region

#Region "Kontextmenüs"


    Const cCMenu_Karte_speichern_erweitert As Integer = 2013
    Const cCMenu_Kartencache As Integer = 2014

#End Region

#End Region

#Region "Layer"

#Region "Fundstellen"
    ''' <summary>
    ''' The overlay properties stay Nothing until they are assigned. Any code that runs before then
    ''' must not use them.
    ''' </summary>
    ' set aside: repeat of frmMapGMap.Properties.vb: Private Property OL_FindSpots As GMap.NET.WindowsForms.GMapOverlay
#End Region

#Region "Punkte"
    ' set aside: repeat of frmMapGMap.Properties.vb: Private Property OL_Points As GMap.NET.WindowsForms.GMapOverlay
#End Region

#Region "Linien"
    ' set aside: repeat of frmMapGMap.Properties.vb: Private Property OL_Lines As GMap.NET.WindowsForms.GMapOverlay
#End Region

#Region "Polygone"
    ' set aside: repeat of frmMapGMap.Properties.vb: Private Property OL_Polygons As GMap.NET.WindowsForms.GMapOverlay
#End Region

#Region "UserPunkte"
    ' set aside: repeat of frmMapGMap.Properties.vb: Private Property OL_User_Points As GMap.NET.WindowsForms.GMapOverlay
#End Region

#Region "UserLinien"
    ' set aside: repeat of frmMapGMap.Properties.vb: Private Property OL_User_Lines As GMap.NET.WindowsForms.GMapOverlay
#End Region

#Region "UserPolygone"
    ' set aside: repeat of frmMapGMap.Properties.vb: Private Property OL_User_Polygons As GMap.NET.WindowsForms.GMapOverlay
#End Region

#End Region

#Region "Sonstiges"

    ' set aside: repeat of frmMapGMap.Properties.vb: Private Property MapControlModus As clsMap.eMapControlModus

    ' set aside: repeat of frmMapGMap.Properties.vb: Overloads Property AllowUserDrawOnlyOne As Boolean
    ' set aside: repeat of frmMapGMap.Properties.vb: Overloads Property AllowUserDrawRects As Boolean
    ' set aside: repeat of frmMapGMap.Properties.vb: Overloads Property AllowUserDrawPolygons As Boolean
    ' set aside: repeat of frmMapGMap.Properties.vb: Overloads Property AllowUserDrawPoints As Boolean
    ' set aside: repeat of frmMapGMap.Properties.vb: Overloads Property AllowUserDrawLines As Boolean

    ' set aside: repeat of frmMapGMap.Properties.vb: Overloads Property ZoomToRaster As Integer
    ' set aside: repeat of frmMapGMap.Properties.vb: Overloads Property AllowEdit As Boolean
    ' set aside: repeat of frmMapGMap.Properties.vb: Overloads Property IsShowBundeslaender As Boolean
#End Region

End Class

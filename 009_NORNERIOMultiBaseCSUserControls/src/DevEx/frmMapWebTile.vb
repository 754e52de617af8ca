' Declares the state of a DevExpress ribbon form that shows web-tile maps: its disposal routine,
' fixed numeric identifiers for ribbon groups, context-menu entries and status fields, and fields
' for tile caches, projection strings, geometry extents, user drawing and mouse state. It also
' exposes three events and private map-layer and permission properties. The members declared here
' hold no logic beyond disposal.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder

Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Steuerung

Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMapWebTile
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), and only
            ' if a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region " Konstanten und Variablen"

    Private Const cRegistryName As String = "UserControls.frmMap"
    Private Const cOrtssucheBreite As Integer = 250
    Private Const cOrtssucheBreiteHoechstProzent As Integer = 150

    Private _App As clsApplication
    Private _MapModus As clsMap.eMapModus
    Private _Bundesland As NORNERIO.Standard.GIS.clsBundesland
    Private _Ribbon As NORNERIO.Standard.DevEx.clsRibbon
    Private _Fundpunkt As clsFundpunkt
    Private _FundpunktRasterItem As NORNERIO.Standard.GIS.clsRasterItem
    Private _Maps As Standard.GIS.clsWebTileDienste
    Private _WMSServices As Standard.GIS.clsWMSServices
    Private _LetzteURLFeld As BarStaticItem
    ''' <summary>
    ''' The two PROJ.4 strings are kept as separate fields, one for the map and one for the display
    ''' projection.
    ''' </summary>
    Private _MapPROJ4_Cache As String
    Private _AnzeigePROJ4_Cache As String
    Private _PlaceName As String
    Private _MarkerType As clsMap.eMapMarkerTypes
    Private _FileCache As Standard.WebTile.Kacheln.IKachelSpeicher
    Private _ServerCache As Standard.WebTile.Kacheln.IKachelSpeicher

    Private _PolygonFillBrush As Drawing.SolidBrush

    ' Bereiche für die Geometrien
    Private _Geom_ZoomExtent As Standard.GIS.Ausdehnung
    Private _Geom_ZoomExtent_All As Standard.GIS.Ausdehnung

    ''' <summary>
    ''' Nullable structure: it stays Nothing until a view area is stored, so readers must check
    ''' HasValue first.
    ''' </summary>
    Private _Last_ViewArea As Standard.WebTile.Geometrie.RechteckLatLng?

    ' Benutzereigene Markierung, also in der Karte selbst
    Private _User_Point_Start As Drawing.Point
    Private _User_Point_Current As Drawing.Point

    Private _User_Rect As Drawing.Rectangle


    Private _DropDigitalisieren As BarButtonItem

    ''' <summary>
    ''' Mouse-down flag plus last zoom step and position, kept between mouse events.
    ''' </summary>
    Private _IsMouseDown As Boolean
    Private _Last_ZoomStep As Double
    Private _Last_Position As PunktLatLng

    ''' <summary>
    ''' Standard PROJ.4 definition of WGS84 geographic longitude/latitude.
    ''' </summary>
    Private Const cProj4WGS As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"
    Private Const cPointZoom As Integer = 14

    Public Event ApplyCoordinates As ApplyCoordinatesEventHandler
    Public Event ApplyGeometries As ApplyGeometriesEventHandler
    Public Event LoadedFirstMap As LoadedFirstMapEventHandler

    ''' <summary>
    ''' Ribbon group identifiers run 1000 to 1006; each must be distinct from the others and from
    ''' the menu and status ranges below, so new groups should continue this block.
    ''' </summary>
    Private Const cRibbon_Group_Fundpunkt As Integer = 1000
    Private Const cRibbon_Group_Kartenmodus As Integer = 1001
    Private Const cRibbon_Group_Ansicht As Integer = 1002
    Private Const cRibbon_Group_Tools As Integer = 1003
    Private Const cRibbon_Group_Speichern As Integer = 1004
    Private Const cRibbon_Group_Kartentools As Integer = 1005
    Private Const cRibbon_Group_Digitalisieren As Integer = 1006

    ''' <summary>
    ''' Submenu identifiers occupy 1501 to 1504, kept apart from the single commands starting at
    ''' 2001.
    ''' </summary>
    Private Const cCMenu_MenuKartentypen As Integer = 1501
    Private Const cCMenu_MenuBundeslaender As Integer = 1502
    Private Const cCMenu_MenuDigitalisieren As Integer = 1503
    Private Const cCMenu_MenuOverlays As Integer = 1504

    ''' <summary>
    ''' Command identifiers run consecutively from 2001 to 2026; a new entry should take the next
    ''' free number so no two commands share an id.
    ''' </summary>
    Private Const cCMenu_Fundpunkt_setzen As Integer = 2001
    Private Const cCMenu_Fundpunkt_loeschen As Integer = 2002
    Private Const cCMenu_Zoom_Plus As Integer = 2003
    Private Const cCMenu_Zoom_Minus As Integer = 2004
    Private Const cCMenu_Karte_verschieben As Integer = 2005
    Private Const cCMenu_Zoom_auf_Raster As Integer = 2006
    Private Const cCMenu_Zoom_auf_Fundpunkt As Integer = 2007
    Private Const cCMenu_Zoom_auf_Geometrie As Integer = 2008
    Private Const cCMenu_Karte_neu_laden As Integer = 2009
    Private Const cCMenu_Ortssuche As Integer = 2010
    Private Const cCMenu_Geometrien_anzeigen As Integer = 2011
    Private Const cCMenu_Karte_speichern As Integer = 2012
    Private Const cCMenu_Karte_speichern_erweitert As Integer = 2013
    Private Const cCMenu_Kartencache As Integer = 2014
    Private Const cCMenu_Kartenkacheln_anzeigen As Integer = 2015
    Private Const cCMenu_Fundpunkt_speichern As Integer = 2016

    Private Const cCMenu_Toogle_Uebersicht_Karte As Integer = 2017
    Private Const cCMenu_Fundpunkt_anzeigen As Integer = 2018
    Private Const cCMenu_UserGeometrien_anzeigen As Integer = 2019
    Private Const cCMenu_Geometrien_Fill_Polygon As Integer = 2020
    Private Const cCMenu_Shape_Point_Edit As Integer = 2021
    Private Const cCMenu_Shape_Line_Edit As Integer = 2022
    Private Const cCMenu_Shape_Rect_Edit As Integer = 2023
    Private Const cCMenu_Shape_Polygon_Edit As Integer = 2024
    Private Const cCMenu_Shape_Trash As Integer = 2025
    Private Const cCMenu_Shape_Edit_Features As Integer = 2026

#End Region

#Region " Properties "

    ''' <summary>
    ''' Layer for find spots, separate from the general point, line and polygon layers.
    ''' </summary>
    Private Property OL_FindSpots As Kartenebene

    Private Property OL_Points As Kartenebene
    Private Property OL_Lines As Kartenebene
    Private Property OL_Polygons As Kartenebene

    ''' <summary>
    ''' User-drawn geometries get their own three layers, apart from the loaded points, lines and
    ''' polygons.
    ''' </summary>
    Private Property OL_User_Points As Kartenebene
    Private Property OL_User_Lines As Kartenebene
    Private Property OL_User_Polygons As Kartenebene

    ''' <summary>
    ''' Auto-properties start as False, zero or the first enum value until assigned.
    ''' </summary>
    Private Property MapControlModus As clsMap.eMapControlModus
    Private Property AllowUserDrawOnlyOne As Boolean
    Private Property AllowUserDrawRects As Boolean
    Private Property AllowUserDrawPolygons As Boolean
    Private Property AllowUserDrawPoints As Boolean
    Private Property AllowUserDrawLines As Boolean
    Private Property ZoomToRaster As Integer
    Private Property AllowEdit As Boolean
    Private Property IsShowBundeslaender As Boolean

#End Region

    ''' <summary>
    ''' Status field identifiers start at 3000, above the command range that ends at 2026.
    ''' </summary>
    Private Const cStatusfeld_Basis As Integer = 3000

End Class
End Namespace

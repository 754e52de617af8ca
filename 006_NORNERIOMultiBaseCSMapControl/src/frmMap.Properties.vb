' Holds the map form's public settings and state, and ties them to the shared application object,
' the current find point (Fundpunkt) and the background map type. Setting Application must come
' first, because it wires up the Krypton manager, the options object and the overview map, and the
' Fundpunkt raster lookups read from it. The Fundpunkt setter hands coordinates to SetNewFundpunkt
' rather than storing the passed object. The MapType setter either loads maps, or creates the PMF
' window once and records whether it started.
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports System.ComponentModel
Imports System.Threading
Imports NORNERIO.Standard.GIS


Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Taken from the application's System object whenever Application is assigned, so it stays
    ''' Nothing until then.
    ''' </summary>
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

    ' Fenster zum Anzeigen des Ladeprozesses
    ' Fensterobjekt zum Anzeigen der Hintergrundpixelmaps (MapObjects)

    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' _App is stored first because the following lines read it; clsOptionen and the
            ' overview map are both built against this same instance.
            _App = Value
            KryptonManager = _App.System.KryptonManager
            _Optionen = New NORNERIO.MultiBaseCS.BaseClasses.clsOptionen(_App)
            OverViewMap.Application = _App
        End Set
        Get
            Return _App
        End Get
    End Property
    Public Property MapControlModus() As clsMap.eMapControlModus
        Set(ByVal Value As clsMap.eMapControlModus)
            _MapControlModus = Value
        End Set
        Get
            Return _MapControlModus
        End Get
    End Property
    Public Property AllowUserDrawOnlyOne() As Boolean
        Set(ByVal Value As Boolean)
            _AllowUserDrawOnlyOne = Value
        End Set
        Get
            Return _AllowUserDrawOnlyOne
        End Get
    End Property
    Public Property AllowUserDrawRects() As Boolean
        Set(ByVal Value As Boolean)
            _AllowUserDrawRects = Value
        End Set
        Get
            Return _AllowUserDrawRects
        End Get
    End Property
    Public Property AllowUserDrawPolygons() As Boolean
        Set(ByVal Value As Boolean)
            _AllowUserDrawPolygons = Value
        End Set
        Get
            Return _AllowUserDrawPolygons
        End Get
    End Property
    Public Property AllowUserDrawPoints() As Boolean
        Set(ByVal Value As Boolean)
            _AllowUserDrawPoints = Value
        End Set
        Get
            Return _AllowUserDrawPoints
        End Get
    End Property
    Public Property AllowUserDrawLines() As Boolean
        Set(ByVal Value As Boolean)
            _AllowUserDrawLines = Value
        End Set
        Get
            Return _AllowUserDrawLines
        End Get
    End Property
    ''' <summary>
    ''' Only changes when MapType is set to ePMF and the PMF window does not yet exist.
    ''' </summary>
    Public ReadOnly Property IsPMFInit() As Boolean
        Get
            Return _IsPMFInit
        End Get
    End Property
    Public ReadOnly Property IsApplyCoordinates() As Boolean
        Get
            Return _ApplyCoordinates
        End Get
    End Property
    Public ReadOnly Property IsApplyGeometries() As Boolean
        Get
            Return _ApplyGeometries
        End Get
    End Property
    Public Property ZoomToRaster() As Integer
        Set(ByVal Value As Integer)
            _ZoomToRaster = Value
        End Set
        Get
            Return _ZoomToRaster
        End Get
    End Property
    Public Property AllowEdit() As Boolean
        Set(ByVal Value As Boolean)
            _AllowEdit = Value
        End Set
        Get
            Return _AllowEdit
        End Get
    End Property
    Public Property Maps_InterpolationMode() As InterpolationMode
        Set(ByVal Value As InterpolationMode)
            _Maps_InterpolationMode = Value
        End Set
        Get
            Return _Maps_InterpolationMode
        End Get
    End Property
    Public Property IsShowBundeslaender() As Boolean
        Set(ByVal Value As Boolean)
            _IsShowBundeslaender = Value
        End Set
        Get
            Return _IsShowBundeslaender
        End Get
    End Property
    Public ReadOnly Property FundpunktRasterItem() As clsRasterItem
        Get
            ' Returns Nothing when no find point is set, so callers must check before use.
            If _Fundpunkt Is Nothing Then
                Return Nothing
            End If
            ' A loaded region file's raster wins; otherwise the German state raster from the
            ' application is used, which needs Application to be set.
            If Not _RegionFile Is Nothing Then
                Return _RegionFile.Raster.GetRasterItemByGeo(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)
            Else
                Return _App.NetObjects.Bundesland.RasterGerman.GetRasterItemByGeo(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)
            End If
        End Get
    End Property
    Public ReadOnly Property FundpunktRasterItemGerman() As clsRasterItem
        Get
            ' Unlike FundpunktRasterItem, this ignores any region file and always asks the German
            ' raster.
            If _Fundpunkt Is Nothing Then
                Return Nothing
            Else
                Return _App.NetObjects.Bundesland.RasterGerman.GetRasterItemByGeo(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)
            End If
        End Get
    End Property
    Public Property Fundpunkt() As BaseClasses.clsFundpunkt
        Set(ByVal Value As BaseClasses.clsFundpunkt)
            ' A non-null value is reduced to X, Y and PROJ4 and passed to SetNewFundpunkt, then
            ' the button states are refreshed.
            If Not Value Is Nothing Then
                SetNewFundpunkt(Value.X, Value.Y, Value.PROJ4)
                SetButtonsEnabled()
            Else
                ' Nothing is stored directly, and SetButtonsEnabled is not called on this path.
                _Fundpunkt = Value
            End If
        End Set
        Get
            Return _Fundpunkt
        End Get
    End Property
    Public ReadOnly Property HasMagicMaps() As Boolean
        Get
            ' True when GetNumMaps reports at least one map for the two country arguments, and
            ' False for zero or fewer.
            If _MagicMaps.GetNumMaps(NORNERIO.Standard.TourExplorer.clsTourExplorer.eCountry.undefindeCountry, NORNERIO.Standard.TourExplorer.clsTourExplorer.eCountry.ohneCuxland) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Property MapType() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapTypes
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapTypes)
            ' The new type is stored before the branch, so the getter reports it even if PMF
            ' startup fails.
            _MapType = Value
            Select Case Value
                Case BaseClasses.clsEnums.eMapTypes.eBundesland
                    InsertMaps()
                Case BaseClasses.clsEnums.eMapTypes.ePMF
                    ' The PMF window is built only once; later PMF selections reuse it without
                    ' checking InitError again.
                    If _frmPMF Is Nothing Then
                        Try
                            _frmPMF = New frmMapPMF
                            ' An empty or whitespace-only InitError counts as a successful start.
                            If _frmPMF.InitError.Trim() = "" Then
                                _IsPMFInit = True
                            Else
                                _IsPMFInit = False
                            End If
                        Catch ex As System.Exception
                            _IsPMFInit = False
                            ' Resetting to Nothing lets a later PMF selection try to create the
                            ' window again.
                            _frmPMF = Nothing
                        End Try
                    End If
                    ' PMF and every other non-Bundesland type clear the map drop-down, while
                    ' eBundesland fills it through InsertMaps.
                    cboMapType.DropDownItems.Clear()
                Case Else
                    cboMapType.DropDownItems.Clear()
            End Select
        End Set
        Get
            Return _MapType
        End Get
    End Property

End Class

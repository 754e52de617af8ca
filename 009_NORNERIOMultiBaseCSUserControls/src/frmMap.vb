' A partial Krypton form that shows a map and holds its state: the user-drawing permissions, the
' find point (Fundpunkt), the feature sets for loaded and user-drawn geometries, and the
' visibility flags. The two zoom-extent properties build one WGS84 extent from a stored extent,
' every user geometry from GetUserGeometries and the find point. The visibility setters store
' their value first and then call RefreshButtons and RefreshGeometrieVisible, so each assignment
' updates the UI at once. A DevExpress transition manager supplies a waiting indicator:
' InitTransitionManager sets it up, ShowWaitBar starts it and CloseWaitBar stops it.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Extensions
Imports NORNERIO.Standard.GIS

Imports NORNERIO.MultiBaseCS.BaseClasses


Imports System.ComponentModel
Imports System.Threading

Imports DotSpatial.Projections
Imports DotSpatial.Data
Imports System.Drawing

Imports NORNERIO.MultiBaseCS.Tables

Imports GMap.NET.MapProviders

#Disable Warning CA1416 ' Das Plattform kompatibilität nicht gepürft

''' <summary>
''' Klasse zur Anzeige einer Karte
''' </summary>
Partial Public Class frmMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Events"

    ''' <summary>
    ''' Event: Übernahme der Koordinaten nach Fundpunkt
    ''' </summary>
    Public Event ApplyCoordinates As ApplyCoordinatesEventHandler
    Public Event ApplyGeometries As ApplyGeometriesEventHandler

#End Region

#Region "Properties & Varaibles"

    Public Property MapControlModus As clsMap.eMapControlModus

    Public Property AllowUserDrawOnlyOne As Boolean

    Public Property AllowUserDrawRects As Boolean

    Public Property AllowUserDrawPolygons As Boolean

    Public Property AllowUserDrawPoints As Boolean

    Public Property AllowUserDrawLines As Boolean

    Public ReadOnly Property IsPMFInit As Boolean

    Public Property ZoomToRaster As Integer

    Public Property AllowEdit As Boolean

    Public Property Maps_InterpolationMode As Drawing.Drawing2D.InterpolationMode

    Public Property IsShowBundeslaender As Boolean

    ''' <summary>
    ''' Ausdehnung der Geometrien in WGS84
    '''     - Umriss aller Geometrien
    '''     - der Fundpunkt wird aufgenommen
    ''' </summary>
    Public ReadOnly Property Geom_ZoomExtent_WGS84() As Extent
        Get

            ' The result starts as Nothing; it is seeded from the stored extent, or else from the
            ' first user geometry, and then grown by each further geometry.
            Dim extents As Extent = Nothing

            If _Geom_ZoomExtent IsNot Nothing Then

                extents = New Extent(_Geom_ZoomExtent.ToEnvelope)

            End If

            ' With no stored extent, the first geometry's envelope becomes the seed and only the
            ' later ones go through ExpandExtent.
            For Each geom As NetTopologySuite.Geometries.Geometry In GetUserGeometries()

                If extents Is Nothing Then
                    extents = New Extent(geom.Envelope.EnvelopeInternal)
                Else
                    ExpandExtent(extents, geom)
                End If
            Next

            ' Returns Nothing when there is neither a stored extent nor any user geometry; the
            ' find point alone never produces an extent, so callers must handle Nothing.
            If extents Is Nothing Then Return extents

            If _Fundpunkt IsNot Nothing Then
                ' The point is added unless both coordinates are zero: (0, 52.5) is added, while
                ' (0, 0) is treated as not set.
                If _Fundpunkt.X <> 0 Or _Fundpunkt.Y <> 0 Then
                    ExpandExtent(extents, _Fundpunkt.X, _Fundpunkt.Y)
                End If
            End If

            Return extents

        End Get
    End Property

    ''' <summary>
    ''' Ausdehnung aller Geometrien in WGS84
    '''     - Umriss aller Geometrien
    '''     - der Fundpunkt wird aufgenommen
    ''' </summary>
    Public ReadOnly Property Geom_ZoomExtent_All_WGS84() As Extent
        Get

            ' Works like Geom_ZoomExtent_WGS84, but the seed is _Geom_ZoomExtent_All, so it starts
            ' from the extent of all geometries.
            Dim extents As Extent = Nothing

            If _Geom_ZoomExtent_All IsNot Nothing Then
                extents = New Extent(_Geom_ZoomExtent_All.ToEnvelope)
            End If

            For Each geom As NetTopologySuite.Geometries.Geometry In GetUserGeometries()

                If extents Is Nothing Then
                    extents = New Extent(geom.Envelope.EnvelopeInternal)
                Else
                    ExpandExtent(extents, geom)
                End If
            Next

            If extents Is Nothing Then Return extents

            If _Fundpunkt IsNot Nothing Then
                If _Fundpunkt.X <> 0 Or _Fundpunkt.Y <> 0 Then
                    ExpandExtent(extents, _Fundpunkt.X, _Fundpunkt.Y)
                End If
            End If

            Return extents

        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)

            ' The value is stored first and then passed to the overview map and the place search,
            ' so both always share this form's application object, including Nothing.
            _App = Value

            Me.OverViewMap.Application = _App
            Me.SearchPlaces.Application = _App

        End Set
    End Property


    Public ReadOnly Property IsApplyCoordinates As Boolean
        Get
            Return _ApplyCoordinates
        End Get
    End Property

    Public ReadOnly Property IsApplyGeometries As Boolean
        Get
            Return _ApplyGeometries
        End Get
    End Property

    Public Property IsShowGeometrien As Boolean
        Get
            Return _IsShowGeometries
        End Get
        Set(ByVal Value As Boolean)

            ' The field is set before the refresh calls, so RefreshButtons and
            ' RefreshGeometrieVisible read the new value.
            _IsShowGeometries = Value
            Me.RefreshButtons()
            Me.RefreshGeometrieVisible()

        End Set
    End Property

    Public Property IsShowUserGeometrien As Boolean
        Get
            Return _IsShowUserGeometries
        End Get
        Set(ByVal Value As Boolean)

            ' Same pattern as IsShowGeometrien: store, then refresh the buttons and the visibility
            ' of the user geometries.
            _IsShowUserGeometries = Value
            Me.RefreshButtons()
            Me.RefreshGeometrieVisible()

        End Set
    End Property

    Public Property IsShowFundpunkt As Boolean
        Get
            Return _IsShowFundpunkt
        End Get
        Set(ByVal Value As Boolean)

            ' Same pattern: store, then refresh, so the find point is shown or hidden at once.
            _IsShowFundpunkt = Value
            Me.RefreshButtons()
            Me.RefreshGeometrieVisible()

        End Set
    End Property

    ''' <summary>
    ''' bei Grid: Rasteritem zurückgeben, liegt bei Grid der Fundpunkt oder bei Kachel die Zentralkoordinate darin
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FundpunktRasterItem As clsRasterItem
        Get

            ' Without a find point the result is Nothing; otherwise the TK25 item is looked up
            ' from the point's X, Y and PROJ4 through _App, so Application must already be set.
            If _Fundpunkt Is Nothing Then Return Nothing

            Return _App.NetObjects.GISFunctions.GetTK25Item(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)

        End Get
    End Property

    ''' <summary>
    ''' bei Grid: Rasteritem zurückgeben, liegt bei Grid der Fundpunkt oder bei Kachel die Zentralkoordinate darin
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FundpunktRasterItemGerman As clsRasterItem
        Get
            ' Runs the same lookup with the same arguments as FundpunktRasterItem, so both
            ' properties return the same item for the same find point.
            If _Fundpunkt Is Nothing Then Return Nothing

            Return _App.NetObjects.GISFunctions.GetTK25Item(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)

        End Get
    End Property

    Public Property Fundpunkt() As clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
        Set(ByVal Value As clsFundpunkt)

            ' A non-null value is not stored as passed; only its X, Y and PROJ4 go to
            ' SetNewFundpunkt, and then the buttons are refreshed. Assigning Nothing only clears
            ' the field and calls no refresh.
            If Value IsNot Nothing Then
                Me.SetNewFundpunkt(Value.X, Value.Y, Value.PROJ4)
                Me.RefreshButtons()
            Else
                _Fundpunkt = Value
            End If


        End Set
    End Property

    Public Property MapType As clsEnums.eMapTypes
        Get
            Return _MapType
        End Get
        Set(value As clsEnums.eMapTypes)

            _MapType = value

            ' For WMS the map-type entries are built by InsertMaps; any other type sets the
            ' map-type context menu to Nothing, so code using it must check for Nothing.
            Select Case _MapType

                Case clsEnums.eMapTypes.WMS

                    Me.InsertMaps()

                Case Else
                    _ContextMenuKartentypen = Nothing

            End Select

        End Set
    End Property

    ''' <summary>
    ''' Anzahl der vom User eingegebenen Geometrien
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UserGeometrieCount() As Integer
        Get

            ' Adds up the features of the user line, point and polygon sets; a set that is Nothing
            ' counts as zero. For example, 2 lines, no point set and 1 polygon give 3.
            Dim iCount As Integer = 0

            If _FeatureSet_User_Lines IsNot Nothing Then iCount += _FeatureSet_User_Lines.Features.Count
            If _FeatureSet_User_Points IsNot Nothing Then iCount += _FeatureSet_User_Points.Features.Count
            If _FeatureSet_User_Polygons IsNot Nothing Then iCount += _FeatureSet_User_Polygons.Features.Count

            Return iCount

        End Get
    End Property

    ''' <summary>
    ''' Anzahl der verfügbaren Geometrien
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GeometrieCount() As Integer
        Get

            ' Same sum for the loaded point, polygon and polyline sets, kept apart from the
            ' user-drawn count.
            Dim iCount As Integer = 0

            If _FeatureSet_Points IsNot Nothing Then iCount += _FeatureSet_Points.Features.Count
            If _FeatureSet_Polygons IsNot Nothing Then iCount += _FeatureSet_Polygons.Features.Count
            If _FeatureSet_PolyLines IsNot Nothing Then iCount += _FeatureSet_PolyLines.Features.Count

            Return iCount

        End Get
    End Property

#End Region


#Region "Subs & Funcs"

    ''' <summary>
    ''' The manager is created on the components container, so it is disposed with the form.
    ''' transition2 is bound to this form, its indicators get five animation elements and empty
    ''' captions, and only then is it registered.
    ''' </summary>
    Private Sub InitTransitionManager()

        transitionManager = New DevExpress.Utils.Animation.TransitionManager(components)

        transition2.Control = Me

        transition2.LineWaitingIndicatorProperties.AnimationElementCount = 5
        transition2.LineWaitingIndicatorProperties.Caption = ""
        transition2.LineWaitingIndicatorProperties.Description = ""
        transition2.RingWaitingIndicatorProperties.AnimationElementCount = 5
        transition2.RingWaitingIndicatorProperties.Caption = ""
        transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
        transition2.RingWaitingIndicatorProperties.Description = ""
        transition2.WaitingIndicatorProperties.Caption = ""
        transition2.WaitingIndicatorProperties.Description = ""
        transition2.WaitingIndicatorProperties.ShowCaption = False
        transition2.WaitingIndicatorProperties.ShowDescription = False

        transitionManager.Transitions.Add(transition2)
        ' The transition registered for this form is looked up by control, and its ring indicator
        ' is centred.
        transitionManager.Transitions.Item(Me).RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter

    End Sub

    Private Sub ShowWaitBar(ByVal sText As String)

        Try

            ' The selector is the constant 2, so the branch is fixed by which WaitingAnimatorType
            ' member equals 2 and not by any runtime state; only the caption text sText changes
            ' between calls.
            Select Case 2

                Case DevExpress.Utils.Animation.WaitingAnimatorType.Line
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.TopCenter
                    transitionManager.StartWaitingIndicator(Me, New DevExpress.Utils.Animation.LineWaitingIndicatorProperties() With {.ContentAlignment = ContentAlignment.TopCenter, .Caption = sText, .Description = ""})

                Case DevExpress.Utils.Animation.WaitingAnimatorType.Ring
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
                    transitionManager.StartWaitingIndicator(Me, New DevExpress.Utils.Animation.RingWaitingIndicatorProperties() With {.ContentAlignment = ContentAlignment.MiddleCenter, .Caption = sText, .Description = ""})

                Case DevExpress.Utils.Animation.WaitingAnimatorType.Dot
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
                    transitionManager.StartWaitingIndicator(Me, New DevExpress.Utils.Animation.WaitingIndicatorProperties() With {.Caption = sText, .Description = ""})

                ' Starts a plain indicator with the caption for any value that matches no named
                ' branch.
                Case Else
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
                    transitionManager.StartWaitingIndicator(Me, New DevExpress.Utils.Animation.WaitingIndicatorProperties() With {.Caption = sText, .Description = ""})

            End Select

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CloseWaitBar()

        ' Does nothing while transitionManager is Nothing, for example before
        ' InitTransitionManager has run.
        transitionManager?.StopWaitingIndicator()

    End Sub

#End Region

#Region "Dynamisches Erstellen von Menüs"

    ''' <summary>
    ''' The three menus are created together with the form and declared WithEvents, so Handles
    ''' clauses bind to them. MapType replaces _ContextMenuKartentypen with Nothing for every
    ''' non-WMS type.
    ''' </summary>
    Private WithEvents _ContextMenuBundeslandauswahl As New ContextMenuStrip
    Private WithEvents _ContextMenuKartentypen As New ContextMenuStrip
    Private WithEvents _ContextMenuDigitalisieren As New ContextMenuStrip


#End Region

End Class
#Enable Warning CA1416 ' Das Plattform kompatibilität nicht gepürft
